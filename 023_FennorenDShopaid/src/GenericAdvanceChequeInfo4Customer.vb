Imports System
Imports System.Data
Imports Fennoren

#Region "Auto-generated classes for AdvanceChequeInfo4Customer table"

#Region "GenericAdvanceChequeInfo4Customer Class"
'''<summary>
''' GenericAdvanceChequeInfo4Customer object for table "AdvanceChequeInfo4Customer".
'''</summary>
''' <summary>
''' Base record for the AdvanceChequeInfo4Customer table. It is MustInherit, so only a derived class
''' can create it, through one of the two protected constructors. Every property follows one rule:
''' reads and writes both throw NoCurrentAdvanceChequeInfo4CustomerException while IsAffected is
''' True. A write also records the column name in DirtyFields and the value in AssignmentParams for
''' the parameterized update.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericAdvanceChequeInfo4Customer
    Inherits GenericWrapper

#Region "Fields"
    '''<summary>
    '''Field Id
    '''</summary>
    Private m_Id As Integer
    '''<summary>
    '''Field CustomerCode
    '''</summary>
    Private m_CustomerCode As Integer
    '''<summary>
    '''Field SalesmanCode
    '''</summary>
    Private m_SalesmanCode As Integer
    '''<summary>
    '''Field CustomerBankCode
    '''</summary>
    Private m_CustomerBankCode As Integer
    '''<summary>
    '''Field AreaCode
    '''</summary>
    Private m_AreaCode As Integer
    '''<summary>
    '''Field ReceivedDate
    '''</summary>
    Private m_ReceivedDate As DateTime
    '''<summary>
    '''Field DueDate
    '''</summary>
    Private m_DueDate As DateTime
    '''<summary>
    '''Field ChequeNo
    '''</summary>
    Private m_ChequeNo As String
    '''<summary>
    '''Field ChequeDate
    '''</summary>
    Private m_ChequeDate As DateTime
    '''<summary>
    '''Field ChequeAmount
    '''</summary>
    Private m_ChequeAmount As Double
    '''<summary>
    '''Field Station
    '''</summary>
    Private m_Station As Byte
    '''<summary>
    '''Field PaymentMode
    '''</summary>
    Private m_PaymentMode As Byte
    '''<summary>
    '''Field LastModifiedDate
    '''</summary>
    Private m_LastModifiedDate As DateTime
    '''<summary>
    '''Field LastModifiedUser
    '''</summary>
    Private m_LastModifiedUser As String
    '''<summary>
    '''Field TransactionValidity
    '''</summary>
    Private m_TransactionValidity As Boolean
    '''<summary>
    '''Field Status
    '''</summary>
    Private m_Status As Byte
    '''<summary>
    '''Field CreatedDate
    '''</summary>
    Private m_CreatedDate As DateTime
    '''<summary>
    '''Field CreatedUser
    '''</summary>
    Private m_CreatedUser As String
    '''<summary>
    '''Field ShiftNumber
    '''</summary>
    Private m_ShiftNumber As Integer
    '''<summary>
    '''Field ShiftDate
    '''</summary>
    Private m_ShiftDate As DateTime
#End Region

#Region "Properties"
    ''' <summary>
    ''' Property for field Id
    ''' </summary>
    ''' <value>The value of field Id</value>
    Public Property Id() As Integer
        Get
            ' The value is returned only while IsAffected is False; otherwise the read throws
            ' instead of returning the field. Callers must have a current record before reading
            ' any property.
            If Not Me.IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Integer)
            ' The current-record check comes before the expression check. With IsAffected True, a
            ' write throws NoCurrentAdvanceChequeInfo4CustomerException even when an expression is
            ' also set for the field.
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_Id" ) ) Then
                    ' This throws before m_Id changes, so a field already bound to an expression
                    ' in ExpressionParams keeps its old value and gets no entry in DirtyFields or
                    ' AssignmentParams. The key "@param_Id" must be spelled the same here and in
                    ' AssignmentParams below. Otherwise the guard never matches the parameter that
                    ' the assignment writes.
                    Throw New ExpressionFoundException( "Id" )
                End If
                ' Assign the new value to the field
                m_Id = value
                ' Mark the field as dirty
                DirtyFields( "Id" ) = "Id"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_Id"  ) = value
            Else
                ' When this throws, the field, DirtyFields and AssignmentParams are all left
                ' unchanged.
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field CustomerCode
    ''' </summary>
    ''' <value>The value of field CustomerCode</value>
    Public Property CustomerCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_CustomerCode" ) ) Then
                    Throw New ExpressionFoundException( "CustomerCode" )
                End If
                ' Assign the new value to the field
                m_CustomerCode = value
                ' Mark the field as dirty
                DirtyFields( "CustomerCode" ) = "CustomerCode"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_CustomerCode"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field SalesmanCode
    ''' </summary>
    ''' <value>The value of field SalesmanCode</value>
    Public Property SalesmanCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SalesmanCode
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_SalesmanCode" ) ) Then
                    Throw New ExpressionFoundException( "SalesmanCode" )
                End If
                ' Assign the new value to the field
                m_SalesmanCode = value
                ' Mark the field as dirty
                DirtyFields( "SalesmanCode" ) = "SalesmanCode"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_SalesmanCode"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field CustomerBankCode
    ''' </summary>
    ''' <value>The value of field CustomerBankCode</value>
    Public Property CustomerBankCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CustomerBankCode
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_CustomerBankCode" ) ) Then
                    Throw New ExpressionFoundException( "CustomerBankCode" )
                End If
                ' Assign the new value to the field
                m_CustomerBankCode = value
                ' Mark the field as dirty
                DirtyFields( "CustomerBankCode" ) = "CustomerBankCode"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_CustomerBankCode"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field AreaCode
    ''' </summary>
    ''' <value>The value of field AreaCode</value>
    Public Property AreaCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_AreaCode
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_AreaCode" ) ) Then
                    Throw New ExpressionFoundException( "AreaCode" )
                End If
                ' Assign the new value to the field
                m_AreaCode = value
                ' Mark the field as dirty
                DirtyFields( "AreaCode" ) = "AreaCode"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_AreaCode"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field ReceivedDate
    ''' </summary>
    ''' <value>The value of field ReceivedDate</value>
    Public Property ReceivedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ReceivedDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As DateTime)
            ' DateTime has no null value, so this property cannot clear a date. Assigning
            ' DateTime.MinValue stores it in AssignmentParams like any other date.
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_ReceivedDate" ) ) Then
                    Throw New ExpressionFoundException( "ReceivedDate" )
                End If
                ' Assign the new value to the field
                m_ReceivedDate = value
                ' Mark the field as dirty
                DirtyFields( "ReceivedDate" ) = "ReceivedDate"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_ReceivedDate"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field DueDate
    ''' </summary>
    ''' <value>The value of field DueDate</value>
    Public Property DueDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_DueDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_DueDate" ) ) Then
                    Throw New ExpressionFoundException( "DueDate" )
                End If
                ' Assign the new value to the field
                m_DueDate = value
                ' Mark the field as dirty
                DirtyFields( "DueDate" ) = "DueDate"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_DueDate"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field ChequeNo
    ''' </summary>
    ''' <value>The value of field ChequeNo</value>
    Public Property ChequeNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_ChequeNo
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is accepted and stored as is. No length or null check is made before the
            ' value goes into AssignmentParams.
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_ChequeNo" ) ) Then
                    Throw New ExpressionFoundException( "ChequeNo" )
                End If
                ' Assign the new value to the field
                m_ChequeNo = value
                ' Mark the field as dirty
                DirtyFields( "ChequeNo" ) = "ChequeNo"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_ChequeNo"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field ChequeDate
    ''' </summary>
    ''' <value>The value of field ChequeDate</value>
    Public Property ChequeDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ChequeDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_ChequeDate" ) ) Then
                    Throw New ExpressionFoundException( "ChequeDate" )
                End If
                ' Assign the new value to the field
                m_ChequeDate = value
                ' Mark the field as dirty
                DirtyFields( "ChequeDate" ) = "ChequeDate"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_ChequeDate"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field ChequeAmount
    ''' </summary>
    ''' <value>The value of field ChequeAmount</value>
    Public Property ChequeAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ChequeAmount
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Double)
            ' Any Double is accepted, including negative values and NaN, because no range check is
            ' made here.
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_ChequeAmount" ) ) Then
                    Throw New ExpressionFoundException( "ChequeAmount" )
                End If
                ' Assign the new value to the field
                m_ChequeAmount = value
                ' Mark the field as dirty
                DirtyFields( "ChequeAmount" ) = "ChequeAmount"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_ChequeAmount"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field Station
    ''' </summary>
    ''' <value>The value of field Station</value>
    Public Property Station() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_Station
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Byte)
            ' The Byte type limits the value to 0 to 255. A wider value has to be converted by the
            ' caller, and that conversion throws on overflow before this setter runs.
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_Station" ) ) Then
                    Throw New ExpressionFoundException( "Station" )
                End If
                ' Assign the new value to the field
                m_Station = value
                ' Mark the field as dirty
                DirtyFields( "Station" ) = "Station"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_Station"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field PaymentMode
    ''' </summary>
    ''' <value>The value of field PaymentMode</value>
    Public Property PaymentMode() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_PaymentMode" ) ) Then
                    Throw New ExpressionFoundException( "PaymentMode" )
                End If
                ' Assign the new value to the field
                m_PaymentMode = value
                ' Mark the field as dirty
                DirtyFields( "PaymentMode" ) = "PaymentMode"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_PaymentMode"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field LastModifiedDate
    ''' </summary>
    ''' <value>The value of field LastModifiedDate</value>
    Public Property LastModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_LastModifiedDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_LastModifiedDate" ) ) Then
                    Throw New ExpressionFoundException( "LastModifiedDate" )
                End If
                ' Assign the new value to the field
                m_LastModifiedDate = value
                ' Mark the field as dirty
                DirtyFields( "LastModifiedDate" ) = "LastModifiedDate"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_LastModifiedDate"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field LastModifiedUser
    ''' </summary>
    ''' <value>The value of field LastModifiedUser</value>
    Public Property LastModifiedUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_LastModifiedUser
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_LastModifiedUser" ) ) Then
                    Throw New ExpressionFoundException( "LastModifiedUser" )
                End If
                ' Assign the new value to the field
                m_LastModifiedUser = value
                ' Mark the field as dirty
                DirtyFields( "LastModifiedUser" ) = "LastModifiedUser"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_LastModifiedUser"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field TransactionValidity
    ''' </summary>
    ''' <value>The value of field TransactionValidity</value>
    Public Property TransactionValidity() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_TransactionValidity" ) ) Then
                    Throw New ExpressionFoundException( "TransactionValidity" )
                End If
                ' Assign the new value to the field
                m_TransactionValidity = value
                ' Mark the field as dirty
                DirtyFields( "TransactionValidity" ) = "TransactionValidity"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_TransactionValidity"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field Status
    ''' </summary>
    ''' <value>The value of field Status</value>
    Public Property Status() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_Status" ) ) Then
                    Throw New ExpressionFoundException( "Status" )
                End If
                ' Assign the new value to the field
                m_Status = value
                ' Mark the field as dirty
                DirtyFields( "Status" ) = "Status"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_Status"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field CreatedDate
    ''' </summary>
    ''' <value>The value of field CreatedDate</value>
    Public Property CreatedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreatedDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_CreatedDate" ) ) Then
                    Throw New ExpressionFoundException( "CreatedDate" )
                End If
                ' Assign the new value to the field
                m_CreatedDate = value
                ' Mark the field as dirty
                DirtyFields( "CreatedDate" ) = "CreatedDate"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_CreatedDate"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field CreatedUser
    ''' </summary>
    ''' <value>The value of field CreatedUser</value>
    Public Property CreatedUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedUser
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_CreatedUser" ) ) Then
                    Throw New ExpressionFoundException( "CreatedUser" )
                End If
                ' Assign the new value to the field
                m_CreatedUser = value
                ' Mark the field as dirty
                DirtyFields( "CreatedUser" ) = "CreatedUser"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_CreatedUser"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field ShiftNumber
    ''' </summary>
    ''' <value>The value of field ShiftNumber</value>
    Public Property ShiftNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ShiftNumber
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_ShiftNumber" ) ) Then
                    Throw New ExpressionFoundException( "ShiftNumber" )
                End If
                ' Assign the new value to the field
                m_ShiftNumber = value
                ' Mark the field as dirty
                DirtyFields( "ShiftNumber" ) = "ShiftNumber"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_ShiftNumber"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for field ShiftDate
    ''' </summary>
    ''' <value>The value of field ShiftDate</value>
    Public Property ShiftDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ShiftDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                ' Throw an exception if the field is specified in the ExpressionParams collection.
                If ( ExpressionParams.ContainsKey( "@param_ShiftDate" ) ) Then
                    Throw New ExpressionFoundException( "ShiftDate" )
                End If
                ' Assign the new value to the field
                m_ShiftDate = value
                ' Mark the field as dirty
                DirtyFields( "ShiftDate" ) = "ShiftDate"
                ' Update the actual value in the parameterized query collection.
                AssignmentParams(  "@param_ShiftDate"  ) = value
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException()
            End If
        End Set
    End Property

#End Region
    
    
    ''' <summary>
    ''' Initializes a new instance of the GenericAdvanceChequeInfo4Customer object.
    ''' </summary>
    Protected Sub New( ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing) 
        
        ' MyBase.New must be the first statement of a Visual Basic constructor, so Table can be
        ' assigned only after the base constructor has run.
        MyBase.New( Connection, Transaction )
        ' This name is the table reported in the missing-field message that
        ' SetFieldValuesToFieldMembers builds.
        Me.Table = "AdvanceChequeInfo4Customer"
    
    End Sub
    
    ''' <summary>
    ''' Initializes a new instance and load the values of one specific row in the DB.
    ''' </summary>
    ''' <param name="Condition">The filtering condition for the data to load. The condition should be written in SQL syntax.
    ''' </param>
    ''' <param name="Connection">A DBConnection object representing the connection to be used by the DataTransferObject </param>
    ''' <param name="Transaction">An optional parameter passed for supporting transaction. The default value is Nothing.</param>
    ''' <param name="IsLockRequired">True if a lock has to be acquired for the selected record.</param>
    Protected Sub New( ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        
        ' The base constructor receives the SQL Condition, the optional transaction and the lock
        ' flag. Table is set only after it returns, because MyBase.New has to come first.
        MyBase.New( Condition, Connection, Transaction, IsLockRequired )
        ' This name is the table reported in the missing-field message that
        ' SetFieldValuesToFieldMembers builds.
        Me.Table = "AdvanceChequeInfo4Customer"
    
    End Sub
    
    #Region "Methods for loading values"
    ''' <summary>
    ''' Set the values into the internal field members from a DataReader object.
    ''' </summary>
    ''' <param name="Reader">An object implementing IDataReader interface</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers( ByVal Reader As IDataReader ) 
        
        ' Loading writes the private fields directly. It skips the IsAffected and ExpressionParams
        ' checks and adds nothing to DirtyFields or AssignmentParams, so this method marks no
        ' field dirty.
        Try
        
            ' A NULL column leaves the field untouched rather than clearing it. On a new instance
            ' that means the type default: 0, Nothing, False or DateTime.MinValue. On a reused
            ' instance it keeps the value from the earlier load. Every column named here must be
            ' in the reader's result set, because GetOrdinal throws IndexOutOfRangeException for
            ' an unknown name.
            If Not Reader.IsDBNull( Reader.GetOrdinal("Id") ) Then
                ' CType converts the Object from GetValue, so a wider numeric column still loads
                ' as long as the value fits. A bigint holding 3000000000, for example, does not
                ' fit in an Integer and throws OverflowException, which reaches the general catch
                ' below.
                m_Id = CType( Reader.GetValue( Reader.GetOrdinal("Id") ), Integer )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("CustomerCode") ) Then
                m_CustomerCode = CType( Reader.GetValue( Reader.GetOrdinal("CustomerCode") ), Integer )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("SalesmanCode") ) Then
                m_SalesmanCode = CType( Reader.GetValue( Reader.GetOrdinal("SalesmanCode") ), Integer )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("CustomerBankCode") ) Then
                m_CustomerBankCode = CType( Reader.GetValue( Reader.GetOrdinal("CustomerBankCode") ), Integer )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("AreaCode") ) Then
                m_AreaCode = CType( Reader.GetValue( Reader.GetOrdinal("AreaCode") ), Integer )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("ReceivedDate") ) Then
                m_ReceivedDate = CType( Reader.GetValue( Reader.GetOrdinal("ReceivedDate") ), DateTime )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("DueDate") ) Then
                m_DueDate = CType( Reader.GetValue( Reader.GetOrdinal("DueDate") ), DateTime )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("ChequeNo") ) Then
                m_ChequeNo = CType( Reader.GetValue( Reader.GetOrdinal("ChequeNo") ), String )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("ChequeDate") ) Then
                m_ChequeDate = CType( Reader.GetValue( Reader.GetOrdinal("ChequeDate") ), DateTime )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("ChequeAmount") ) Then
                ' ChequeAmount is kept as a Double. A decimal or other numeric column is converted
                ' by CType, and a value that cannot be converted throws InvalidCastException into
                ' the general catch.
                m_ChequeAmount = CType( Reader.GetValue( Reader.GetOrdinal("ChequeAmount") ), Double )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("Station") ) Then
                ' Byte holds 0 to 255, so a stored value such as 300 or -1 throws
                ' OverflowException here and the load stops at this column. PaymentMode and Status
                ' follow the same limit.
                m_Station = CType( Reader.GetValue( Reader.GetOrdinal("Station") ), Byte )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("PaymentMode") ) Then
                m_PaymentMode = CType( Reader.GetValue( Reader.GetOrdinal("PaymentMode") ), Byte )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("LastModifiedDate") ) Then
                m_LastModifiedDate = CType( Reader.GetValue( Reader.GetOrdinal("LastModifiedDate") ), DateTime )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("LastModifiedUser") ) Then
                m_LastModifiedUser = CType( Reader.GetValue( Reader.GetOrdinal("LastModifiedUser") ), String )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("TransactionValidity") ) Then
                ' CType to Boolean accepts a bit column or a number, and any nonzero number
                ' becomes True.
                m_TransactionValidity = CType( Reader.GetValue( Reader.GetOrdinal("TransactionValidity") ), Boolean )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("Status") ) Then
                m_Status = CType( Reader.GetValue( Reader.GetOrdinal("Status") ), Byte )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("CreatedDate") ) Then
                m_CreatedDate = CType( Reader.GetValue( Reader.GetOrdinal("CreatedDate") ), DateTime )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("CreatedUser") ) Then
                m_CreatedUser = CType( Reader.GetValue( Reader.GetOrdinal("CreatedUser") ), String )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("ShiftNumber") ) Then
                m_ShiftNumber = CType( Reader.GetValue( Reader.GetOrdinal("ShiftNumber") ), Integer )
            End If
            
            If Not Reader.IsDBNull( Reader.GetOrdinal("ShiftDate") ) Then
                m_ShiftDate = CType( Reader.GetValue( Reader.GetOrdinal("ShiftDate") ), DateTime )
            End If
        Catch exp As System.IndexOutOfRangeException
            ' The reader is closed on any failure, so the caller cannot keep reading from it after
            ' this method throws. On success it is left open. Fields assigned before the failing
            ' column keep their new values, so a failed load can leave the record partly filled.
            Reader.Close()
            ' Here IndexOutOfRangeException comes from GetOrdinal on a column missing from the
            ' result set. Its message is placed in the text as the field name, and the original
            ' exception is not attached as the inner exception.
            Throw New System.ApplicationException("The Field " & exp.Message & " does not exist in table " & Table)
        Catch exp2 As System.Exception
            ' Any other failure, such as an OverflowException or InvalidCastException from a
            ' conversion above, is rethrown after the reader is closed.
            Reader.Close()
            Throw exp2
        End Try
    End Sub 
    #End Region 
    
End Class

#End Region

#End Region
