' Maps one row of the SeriesSetting4Role table onto four typed fields, using the IsAffected,
' ExpressionParams, DirtyFields, AssignmentParams and Table members inherited from GenericWrapper.
' A derived class loads a row by passing a reader to SetFieldValuesToFieldMembers, which fills the
' fields directly. Each property setter stores the value, records the column name in DirtyFields
' and puts the value under an "@param_" key in AssignmentParams. Once IsAffected is True, every
' getter and setter throws.
Option Explicit On 
Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopaid.NewtorksBase

<Serializable()> _
Public MustInherit Class GenericSeriesSetting4Role
    Inherits GenericWrapper
#Region " Declarations "
    Private m_RoleID As Integer
    Private m_TransId As Integer
    Private m_SeriesName As String
    Private m_isActive As Boolean
#End Region

#Region " Public Properties "
    Public Property RoleID() As Integer
        Get
            If IsAffected = False Then
                Return m_RoleID
            Else
                Throw New NoCurrentSeriesSetting4RoleException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Example: RoleID = 7, with IsAffected False and no "@param_RoleID" expression, stores
            ' 7 and marks "RoleID" dirty. Entries are written by key, so setting it again replaces
            ' the pending 7. There is no comparison with the old value, so assigning the same
            ' number still marks the column dirty.
            If IsAffected = False Then
                ' A column cannot hold both a plain value and an expression. Here the setter
                ' throws, and the field and both collections stay unchanged.
                If ExpressionParams.ContainsKey("@param_RoleID") Then
                    Throw New ExpressionFoundException("RoleID")
                Else
                    m_RoleID = Value
                    DirtyFields("RoleID") = "RoleID"
                    AssignmentParams("@param_RoleID") = Value
                End If
            Else
                Throw New NoCurrentSeriesSetting4RoleException
            End If
        End Set
    End Property

    Public Property TransId() As Integer
        Get
            If IsAffected = False Then
                Return m_TransId
            Else
                Throw New NoCurrentSeriesSetting4RoleException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransId") Then
                    Throw New ExpressionFoundException("TransId")
                Else
                    m_TransId = Value
                    DirtyFields("TransId") = "TransId"
                    AssignmentParams("@param_TransId") = Value
                End If
            Else
                Throw New NoCurrentSeriesSetting4RoleException
            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If IsAffected = False Then
                Return m_SeriesName
            Else
                Throw New NoCurrentSeriesSetting4RoleException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentSeriesSetting4RoleException
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If IsAffected = False Then
                Return m_isActive
            Else
                Throw New NoCurrentSeriesSetting4RoleException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentSeriesSetting4RoleException
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "SeriesSetting4Role"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base unchanged. Table gets its value
    ''' only after MyBase.New returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "SeriesSetting4Role"
    End Sub
#End Region

#Region " Methods "
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Fields are assigned directly rather than through the setters, so loading leaves
            ' DirtyFields and AssignmentParams untouched. A NULL column keeps the field's previous
            ' value, which is 0, False or Nothing on a fresh instance.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RoleID")) Then m_RoleID = CInt(Reader.GetValue(Reader.GetOrdinal("RoleID")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransId")) Then m_TransId = CInt(Reader.GetValue(Reader.GetOrdinal("TransId")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before either rethrow, so a caller catching the exception gets
            ' a closed reader. The missing column's exception message is placed in the new text
            ' along with Table.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
