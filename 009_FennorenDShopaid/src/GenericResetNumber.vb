' Represents one row of the ResetNumber table with four typed members, built on
' Fennoren.GenericWrapper. SetFieldValuesToFieldMembers copies a reader row into the private
' fields. The property setters change those fields, recording the column in DirtyFields and the
' value under an "@param_" key in AssignmentParams. Any property access requires IsAffected to be
' False, and otherwise NoCurrentResetNumberException is thrown.
Option Strict Off
Option Explicit On

<Serializable()> Public MustInherit Class GenericResetNumber
    Inherits Fennoren.GenericWrapper

    Private m_SeriesName As String
    Private m_LastBillNo As Integer
    Private m_LastResetDate As Date
    Private m_UserName As String

    Public Property SeriesName() As String
        Get
            If Me.IsAffected = False Then Return Me.m_SeriesName
            Throw New NoCurrentResetNumberException
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                Me.m_SeriesName = value
                Me.DirtyFields.Item("SeriesName") = "SeriesName"
                Me.AssignmentParams.Item("@param_SeriesName") = value
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Set
    End Property

    Public Property LastBillNo() As Integer
        Get
            If Me.IsAffected = False Then Return Me.m_LastBillNo
            Throw New NoCurrentResetNumberException
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                ' If the key "@param_LastBillNo" is already in ExpressionParams, the assignment is
                ' refused, and nothing changes before the throw.
                If Me.ExpressionParams.ContainsKey("@param_LastBillNo") Then Throw New ExpressionFoundException("LastBillNo")
                Me.m_LastBillNo = value
                Me.DirtyFields.Item("LastBillNo") = "LastBillNo"
                Me.AssignmentParams.Item("@param_LastBillNo") = value
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Set
    End Property

    Public Property LastResetDate() As Date
        Get
            If Me.IsAffected = False Then Return Me.m_LastResetDate
            Throw New NoCurrentResetNumberException
        End Get
        Set(ByVal value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_LastResetDate") Then Throw New ExpressionFoundException("LastResetDate")
                ' The Date is stored as given, time part included, with no check against the
                ' earlier LastResetDate.
                Me.m_LastResetDate = value
                Me.DirtyFields.Item("LastResetDate") = "LastResetDate"
                Me.AssignmentParams.Item("@param_LastResetDate") = value
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If Me.IsAffected = False Then Return Me.m_UserName
            Throw New NoCurrentResetNumberException
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                Me.m_UserName = value
                Me.DirtyFields.Item("UserName") = "UserName"
                Me.AssignmentParams.Item("@param_UserName") = value
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both constructors set Table to "ResetNumber" only after MyBase.New has finished.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ResetNumber"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ResetNumber"
    End Sub

    ''' <summary>
    ''' Reads SeriesName, LastBillNo, LastResetDate and UserName by name from the reader's current
    ''' row, and each column must be present, because GetOrdinal raises IndexOutOfRangeException for
    ''' an unknown column.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then Me.m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            If Reader.IsDBNull(Reader.GetOrdinal("LastBillNo")) = False Then Me.m_LastBillNo = Reader.GetValue(Reader.GetOrdinal("LastBillNo"))
            ' A NULL LastResetDate keeps the previous value, which on a fresh instance is the Date
            ' default, Date.MinValue.
            If Reader.IsDBNull(Reader.GetOrdinal("LastResetDate")) = False Then Me.m_LastResetDate = Reader.GetValue(Reader.GetOrdinal("LastResetDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then Me.m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
