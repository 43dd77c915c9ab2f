' Maps one row of the SeriesSetting4Role table, a role id, a TransId, a series name and an
' isActive flag, onto typed members. SetFieldValuesToFieldMembers loads the members from a data
' reader and bypasses change tracking. The property setters update a member and register the
' change in DirtyFields and AssignmentParams. Every accessor is blocked, with
' NoCurrentSeriesSetting4RoleException, while the inherited IsAffected flag is True.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.DAL

<Serializable()> Public MustInherit Class GenericSeriesSetting4Role : Inherits GenericWrapper


    ''' <summary>
    ''' Integer members start at 0, so an unset RoleID and a loaded RoleID of 0 look the same to a
    ''' reader of the property.
    ''' </summary>
    Private m_RoleID As Integer
    Private m_TransId As Integer
    Private m_SeriesName As String
    Private m_isActive As Boolean

    Public Property RoleID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_RoleID
            Else
                Throw New NoCurrentSeriesSetting4RoleException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The order of checks is IsAffected first, then an existing "@param_RoleID" in
            ' ExpressionParams, then the assignment. A throw at either check leaves the member and
            ' both dictionaries unchanged.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RoleID") Then
                    Throw New ExpressionFoundException("RoleID")
                Else
                    m_RoleID = Value
                    ' Setting RoleID to 3 records DirtyFields("RoleID") = "RoleID" and
                    ' AssignmentParams("@param_RoleID") = 3. A later set overwrites these entries
                    ' rather than adding new ones.
                    DirtyFields("RoleID") = "RoleID"
                    AssignmentParams("@param_RoleID") = Value
                End If
            Else
                Throw New NoCurrentSeriesSetting4RoleException()
            End If
        End Set
    End Property

    Public Property TransId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TransId
            Else
                Throw New NoCurrentSeriesSetting4RoleException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransId") Then
                    Throw New ExpressionFoundException("TransId")
                Else
                    m_TransId = Value
                    DirtyFields("TransId") = "TransId"
                    AssignmentParams("@param_TransId") = Value
                End If
            Else
                Throw New NoCurrentSeriesSetting4RoleException()
            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentSeriesSetting4RoleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentSeriesSetting4RoleException()
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentSeriesSetting4RoleException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentSeriesSetting4RoleException()
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table names "SeriesSetting4Role" once the base constructor returns, and both
        ' constructors set it the same way.
        Me.Table = "SeriesSetting4Role"
    End Sub

    Protected Sub New(ByVal [Condition] As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New([Condition], Connection, Transaction, IsLockRequired)
        Me.Table = "SeriesSetting4Role"
    End Sub

    ''' <summary>
    ''' Copies the current reader row into the members directly, so loaded values are not recorded
    ''' in DirtyFields or AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Null columns are skipped, keeping whatever value the member already held.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RoleID")) Then
                m_RoleID = CType(Reader.GetValue(Reader.GetOrdinal("RoleID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransId")) Then
                m_TransId = CType(Reader.GetValue(Reader.GetOrdinal("TransId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
        Catch ex As System.Exception
            ' Failures reach the caller after any earlier columns in this method have already been
            ' copied.
            Throw ex
        End Try
    End Sub

End Class
