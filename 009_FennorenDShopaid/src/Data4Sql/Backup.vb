Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data

Namespace Data4Sql
''' <summary>
''' Fills Data.GenericBackupDetails fields from one SQL Server row picked by a WHERE condition.
''' </summary>
<Serializable()> Public Class BackupDetails : Inherits Data.GenericBackupDetails
#Region " Constructors "
  Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ActionCommand = New SqlCommand
    ConnectionType = DBConnectionType.ActiveX
  End Sub

  ''' <summary>
  ''' Runs the load at once; a not-found, overflow or query exception propagates out of the
  ''' constructor, so no partly loaded object reaches the caller.
  ''' </summary>
  Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ActionCommand = New SqlCommand
    ConnectionType = DBConnectionType.ActiveX

    Try
      SetFieldValuesToFieldMembers(Nothing)
    Catch OnfEx As BackupDetailsNotFoundException
      Throw OnfEx
    Catch OofEx As BackupDetailsOverflowException
      Throw OofEx
    Catch Ex As Exception
      Throw Ex
    End Try
  End Sub
#End Region

  Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      Dim DQry As String
      ' The statement is plain text built from Table and Condition with no parameters, so
      ' Condition must already be a valid WHERE clause body.
      DQry = "SELECT * FROM " & Table & " WHERE " & Condition
      Dim DCmdSel As New SqlCommand(DQry, Connection)
      DCmdSel.Transaction = Transaction
      Dim DrSel As SqlDataReader = DCmdSel.ExecuteReader
      If DrSel.HasRows Then
        ' The result of Read is not checked because HasRows already showed at least one row
        ' exists.
        DrSel.Read()
        Try
          MyBase.SetFieldValuesToFieldMembers(DrSel)
        Catch
          DrSel.Close()
          DCmdSel.Dispose()
          Throw
        End Try
        ' With two matching rows the fields are already filled from the first when
        ' BackupDetailsOverflowException is thrown.
        If DrSel.Read Then
          DrSel.Close()
          DCmdSel.Dispose()
          Throw New BackupDetailsOverflowException(Condition)
        End If
        DrSel.Close()
        DCmdSel.Dispose()
      Else
        ' Reader and command are released before the not-found exception so the connection is left
        ' without an open reader.
        DrSel.Close()
        DCmdSel.Dispose()
        Throw New BackupDetailsNotFoundException(Condition)
      End If
    Catch OnfEx As BackupDetailsNotFoundException
      Throw OnfEx
    Catch OofEx As BackupDetailsOverflowException
      Throw OofEx
    Catch Ex As Exception
      Throw Ex
    End Try
  End Sub

End Class

''' <summary>
''' Same single-row loader as BackupDetails, applied to Data.GenericBackupScheduler with its own
''' exception types.
''' </summary>
<Serializable()> Public Class BackupScheduler : Inherits Data.GenericBackupScheduler
#Region " Constructors "
  ''' <summary>
  ''' Leaves the object unloaded; only the condition constructor queries the database.
  ''' </summary>
  Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ActionCommand = New SqlCommand
    ConnectionType = DBConnectionType.ActiveX
  End Sub

  Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ActionCommand = New SqlCommand
    ConnectionType = DBConnectionType.ActiveX

    Try
      SetFieldValuesToFieldMembers(Nothing)
    Catch OnfEx As BackupSchedulerNotFoundException
      Throw OnfEx
    Catch OofEx As BackupSchedulerOverflowException
      Throw OofEx
    Catch Ex As Exception
      Throw Ex
    End Try
  End Sub
#End Region

  Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      Dim DQry As String
      ' Condition "ScheduleId = 3" yields SELECT * FROM plus Table plus WHERE ScheduleId = 3, run
      ' inside Transaction when one was given.
      DQry = "SELECT * FROM " & Table & " WHERE " & Condition
      Dim DCmdSel As New SqlCommand(DQry, Connection)
      DCmdSel.Transaction = Transaction
      Dim DrSel As SqlDataReader = DCmdSel.ExecuteReader
      If DrSel.HasRows Then
        DrSel.Read()
        Try
          ' The base receives this reader positioned on the first row; the Reader parameter of
          ' this override is never used.
          MyBase.SetFieldValuesToFieldMembers(DrSel)
        Catch
          DrSel.Close()
          DCmdSel.Dispose()
          Throw
        End Try
        ' True here means Condition matched more than one row, which is treated as an error rather
        ' than taking the first.
        If DrSel.Read Then
          DrSel.Close()
          DCmdSel.Dispose()
          Throw New BackupSchedulerOverflowException(Condition)
        End If
        DrSel.Close()
        DCmdSel.Dispose()
      Else
        DrSel.Close()
        DCmdSel.Dispose()
        Throw New BackupSchedulerNotFoundException(Condition)
      End If
    Catch OnfEx As BackupSchedulerNotFoundException
      Throw OnfEx
    Catch OofEx As BackupSchedulerOverflowException
      Throw OofEx
    Catch Ex As Exception
      Throw Ex
    End Try
  End Sub

End Class
End Namespace
