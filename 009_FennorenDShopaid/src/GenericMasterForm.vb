<Serializable()> _
Public MustInherit Class GenericMasterForm
    Inherits GenericWrapper

#Region "Instance Fields"
    ''' <summary>
    ''' Backing fields hold the last loaded or assigned values. Until a row or a setter fills them,
    ''' the Integer fields read 0, IsExport reads False and the String fields read Nothing, so a
    ''' caller cannot tell them from a stored 0 or False.
    ''' </summary>
    Private m_FormID As Integer
    Private m_FormName As String
    Private m_TableName As String
    Private m_IsExport As Boolean
    Private m_ModuleId As Integer
    Private m_ParamCollection As String
    Private m_CriteriaCollection As String
#End Region

#Region "Instance Properties"
    Public Property FormID() As Integer
        Get
            ' Once IsAffected is True, the property no longer returns the field's value: the
            ' getter throws NoCurrentMasterFormException, even though m_FormID still holds its
            ' value.
            If Not Me.IsAffected Then
                Return m_FormID
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' When ExpressionParams already holds the "@param_FormID" key, the set throws
                ' ExpressionFoundException before the field, DirtyFields or AssignmentParams
                ' change, so the object is left as it was.
                If Me.ExpressionParams.ContainsKey("@param_FormID") Then
                    Throw New ExpressionFoundException("FormID")
                Else
                    m_FormID = Value
                    ' DirtyFields is keyed and valued by the property name, so repeated sets leave
                    ' one entry. AssignmentParams keeps only the latest value: setting FormID to 5
                    ' and then to 7 leaves a single @param_FormID of 7.
                    Me.DirtyFields("FormID") = "FormID"
                    Me.AssignmentParams("@param_FormID") = Value
                End If
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Set
    End Property

    Public Property FormName() As String
        Get
            If Not Me.IsAffected Then
                Return m_FormName
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FormName") Then
                    Throw New ExpressionFoundException("FormName")
                Else
                    m_FormName = Value
                    Me.DirtyFields("FormName") = "FormName"
                    Me.AssignmentParams("@param_FormName") = Value
                End If
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Set
    End Property

    Public Property TableName() As String
        Get
            If Not Me.IsAffected Then
                Return m_TableName
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TableName") Then
                    Throw New ExpressionFoundException("TableName")
                Else
                    m_TableName = Value
                    Me.DirtyFields("TableName") = "TableName"
                    Me.AssignmentParams("@param_TableName") = Value
                End If
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Set
    End Property

    Public Property IsExport() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsExport
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsExport") Then
                    Throw New ExpressionFoundException("IsExport")
                Else
                    m_IsExport = Value
                    Me.DirtyFields("IsExport") = "IsExport"
                    Me.AssignmentParams("@param_IsExport") = Value
                End If
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Set
    End Property

    Public Property ModuleId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ModuleId
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw New ExpressionFoundException("ModuleId")
                Else
                    m_ModuleId = Value
                    Me.DirtyFields("ModuleId") = "ModuleId"
                    Me.AssignmentParams("@param_ModuleId") = Value
                End If
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Set
    End Property

    Public Property ParamCollection() As String
        Get
            If Not Me.IsAffected Then
                Return m_ParamCollection
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ParamCollection") Then
                    Throw New ExpressionFoundException("ParamCollection")
                Else
                    m_ParamCollection = Value
                    Me.DirtyFields("ParamCollection") = "ParamCollection"
                    Me.AssignmentParams("@param_ParamCollection") = Value
                End If
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Set
    End Property

    Public Property CriteriaCollection() As String
        Get
            If Not Me.IsAffected Then
                Return m_CriteriaCollection
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CriteriaCollection") Then
                    Throw New ExpressionFoundException("CriteriaCollection")
                Else
                    m_CriteriaCollection = Value
                    Me.DirtyFields("CriteriaCollection") = "CriteriaCollection"
                    Me.AssignmentParams("@param_CriteriaCollection") = Value
                End If
            Else
                Throw New NoCurrentMasterFormException()
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is assigned after MyBase.New returns, so it is not yet "MasterForms"
        ' while the base constructor runs, but it is in place for every call made afterwards.
        Me.Table = "MasterForms"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired pass to the base constructor unchanged; this
        ' class adds only the table name.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "MasterForms"
    End Sub

#End Region

    ''' <summary>
    ''' Copies the current reader row into the backing fields by column name. It writes the fields
    ''' directly, so it skips the IsAffected check and leaves DirtyFields and AssignmentParams
    ''' untouched, and a freshly loaded object shows no changes. All seven column names must exist
    ''' in the reader, because GetOrdinal fails for an unknown name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            ' A NULL column is skipped rather than reset, so the field keeps what it held: 0 on a
            ' new object, or the value from an earlier row or setter if the same object is loaded
            ' again.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormID")) Then
                ' CInt accepts any numeric column type and rounds a fraction to the nearest even
                ' number on a tie, so 2.5 becomes 2 and 3.5 becomes 4. A value outside the Integer
                ' range raises OverflowException.
                m_FormID = CInt(Reader.GetValue(Reader.GetOrdinal("FormID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormName")) Then
                m_FormName = CStr(Reader.GetValue(Reader.GetOrdinal("FormName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TableName")) Then
                m_TableName = CStr(Reader.GetValue(Reader.GetOrdinal("TableName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsExport")) Then
                ' CBool turns a numeric column into True for any nonzero value and False for 0. A
                ' text column reading "True" or "False" becomes the matching value.
                m_IsExport = CBool(Reader.GetValue(Reader.GetOrdinal("IsExport")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
                m_ModuleId = CInt(Reader.GetValue(Reader.GetOrdinal("ModuleId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParamCollection")) Then
                m_ParamCollection = CStr(Reader.GetValue(Reader.GetOrdinal("ParamCollection")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CriteriaCollection")) Then
                m_CriteriaCollection = CStr(Reader.GetValue(Reader.GetOrdinal("CriteriaCollection")))
            End If

        Catch e As Exception
            Throw e
        End Try
    End Sub

End Class
