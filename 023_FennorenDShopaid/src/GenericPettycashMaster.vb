' Holds one PettycashMaster row in typed fields, loads them from an IDataReader by column name,
' and lets callers change them through properties that also queue each change in inherited
' GenericWrapper collections. A setter runs only while IsAffected is false and ExpressionParams
' has no "@param_" entry for its column. It then writes the field, records the name in DirtyFields
' and the value in AssignmentParams. SetProperties queues a whole Hashtable of name/value pairs
' without touching the fields, and GetProperties fills a Hashtable from current property values by
' reflection. The class is MustInherit, so a subclass calls one of the protected constructors,
' which set Table to "PettycashMaster".
Imports System.Data
Imports Fennoren
Imports System.Reflection
<System.serializable()> Public MustInherit Class GenericPettycashMaster
    Inherits GenericWrapper

    'Attribute section
    Dim m_AccountId As Integer
    ''' <summary>
    ''' The audit fields below (dates and user names for creation, change and deletion) are plain
    ''' values that change only through their setters or a row load; nothing in this class stamps
    ''' them automatically.
    ''' </summary>
    Dim m_AccountHead As String
    Dim m_AccountType As Integer
    ''' <summary>
    ''' A loaded IsActive value is converted implicitly to Byte, so a column number outside 0 to 255
    ''' throws OverflowException during the load.
    ''' </summary>
    Dim m_IsActive As Byte
    Dim m_CreationDate As Date
    Dim m_ModifiedDate As Date
    ''' <summary>
    ''' Date is a value type, so a NULL DeletedDate column leaves the default Date value here, which
    ''' looks the same as a field that was never loaded.
    ''' </summary>
    Dim m_DeletedDate As Date
    Dim m_CreatedbyUser As String
    Dim m_ModifiedbyUser As String
    Dim m_DeletedbyUser As String

    'Access to fields as properties of the object
    Public Property AccountId() As Integer
        Get
            ' Reads throw NoCurrentPettycashMasterException while IsAffected is true, the same
            ' guard every setter applies before any other check.
            If Not IsAffected Then
                Return m_AccountId
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
                ' The literal doubles as the DirtyFields key and, prefixed with "@param_", the
                ' AssignmentParams key; renaming it changes which column and parameter the value
                ' is queued under.
                Dim KeyName As String = "AccountId"
            If Not IsAffected Then
                    ' If "@param_AccountId" is already held as an expression parameter,
                    ' ExpressionFoundException is thrown and nothing is written or queued.
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_AccountId = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Set
    End Property
    Public Property AccountHead() As String
        Get
            If Not IsAffected Then
                Return m_AccountHead
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Get
        Set(ByVal Value As String)
                Dim KeyName As String = "AccountHead"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_AccountHead = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Set
    End Property
    Public Property AccountType() As Integer
        Get
            If Not IsAffected Then
                Return m_AccountType
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
                Dim KeyName As String = "AccountType"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_AccountType = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Set
    End Property
    Public Property IsActive() As Byte
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Get
        Set(ByVal Value As Byte)
                ' Nothing restricts the Byte to 0 or 1; any value is stored and queued as given.
                Dim KeyName As String = "IsActive"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_IsActive = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Set
    End Property
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
                Dim KeyName As String = "CreationDate"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_CreationDate = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
                Dim KeyName As String = "ModifiedDate"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_ModifiedDate = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Set
    End Property
    Public Property DeletedDate() As Date
        Get
            If Not IsAffected Then
                Return m_DeletedDate
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
                Dim KeyName As String = "DeletedDate"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_DeletedDate = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The user-name properties accept any string, Nothing included, and queue it unchanged.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Get
        Set(ByVal Value As String)
                Dim KeyName As String = "CreatedbyUser"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_CreatedbyUser = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Get
        Set(ByVal Value As String)
                Dim KeyName As String = "ModifiedbyUser"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_ModifiedbyUser = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Set
    End Property
    Public Property DeletedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_DeletedbyUser
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Get
        Set(ByVal Value As String)
                Dim KeyName As String = "DeletedbyUser"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_DeletedbyUser = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettycashMasterException()
            End If
        End Set
    End Property

    'Constructors
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' Table is set after MyBase.New returns, and the load error message reads it.
		MyBase.New(Connection, Transaction)
		Table = "PettycashMaster"
	End Sub
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' The filter, transaction and lock flag pass through to the base constructor untouched.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "PettycashMaster"
	End Sub

	'Methods
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A missing column throws before any later column is read, while fields assigned
            ' earlier in this call keep their new values; for example, if DeletedDate is absent,
            ' AccountId through ModifiedDate are already set when the exception is raised.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AccountId")) Then
                m_AccountId = Reader.GetValue(Reader.GetOrdinal("AccountId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AccountHead")) Then
                m_AccountHead = Reader.GetValue(Reader.GetOrdinal("AccountHead"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AccountType")) Then
                m_AccountType = Reader.GetValue(Reader.GetOrdinal("AccountType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedDate")) Then
                m_DeletedDate = Reader.GetValue(Reader.GetOrdinal("DeletedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedbyUser")) Then
                m_DeletedbyUser = Reader.GetValue(Reader.GetOrdinal("DeletedbyUser"))
            End If

        Catch idx As System.IndexOutOfRangeException
            ' The IndexOutOfRangeException from GetOrdinal is replaced by an ApplicationException
            ' naming table PettycashMaster, and the reader is already closed when it reaches the
            ' caller.
            Reader.Close()
            Throw New ApplicationException("The Field " + idx.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Conversion failures, such as the IsActive overflow, end up here: the reader is
            ' closed and the same exception object is thrown on.
            Reader.Close()
            Throw ex
        End Try
    End Sub
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim KeyName As String
        Try
            ' Values are queued under the space-stripped name even when no property or column has
            ' it, and the m_ fields stay as they were, so AccountHead still returns its old value
            ' after SetProperties({"Account Head": "x"}).
            For Each KeyName In PropertyTable.Keys
                ' Spaces are removed from both the DirtyFields key and the parameter name. "Account
                ' Head" gives DirtyFields("AccountHead") and "@param_AccountHead".
                DirtyFields(Replace(KeyName.ToString, " ", "")) = String.Concat("", Replace(KeyName.ToString, " ", ""), "")
                ' The key here must be stripped exactly as for DirtyFields above, or the two
                ' collections would name the same column differently.
                AssignmentParams("@param_" + Replace(KeyName.ToString, " ", "")) = PropertyTable(KeyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim KeyName As String
        Dim Prop As PropertyInfo
        Dim MyType As Type
        Dim MiniTable As New Hashtable
        Try
            'Get the type of this object
            MyType = Me.GetType()
            'Assign the keys of the incoming Hashtable to the new one with default values
            For Each KeyName In PropertyTable.Keys
                ' Copying the keys lets the second loop assign into PropertyTable without breaking
                ' enumeration; the copied values themselves are never read again.
                MiniTable.Add(KeyName, PropertyTable.Item(KeyName))
            Next

            'Now use reflection to access the property values associated with those keys
            For Each KeyName In MiniTable.Keys
                ' "Account Head" resolves to the AccountHead property and its value is written
                ' back under "Account Head"; the lookup is case-sensitive, so "accounthead" finds
                ' no property.
                Prop = MyType.GetProperty(Replace(KeyName, " ", ""))
                If Not Prop Is Nothing Then
                    'Set the property values into the incoming table based on the values in the new one
                    PropertyTable(KeyName) = Prop.GetValue(Me, Nothing)
                Else
                    ' The type named in the exception is the fixed string "PettycashMaster", not
                    ' the runtime subclass. Because Hashtable order is unspecified, which keys
                    ' were already filled before this throw cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(KeyName, " ", "") + " in type PettycashMaster", Replace(KeyName, " ", ""), "PettycashMaster")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
