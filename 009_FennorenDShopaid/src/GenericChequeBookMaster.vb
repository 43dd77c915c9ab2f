' Maps one row of the ChequeBookMaster table onto private fields over Fennoren.GenericWrapper. The
' fields cover a book id, bank code, issue date, cheque number range, last issued number and date,
' audit dates and users, and an active flag. SetFieldValuesToFieldMembers fills the fields from a
' data reader without marking anything changed, while the typed setters update a field and record
' it in DirtyFields and AssignmentParams. SetProperties offers a name-keyed bulk route that
' records changes without touching the fields, and GetProperties reads values back through the
' public properties by reflection. The typed accessors throw NoCurrentChequeBookMasterException
' while IsAffected is True.
#Region " ChequeBookMaster Class "

<Serializable()> _
Public MustInherit Class GenericChequeBookMaster
    Inherits Fennoren.GenericWrapper

#Region " ChequeBookMaster Class Member Declarations "
    ''' <summary>
    ''' Integer fields default to 0 and DateTime fields to #1/1/0001# until a row or a setter fills
    ''' them, so a zero cannot be told apart from a NULL or unloaded column.
    ''' </summary>
    Private m_ChequeBookId As Integer
    Private m_BankCode As Integer
    Private m_IssuedDate As DateTime
    Private m_ChequeStartNo As Integer
    Private m_ChequeEndNo As Integer
    Private m_LastIssueNo As Integer
    Private m_LastIssueDate As DateTime
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
#End Region

#Region " ChequeBookMaster Class Public Properties "

    Public Property ChequeBookId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ChequeBookId
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' ChequeBookId is settable like any other column; nothing here treats it as
                ' read-only, so assigning it marks it dirty the same way.
                If Me.ExpressionParams.ContainsKey("@param_ChequeBookId") Then
                    Throw New ExpressionFoundException("ChequeBookId")
                Else
                    m_ChequeBookId = Value
                    Me.DirtyFields.Item("ChequeBookId") = "ChequeBookId"
                    Me.AssignmentParams.Item("@param_ChequeBookId") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BankCode is stored as a plain Integer; this class does no lookup or range check on it.
    ''' </summary>
    Public Property BankCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BankCode
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BankCode") Then
                    Throw New ExpressionFoundException("BankCode")
                Else
                    m_BankCode = Value
                    Me.DirtyFields.Item("BankCode") = "BankCode"
                    Me.AssignmentParams.Item("@param_BankCode") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    Public Property IssuedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_IssuedDate
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IssuedDate") Then
                    Throw New ExpressionFoundException("IssuedDate")
                Else
                    m_IssuedDate = Value
                    Me.DirtyFields.Item("IssuedDate") = "IssuedDate"
                    Me.AssignmentParams.Item("@param_IssuedDate") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Integer and does not compare it with ChequeEndNo, so the start and
    ''' end numbers can be assigned in either order.
    ''' </summary>
    Public Property ChequeStartNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ChequeStartNo
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ChequeStartNo") Then
                    Throw New ExpressionFoundException("ChequeStartNo")
                Else
                    m_ChequeStartNo = Value
                    Me.DirtyFields.Item("ChequeStartNo") = "ChequeStartNo"
                    Me.AssignmentParams.Item("@param_ChequeStartNo") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    Public Property ChequeEndNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ChequeEndNo
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ChequeEndNo") Then
                    Throw New ExpressionFoundException("ChequeEndNo")
                Else
                    m_ChequeEndNo = Value
                    Me.DirtyFields.Item("ChequeEndNo") = "ChequeEndNo"
                    Me.AssignmentParams.Item("@param_ChequeEndNo") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastIssueNo is not held within ChequeStartNo to ChequeEndNo here; for a book numbered 101 to
    ''' 150, assigning 200 is recorded like any other value.
    ''' </summary>
    Public Property LastIssueNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_LastIssueNo
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastIssueNo") Then
                    Throw New ExpressionFoundException("LastIssueNo")
                Else
                    m_LastIssueNo = Value
                    Me.DirtyFields.Item("LastIssueNo") = "LastIssueNo"
                    Me.AssignmentParams.Item("@param_LastIssueNo") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    Public Property LastIssueDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_LastIssueDate
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastIssueDate") Then
                    Throw New ExpressionFoundException("LastIssueDate")
                Else
                    m_LastIssueDate = Value
                    Me.DirtyFields.Item("LastIssueDate") = "LastIssueDate"
                    Me.AssignmentParams.Item("@param_LastIssueDate") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The audit fields from here on change only through their setters, SetProperties or a loaded
    ''' row; this class never fills CreationDate, ModifiedDate or the user names by itself.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    Me.DirtyFields.Item("CreationDate") = "CreationDate"
                    Me.AssignmentParams.Item("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    Me.DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    Me.DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    Me.AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    Me.DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    Me.AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    Me.DirtyFields.Item("isActive") = "isActive"
                    Me.AssignmentParams.Item("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentChequeBookMasterException()
            End If
        End Set
    End Property

#End Region

#Region " ChequeBookMaster Class Constructor used when fetching a single entity from the database. "
    ''' <summary>
    ''' Single-row constructor; the table name is set only after the base constructor has run with
    ''' the connection and optional transaction.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ChequeBookMaster"
    End Sub
#End Region

#Region " ChequeBookMaster Class Constructor used when fetching a collection from the database. "
    ''' <summary>
    ''' Collection constructor; Condition and IsLockRequired pass straight to the base class, and
    ''' only the table name is added here.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ChequeBookMaster"
    End Sub
#End Region

#Region " ChequeBookMaster SetFieldValuesToFieldMembers Method "

    ''' <summary>
    ''' Loads the reader's current row into all twelve fields by column name, bypassing the setters,
    ''' so no column becomes dirty and IsAffected is not consulted. NULL columns are skipped and
    ''' keep whatever the field held, so on a new instance a NULL LastIssueDate stays #1/1/0001#.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeBookId")) Then
                ' CInt rounds a fractional value to the nearest integer, with ties going to even,
                ' and throws on overflow or a non-numeric value. GetOrdinal throws if the column
                ' is missing from the result.
                m_ChequeBookId = CInt(Reader.GetValue(Reader.GetOrdinal("ChequeBookId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then
                m_BankCode = CInt(Reader.GetValue(Reader.GetOrdinal("BankCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedDate")) Then
                m_IssuedDate = CDate(Reader.GetValue(Reader.GetOrdinal("IssuedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeStartNo")) Then
                m_ChequeStartNo = CInt(Reader.GetValue(Reader.GetOrdinal("ChequeStartNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeEndNo")) Then
                m_ChequeEndNo = CInt(Reader.GetValue(Reader.GetOrdinal("ChequeEndNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueNo")) Then
                m_LastIssueNo = CInt(Reader.GetValue(Reader.GetOrdinal("LastIssueNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastIssueDate")) Then
                m_LastIssueDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastIssueDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " ChequeBookMaster SetProperties Method "

    ''' <summary>
    ''' Records a batch of column changes from a Hashtable that maps names to values. Only
    ''' DirtyFields and AssignmentParams change: the m_ fields stay as they were, so a getter called
    ''' afterward still returns the old value. Neither IsAffected nor ExpressionParams is checked.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim Key As String
            For Each Key In PropertyTable.Keys
                ' "" & Key & "" yields Key itself, so DirtyFields uses the key exactly as given,
                ' spaces included, as both key and value.
                Me.DirtyFields.Item(Key) = "" & Key & ""
                ' Spaces are removed only for the parameter name. A key "Last Issue No" with value
                ' 25 gives DirtyFields("Last Issue No") and AssignmentParams("@param_LastIssueNo")
                ' = 25. Keys are not checked against the real columns.
                Me.AssignmentParams.Item("@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable.Item(Key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " ChequeBookMaster GetProperties Method "

    ''' <summary>
    ''' Fills the caller's Hashtable in place. For each key, the value is replaced with the current
    ''' value of the public property of that name with spaces removed, so {"Bank Code": Nothing}
    ''' comes back holding BankCode's value.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        Dim PropertyInfo As Reflection.PropertyInfo
        Dim ObjectTypeInfo As Type = Me.GetType()
        ' The keys are copied into ReturnTable first, because writing PropertyTable.Item while
        ' enumerating PropertyTable.Keys modifies the Hashtable and would make the enumeration
        ' throw.
        Dim ReturnTable As New Hashtable()
        Try
            For Each Key In PropertyTable.Keys
                ReturnTable.Add(Key, PropertyTable.Item(Key))
            Next
            For Each Key In ReturnTable.Keys
                ' GetProperty searches the runtime type from Me.GetType(), so public properties
                ' declared by a derived class or by the base class can be read too; the name match
                ' is case-sensitive.
                PropertyInfo = ObjectTypeInfo.GetProperty(Replace(Key, " ", ""))
                If Not PropertyInfo Is Nothing Then
                    ' The value comes through the getter. While IsAffected is True, the getter's
                    ' exception surfaces wrapped by reflection in a TargetInvocationException.
                    PropertyTable.Item(Key) = PropertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop at that key. Keys enumerated before it have
                    ' already been overwritten in PropertyTable, so the table can come back partly
                    ' filled.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type ChequeBookMaster", Replace(Key, " ", ""), "ChequeBookMaster")
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
#End Region
