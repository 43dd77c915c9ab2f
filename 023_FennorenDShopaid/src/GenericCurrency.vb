''' <summary>
''' Maps the columns of the Currency table onto typed private fields, using the same guarded
''' property pattern as the other wrapper classes: NoCurrentCurrencyException is thrown while
''' IsAffected is true, assignment is refused when ExpressionParams holds the column, and changes
''' are tracked through DirtyFields and AssignmentParams. SetFieldValuesToFieldMembers fills the
''' fields from a data reader without marking them dirty. SetProperties and GetProperties let a
''' caller work by column name through a Hashtable whose keys may contain spaces. SetProperties
''' queues values directly for assignment, while GetProperties reads each named property by
''' reflection back into the same table.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCurrency
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing field for CurrencyCode. It stays Nothing until set or loaded from a non-NULL column.
    ''' </summary>
    Private m_CurrencyCode As String

    Public Property CurrencyCode() As String
        Get
            If Not (IsAffected) Then Return m_CurrencyCode
            Throw New NoCurrentCurrencyException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CurrencyCode") Then
                    Throw New ExpressionFoundException("CurrencyCode")
                Else
                    m_CurrencyCode = Value
                    DirtyFields("CurrencyCode") = "CurrencyCode"
                    AssignmentParams("@param_CurrencyCode") = Value
                End If
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    Private m_Description As String

    Public Property Description() As String
        Get
            If Not (IsAffected) Then Return m_Description
            Throw New NoCurrentCurrencyException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    m_Description = Value
                    DirtyFields("Description") = "Description"
                    AssignmentParams("@param_Description") = Value
                End If
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    Private m_ShortDescription As String

    Public Property ShortDescription() As String
        Get
            If Not (IsAffected) Then Return m_ShortDescription
            Throw New NoCurrentCurrencyException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ShortDescription") Then
                    Throw New ExpressionFoundException("ShortDescription")
                Else
                    m_ShortDescription = Value
                    DirtyFields("ShortDescription") = "ShortDescription"
                    AssignmentParams("@param_ShortDescription") = Value
                End If
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ExchangeRate is a Double, and 0 when never set or loaded as NULL.
    ''' </summary>
    Private m_ExchangeRate As Double

    Public Property ExchangeRate() As Double
        Get
            If Not (IsAffected) Then Return m_ExchangeRate
            Throw New NoCurrentCurrencyException
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ExchangeRate") Then
                    Throw New ExpressionFoundException("ExchangeRate")
                Else
                    m_ExchangeRate = Value
                    DirtyFields("ExchangeRate") = "ExchangeRate"
                    AssignmentParams("@param_ExchangeRate") = Value
                End If
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsActive is False by default. The loader converts numeric column values with CType, so 1
    ''' loads as True and 0 as False.
    ''' </summary>
    Private m_IsActive As Boolean

    Public Property IsActive() As Boolean
        Get
            If Not (IsAffected) Then Return m_IsActive
            Throw New NoCurrentCurrencyException
        End Get
        Set(ByVal Value As Boolean)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreationDate and ModifiedDate keep the Date default (Date.MinValue) until assigned or
    ''' loaded.
    ''' </summary>
    Private m_CreationDate As Date

    Public Property CreationDate() As Date
        Get
            If Not (IsAffected) Then Return m_CreationDate
            Throw New NoCurrentCurrencyException
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    Private m_ModifiedDate As Date

    Public Property ModifiedDate() As Date
        Get
            If Not (IsAffected) Then Return m_ModifiedDate
            Throw New NoCurrentCurrencyException
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreatedbyUser and ModifiedbyUser are plain strings with no check on the value.
    ''' </summary>
    Private m_CreatedbyUser As String

    Public Property CreatedbyUser() As String
        Get
            If Not (IsAffected) Then Return m_CreatedbyUser
            Throw New NoCurrentCurrencyException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    Private m_ModifiedbyUser As String

    Public Property ModifiedbyUser() As String
        Get
            If Not (IsAffected) Then Return m_ModifiedbyUser
            Throw New NoCurrentCurrencyException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CurrencyDenomination is a String column handled like the other text fields.
    ''' </summary>
    Private m_CurrencyDenomination As String

    Public Property CurrencyDenomination() As String
        Get
            If Not (IsAffected) Then Return m_CurrencyDenomination
            Throw New NoCurrentCurrencyException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CurrencyDenomination") Then
                    Throw New ExpressionFoundException("CurrencyDenomination")
                Else
                    m_CurrencyDenomination = Value
                    DirtyFields("CurrencyDenomination") = "CurrencyDenomination"
                    AssignmentParams("@param_CurrencyDenomination") = Value
                End If
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is set to "Currency" only after GenericWrapper's constructor has run.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Currency"
    End Sub
    ''' <summary>
    ''' The condition, transaction and lock flag are passed on unchanged. This constructor only adds
    ''' the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Currency"
    End Sub

    ''' <summary>
    ''' Columns are matched by name, and a NULL column leaves its field untouched. Loaded values
    ''' bypass DirtyFields and AssignmentParams, so they are not queued as changes.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("CurrencyCode")) Then m_CurrencyCode = CType(Reader.GetValue(Reader.GetOrdinal("CurrencyCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShortDescription")) Then m_ShortDescription = CType(Reader.GetValue(Reader.GetOrdinal("ShortDescription")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExchangeRate")) Then m_ExchangeRate = CType(Reader.GetValue(Reader.GetOrdinal("ExchangeRate")), Double)
            ' CType to Boolean accepts bit or numeric values. Any nonzero number becomes True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CurrencyDenomination")) Then m_CurrencyDenomination = CType(Reader.GetValue(Reader.GetOrdinal("CurrencyDenomination")), String)

        Catch Ex As IndexOutOfRangeException
            ' The reader is closed before rethrowing, so the caller cannot continue reading after
            ' a failed load.
            Reader.Close()
            ' A column missing from the result set makes GetOrdinal throw
            ' IndexOutOfRangeException. The message adds the table name to that exception's text.
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
        Catch E As Exception
            ' Any other error, such as an invalid cast or an overflow, also closes the reader
            ' first.
            Reader.Close()
            Throw E
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the property setters, this does not check IsAffected or ExpressionParams and never
    ''' writes the m_ fields. The getters keep returning the earlier values while the new ones sit
    ''' only in the change tracking.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim key As String
            For Each key In PropertyTable.Keys
                ' The dirty entry drops the key's spaces. For example, "Exchange Rate" is recorded
                ' as "ExchangeRate".
                DirtyFields(Replace(key.ToString, " ", "")) = Replace(key.ToString, " ", "")
                ' The parameter name loses its spaces too. For example, "Exchange Rate" becomes
                ' "@param_ExchangeRate". The value is stored as is, with no type check.
                AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)
            Next
        Catch E As Exception
            ' The exception is rethrown as is. Entries processed before the failure stay recorded.
            Throw E
        End Try
    End Sub


    ''' <summary>
    ''' The caller's table supplies the property names as keys, and the same table receives the
    ''' values. A key with spaces is matched by removing them, and the result is stored back under
    ''' the original key.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        Dim pi As Reflection.PropertyInfo
        ' The keys are copied first because writing a value into a Hashtable while enumerating its
        ' own Keys invalidates the enumerator. The loop below iterates the copy and writes to the
        ' original.
        Dim PropertyHash As New Hashtable()
        ' GetType returns the runtime type, so properties declared in a class derived from this
        ' one can be read as well.
        Dim MyType As Type = Me.GetType()
        Try

            For Each key In PropertyTable.Keys
                Propertyhash.Add(key, PropertyTable(key))
            Next
            For Each key In PropertyHash.Keys
                ' The lookup uses the key without spaces and is case-sensitive. For example,
                ' "Exchange Rate" finds ExchangeRate, but "exchange rate" finds nothing.
                pi = MyType.GetProperty(Replace(key, " ", ""))
                If Not pi Is Nothing Then
                    ' The value comes through the property getter, so while IsAffected is true
                    ' this throws NoCurrentCurrencyException. Keys handled earlier in the loop
                    ' keep their new values.
                    PropertyTable(key) = pi.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop with PropertyNotFoundException. The type is
                    ' always reported as "Currency", even for a derived class.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type " & "Currency", Replace(key, " ", ""), "Currency")
                End If
            Next
        Catch E As Exception
            ' Rethrows whatever was raised. The caller's table may already be partly filled.
            Throw E
        End Try
    End Sub
End Class
