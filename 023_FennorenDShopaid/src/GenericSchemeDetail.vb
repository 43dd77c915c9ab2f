<Serializable()> _
Public MustInherit Class GenericSchemeDetail
    Inherits GenericWrapper

#Region "Property Definitions"
    ''' <summary>
    ''' Backing fields hold the last loaded or assigned values. Until a row is read or a setter runs
    ''' they keep their type defaults: 0 for numbers, False for flags and Nothing for the two
    ''' strings.
    ''' </summary>
    Private m_Id As Integer
    Private m_SchemeCode As Integer
    Private m_FreeTag As Integer
    Private m_MasterType As Integer
    Private m_MasterCode As String
    Private m_ProductCode As Integer
    Private m_Quantity As Double
    Private m_PercentageOff As Double
    Private m_ValueOff As Double
    Private m_FreeMRPMode As Integer
    Private m_FromMRP As Double
    Private m_TOMRP As Double
    Private m_SchemeValidity As Boolean
    Private m_IsDeleted As Boolean
    Private m_FreeQuantity As Double
    Private m_DepartmentCode As Integer
    Private m_ClassCode As String
#End Region

#Region "Properties"


    ''' <summary>
    ''' Every property below follows the same pattern. The getter returns the backing field unless
    ''' IsAffected is set. The setter checks IsAffected, then ExpressionParams, and only then writes
    ''' the field and both change-tracking collections.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_Id
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                ' The expression check runs before any state changes. For example, if
                ' ExpressionParams already holds "@param_Id", setting Id = 5 throws
                ' ExpressionFoundException("Id"). In that case m_Id keeps its old value and
                ' neither DirtyFields nor AssignmentParams gains an entry.
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                End If
                m_Id = Value
                ' DirtyFields uses the property name as both key and value. Setting Id twice
                ' therefore writes the same key again, with the later value kept in m_Id and
                ' AssignmentParams.
                DirtyFields("Id") = "Id"
                ' The parameter name here is the same string tested against ExpressionParams
                ' above. Through this setter, a field can have an assigned value or an expression
                ' entry, but not both.
                AssignmentParams("@param_Id") = Value
            End If
        End Set
    End Property
    Public Property SchemeCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_SchemeCode
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_SchemeCode") Then
                    Throw New ExpressionFoundException("SchemeCode")
                End If
                m_SchemeCode = Value
                DirtyFields("SchemeCode") = "SchemeCode"
                AssignmentParams("@param_SchemeCode") = Value
            End If
        End Set
    End Property
    Public Property FreeTag() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_FreeTag
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_FreeTag") Then
                    Throw New ExpressionFoundException("FreeTag")
                End If
                m_FreeTag = Value
                DirtyFields("FreeTag") = "FreeTag"
                AssignmentParams("@param_FreeTag") = Value
            End If
        End Set
    End Property
    Public Property MasterType() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_MasterType
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_MasterType") Then
                    Throw New ExpressionFoundException("MasterType")
                End If
                m_MasterType = Value
                DirtyFields("MasterType") = "MasterType"
                AssignmentParams("@param_MasterType") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter accepts Nothing as well as any text, with no length or content checks. A Nothing
    ''' value is recorded in AssignmentParams like any other value.
    ''' </summary>
    Public Property MasterCode() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_MasterCode
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_MasterCode") Then
                    Throw New ExpressionFoundException("MasterCode")
                End If
                m_MasterCode = Value
                DirtyFields("MasterCode") = "MasterCode"
                AssignmentParams("@param_MasterCode") = Value
            End If
        End Set
    End Property
    Public Property ProductCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_ProductCode
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range checks are made, so zero, negative or fractional quantities are stored and recorded
    ''' exactly as given.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_Quantity
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                End If
                m_Quantity = Value
                DirtyFields("Quantity") = "Quantity"
                AssignmentParams("@param_Quantity") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The value is stored as given. Nothing here limits it to 0–100 or relates it to ValueOff, so
    ''' both can be set on the same row.
    ''' </summary>
    Public Property PercentageOff() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_PercentageOff
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_PercentageOff") Then
                    Throw New ExpressionFoundException("PercentageOff")
                End If
                m_PercentageOff = Value
                DirtyFields("PercentageOff") = "PercentageOff"
                AssignmentParams("@param_PercentageOff") = Value
            End If
        End Set
    End Property
    Public Property ValueOff() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_ValueOff
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_ValueOff") Then
                    Throw New ExpressionFoundException("ValueOff")
                End If
                m_ValueOff = Value
                DirtyFields("ValueOff") = "ValueOff"
                AssignmentParams("@param_ValueOff") = Value
            End If
        End Set
    End Property
    Public Property FreeMRPMode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_FreeMRPMode
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_FreeMRPMode") Then
                    Throw New ExpressionFoundException("FreeMRPMode")
                End If
                m_FreeMRPMode = Value
                DirtyFields("FreeMRPMode") = "FreeMRPMode"
                AssignmentParams("@param_FreeMRPMode") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' FromMRP and TOMRP are set independently. Nothing compares them, so a pair such as FromMRP =
    ''' 50 and TOMRP = 20 is accepted as is.
    ''' </summary>
    Public Property FromMRP() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_FromMRP
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_FromMRP") Then
                    Throw New ExpressionFoundException("FromMRP")
                End If
                m_FromMRP = Value
                DirtyFields("FromMRP") = "FromMRP"
                AssignmentParams("@param_FromMRP") = Value
            End If
        End Set
    End Property
    Public Property TOMRP() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_TOMRP
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_TOMRP") Then
                    Throw New ExpressionFoundException("TOMRP")
                End If
                m_TOMRP = Value
                DirtyFields("TOMRP") = "TOMRP"
                AssignmentParams("@param_TOMRP") = Value
            End If
        End Set
    End Property
    Public Property SchemeValidity() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_SchemeValidity
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_SchemeValidity") Then
                    Throw New ExpressionFoundException("SchemeValidity")
                End If
                m_SchemeValidity = Value
                DirtyFields("SchemeValidity") = "SchemeValidity"
                AssignmentParams("@param_SchemeValidity") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting this only changes the flag and marks it dirty like any other field. No row is
    ''' removed by this class.
    ''' </summary>
    Public Property IsDeleted() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_IsDeleted
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_IsDeleted") Then
                    Throw New ExpressionFoundException("IsDeleted")
                End If
                m_IsDeleted = Value
                DirtyFields("IsDeleted") = "IsDeleted"
                AssignmentParams("@param_IsDeleted") = Value
            End If
        End Set
    End Property
    Public Property FreeQuantity() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_FreeQuantity
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_FreeQuantity") Then
                    Throw New ExpressionFoundException("FreeQuantity")
                End If
                m_FreeQuantity = Value
                DirtyFields("FreeQuantity") = "FreeQuantity"
                AssignmentParams("@param_FreeQuantity") = Value
            End If
        End Set
    End Property
    Public Property DepartmentCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_DepartmentCode
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_DepartmentCode") Then
                    Throw New ExpressionFoundException("DepartmentCode")
                End If
                m_DepartmentCode = Value
                DirtyFields("DepartmentCode") = "DepartmentCode"
                AssignmentParams("@param_DepartmentCode") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like MasterCode, this accepts Nothing or any string and records it unchanged in
    ''' AssignmentParams.
    ''' </summary>
    Public Property ClassCode() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                Return m_ClassCode
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSchemeDetailException
            Else
                If ExpressionParams.ContainsKey("@param_ClassCode") Then
                    Throw New ExpressionFoundException("ClassCode")
                End If
                m_ClassCode = Value
                DirtyFields("ClassCode") = "ClassCode"
                AssignmentParams("@param_ClassCode") = Value
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so the base constructor runs before this
    ''' class names its table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "SchemeDetail"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged. As
    ''' in the other constructor, Table is set to "SchemeDetail" only after the base constructor has
    ''' finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SchemeDetail"
    End Sub

#End Region

#Region "Other Functions"
    ''' <summary>
    ''' Copies one row from a reader that the caller has already positioned on a record. Each column
    ''' is found by name with GetOrdinal and assigned straight to its backing field. This bypasses
    ''' the setters, so loading adds nothing to DirtyFields or AssignmentParams and is not blocked
    ''' by IsAffected. A NULL column is skipped, so its field keeps whatever it held before this
    ''' call.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetValue returns an Object, which is converted implicitly to the field's type on
            ' assignment. For example, a numeric column value of 12 lands in m_Id as Integer 12. A
            ' value that cannot be converted raises an exception that the second Catch handles.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeCode")) Then
                m_SchemeCode = Reader.GetValue(Reader.GetOrdinal("SchemeCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then
                m_FreeTag = Reader.GetValue(Reader.GetOrdinal("FreeTag"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterType")) Then
                m_MasterType = Reader.GetValue(Reader.GetOrdinal("MasterType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterCode")) Then
                ' When MasterCode is NULL, m_MasterCode stays as it was: Nothing on a fresh
                ' object, or the previous row's text if this object was loaded before.
                m_MasterCode = Reader.GetValue(Reader.GetOrdinal("MasterCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                m_Quantity = Reader.GetValue(Reader.GetOrdinal("Quantity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PercentageOff")) Then
                m_PercentageOff = Reader.GetValue(Reader.GetOrdinal("PercentageOff"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ValueOff")) Then
                m_ValueOff = Reader.GetValue(Reader.GetOrdinal("ValueOff"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeMRPMode")) Then
                m_FreeMRPMode = Reader.GetValue(Reader.GetOrdinal("FreeMRPMode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromMRP")) Then
                m_FromMRP = Reader.GetValue(Reader.GetOrdinal("FromMRP"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TOMRP")) Then
                m_TOMRP = Reader.GetValue(Reader.GetOrdinal("TOMRP"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeValidity")) Then
                ' The SchemeValidity and IsDeleted column values must convert to Boolean. A NULL
                ' leaves the flag at its prior value, which is False on a fresh object.
                m_SchemeValidity = Reader.GetValue(Reader.GetOrdinal("SchemeValidity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsDeleted")) Then
                m_IsDeleted = Reader.GetValue(Reader.GetOrdinal("IsDeleted"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQuantity")) Then
                m_FreeQuantity = Reader.GetValue(Reader.GetOrdinal("FreeQuantity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DepartmentCode")) Then
                m_DepartmentCode = Reader.GetValue(Reader.GetOrdinal("DepartmentCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ClassCode")) Then
                ' ClassCode is the last column read. Only if every lookup and conversion above
                ' succeeds does the method return normally, and in that case the reader is left
                ' open for the caller.
                m_ClassCode = Reader.GetValue(Reader.GetOrdinal("ClassCode"))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' The reader is closed before the exception is raised, so a caller that catches it
            ' cannot keep reading from the same reader.
            Reader.Close()
            ' The lookup failure's message is wrapped in an ApplicationException that names the
            ' current Table, for example "SchemeDetail". The original IndexOutOfRangeException is
            ' not attached as an inner exception.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a value that cannot be converted to its field's type,
            ' also closes the reader first. The exception is then passed on to the caller.
            Reader.Close()
            Throw ex
        End Try


    End Sub

#End Region

End Class
