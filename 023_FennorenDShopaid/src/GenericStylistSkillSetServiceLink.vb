''' <summary>
''' Base record for the StylistSkillSetServiceLink table, which links a SalesmanCode to a
''' ServiceCode. Its column names differ from Strength's (CreatedDate and CreatedBy rather than
''' CreationDate and CreatedbyUser), so load code cannot be copied between the two classes
''' unchanged.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericStylistSkillSetServiceLink
    Inherits Fennoren.GenericWrapper

#Region "Field Members"
    ''' <summary>
    ''' Backing members for the properties below. The loader writes them directly, while the setters
    ''' also record each change, so these members are the only state that loading a record and
    ''' editing it share.
    ''' </summary>
    Private m_ID As Integer
    Private m_SalesmanCode As Integer
    Private m_ServiceCode As String
    ''' <summary>
    ''' DateTime is a value type, so on a fresh record a NULL CreatedDate column leaves
    ''' DateTime.MinValue rather than Nothing, and callers cannot tell NULL apart from that date.
    ''' </summary>
    Private m_CreatedDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedBy As String
    Private m_ModifiedBy As String
#End Region

#Region "Fields"
    Public Property ID() As Integer
        Get
            ' While IsAffected() is true, every getter and setter throws
            ' NoCurrentStylistSkillSetServiceLinkException.
            If Not IsAffected() Then
                ' Getters read only the member and never AssignmentParams, so the value from a
                ' setter is returned at once, before anything is written back.
                Return m_ID
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                ' A field already bound to an expression parameter cannot also take a plain value.
                ' The check refuses the setter rather than letting both kinds of parameter exist
                ' under the same name.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New Fennoren.ExpressionFoundException("ID")
                Else
                    m_ID = Value
                    ' Keep the property name, the DirtyFields key and the parameter name in step,
                    ' because all three are built from the same string.
                    DirtyFields.Item("ID") = "ID"
                    ' The indexed assignment replaces any earlier entry under the key, so setting
                    ' ID twice leaves one dirty entry and one parameter, holding the later value.
                    AssignmentParams.Item("@param_ID") = Value
                End If
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Set
    End Property
    Public Property SalesmanCode() As Integer
        Get
            If Not IsAffected() Then
                Return m_SalesmanCode
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_SalesmanCode") Then
                    Throw New Fennoren.ExpressionFoundException("SalesmanCode")
                Else
                    m_SalesmanCode = Value
                    DirtyFields.Item("SalesmanCode") = "SalesmanCode"
                    AssignmentParams.Item("@param_SalesmanCode") = Value
                End If
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' ServiceCode is a string while SalesmanCode is an integer, and the loader converts them with
    ''' CStr and CInt to match.
    ''' </summary>
    Public Property ServiceCode() As String
        Get
            If Not IsAffected() Then
                Return m_ServiceCode
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ServiceCode") Then
                    Throw New Fennoren.ExpressionFoundException("ServiceCode")
                Else
                    ' A Nothing value is accepted and recorded as the parameter like any other
                    ' value.
                    m_ServiceCode = Value
                    DirtyFields.Item("ServiceCode") = "ServiceCode"
                    AssignmentParams.Item("@param_ServiceCode") = Value
                End If
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Set
    End Property
    Public Property CreatedDate() As DateTime
        Get
            If Not IsAffected() Then
                Return m_CreatedDate
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_CreatedDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedDate")
                Else
                    m_CreatedDate = Value
                    DirtyFields.Item("CreatedDate") = "CreatedDate"
                    AssignmentParams.Item("@param_CreatedDate") = Value
                End If
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' ModifiedDate and ModifiedBy change only through their setters or the loader. Nothing in this
    ''' class stamps them, so the caller must assign them when a change should be recorded.
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected() Then
                Return m_ModifiedDate
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Set
    End Property
    Public Property CreatedBy() As String
        Get
            If Not IsAffected() Then
                Return m_CreatedBy
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_CreatedBy") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedBy")
                Else
                    m_CreatedBy = Value
                    DirtyFields.Item("CreatedBy") = "CreatedBy"
                    AssignmentParams.Item("@param_CreatedBy") = Value
                End If
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Set
    End Property
    Public Property ModifiedBy() As String
        Get
            If Not IsAffected() Then
                Return m_ModifiedBy
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ModifiedBy") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedBy")
                Else
                    m_ModifiedBy = Value
                    DirtyFields.Item("ModifiedBy") = "ModifiedBy"
                    AssignmentParams.Item("@param_ModifiedBy") = Value
                End If
            Else
                Throw (New NoCurrentStylistSkillSetServiceLinkException())
            End If
        End Set
    End Property

#End Region

#Region "Constructors and Destructor"

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The connection and the optional transaction pass to the base unchanged. A transaction
        ' left as Nothing is forwarded as Nothing.
        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New returns, so the base constructor runs before Table
        ' holds this table's name.
        Table = "StylistSkillSetServiceLink"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass to the base unchanged. This class only adds
    ''' the table name, the same way the first constructor does.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "StylistSkillSetServiceLink"
    End Sub


#End Region

#Region "Methods"
    ''' <summary>
    ''' A NULL column leaves the member as it was, which on a fresh record is 0, Nothing or the
    ''' DateTime default. Loading writes the members directly, so nothing is marked dirty.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Each column is found by name with GetOrdinal, so column order in the query does not
            ' matter. All seven names must be present, or GetOrdinal raises the
            ' IndexOutOfRangeException handled below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))

            ' CInt rounds a non-integer value to the nearest integer, with ties going to the even
            ' number. A column value of 2.5 loads as 2, and 3.5 loads as 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesmanCode")) Then m_SalesmanCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesmanCode")))

            ' CStr converts whatever the column holds, so a numeric ServiceCode column would still
            ' load, with 12 becoming "12".
            If Not Reader.IsDBNull(Reader.GetOrdinal("ServiceCode")) Then m_ServiceCode = CStr(Reader.GetValue(Reader.GetOrdinal("ServiceCode")))

            ' CDate keeps a DateTime value as it is and also parses a string column using the
            ' current culture.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then m_CreatedDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreatedDate")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) Then m_CreatedBy = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedBy")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) Then m_ModifiedBy = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedBy")))
        Catch e As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Table)
        Catch e As Exception
            Reader.Close()
            Throw e
        End Try
    End Sub

#End Region

End Class
