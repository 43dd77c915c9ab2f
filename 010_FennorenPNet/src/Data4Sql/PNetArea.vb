Option Explicit On
Option Strict On
Imports System.Data
Imports System.Data.Common
Imports Fennoren.Helper.Environment

Namespace Data4Sql
    ''' <summary>
    ''' Represents a row from the PNetArea table.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
	Public Class PNetArea
        Inherits Fennoren.PNet.GenericPNetArea

#Region "Constructors"
        ''' <summary>
        ''' Search for all PNetArea rows and store them.
        ''' </summary>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection)
            ' Passes no transaction, so the commands built for this instance run outside any
            ' transaction.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Search for all PNetArea rows and store them.
        ''' </summary> 
        ''' <param name="Connection">The database connection instance to use.</param> 
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Only ActionCommand is prepared here. This constructor loads no row, so it cannot
            ' raise the not-found or overflow exception.
            ActionCommand = CreateCommand()
        End Sub


        ''' <summary>
        ''' Retrieve the row from the PNetArea table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <remarks>This instance behaves like ReadOnly and NoLock.
        ''' </remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            ' Defaults are no transaction, no update lock and a shared lock.
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetArea table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>This instance behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetArea table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param>
        ''' <param name="IsLockRequired">Is this object require a Update Lock (differs from Shared Lock) before being read into memory.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            ' Keeps the caller's lock choice but fixes the lock type to Shared.
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetArea table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param>
        ''' <param name="IsLockRequired">Is this object require a Update Lock (differs from Shared Lock) to be kept on it while it at least remains in non changed status.</param>
        ''' <param name="LockType">The type of lock that should apply on the fetched row.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ' The load below builds a fresh command from CreateCommand instead of using
            ' ActionCommand.
            ActionCommand = CreateCommand()

            Try
                ' The override opens its own reader, so Nothing is passed. Exactly one matching
                ' row is required: none raises PNetAreaNotFoundException and more than one raises
                ' PNetAreaOverflowException, so no instance escapes the constructor otherwise.
                SetFieldValuesToFieldMembers(Nothing)
            Catch NoRowException As PNetAreaNotFoundException
                Throw NoRowException
            Catch OverRowException As PNetAreaOverflowException
                Throw OverRowException
            Catch ex As System.Exception
                Throw ex
            End Try
        End Sub
#End Region

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                ' Run sql to read values into a datareader
                Dim Cmd As DbCommand = CreateCommand()
                With Cmd
                    .CommandText = CreateSelectQuery()
                    .Connection = Connection
                    ' The shorter overloads pass Nothing as the transaction.
                    .Transaction = Transaction
                End With

                ' Create a data reader
                Dim RdrPNetArea As DbDataReader = Cmd.ExecuteReader
                If RdrPNetArea.HasRows Then
                    RdrPNetArea.Read()
                    ' The first row is copied into the fields before the check for a second row,
                    ' so on overflow the fields already hold that first row.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(RdrPNetArea)
                    Catch
                        RdrPNetArea.Close()
                        Cmd.Dispose()
                        Throw
                    End Try

                    ' True here means at least two rows matched. The reader stops after this one
                    ' extra row and never counts further.
                    If RdrPNetArea.Read() Then
                        ' The reader is closed and the command disposed before each throw, so the
                        ' connection is free for the caller's next command.
                        RdrPNetArea.Close()
                        ' Close any readers after you are done
                        Cmd.Dispose()
                        Throw New PNetAreaOverflowException(Me.Condition)
                    End If
                    RdrPNetArea.Close()
                    Cmd.Dispose()

                Else
                    RdrPNetArea.Close()
                    Cmd.Dispose()
                    ' The condition text travels with the exception for the caller to report.
                    Throw New PNetAreaNotFoundException(Me.Condition)
                End If
            Catch ex As PNetAreaNotFoundException
                Throw ex
            Catch ex As PNetAreaOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Public Shared Function GetAreaNameAndCode(ByVal Con As DbConnection) As DataSet
            Dim Cmd As DbCommand
            Dim Ds As New DataSet
            Dim DGetAreaNameAndCode As DbDataAdapter
            Try
                ' Sorted by area name; each row holds the name first and the code second.
                Dim SQL As String = "SELECT AreaName,AreaCode from PNetArea ORDER BY AreaName"
                Cmd = Factory.CreateCommand(Con)
                With Cmd
                    .Connection = Con
                    .CommandText = SQL
                End With
                DGetAreaNameAndCode = Factory.CreateAdapter(Cmd)
                ' Fill opens a closed connection and closes it again when done, while an open one
                ' stays open. The rows land in the DataSet's first table.
                DGetAreaNameAndCode.Fill(Ds)
            Catch ex As Exception
                Throw ex
            Finally
                Cmd.Dispose()
            End Try
            Return Ds
        End Function

    End Class
End Namespace
