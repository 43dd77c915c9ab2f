' Holds one SysOrgData row for an abstract data wrapper. The reader method loads eight columns
' into private members, and the properties read them back or record edits. A setter refuses to act
' while the inherited IsAffected flag is True, or while ExpressionParams already holds
' "@param_<name>" for that field. Otherwise it writes the member, marks the name in DirtyFields
' and stages the value in AssignmentParams, the collections every generated property shares
' through GenericWrapper. Both constructors defer to GenericWrapper and then fix Table to
' "SysOrgData", the name used in the missing-column error.
Imports System.Data


''' <summary>
''' Only subclasses can be created, since the class is MustInherit and both constructors are
''' Protected. Serializable includes the eight members below when an instance is serialized.
''' </summary>
<Serializable()> Public MustInherit Class GenericSysOrgData
        Inherits GenericWrapper

#Region "Field Members"
        ''' <summary>
        ''' Three members are Date values. On a fresh instance they hold #1/1/0001# until a setter
        ''' or a non-NULL column gives them a value.
        ''' </summary>
        Private m_OrgCode As Integer
        Private m_DB As String
        Private m_FromPeriod As Date
        Private m_ToPeriod As Date
        Private m_VersionNo As Integer
        Private m_VersionDate As Date
        Private m_LastModifiedUser As String
        Private m_LastModifiedDate As Date
#End Region

#Region "Field Properties"
        Public Property OrgCode() As Integer
            Get
                If (Not IsAffected) Then
                    ' Every getter throws NoCurrentsysOrgDataException while IsAffected is True,
                    ' so callers must read values before that flag is raised.
                    OrgCode = m_OrgCode
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_OrgCode")) Then
                        ' The ExpressionParams test runs before the member is written. A field
                        ' that already carries an expression therefore keeps its old member value
                        ' and gets no AssignmentParams entry.
                        Throw New ExpressionFoundException("OrgCode")
                    End If
                    m_OrgCode = Value
                    DirtyFields("OrgCode") = "OrgCode"
                    AssignmentParams.Item("@param_OrgCode") = Value
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Set
        End Property
        Public Property DB() As String
            Get
                If (Not IsAffected) Then
                    DB = m_DB
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Get
            Set(ByVal Value As String)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_DB")) Then
                        Throw New ExpressionFoundException("DB")
                    End If
                    m_DB = Value
                    DirtyFields("DB") = "DB"
                    ' The parameter key is "@param_" followed by the property name, so DB maps to
                    ' "@param_DB". Any code consuming AssignmentParams relies on that exact
                    ' spelling.
                    AssignmentParams.Item("@param_DB") = Value
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Set
        End Property
        Public Property FromPeriod() As Date
            Get
                If (Not IsAffected) Then
                    FromPeriod = m_FromPeriod
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Get
            Set(ByVal Value As Date)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_FromPeriod")) Then
                        Throw New ExpressionFoundException("FromPeriod")
                    End If
                    ' No rule ties FromPeriod to ToPeriod. Either can be set on its own, and a
                    ' FromPeriod later than ToPeriod is accepted here.
                    m_FromPeriod = Value
                    DirtyFields("FromPeriod") = "FromPeriod"
                    AssignmentParams.Item("@param_FromPeriod") = Value
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Set
        End Property
        Public Property ToPeriod() As Date
            Get
                If (Not IsAffected) Then
                    ToPeriod = m_ToPeriod
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Get
            Set(ByVal Value As Date)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_ToPeriod")) Then
                        Throw New ExpressionFoundException("ToPeriod")
                    End If
                    m_ToPeriod = Value
                    DirtyFields("ToPeriod") = "ToPeriod"
                    ' The Date is staged as given, time part included. Nothing here truncates it
                    ' to midnight.
                    AssignmentParams.Item("@param_ToPeriod") = Value
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Set
        End Property
        Public Property VersionNo() As Integer
            Get
                If (Not IsAffected) Then
                    VersionNo = m_VersionNo
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_VersionNo")) Then
                        Throw New ExpressionFoundException("VersionNo")
                    End If
                    m_VersionNo = Value
                    DirtyFields("VersionNo") = "VersionNo"
                    ' VersionNo is stored as supplied. The setter neither increments it nor
                    ' compares it with the previous value.
                    AssignmentParams.Item("@param_VersionNo") = Value
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Set
        End Property
        Public Property VersionDate() As Date
            Get
                If (Not IsAffected) Then
                    VersionDate = m_VersionDate
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Get
            Set(ByVal Value As Date)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_VersionDate")) Then
                        Throw New ExpressionFoundException("VersionDate")
                    End If
                    m_VersionDate = Value
                    DirtyFields("VersionDate") = "VersionDate"
                    ' Setting VersionDate does not touch VersionNo or the LastModified fields.
                    ' Each property stages only its own column.
                    AssignmentParams.Item("@param_VersionDate") = Value
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Set
        End Property
        Public Property LastModifiedUser() As String
            Get
                If (Not IsAffected) Then
                    LastModifiedUser = m_LastModifiedUser
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Get
            Set(ByVal Value As String)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_LastModifiedUser")) Then
                        Throw New ExpressionFoundException("LastModifiedUser")
                    End If
                    m_LastModifiedUser = Value
                    DirtyFields("LastModifiedUser") = "LastModifiedUser"
                    ' LastModifiedUser and LastModifiedDate are not filled in automatically when
                    ' other fields change. They enter AssignmentParams only when a caller sets
                    ' them explicitly.
                    AssignmentParams.Item("@param_LastModifiedUser") = Value
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Set
        End Property
        Public Property LastModifiedDate() As Date
            Get
                If (Not IsAffected) Then
                    LastModifiedDate = m_LastModifiedDate
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Get
            Set(ByVal Value As Date)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_LastModifiedDate")) Then
                        Throw New ExpressionFoundException("LastModifiedDate")
                    End If
                    m_LastModifiedDate = Value
                    DirtyFields("LastModifiedDate") = "LastModifiedDate"
                    ' Example: LastModifiedDate = #3/1/2020# followed by a second assignment of
                    ' #3/2/2020# leaves one DirtyFields entry.
                    ' AssignmentParams("@param_LastModifiedDate") then holds the second date.
                    AssignmentParams.Item("@param_LastModifiedDate") = Value
                Else
                    Throw New NoCurrentsysOrgDataException()
                End If
            End Set
        End Property
#End Region

#Region "Contructors"

        Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ' Runs after GenericWrapper's constructor, which VB requires to come first. Table is
            ' then fixed to "SysOrgData" for this type.
            Me.Table = "SysOrgData"
        End Sub

        Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ' Identical table assignment for the conditional constructor. Condition and
            ' IsLockRequired are interpreted only by the base class.
            Me.Table = "SysOrgData"
        End Sub

#End Region

#Region "Database Methods"
        ''' <summary>
        ''' Fills the database fields into the object if Database Reader is passed
        ''' </summary>
        ''' <param name="Reader">Database Reader for filling</param>
        ''' <remarks>This method fills the Database fields for SysOrgData</remarks>
        Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                ' For each of the eight columns, IsDBNull guards GetValue. A NULL column leaves
                ' its member untouched rather than writing a default, so the member keeps whatever
                ' it held before the call.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode"))) Then m_OrgCode = Reader.GetValue(Reader.GetOrdinal("OrgCode"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("DB"))) Then m_DB = Reader.GetValue(Reader.GetOrdinal("DB"))
                ' An implicit conversion turns GetValue's Object into a Date. A column value that
                ' cannot be converted raises an exception that the general catch handles.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("FromPeriod"))) Then m_FromPeriod = Reader.GetValue(Reader.GetOrdinal("FromPeriod"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ToPeriod"))) Then m_ToPeriod = Reader.GetValue(Reader.GetOrdinal("ToPeriod"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("VersionNo"))) Then m_VersionNo = Reader.GetValue(Reader.GetOrdinal("VersionNo"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("VersionDate"))) Then m_VersionDate = Reader.GetValue(Reader.GetOrdinal("VersionDate"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser"))) Then m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate"))) Then m_LastModifiedDate = Reader.GetValue(Reader.GetOrdinal("LastModifiedDate"))
            Catch ex As IndexOutOfRangeException
                Reader.Close()
                Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
            Catch ex As Exception
                ' Every failure path closes the reader before rethrowing. After an exception the
                ' caller must not read further rows from it, while a successful fill leaves it
                ' open.
                Reader.Close()
                Throw ex
            End Try
        End Sub
#End Region

    End Class
