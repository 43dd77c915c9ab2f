' Maps one row of the PettyCashTrans table onto typed fields and exposes each one as a property
' whose setter also queues the change for the inherited GenericWrapper members. A setter runs only
' while IsAffected is false and ExpressionParams has no "@param_" entry for that column. It then
' writes the backing field, records the column name in DirtyFields and stores the value in
' AssignmentParams. SetFieldValuesToFieldMembers fills the fields from an open IDataReader by
' column name, SetProperties queues values from a Hashtable without touching the fields, and
' GetProperties reads current values back through reflection.
Imports System.Data
Imports Fennoren
Imports System.Reflection
<System.serializable()> Public MustInherit Class GenericPettyCashTrans
    Inherits GenericWrapper

    'Attribute section
    Dim m_TransactionId As Integer
    ''' <summary>
    ''' The backing fields keep their type defaults (0, Nothing or the default Date) until a setter
    ''' or SetFieldValuesToFieldMembers assigns them, and a NULL column never overwrites them.
    ''' </summary>
    Dim m_TransactionDate As Date
    ''' <summary>
    ''' Date and DateTime name the same .NET type, so this field and m_TransactionDate differ only
    ''' in the column each is loaded from.
    ''' </summary>
    Dim m_TransactionTime As DateTime
    Dim m_ShiftNo As Integer
    Dim m_ShiftDate As Date
    Dim m_AccountId As Integer
    Dim m_AccountType As Integer
    Dim m_Amount As Double
    Dim m_Narration As String
    Dim m_TransType As Integer
    Dim m_UserName As String

    'Access to fields as properties of the object
    Public Property TransactionId() As Integer
        Get
            ' Every getter in this class throws NoCurrentPettyCashTransException whenever
            ' IsAffected is true, so reads work only while that inherited flag is false.
            If Not IsAffected Then
                Return m_TransactionId
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Get
        Set(ByVal Value As Integer)
                ' The same literal becomes the DirtyFields key and, with the "@param_" prefix, the
                ' AssignmentParams key, so it must match the column name; setting the property
                ' twice overwrites both entries, so only the last value stays queued.
                Dim KeyName As String = "TransactionId"
            If Not IsAffected Then
                    ' A column already bound as an expression under "@param_TransactionId" rejects
                    ' a plain value: ExpressionFoundException is thrown and the field, DirtyFields
                    ' and AssignmentParams are left as they were.
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_TransactionId = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property
    Public Property TransactionDate() As Date
        Get
            If Not IsAffected Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Get
        Set(ByVal Value As Date)
                Dim KeyName As String = "TransactionDate"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_TransactionDate = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property
    Public Property TransactionTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_TransactionTime
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Get
        Set(ByVal Value As DateTime)
                Dim KeyName As String = "TransactionTime"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_TransactionTime = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property
    Public Property ShiftNo() As Integer
        Get
            If Not IsAffected Then
                Return m_ShiftNo
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Get
        Set(ByVal Value As Integer)
                ' Each setter marks only its own column, so setting ShiftNo alone leaves ShiftDate
                ' out of DirtyFields and AssignmentParams.
                Dim KeyName As String = "ShiftNo"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_ShiftNo = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property
    Public Property ShiftDate() As Date
        Get
            If Not IsAffected Then
                Return m_ShiftDate
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Get
        Set(ByVal Value As Date)
                Dim KeyName As String = "ShiftDate"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_ShiftDate = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property
    Public Property AccountId() As Integer
        Get
            If Not IsAffected Then
                Return m_AccountId
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Get
        Set(ByVal Value As Integer)
                Dim KeyName As String = "AccountId"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_AccountId = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property
    Public Property AccountType() As Integer
        Get
            If Not IsAffected Then
                Return m_AccountType
            Else
                Throw New NoCurrentPettyCashTransException()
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
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property
    Public Property Amount() As Double
        Get
            If Not IsAffected Then
                Return m_Amount
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Get
        Set(ByVal Value As Double)
                Dim KeyName As String = "Amount"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_Amount = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property
    Public Property Narration() As String
        Get
            If Not IsAffected Then
                Return m_Narration
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Get
        Set(ByVal Value As String)
                ' Nothing is accepted here; it is stored in the field and queued in
                ' AssignmentParams unchanged.
                Dim KeyName As String = "Narration"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_Narration = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property
    Public Property TransType() As Integer
        Get
            If Not IsAffected Then
                Return m_TransType
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Get
        Set(ByVal Value As Integer)
                Dim KeyName As String = "TransType"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_TransType = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Get
        Set(ByVal Value As String)
                Dim KeyName As String = "UserName"
            If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" + KeyName) Then
                        Throw New ExpressionFoundException(KeyName)
                    Else
                        m_UserName = Value
                        DirtyFields(KeyName) = KeyName
                        AssignmentParams("@param_" + KeyName) = Value
                    End If
            Else
                Throw New NoCurrentPettyCashTransException()
            End If
        End Set
    End Property

    'Constructors
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' Table is assigned only after the base constructor has returned; the error message built
		' in SetFieldValuesToFieldMembers reads it.
		MyBase.New(Connection, Transaction)
		Table = "PettyCashTrans"
	End Sub
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Condition, Transaction and IsLockRequired go unchanged to the base constructor; this
		' class does not read them itself.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "PettyCashTrans"
	End Sub

	'Methods
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name, tested for NULL and only then read; a NULL column
            ' is skipped, so on a fresh object a NULL Narration leaves m_Narration as Nothing and
            ' a NULL Amount leaves 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionId")) Then
                ' GetValue returns an Object that is converted implicitly to the field's type; a
                ' value that cannot be converted throws and is handled by the general catch below.
                m_TransactionId = Reader.GetValue(Reader.GetOrdinal("TransactionId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                m_TransactionDate = Reader.GetValue(Reader.GetOrdinal("TransactionDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionTime")) Then
                m_TransactionTime = Reader.GetValue(Reader.GetOrdinal("TransactionTime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftNo")) Then
                m_ShiftNo = Reader.GetValue(Reader.GetOrdinal("ShiftNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftDate")) Then
                m_ShiftDate = Reader.GetValue(Reader.GetOrdinal("ShiftDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AccountId")) Then
                m_AccountId = Reader.GetValue(Reader.GetOrdinal("AccountId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AccountType")) Then
                m_AccountType = Reader.GetValue(Reader.GetOrdinal("AccountType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then
                m_Amount = Reader.GetValue(Reader.GetOrdinal("Amount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Narration")) Then
                m_Narration = Reader.GetValue(Reader.GetOrdinal("Narration"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransType")) Then
                m_TransType = Reader.GetValue(Reader.GetOrdinal("TransType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If

        Catch idx As System.IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column missing from the result set,
            ' and fields already assigned earlier in this call keep their new values. The reader
            ' is closed before the ApplicationException naming table PettyCashTrans is raised, so
            ' the caller cannot keep reading from it.
            Reader.Close()
            Throw New ApplicationException("The Field " + idx.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Any other failure, such as a failed conversion, also closes the reader before the
            ' same exception object is thrown on.
            Reader.Close()
            Throw ex
        End Try
    End Sub
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim KeyName As String
        Try
            ' Keys are taken as given: nothing checks that a key matches a property or column.
            ' Unlike the setters, this path checks neither IsAffected nor ExpressionParams and
            ' leaves the m_ fields unchanged, so the getters keep returning the old values.
            For Each KeyName In PropertyTable.Keys
                ' The DirtyFields key and the parameter name both drop any spaces. "Shift No"
                ' becomes DirtyFields("ShiftNo") and "@param_ShiftNo".
                DirtyFields(Replace(KeyName.ToString, " ", "")) = String.Concat("", Replace(KeyName.ToString, " ", ""), "")
                ' The Hashtable value is queued as an Object with no conversion to the property's
                ' type, overwriting any earlier entry for the same parameter name.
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
        ' MiniTable holds a copy of the keys because PropertyTable is assigned to inside the
        ' second loop, and changing a Hashtable while enumerating its own Keys collection throws
        ' InvalidOperationException.
        Dim MiniTable As New Hashtable
        Try
            'Get the type of this object
            MyType = Me.GetType()
            'Assign the keys of the incoming Hashtable to the new one with default values
            For Each KeyName In PropertyTable.Keys
                MiniTable.Add(KeyName, PropertyTable.Item(KeyName))
            Next

            'Now use reflection to access the property values associated with those keys
            For Each KeyName In MiniTable.Keys
                ' Spaces are stripped only to find the property, and the value goes back under the
                ' original key: for {"Shift No": Nothing}, GetProperty("ShiftNo") finds ShiftNo
                ' and PropertyTable("Shift No") receives m_ShiftNo. Me.GetType() is the runtime
                ' subclass, so properties it declares are found too, and the lookup is
                ' case-sensitive.
                Prop = MyType.GetProperty(Replace(KeyName, " ", ""))
                If Not Prop Is Nothing Then
                    'Set the property values into the incoming table based on the values in the new one
                    PropertyTable(KeyName) = Prop.GetValue(Me, Nothing)
                Else
                    ' The loop stops at the first unknown key, and because Hashtable order is
                    ' unspecified, which entries already hold new values is unpredictable. A
                    ' getter that throws because IsAffected is true reaches the caller wrapped in
                    ' TargetInvocationException by PropertyInfo.GetValue.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(KeyName, " ", "") + " in type PettyCashTrans", Replace(KeyName, " ", ""), "PettyCashTrans")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
