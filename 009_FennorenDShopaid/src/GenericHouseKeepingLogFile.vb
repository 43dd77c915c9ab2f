<Serializable()> _
Public MustInherit Class GenericHouseKeepingLogFile
    Inherits GenericWrapper

#Region "Class Members"

    ''' <summary>
    ''' Backing fields for the four columns; they keep their type defaults (0, DateTime.MinValue,
    ''' Nothing) until a reader load or a setter assigns them.
    ''' </summary>
    Private m_Id As Int32
    Private m_DateOfAccess As DateTime
    Private m_Caption As String
    Private m_UserName As String

#End Region

#Region "Class Properties"

    ''' <summary>
    ''' Id is treated like any other column here: setting it marks it dirty and queues it as a
    ''' parameter, and nothing in this class treats it as a key.
    ''' </summary>
    Public Property Id() As Int32
        Get
            ' Reading is blocked as well as writing while IsAffected is true, so callers must
            ' check that state before touching any property.
            If Not IsAffected Then Return m_Id Else Throw New NoCurrentHouseKeepingLogFileException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' A column cannot take both a literal value and an expression, so an existing
                ' ExpressionParams entry for "@param_Id" makes the setter throw before any state
                ' changes.
                If ExpressionParams.ContainsKey("@param_Id") Then Throw New ExpressionFoundException("Id")
                m_Id = Value
                ' The dirty marker and the parameter are written only after the expression check
                ' passes, so a rejected assignment leaves the member, DirtyFields and
                ' AssignmentParams unchanged.
                DirtyFields("Id") = "Id"
                AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentHouseKeepingLogFileException()
            End If
        End Set
    End Property
    Public Property DateOfAccess() As DateTime
        Get
            If Not IsAffected Then Return m_DateOfAccess Else Throw New NoCurrentHouseKeepingLogFileException()
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DateOfAccess") Then Throw New ExpressionFoundException("DateOfAccess")
                m_DateOfAccess = Value
                DirtyFields("DateOfAccess") = "DateOfAccess"
                AssignmentParams("@param_DateOfAccess") = Value
            Else
                Throw New NoCurrentHouseKeepingLogFileException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption and UserName accept Nothing; the setter passes that value on to AssignmentParams
    ''' without any check.
    ''' </summary>
    Public Property Caption() As String
        Get
            If Not IsAffected Then Return m_Caption Else Throw New NoCurrentHouseKeepingLogFileException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Caption") Then Throw New ExpressionFoundException("Caption")
                m_Caption = Value
                DirtyFields("Caption") = "Caption"
                AssignmentParams("@param_Caption") = Value
            Else
                Throw New NoCurrentHouseKeepingLogFileException()
            End If
        End Set
    End Property
    Public Property UserName() As String
        Get
            If Not IsAffected Then Return m_UserName Else Throw New NoCurrentHouseKeepingLogFileException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentHouseKeepingLogFileException()
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Create new instance
    ''' </summary>
    ''' <param name="Connection">Database connection</param>
    ''' <param name="Transaction">Database transaction</param>
    ''' <remarks>
    ''' In case of failure to initialize, record state will be read only.
    ''' </remarks>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' VB requires MyBase.New to be the first statement of a constructor, so Table can only be
        ' set after the base constructor has run.
        Table = "HouseKeepingLogFile"
    End Sub
    ''' <summary>
    ''' Initialize current instance
    ''' </summary>
    ''' <param name="Condition">Where clause condition</param>
    ''' <param name="Connection">Database connection</param>
    ''' <param name="Transaction">Database transaction</param>
    ''' <param name="IsLockRequired">Lock record so nobody can access the record or just wants to read it</param>
    ''' <remarks>
    ''' In case of failure to initialize, record state will be read only.
    ''' </remarks>
    Protected Sub New( _
        ByVal Condition As String, _
        ByVal Connection As IDbConnection, _
        Optional ByVal Transaction As IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Same table name as the other constructor; both must change together if the table name
        ' changes.
        Table = "HouseKeepingLogFile"

    End Sub
    ''' <summary>
    ''' Assign field values to their corresponding local field
    ''' </summary>
    ''' <param name="Reader">Access to field values</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are looked up by name, so their order in the query does not matter, but a
        ' missing column makes GetOrdinal fail and the exception leaves this method. A DBNull
        ' column is skipped and its member keeps its prior value: on a fresh instance a null
        ' Caption stays Nothing and a null DateOfAccess stays DateTime.MinValue.
        Try
            ' Members are written directly rather than through the setters, so loading a row adds
            ' nothing to DirtyFields or AssignmentParams and ignores IsAffected.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DateOfAccess")) Then m_DateOfAccess = CType(Reader.GetValue(Reader.GetOrdinal("DateOfAccess")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Caption")) Then m_Caption = CType(Reader.GetValue(Reader.GetOrdinal("Caption")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
        Catch oException As Exception
            Throw oException
        End Try
    End Sub

#End Region

End Class
