' Maps one row of the LiveToHistory table onto four typed properties on top of
' Fennoren.GenericWrapper. Loaded data flows from an IDataReader row through
' SetFieldValuesToFieldMembers into the private fields. Changes flow the other way through the
' property setters, which write the field and also queue the change in the base's DirtyFields and
' AssignmentParams under an "@param_" name. While the base's IsAffected flag is True, every getter
' and setter throws NoCurrentLiveToHistoryException instead of touching data. A setter also
' refuses any column that already has an entry in ExpressionParams.
Imports Fennoren
Imports System.Data

'Manual Changes : User GenericLiveToHistory class to place your customisations
'-----------------------------------------------------------------------------

''' <summary>
''' The Generic class for the table LIVETOHISTORY. DO NOT MODIFY
''' </summary>
<Serializable()> _
Public MustInherit Class GenericLiveToHistory
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing values for the four columns, one per property. They are changed only by the setters
    ''' or by SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_Id As Integer
    Private m_FromDate As Date
    Private m_ToDate As Date
    Private m_UserName As String
    Public Property Id() As Integer
        Get
            If IsAffected = False Then Return m_Id
            Throw New NoCurrentLiveToHistoryException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' This check runs before anything is written, so a rejected assignment leaves
                ' m_Id, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_Id") Then Throw New ExpressionFoundException("Id")
                m_Id = Value
                ' DirtyFields is keyed and valued by the column name, so setting Id twice leaves
                ' one entry. The second AssignmentParams write replaces the first, so setting 5
                ' and then 7 leaves @param_Id = 7.
                DirtyFields.Item("Id") = "Id"
                AssignmentParams.Item("@param_Id") = Value
            Else
                Throw New NoCurrentLiveToHistoryException
            End If
        End Set
    End Property
    Public Property FromDate() As Date
        Get
            If IsAffected = False Then Return m_FromDate
            Throw New NoCurrentLiveToHistoryException
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FromDate") Then Throw New ExpressionFoundException("FromDate")
                m_FromDate = Value
                DirtyFields.Item("FromDate") = "FromDate"
                AssignmentParams.Item("@param_FromDate") = Value
            Else
                Throw New NoCurrentLiveToHistoryException
            End If
        End Set
    End Property
    Public Property ToDate() As Date
        Get
            If IsAffected = False Then Return m_ToDate
            Throw New NoCurrentLiveToHistoryException
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ToDate") Then Throw New ExpressionFoundException("ToDate")
                m_ToDate = Value
                DirtyFields.Item("ToDate") = "ToDate"
                AssignmentParams.Item("@param_ToDate") = Value
            Else
                Throw New NoCurrentLiveToHistoryException
            End If
        End Set
    End Property
    Public Property UserName() As String
        Get
            If IsAffected = False Then Return m_UserName
            Throw New NoCurrentLiveToHistoryException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = Value
                DirtyFields.Item("UserName") = "UserName"
                AssignmentParams.Item("@param_UserName") = Value
            Else
                Throw New NoCurrentLiveToHistoryException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so the base constructor runs before
        ' this name is set.
        Table = "LiveToHistory"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' As in the other constructor, the condition and lock flag go to the base constructor
        ' before Table is known here.
        Table = "LiveToHistory"
    End Sub

    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped, so its field keeps whatever it held before, which is 0 for
            ' Id on a fresh object. GetValue returns Object, and the assignment relies on
            ' late-bound conversion to the field's type.
            If Reader.IsDBNull(Reader.GetOrdinal("Id")) = False Then m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
            If Reader.IsDBNull(Reader.GetOrdinal("FromDate")) = False Then m_FromDate = Reader.GetValue(Reader.GetOrdinal("FromDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("ToDate")) = False Then m_ToDate = Reader.GetValue(Reader.GetOrdinal("ToDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
        Catch Ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for an unknown column name. The reader is
            ' closed and the error is reworded with the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
        Catch Ex As Exception
            ' Any other failure also closes the reader before rethrowing, so the caller does not
            ' get it back open after an exception.
            Reader.Close()
            Throw Ex
        End Try
    End Sub

End Class
