''' <summary>
''' Maps one row of the ChequeBookMaster table onto twelve fields and offers two ways to move values
''' in and out. The typed properties follow the pattern of the other wrappers: IsAffected blocks
''' them with NoCurrentChequeBookMasterException, ExpressionParams blocks a setter with
''' ExpressionFoundException, and a successful set updates the field, DirtyFields and
''' AssignmentParams. SetProperties writes the two tracking collections straight from a Hashtable of
''' column names. GetProperties fills a Hashtable by reflecting over the typed getters.
''' SetFieldValuesToFieldMembers loads the fields from a reader without touching the tracking
''' collections.
''' </summary>
<Serializable()>
Public MustInherit Class GenericChequeBookMaster
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Only the typed setters and SetFieldValuesToFieldMembers write these fields. SetProperties
    ''' does not, so its values are not visible through the getters.
    ''' </summary>
    Private m_ChequeBookId As Integer
    Private m_BankCode As Integer
    Private m_IssuedDate As Date
    ''' <summary>
    ''' No code here relates ChequeStartNo, ChequeEndNo and LastIssueNo to one another. Each setter
    ''' stores whatever integer it is given.
    ''' </summary>
    Private m_ChequeStartNo As Integer
    Private m_ChequeEndNo As Integer
    Private m_LastIssueNo As Integer
    Private m_LastIssueDate As Date
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean


    Public Property ChequeBookId() As Integer
        Get
            If Not IsAffected Then
                Return m_ChequeBookId
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The ExpressionParams check happens before any write, so a refused ChequeBookId
                ' leaves the field and both tracking collections unchanged.
                If ExpressionParams.ContainsKey("@param_ChequeBookId") Then
                    Throw (New Fennoren.ExpressionFoundException("ChequeBookId"))
                Else
                    m_ChequeBookId = Value
                    DirtyFields("ChequeBookId") = "ChequeBookId"
                    ' Setting ChequeBookId to 12 records DirtyFields("ChequeBookId") =
                    ' "ChequeBookId" and AssignmentParams("@param_ChequeBookId") = 12.
                    AssignmentParams("@param_ChequeBookId") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property BankCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BankCode
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BankCode") Then
                    Throw (New Fennoren.ExpressionFoundException("BankCode"))
                Else
                    m_BankCode = Value
                    DirtyFields("BankCode") = "BankCode"
                    AssignmentParams("@param_BankCode") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property IssuedDate() As Date
        Get
            If Not IsAffected Then
                Return m_IssuedDate
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuedDate") Then
                    Throw (New Fennoren.ExpressionFoundException("IssuedDate"))
                Else
                    m_IssuedDate = Value
                    DirtyFields("IssuedDate") = "IssuedDate"
                    AssignmentParams("@param_IssuedDate") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property ChequeStartNo() As Integer
        Get
            If Not IsAffected Then
                Return m_ChequeStartNo
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeStartNo") Then
                    Throw (New Fennoren.ExpressionFoundException("ChequeStartNo"))
                Else
                    m_ChequeStartNo = Value
                    DirtyFields("ChequeStartNo") = "ChequeStartNo"
                    AssignmentParams("@param_ChequeStartNo") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property ChequeEndNo() As Integer
        Get
            If Not IsAffected Then
                Return m_ChequeEndNo
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeEndNo") Then
                    Throw (New Fennoren.ExpressionFoundException("ChequeEndNo"))
                Else
                    m_ChequeEndNo = Value
                    DirtyFields("ChequeEndNo") = "ChequeEndNo"
                    AssignmentParams("@param_ChequeEndNo") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property LastIssueNo() As Integer
        Get
            If Not IsAffected Then
                Return m_LastIssueNo
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastIssueNo") Then
                    Throw (New Fennoren.ExpressionFoundException("LastIssueNo"))
                Else
                    m_LastIssueNo = Value
                    DirtyFields("LastIssueNo") = "LastIssueNo"
                    AssignmentParams("@param_LastIssueNo") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property LastIssueDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastIssueDate
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastIssueDate") Then
                    Throw (New Fennoren.ExpressionFoundException("LastIssueDate"))
                Else
                    m_LastIssueDate = Value
                    DirtyFields("LastIssueDate") = "LastIssueDate"
                    AssignmentParams("@param_LastIssueDate") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw (New Fennoren.ExpressionFoundException("CreationDate"))
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw (New Fennoren.ExpressionFoundException("ModifiedDate"))
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw (New Fennoren.ExpressionFoundException("CreatedbyUser"))
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw (New Fennoren.ExpressionFoundException("ModifiedbyUser"))
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw (New Fennoren.ExpressionFoundException("isActive"))
                Else
                    ' The lower-case name is used as it stands in DirtyFields and in the
                    ' "@param_isActive" key. GetProperties looks names up case-sensitively, so
                    ' callers must also pass "isActive" with this casing there.
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw (New NoCurrentChequeBookMasterException())
            End If
        End Set
    End Property


    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set only once the base constructor has finished with the connection and the
        ' optional transaction.
        Table = "ChequeBookMaster"

    End Sub

    ''' <summary>
    ''' Forwards Condition, the transaction and IsLockRequired (False by default) to the base
    ''' constructor, then assigns the same table name as the simpler constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ChequeBookMaster"
    End Sub

    ''' <summary>
    ''' Reads the reader's current row into all twelve fields by column name. It does not mark
    ''' anything dirty, so loaded values are not queued for assignment.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A DBNull column is skipped, so its field keeps its previous value, or its type's
            ' default on a new object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeBookId")) Then
                m_ChequeBookId = CType(Reader.GetValue(Reader.GetOrdinal("ChequeBookId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then
                m_BankCode = CType(Reader.GetValue(Reader.GetOrdinal("BankCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedDate")) Then
                m_IssuedDate = CType(Reader.GetValue(Reader.GetOrdinal("IssuedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeStartNo")) Then
                m_ChequeStartNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeStartNo")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeEndNo")) Then
                m_ChequeEndNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeEndNo")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueNo")) Then
                m_LastIssueNo = CType(Reader.GetValue(Reader.GetOrdinal("LastIssueNo")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueDate")) Then
                m_LastIssueDate = CType(Reader.GetValue(Reader.GetOrdinal("LastIssueDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
        Catch e As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException when a named column is absent. The reader
            ' is closed, and the error becomes an ApplicationException naming the table.
            Reader.Close()
            Throw (New System.ApplicationException("The Field " & e.Message & " does not exist in table " & Table))
        Catch e As System.Exception
            ' Any other error, such as a failed CType conversion, also closes the reader before
            ' the exception is thrown again.
            Reader.Close()
            Throw (e)
        End Try
    End Sub

    ''' <summary>
    ''' Marks each key of PropertyTable as dirty and queues its value for assignment, bypassing the
    ''' typed setters. The private fields are not updated, and neither IsAffected nor
    ''' ExpressionParams is checked. Keys are not checked against any property or column name; any
    ''' string is accepted once its spaces are removed.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Dim Key As String
        Try
            For Each Key In PropertyTable.Keys
                ' DirtyFields and the parameter name both have the key's spaces removed. For
                ' example, the key "Last Issue No" gives DirtyFields("LastIssueNo") and
                ' AssignmentParams("@param_LastIssueNo").
                DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
                ' The value is stored as the caller put it in the Hashtable, with no conversion to
                ' Integer, Date, String or Boolean as a typed setter would apply.
                AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch e As System.Exception
            ' Keys handled before a failure keep their entries in DirtyFields and
            ' AssignmentParams, so a failed call can leave part of the table applied.
            Throw (e)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each value in PropertyTable with the current value of the property whose name is
    ''' the key without spaces. The caller lists the names it wants and gets the same Hashtable back
    ''' filled in. Keys keep their spaces; only the lookup strips them.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim piInfo As System.Reflection.PropertyInfo
        Dim gType As System.Type
        ' Me.GetType() returns the runtime type, so properties declared in a derived class are
        ' found as well as those declared here.
        gType = Me.GetType()
        Dim lTable As New System.Collections.Hashtable
        Dim Key As String
        Try
            ' The keys are copied into lTable first because assigning PropertyTable.Item while
            ' enumerating PropertyTable.Keys would invalidate that enumeration and throw
            ' InvalidOperationException. The second loop enumerates the copy and writes to the
            ' original.
            For Each Key In PropertyTable.Keys
                lTable.Add(Key, PropertyTable(Key))
            Next
            For Each Key In lTable.Keys
                ' GetProperty matches names case-sensitively by default. For example, with
                ' m_BankCode = 5 the key "Bank Code" finds BankCode and its entry becomes 5, while
                ' "bank code" finds nothing.
                piInfo = gType.GetProperty(Replace(Key, " ", ""))
                If Not piInfo Is Nothing Then
                    ' The value is read through the typed getter, so a True IsAffected makes it
                    ' throw NoCurrentChequeBookMasterException, which reflection delivers wrapped
                    ' in a TargetInvocationException.
                    PropertyTable.Item(Key) = piInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop with PropertyNotFoundException, carrying the
                    ' stripped name and "ChequeBookMaster". Entries written earlier in the loop
                    ' stay overwritten, and Hashtable enumeration order decides which entries
                    ' those are.
                    Throw (New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type ChequeBookMaster", Replace(Key, " ", ""), "ChequeBookMaster"))
                End If
            Next
        Catch e As System.Exception
            Throw e
        End Try
    End Sub

End Class
