' Holds one PasswordHistory row in four typed members for a GenericWrapper subclass. The reader
' loader fills the members directly. Each public setter also records the column in DirtyFields and
' stores the value in AssignmentParams under "@param_<name>". Getters and setters throw
' NoCurrentPasswordHistoryException while IsAffected is True. Setters throw
' ExpressionFoundException for a column already keyed in ExpressionParams.
Imports System
Imports Fennoren.DShopaidExceptions
<System.Serializable()> _
Public MustInherit Class GenericPasswordHistory : Inherits GenericWrapper

    ''' <summary>
    ''' A DB null during loading leaves a member at its prior value, which on a fresh instance is
    ''' Nothing for the strings and Date.MinValue for UpdatedDate.
    ''' </summary>
    Private m_UserName As String
    Private m_OldPassword As String
    Private m_NewPassword As String
    Private m_UpdatedDate As Date

    ''' <summary>
    ''' Both checks run before any change, so a rejected assignment leaves the member, DirtyFields
    ''' and AssignmentParams as they were.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentPasswordHistoryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_UserName") Then
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                Else
                    Throw New ExpressionFoundException("UserName")
                End If
            Else
                Throw New NoCurrentPasswordHistoryException
            End If
        End Set
    End Property

    Public Property OldPassword() As String
        Get
            If Not IsAffected Then
                Return m_OldPassword
            Else
                Throw New NoCurrentPasswordHistoryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_OldPassword") Then
                    m_OldPassword = Value
                    DirtyFields("OldPassword") = "OldPassword"
                    AssignmentParams("@param_OldPassword") = Value
                Else
                    Throw New ExpressionFoundException("OldPassword")
                End If
            Else
                Throw New NoCurrentPasswordHistoryException
            End If
        End Set
    End Property

    Public Property NewPassword() As String
        Get
            If Not IsAffected Then
                Return m_NewPassword
            Else
                Throw New NoCurrentPasswordHistoryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_NewPassword") Then
                    m_NewPassword = Value
                    DirtyFields("NewPassword") = "NewPassword"
                    AssignmentParams("@param_NewPassword") = Value
                Else
                    Throw New ExpressionFoundException("NewPassword")
                End If
            Else
                Throw New NoCurrentPasswordHistoryException
            End If
        End Set
    End Property

    Public Property UpdatedDate() As Date
        Get
            If Not IsAffected Then
                Return m_UpdatedDate
            Else
                Throw New NoCurrentPasswordHistoryException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_UpdatedDate") Then
                    m_UpdatedDate = Value
                    DirtyFields("UpdatedDate") = "UpdatedDate"
                    AssignmentParams("@param_UpdatedDate") = Value
                Else
                    Throw New ExpressionFoundException("UpdatedDate")
                End If
            Else
                Throw New NoCurrentPasswordHistoryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is set after the base constructor returns. It is the name reported when a column is
    ''' missing during loading.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Table = "PasswordHistory"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Table = "PasswordHistory"
    End Sub

    ''' <summary>
    ''' Writes straight to the private members, so loading marks nothing dirty, adds nothing to
    ''' AssignmentParams and skips the IsAffected check. On any exception the reader is closed
    ''' before the error is passed on; on success it is left open.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldPassword")) Then m_OldPassword = Reader.GetValue(Reader.GetOrdinal("OldPassword"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("NewPassword")) Then m_NewPassword = Reader.GetValue(Reader.GetOrdinal("NewPassword"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UpdatedDate")) Then m_UpdatedDate = Reader.GetValue(Reader.GetOrdinal("UpdatedDate"))
        Catch e As System.IndexOutOfRangeException
            ' GetOrdinal's IndexOutOfRangeException for an absent column becomes an
            ' ApplicationException naming the table. Columns read before it stay assigned.
            Reader.Close()
            Throw New ApplicationException("The Field " + e.Message + " does not exist in table " + Table)
        Catch e As Exception
            Reader.Close()
            Throw (e)
        End Try
    End Sub

End Class
