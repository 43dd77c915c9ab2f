Option Explicit On
Option Strict On
Imports System.Data
Imports System.Data.Common
Imports Fennoren.Helper.Environment

Namespace Data4Sql
    ''' <summary>
    ''' Represents a row from the PNetManufacturer table.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
	Public Class PNetManufacturer
        Inherits Fennoren.PNet.GenericPNetManufacturer

#Region "Constructors"
        ''' <summary>
        ''' Search for all PNetManufacturer rows and store them.
        ''' </summary>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection)
            ' Passes no transaction, so the commands built for this instance run outside any
            ' transaction.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Search for all PNetManufacturer rows and store them.
        ''' </summary> 
        ''' <param name="Connection">The database connection instance to use.</param> 
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Only ActionCommand is prepared here. This constructor reads no row, so it raises
            ' neither the not-found nor the overflow exception.
            ActionCommand = CreateCommand()
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetManufacturer table that matches the condition.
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
        ''' Retrieve the row from the PNetManufacturer table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>This instance behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetManufacturer table that matches the condition.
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
        ''' Retrieve the row from the PNetManufacturer table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param>
        ''' <param name="IsLockRequired">Is this object require a Update Lock (differs from Shared Lock) to be kept on it while it at least remains in non changed status.</param>
        ''' <param name="LockType">The type of lock that should apply on the fetched row.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ' The load below creates its own command and does not use ActionCommand.
            ActionCommand = CreateCommand()

            Try
                ' The override opens its own reader, so no reader is passed in. Zero matching rows
                ' raise PNetManufacturerNotFoundException and two or more raise
                ' PNetManufacturerOverflowException, so a returned instance always stands for
                ' exactly one row.
                SetFieldValuesToFieldMembers(Nothing)
            Catch NoRowException As PNetManufacturerNotFoundException
                Throw NoRowException
            Catch OverRowException As PNetManufacturerOverflowException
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
                Dim RdrPNetManufacturer As DbDataReader = Cmd.ExecuteReader
                If RdrPNetManufacturer.HasRows Then
                    RdrPNetManufacturer.Read()
                    ' The fields are set from the first row before the uniqueness check, so they
                    ' hold that row even when the overflow exception follows.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(RdrPNetManufacturer)
                    Catch
                        RdrPNetManufacturer.Close()
                        Cmd.Dispose()
                        Throw
                    End Try

                    ' A second successful read means the condition matched more than one row.
                    ' Reading stops at two, so the real count is never known.
                    If RdrPNetManufacturer.Read() Then
                        ' The reader is closed before throwing so the connection is not left
                        ' holding an open reader.
                        RdrPNetManufacturer.Close()
                        ' Close any readers after you are done
                        Cmd.Dispose()
                        Throw New PNetManufacturerOverflowException(Me.Condition)
                    End If
                    RdrPNetManufacturer.Close()
                    Cmd.Dispose()

                Else
                    RdrPNetManufacturer.Close()
                    Cmd.Dispose()
                    ' The condition is passed along for the caller to report.
                    Throw New PNetManufacturerNotFoundException(Me.Condition)
                End If
            Catch ex As PNetManufacturerNotFoundException
                Throw ex
            Catch ex As PNetManufacturerOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class
End Namespace
