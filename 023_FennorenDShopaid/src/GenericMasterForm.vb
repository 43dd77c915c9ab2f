Imports Fennoren
Imports System.Data.OleDb
Imports System.Data
''' <summary>
''' This is a MustInherit wrapper over one MasterForms row, reachable only through a derived class
''' because both constructors are Protected. Each property follows one guarded get/set pattern and
''' raises NoCurrentMasterFormException while IsAffected is True.
''' </summary>
<Serializable()> _
    Public MustInherit Class GenericMasterForm
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields stay at their type defaults (0, False, Nothing) until a setter or
    ''' SetFieldValuesToFieldMembers writes them. A null column never resets them.
    ''' </summary>
    Private m_FormID As Integer

    Private m_FormName As String

    Private m_TableName As String

    Private m_IsExport As Boolean

    Private m_ModuleId As Integer

    Private m_ParamCollection As String

    Private m_CriteriaCollection As String

    Private m_IsMaster As Boolean

    Private m_FormCaption As String

    Private m_CheckPermission4MenuId As Integer

    Public Property FormID() As Integer
        Get
            ' The member is returned only while IsAffected is False; in the other state the getter
            ' throws rather than returning the held value.
            If Not IsAffected Then
                Return m_FormID
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' If ExpressionParams already holds an expression for FormID, a plain value is
                ' refused before anything changes. The member and both tracking tables keep their
                ' earlier state.
                If ExpressionParams.ContainsKey("@param_FormID") Then
                    Throw New ExpressionFoundException("FormID")
                End If
                m_FormID = Value
                ' DirtyFields is keyed by the column name and AssignmentParams by '@param_' plus
                ' that name, and the two keys stay in step for each column. Indexer assignment
                ' overwrites, so setting FormID to 3 and then 7 leaves one entry holding 7.
                DirtyFields.Item("FormID") = "FormID"
                AssignmentParams.Item("@param_FormID") = Value
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Set
    End Property

    Public Property FormName() As String
        Get
            If Not IsAffected Then
                Return m_FormName
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FormName") Then
                    Throw New ExpressionFoundException("FormName")
                End If
                ' The string is stored as given. Nothing and an empty string are accepted and
                ' recorded like any other value.
                m_FormName = Value
                DirtyFields.Item("FormName") = "FormName"
                AssignmentParams.Item("@param_FormName") = Value
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Set
    End Property

    Public Property TableName() As String
        Get
            If Not IsAffected Then
                Return m_TableName
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TableName") Then
                    Throw New ExpressionFoundException("TableName")
                End If
                ' This property is a column value of the row, separate from the inherited Table
                ' member, which the constructors fix to MasterForms.
                m_TableName = Value
                DirtyFields.Item("TableName") = "TableName"
                AssignmentParams.Item("@param_TableName") = Value
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Set
    End Property

    Public Property IsExport() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsExport
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsExport") Then
                    Throw New ExpressionFoundException("IsExport")
                End If
                ' Booleans are stored and sent as Boolean values. Setting False still marks the
                ' column dirty, so a write of the default value is kept.
                m_IsExport = Value
                DirtyFields.Item("IsExport") = "IsExport"
                AssignmentParams.Item("@param_IsExport") = Value
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Set
    End Property

    Public Property ModuleId() As Integer
        Get
            If Not IsAffected Then
                Return m_ModuleId
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw New ExpressionFoundException("ModuleId")
                End If
                m_ModuleId = Value
                DirtyFields.Item("ModuleId") = "ModuleId"
                AssignmentParams.Item("@param_ModuleId") = Value
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Set
    End Property

    Public Property ParamCollection() As String
        Get
            If Not IsAffected Then
                Return m_ParamCollection
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParamCollection") Then
                    Throw New ExpressionFoundException("ParamCollection")
                End If
                ' ParamCollection and CriteriaCollection are kept as plain strings; nothing here
                ' parses or validates their contents.
                m_ParamCollection = Value
                DirtyFields.Item("ParamCollection") = "ParamCollection"
                AssignmentParams.Item("@param_ParamCollection") = Value
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Set
    End Property

    Public Property CriteriaCollection() As String
        Get
            If Not IsAffected Then
                Return m_CriteriaCollection
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CriteriaCollection") Then
                    Throw New ExpressionFoundException("CriteriaCollection")
                End If
                m_CriteriaCollection = Value
                DirtyFields.Item("CriteriaCollection") = "CriteriaCollection"
                AssignmentParams.Item("@param_CriteriaCollection") = Value
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Set
    End Property

    Public Property IsMaster() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsMaster
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsMaster") Then
                    Throw New ExpressionFoundException("IsMaster")
                End If
                m_IsMaster = Value
                DirtyFields.Item("IsMaster") = "IsMaster"
                AssignmentParams.Item("@param_IsMaster") = Value
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Set
    End Property

    Public Property FormCaption() As String
        Get
            If Not IsAffected Then
                Return m_FormCaption
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FormCaption") Then
                    Throw New ExpressionFoundException("FormCaption")
                End If
                m_FormCaption = Value
                DirtyFields.Item("FormCaption") = "FormCaption"
                AssignmentParams.Item("@param_FormCaption") = Value
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Set
    End Property

    Public Property CheckPermission4MenuId() As Integer
        Get
            If Not IsAffected Then
                Return m_CheckPermission4MenuId
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CheckPermission4MenuId") Then
                    Throw New ExpressionFoundException("CheckPermission4MenuId")
                End If
                ' 0 is both the unset default and a storable value, so a loaded 0, a DBNull column
                ' and a never-loaded member all read back as 0.
                m_CheckPermission4MenuId = Value
                DirtyFields.Item("CheckPermission4MenuId") = "CheckPermission4MenuId"
                AssignmentParams.Item("@param_CheckPermission4MenuId") = Value
            Else
                Throw New NoCurrentMasterFormException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set after MyBase.New returns, so anything the base constructor does happens
        ' before Table holds MasterForms.
        Me.Table = "MasterForms"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired go unchanged to the base constructor; only the
        ' table name is added here.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "MasterForms"
    End Sub

    ''' <summary>
    ''' Loads the reader's current row into the members without going through the setters. No field
    ''' becomes dirty, no assignment param is added and IsAffected is not checked. The reader must
    ''' already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try 'try to load values of fields to the field members
            ' Each column is looked up by name twice, once for the null test and once for the
            ' read. A DBNull column is skipped, so its member keeps its prior value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormID")) Then
                m_FormID = Reader.GetValue(Reader.GetOrdinal("FormID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormName")) Then
                m_FormName = Reader.GetValue(Reader.GetOrdinal("FormName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TableName")) Then
                m_TableName = Reader.GetValue(Reader.GetOrdinal("TableName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsExport")) Then
                ' The Object from GetValue is converted implicitly to Boolean. A value that cannot
                ' convert raises InvalidCastException, handled by the general catch.
                m_IsExport = Reader.GetValue(Reader.GetOrdinal("IsExport"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
                m_ModuleId = Reader.GetValue(Reader.GetOrdinal("ModuleId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParamCollection")) Then
                m_ParamCollection = Reader.GetValue(Reader.GetOrdinal("ParamCollection"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CriteriaCollection")) Then
                m_CriteriaCollection = Reader.GetValue(Reader.GetOrdinal("CriteriaCollection"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsMaster")) Then
                m_IsMaster = Reader.GetValue(Reader.GetOrdinal("IsMaster"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormCaption")) Then
                m_FormCaption = Reader.GetValue(Reader.GetOrdinal("FormCaption"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CheckPermission4MenuId")) Then
                m_CheckPermission4MenuId = Reader.GetValue(Reader.GetOrdinal("CheckPermission4MenuId"))
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed on both failure paths before rethrowing, so after any error the
            ' caller holds a closed reader.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Any other failure, such as a failed conversion, closes the reader and rethrows the
            ' same exception object.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
