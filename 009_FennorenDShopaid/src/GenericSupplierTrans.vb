' Maps one row of the SupplierTrans table onto typed private fields and exposes each one through a
' property guarded by IsAffected, building on GenericWrapper for the connection, the transaction
' and the DirtyFields, AssignmentParams and ExpressionParams collections used here. Column values
' come in through SetFieldValuesToFieldMembers, which copies each non-null column from a data
' reader straight into its field without marking anything as changed. Changes flow the other way:
' each property setter, or SetProperties for a whole Hashtable at once, records the column name in
' DirtyFields and the value in AssignmentParams under an "@param_" key. GetProperties reads
' current values back by reflection into a caller's Hashtable.
Option Explicit On 
Imports System.Data.SqlClient
Imports Fennoren
Imports System.Data
Imports System.Reflection
''' <summary>
''' Represents a row in the table SupplierTrans and enables CRUD operations
''' </summary>
<System.Serializable()> Public MustInherit Class GenericSupplierTrans
    Inherits GenericWrapper
#Region "Constructor"
    ''' <summary>
    ''' Builds the wrapper with no row condition. Table is set only after the base constructor
    ''' returns, so the base constructor itself runs before this class has given its table name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)   'Call the base class constructor.
        Me.Table = "SupplierTrans"
    End Sub

    ''' <summary>
    ''' Passes the row Condition and the lock flag to the base constructor unchanged, with
    ''' Transaction defaulting to Nothing and IsLockRequired to False. As in the other constructor,
    ''' Table is assigned only afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "SupplierTrans"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the private fields, column by column. Every listed
    ''' column must be in the result set, because GetOrdinal throws IndexOutOfRangeException for a
    ''' missing name. A NULL column is skipped, so its field keeps its previous value, which on a
    ''' fresh object is Nothing, zero or DateTime.MinValue. Fields are written directly rather than
    ''' through the properties, so loading neither checks IsAffected nor touches DirtyFields or
    ''' AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name twice, once for the null test and once for the
            ' read. The reader must already be on a row, because this method never calls Read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then m_Suppliercode = Reader.GetValue(Reader.GetOrdinal("Suppliercode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then m_MonthOfStatistics = Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionid")) Then m_Transactionid = Reader.GetValue(Reader.GetOrdinal("Transactionid"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasevaluetoday")) Then m_Purchasevaluetoday = Reader.GetValue(Reader.GetOrdinal("Purchasevaluetoday"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasevalueuptopreviousday")) Then m_Purchasevalueuptopreviousday = Reader.GetValue(Reader.GetOrdinal("Purchasevalueuptopreviousday"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasevalueuptopreviousmonth")) Then m_Purchasevalueuptopreviousmonth = Reader.GetValue(Reader.GetOrdinal("Purchasevalueuptopreviousmonth"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxpaidtoday")) Then m_Taxpaidtoday = Reader.GetValue(Reader.GetOrdinal("Taxpaidtoday"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxpaiduptopreviousday")) Then m_Taxpaiduptopreviousday = Reader.GetValue(Reader.GetOrdinal("Taxpaiduptopreviousday"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxpaiduptopreviousmonth")) Then m_Taxpaiduptopreviousmonth = Reader.GetValue(Reader.GetOrdinal("Taxpaiduptopreviousmonth"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastbill")) Then m_Lastbill = Reader.GetValue(Reader.GetOrdinal("Lastbill"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCQty")) Then m_DCQty = Reader.GetValue(Reader.GetOrdinal("DCQty"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Openingbalance")) Then m_Openingbalance = Reader.GetValue(Reader.GetOrdinal("Openingbalance"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Closingbalance")) Then m_Closingbalance = Reader.GetValue(Reader.GetOrdinal("Closingbalance"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salevalue")) Then m_Salevalue = Reader.GetValue(Reader.GetOrdinal("Salevalue"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNDate")) Then m_LastGRNDate = Reader.GetValue(Reader.GetOrdinal("LastGRNDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseCount")) Then m_PurchaseCount = Reader.GetValue(Reader.GetOrdinal("PurchaseCount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnAdjustedReturnCount")) Then m_UnAdjustedReturnCount = Reader.GetValue(Reader.GetOrdinal("UnAdjustedReturnCount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierDCCount")) Then m_SupplierDCCount = Reader.GetValue(Reader.GetOrdinal("SupplierDCCount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPendingCreditDebitNote")) Then m_NoOfPendingCreditDebitNote = Reader.GetValue(Reader.GetOrdinal("NoOfPendingCreditDebitNote"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingCreditDebitNoteValue")) Then m_PendingCreditDebitNoteValue = Reader.GetValue(Reader.GetOrdinal("PendingCreditDebitNoteValue"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPendingCheques")) Then m_NoOfPendingCheques = Reader.GetValue(Reader.GetOrdinal("NoOfPendingCheques"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPendingInvoices")) Then m_NoOfPendingInvoices = Reader.GetValue(Reader.GetOrdinal("NoOfPendingInvoices"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingAcknowledgementQty")) Then m_PendingAcknowledgementQty = Reader.GetValue(Reader.GetOrdinal("PendingAcknowledgementQty"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingAcknowledgementValue")) Then m_PendingAcknowledgementValue = Reader.GetValue(Reader.GetOrdinal("PendingAcknowledgementValue"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastPONumber")) Then m_LastPONumber = Reader.GetValue(Reader.GetOrdinal("LastPONumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastPODate")) Then m_LastPODate = Reader.GetValue(Reader.GetOrdinal("LastPODate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastPOValue")) Then m_LastPOValue = Reader.GetValue(Reader.GetOrdinal("LastPOValue"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingPOCount")) Then m_PendingPOCount = Reader.GetValue(Reader.GetOrdinal("PendingPOCount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueDate")) Then m_LastIssueDate = Reader.GetValue(Reader.GetOrdinal("LastIssueDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueNumber")) Then m_LastIssueNumber = Reader.GetValue(Reader.GetOrdinal("LastIssueNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueValue")) Then m_LastIssueValue = Reader.GetValue(Reader.GetOrdinal("LastIssueValue"))
        Catch ex As System.Exception
            ' Any failure, such as a missing column or a failed implicit conversion, goes to the
            ' caller. Fields assigned before the failing column keep their new values, so the
            ' object can be left partly loaded.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Bulk form of the property setters: each key of PropertyTable is registered in DirtyFields
    ''' and its value is stored in AssignmentParams. Unlike the setters, it checks neither
    ''' IsAffected nor ExpressionParams, and it does not update the private fields. Getters
    ''' therefore keep returning the loaded values. An empty table changes nothing, and keys are not
    ''' checked against real columns.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try

            For Each PropertyName In PropertyTable.Keys
                ' DirtyFields keeps the key exactly as given, spaces included, while the parameter
                ' name below has its spaces removed. A key "Last bill" gives DirtyFields("Last
                ' bill") = "Last bill" and AssignmentParams("@param_Lastbill").
                DirtyFields(PropertyName) = "" & PropertyName & ""
                ' The parameter name is built the same way the setters build theirs, so a
                ' "Suppliercode" key here and the Suppliercode setter both write
                ' "@param_Suppliercode", and the later write decides the stored value.
                Me.AssignmentParams.Item("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable.Item(PropertyName)
            Next
        Catch ex As System.Exception
            ' Entries processed before a failing key have already been recorded in DirtyFields and
            ' AssignmentParams, and they stay recorded.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place. For each key, the entry's old value is replaced with the
    ''' value of the public property whose name is the key with spaces removed. The lookup uses the
    ''' runtime type, so properties declared by a derived class are found too. Each read goes
    ''' through the getter, so a NoCurrentSupplierTransException surfaces here when IsAffected is
    ''' true.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim TempTable As New Hashtable
        Dim CurObj As Type
        Dim CurProperty As PropertyInfo

        Try
            CurObj = Me.GetType()

            ' The keys are copied into a separate table first. Assigning PropertyTable.Item while
            ' enumerating PropertyTable.Keys would invalidate the enumerator and throw
            ' InvalidOperationException. Only the copied keys are used; the copied values are
            ' ignored.
            For Each PropertyName In PropertyTable.Keys
                TempTable.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next

            For Each PropertyName In TempTable.Keys
                ' GetProperty matches names case-sensitively. "Supplier code" becomes
                ' "Suppliercode" and returns m_Suppliercode, but "supplier code" becomes
                ' "suppliercode", which finds nothing and leads to the exception below.
                CurProperty = CurObj.GetProperty(Replace(PropertyName, " ", ""))
                If Not CurProperty Is Nothing Then
                    PropertyTable.Item(PropertyName) = CurProperty.GetValue(Me, Nothing)
                Else
                    ' Processing stops at the first unknown name. Entries handled before it have
                    ' already been overwritten in PropertyTable, so the caller can be left with a
                    ' partly filled table.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type SupplierTrans", Replace(PropertyName, " ", ""), "SupplierTrans")
                End If
            Next
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub


#End Region


#Region "Public Properties"

    ''' <summary>
    ''' Backing field for Suppliercode; it stays Nothing when the loaded column is NULL. This
    ''' property shows the shape every property below repeats: both getter and setter refuse to run
    ''' while IsAffected is true, and the setter records the change for the base class.
    ''' </summary>
    Private m_Suppliercode As String
    Public Property Suppliercode() As String
        Get
            ' IsAffected is checked on every read. Once it is true, a value loaded earlier can no
            ' longer be reached through the property, even though the field still holds it.
            If Not IsAffected Then
                Return m_Suppliercode
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As String)

            ' Both checks run before any state changes, so a rejected assignment leaves the field,
            ' DirtyFields and AssignmentParams as they were.
            If Not IsAffected Then
                ' ExpressionParams uses the same "@param_" key form as AssignmentParams, so this
                ' setter never adds a value under a key that ExpressionParams already holds.
                If Me.ExpressionParams.ContainsKey("@param_" & "Suppliercode") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Suppliercode")
                End If
                m_Suppliercode = Value 'Assign the value to the field member. 
                Me.DirtyFields("Suppliercode") = "Suppliercode" 'Register the property as assigned value
                ' The value is stored exactly as given, so assigning Nothing records a Nothing
                ' value rather than skipping the parameter.
                Me.AssignmentParams("@param_" & "Suppliercode") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because Date is a value type, this holds DateTime.MinValue rather than Nothing until a value
    ''' is loaded or assigned. The setter stores the full Date, including its time of day.
    ''' </summary>
    Private m_MonthOfStatistics As Date
    Public Property MonthOfStatistics() As Date
        Get
            If Not IsAffected Then
                Return m_MonthOfStatistics
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Date)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "MonthOfStatistics") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("MonthOfStatistics")
                End If
                m_MonthOfStatistics = Value 'Assign the value to the field member. 
                Me.DirtyFields("MonthOfStatistics") = "MonthOfStatistics" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "MonthOfStatistics") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 when the column is NULL on a fresh object. The loader converts the column's
    ''' Object value implicitly, so a value outside the Int32 range would raise an OverflowException
    ''' there.
    ''' </summary>
    Private m_Transactionid As Int32
    Public Property Transactionid() As Int32
        Get
            If Not IsAffected Then
                Return m_Transactionid
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Int32)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Transactionid") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Transactionid")
                End If
                m_Transactionid = Value 'Assign the value to the field member. 
                Me.DirtyFields("Transactionid") = "Transactionid" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Transactionid") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' If the column is a decimal type, loading converts it to Double, so a value such as 0.1 is
    ''' held only approximately.
    ''' </summary>
    Private m_Purchasevaluetoday As Double
    Public Property Purchasevaluetoday() As Double
        Get
            If Not IsAffected Then
                Return m_Purchasevaluetoday
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Purchasevaluetoday") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Purchasevaluetoday")
                End If
                m_Purchasevaluetoday = Value 'Assign the value to the field member. 
                Me.DirtyFields("Purchasevaluetoday") = "Purchasevaluetoday" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Purchasevaluetoday") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of Purchasevaluetoday. Nothing in this class adds the daily figure into
    ''' this running figure, so keeping the two consistent rests with whoever assigns them.
    ''' </summary>
    Private m_Purchasevalueuptopreviousday As Double
    Public Property Purchasevalueuptopreviousday() As Double
        Get
            If Not IsAffected Then
                Return m_Purchasevalueuptopreviousday
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Purchasevalueuptopreviousday") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Purchasevalueuptopreviousday")
                End If
                m_Purchasevalueuptopreviousday = Value 'Assign the value to the field member. 
                Me.DirtyFields("Purchasevalueuptopreviousday") = "Purchasevalueuptopreviousday" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Purchasevalueuptopreviousday") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the other Double fields, this starts at 0. An unloaded object, a NULL column and a
    ''' stored 0 all read back as 0 through the getter.
    ''' </summary>
    Private m_Purchasevalueuptopreviousmonth As Double
    Public Property Purchasevalueuptopreviousmonth() As Double
        Get
            If Not IsAffected Then
                Return m_Purchasevalueuptopreviousmonth
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Purchasevalueuptopreviousmonth") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Purchasevalueuptopreviousmonth")
                End If
                m_Purchasevalueuptopreviousmonth = Value 'Assign the value to the field member. 
                Me.DirtyFields("Purchasevalueuptopreviousmonth") = "Purchasevalueuptopreviousmonth" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Purchasevalueuptopreviousmonth") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning the value the field already holds still marks it in DirtyFields and
    ''' AssignmentParams, because the setter never compares the old and new values.
    ''' </summary>
    Private m_Taxpaidtoday As Double
    Public Property Taxpaidtoday() As Double
        Get
            If Not IsAffected Then
                Return m_Taxpaidtoday
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Taxpaidtoday") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Taxpaidtoday")
                End If
                m_Taxpaidtoday = Value 'Assign the value to the field member. 
                Me.DirtyFields("Taxpaidtoday") = "Taxpaidtoday" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Taxpaidtoday") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter spells the name as a literal in three places: the ExpressionParams key, the
    ''' DirtyFields entry and the AssignmentParams key. Renaming the property means changing all
    ''' three together.
    ''' </summary>
    Private m_Taxpaiduptopreviousday As Double
    Public Property Taxpaiduptopreviousday() As Double
        Get
            If Not IsAffected Then
                Return m_Taxpaiduptopreviousday
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Taxpaiduptopreviousday") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Taxpaiduptopreviousday")
                End If
                m_Taxpaiduptopreviousday = Value 'Assign the value to the field member. 
                Me.DirtyFields("Taxpaiduptopreviousday") = "Taxpaiduptopreviousday" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Taxpaiduptopreviousday") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The loader's column name, the property name that GetProperties resolves and the DirtyFields
    ''' key all spell "Taxpaiduptopreviousmonth" the same way. A rename has to touch all of them to
    ''' keep the three paths aligned.
    ''' </summary>
    Private m_Taxpaiduptopreviousmonth As Double
    Public Property Taxpaiduptopreviousmonth() As Double
        Get
            If Not IsAffected Then
                Return m_Taxpaiduptopreviousmonth
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Taxpaiduptopreviousmonth") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Taxpaiduptopreviousmonth")
                End If
                m_Taxpaiduptopreviousmonth = Value 'Assign the value to the field member. 
                Me.DirtyFields("Taxpaiduptopreviousmonth") = "Taxpaiduptopreviousmonth" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Taxpaiduptopreviousmonth") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A NULL column leaves this Nothing on a fresh object, and GetProperties then puts Nothing
    ''' into the caller's table for a "Lastbill" key.
    ''' </summary>
    Private m_Lastbill As String
    Public Property Lastbill() As String
        Get
            If Not IsAffected Then
                Return m_Lastbill
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As String)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Lastbill") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Lastbill")
                End If
                m_Lastbill = Value 'Assign the value to the field member. 
                Me.DirtyFields("Lastbill") = "Lastbill" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Lastbill") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Quantity held as a Double, so a fractional quantity such as 2.5 loads and is recorded
    ''' without truncation. It reads 0 when the column is NULL on a fresh object.
    ''' </summary>
    Private m_DCQty As Double
    Public Property DCQty() As Double
        Get
            If Not IsAffected Then
                Return m_DCQty
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "DCQty") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("DCQty")
                End If
                m_DCQty = Value 'Assign the value to the field member. 
                Me.DirtyFields("DCQty") = "DCQty" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "DCQty") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Double, including negative values, NaN and infinity. No range check
    ''' happens before the value reaches AssignmentParams.
    ''' </summary>
    Private m_Openingbalance As Double
    Public Property Openingbalance() As Double
        Get
            If Not IsAffected Then
                Return m_Openingbalance
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Openingbalance") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Openingbalance")
                End If
                m_Openingbalance = Value 'Assign the value to the field member. 
                Me.DirtyFields("Openingbalance") = "Openingbalance" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Openingbalance") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not derived from Openingbalance or any other field; this class stores whatever was loaded or
    ''' assigned. Loading an opening balance of 100 and then assigning 80 here marks only
    ''' Closingbalance as dirty.
    ''' </summary>
    Private m_Closingbalance As Double
    Public Property Closingbalance() As Double
        Get
            If Not IsAffected Then
                Return m_Closingbalance
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Closingbalance") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Closingbalance")
                End If
                m_Closingbalance = Value 'Assign the value to the field member. 
                Me.DirtyFields("Closingbalance") = "Closingbalance" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Closingbalance") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    Private m_Salevalue As Double
    Public Property Salevalue() As Double
        Get
            If Not IsAffected Then
                Return m_Salevalue
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "Salevalue") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("Salevalue")
                End If
                m_Salevalue = Value 'Assign the value to the field member. 
                Me.DirtyFields("Salevalue") = "Salevalue" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "Salevalue") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The loader skips a NULL LastGRNDate column. On a fresh object the getter then returns
    ''' DateTime.MinValue, which callers cannot tell apart from a stored value of that same date.
    ''' </summary>
    Private m_LastGRNDate As Date
    Public Property LastGRNDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastGRNDate
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Date)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "LastGRNDate") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("LastGRNDate")
                End If
                m_LastGRNDate = Value 'Assign the value to the field member. 
                Me.DirtyFields("LastGRNDate") = "LastGRNDate" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "LastGRNDate") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' If the column holds a fractional number, the loader's implicit conversion to Int32 rounds
    ''' half to even: 2.5 loads as 2 and 3.5 loads as 4.
    ''' </summary>
    Private m_PurchaseCount As Int32
    Public Property PurchaseCount() As Int32
        Get
            If Not IsAffected Then
                Return m_PurchaseCount
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Int32)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "PurchaseCount") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("PurchaseCount")
                End If
                m_PurchaseCount = Value 'Assign the value to the field member. 
                Me.DirtyFields("PurchaseCount") = "PurchaseCount" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "PurchaseCount") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    Private m_UnAdjustedReturnCount As Int32
    Public Property UnAdjustedReturnCount() As Int32
        Get
            If Not IsAffected Then
                Return m_UnAdjustedReturnCount
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Int32)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "UnAdjustedReturnCount") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("UnAdjustedReturnCount")
                End If
                m_UnAdjustedReturnCount = Value 'Assign the value to the field member. 
                Me.DirtyFields("UnAdjustedReturnCount") = "UnAdjustedReturnCount" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "UnAdjustedReturnCount") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check keeps this count non-negative. The setter accepts a value such as -1 and records it
    ''' as dirty like any other.
    ''' </summary>
    Private m_SupplierDCCount As Int32
    Public Property SupplierDCCount() As Int32
        Get
            If Not IsAffected Then
                Return m_SupplierDCCount
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Int32)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "SupplierDCCount") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("SupplierDCCount")
                End If
                m_SupplierDCCount = Value 'Assign the value to the field member. 
                Me.DirtyFields("SupplierDCCount") = "SupplierDCCount" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "SupplierDCCount") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set independently of PendingCreditDebitNoteValue, and nothing here keeps the two consistent,
    ''' so a count of 0 alongside a non-zero value is possible.
    ''' </summary>
    Private m_NoOfPendingCreditDebitNote As Int32
    Public Property NoOfPendingCreditDebitNote() As Int32
        Get
            If Not IsAffected Then
                Return m_NoOfPendingCreditDebitNote
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Int32)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "NoOfPendingCreditDebitNote") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("NoOfPendingCreditDebitNote")
                End If
                m_NoOfPendingCreditDebitNote = Value 'Assign the value to the field member. 
                Me.DirtyFields("NoOfPendingCreditDebitNote") = "NoOfPendingCreditDebitNote" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "NoOfPendingCreditDebitNote") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A GetProperties key may contain spaces. "Pending Credit Debit Note Value" resolves to this
    ''' property once the spaces are removed.
    ''' </summary>
    Private m_PendingCreditDebitNoteValue As Double
    Public Property PendingCreditDebitNoteValue() As Double
        Get
            If Not IsAffected Then
                Return m_PendingCreditDebitNoteValue
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "PendingCreditDebitNoteValue") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("PendingCreditDebitNoteValue")
                End If
                m_PendingCreditDebitNoteValue = Value 'Assign the value to the field member. 
                Me.DirtyFields("PendingCreditDebitNoteValue") = "PendingCreditDebitNoteValue" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "PendingCreditDebitNoteValue") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Once IsAffected is true, reading this throws NoCurrentSupplierTransException instead of
    ''' returning 0. Callers have to check the object's state before reading rather than rely on a
    ''' default value.
    ''' </summary>
    Private m_NoOfPendingCheques As Int32
    Public Property NoOfPendingCheques() As Int32
        Get
            If Not IsAffected Then
                Return m_NoOfPendingCheques
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Int32)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "NoOfPendingCheques") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("NoOfPendingCheques")
                End If
                m_NoOfPendingCheques = Value 'Assign the value to the field member. 
                Me.DirtyFields("NoOfPendingCheques") = "NoOfPendingCheques" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "NoOfPendingCheques") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value placed in AssignmentParams is the boxed Int32 from the setter; this class does not
    ''' convert it to any column type.
    ''' </summary>
    Private m_NoOfPendingInvoices As Int32
    Public Property NoOfPendingInvoices() As Int32
        Get
            If Not IsAffected Then
                Return m_NoOfPendingInvoices
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Int32)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "NoOfPendingInvoices") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("NoOfPendingInvoices")
                End If
                m_NoOfPendingInvoices = Value 'Assign the value to the field member. 
                Me.DirtyFields("NoOfPendingInvoices") = "NoOfPendingInvoices" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "NoOfPendingInvoices") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Quantity kept as a Double, like DCQty. It is stored separately from
    ''' PendingAcknowledgementValue, and no code here relates the two.
    ''' </summary>
    Private m_PendingAcknowledgementQty As Double
    Public Property PendingAcknowledgementQty() As Double
        Get
            If Not IsAffected Then
                Return m_PendingAcknowledgementQty
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "PendingAcknowledgementQty") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("PendingAcknowledgementQty")
                End If
                m_PendingAcknowledgementQty = Value 'Assign the value to the field member. 
                Me.DirtyFields("PendingAcknowledgementQty") = "PendingAcknowledgementQty" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "PendingAcknowledgementQty") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    Private m_PendingAcknowledgementValue As Double
    Public Property PendingAcknowledgementValue() As Double
        Get
            If Not IsAffected Then
                Return m_PendingAcknowledgementValue
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "PendingAcknowledgementValue") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("PendingAcknowledgementValue")
                End If
                m_PendingAcknowledgementValue = Value 'Assign the value to the field member. 
                Me.DirtyFields("PendingAcknowledgementValue") = "PendingAcknowledgementValue" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "PendingAcknowledgementValue") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' As a String, this keeps an assigned text value exactly as given: assigning "007" records
    ''' "007", not 7.
    ''' </summary>
    Private m_LastPONumber As String
    Public Property LastPONumber() As String
        Get
            If Not IsAffected Then
                Return m_LastPONumber
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As String)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "LastPONumber") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("LastPONumber")
                End If
                m_LastPONumber = Value 'Assign the value to the field member. 
                Me.DirtyFields("LastPONumber") = "LastPONumber" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "LastPONumber") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stores the Date including its time of day. A NULL column on load leaves the previous value
    ''' in place.
    ''' </summary>
    Private m_LastPODate As Date
    Public Property LastPODate() As Date
        Get
            If Not IsAffected Then
                Return m_LastPODate
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Date)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "LastPODate") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("LastPODate")
                End If
                m_LastPODate = Value 'Assign the value to the field member. 
                Me.DirtyFields("LastPODate") = "LastPODate" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "LastPODate") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike LastIssueValue, which is a Double, this is a String. A numeric column is converted to
    ''' its text form on load, and callers comparing it as a number must convert it themselves.
    ''' </summary>
    Private m_LastPOValue As String
    Public Property LastPOValue() As String
        Get
            If Not IsAffected Then
                Return m_LastPOValue
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As String)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "LastPOValue") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("LastPOValue")
                End If
                m_LastPOValue = Value 'Assign the value to the field member. 
                Me.DirtyFields("LastPOValue") = "LastPOValue" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "LastPOValue") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like every count here, this reads 0 when the column is NULL on a fresh object, the same as a
    ''' stored zero.
    ''' </summary>
    Private m_PendingPOCount As Int32
    Public Property PendingPOCount() As Int32
        Get
            If Not IsAffected Then
                Return m_PendingPOCount
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Int32)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "PendingPOCount") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("PendingPOCount")
                End If
                m_PendingPOCount = Value 'Assign the value to the field member. 
                Me.DirtyFields("PendingPOCount") = "PendingPOCount" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "PendingPOCount") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DirtyFields gets "LastIssueDate" as both key and value. SetProperties follows the same
    ''' pattern, storing each name as its own value.
    ''' </summary>
    Private m_LastIssueDate As Date
    Public Property LastIssueDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastIssueDate
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Date)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "LastIssueDate") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("LastIssueDate")
                End If
                m_LastIssueDate = Value 'Assign the value to the field member. 
                Me.DirtyFields("LastIssueDate") = "LastIssueDate" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "LastIssueDate") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing is accepted and recorded like any other value, because neither check in
    ''' the setter inspects Value.
    ''' </summary>
    Private m_LastIssueNumber As String
    Public Property LastIssueNumber() As String
        Get
            If Not IsAffected Then
                Return m_LastIssueNumber
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As String)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "LastIssueNumber") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("LastIssueNumber")
                End If
                m_LastIssueNumber = Value 'Assign the value to the field member. 
                Me.DirtyFields("LastIssueNumber") = "LastIssueNumber" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "LastIssueNumber") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the last column the loader reads. A new column needs a field, a property of this
    ''' same shape and a matching line in SetFieldValuesToFieldMembers, otherwise this class never
    ''' loads it.
    ''' </summary>
    Private m_LastIssueValue As Double
    Public Property LastIssueValue() As Double
        Get
            If Not IsAffected Then
                Return m_LastIssueValue
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Get
        Set(ByVal Value As Double)

            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" & "LastIssueValue") Then 'Check whether expression is used in the property
                    Throw New ExpressionFoundException("LastIssueValue")
                End If
                m_LastIssueValue = Value 'Assign the value to the field member. 
                Me.DirtyFields("LastIssueValue") = "LastIssueValue" 'Register the property as assigned value
                Me.AssignmentParams("@param_" & "LastIssueValue") = Value
            Else
                Throw New NoCurrentSupplierTransException()
            End If
        End Set
    End Property


#End Region

End Class
