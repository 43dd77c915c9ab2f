Option Explicit On
Option Strict On
Imports System.Data
Imports System.Data.Common
Imports Fennoren.Helper.Environment

Namespace Data4Sql
    ''' <summary>
    ''' Represents a row from the PNetManufacturerwiseStockAndSale table.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class PNetManufacturerwiseStockAndSale
        Inherits Fennoren.PNet.GenericPNetManufacturerwiseStockAndSale

#Region "Constructors"
        ''' <summary>
        ''' Search for all PNetManufacturerwiseStockAndSale rows and store them.
        ''' </summary>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection)
            ' Passes no transaction, so the commands built for this instance run outside any
            ' transaction.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Search for all PNetManufacturerwiseStockAndSale rows and store them.
        ''' </summary> 
        ''' <param name="Connection">The database connection instance to use.</param> 
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Only ActionCommand is set up here. No row is read, so neither the not-found nor the
            ' overflow exception can come from this constructor.
            ActionCommand = CreateCommand()
        End Sub


        ''' <summary>
        ''' Retrieve the row from the PNetManufacturerwiseStockAndSale table that matches the condition.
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
        ''' Retrieve the row from the PNetManufacturerwiseStockAndSale table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>This instance behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetManufacturerwiseStockAndSale table that matches the condition.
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
        ''' Retrieve the row from the PNetManufacturerwiseStockAndSale table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param>
        ''' <param name="IsLockRequired">Is this object require a Update Lock (differs from Shared Lock) to be kept on it while it at least remains in non changed status.</param>
        ''' <param name="LockType">The type of lock that should apply on the fetched row.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ' The load below makes its own command and does not touch ActionCommand.
            ActionCommand = CreateCommand()

            Try
                ' The override opens its own reader, so Nothing is passed. Zero matches raise
                ' PNetManufacturerwiseStockAndSaleNotFoundException and more than one raises
                ' PNetManufacturerwiseStockAndSaleOverflowException, so a finished instance always
                ' maps to exactly one row.
                SetFieldValuesToFieldMembers(Nothing)
            Catch NoRowException As PNetManufacturerwiseStockAndSaleNotFoundException
                Throw NoRowException
            Catch OverRowException As PNetManufacturerwiseStockAndSaleOverflowException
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
                Dim RdrPNetManufacturerwiseStockAndSale As DbDataReader = Cmd.ExecuteReader
                If RdrPNetManufacturerwiseStockAndSale.HasRows Then
                    RdrPNetManufacturerwiseStockAndSale.Read()
                    ' The fields are loaded from the first row before the check for a second row,
                    ' so they are already set when the overflow exception is thrown.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(RdrPNetManufacturerwiseStockAndSale)
                    Catch
                        RdrPNetManufacturerwiseStockAndSale.Close()
                        Cmd.Dispose()
                        Throw
                    End Try

                    ' A second row means the condition is not unique. Reading stops here, so the
                    ' exception cannot tell two matches from many.
                    If RdrPNetManufacturerwiseStockAndSale.Read() Then
                        ' The reader is closed before throwing so the connection carries no open
                        ' reader back to the caller.
                        RdrPNetManufacturerwiseStockAndSale.Close()
                        ' Close any readers after you are done
                        Cmd.Dispose()
                        Throw New PNetManufacturerwiseStockAndSaleOverflowException(Me.Condition)
                    End If
                    RdrPNetManufacturerwiseStockAndSale.Close()
                    Cmd.Dispose()

                Else
                    RdrPNetManufacturerwiseStockAndSale.Close()
                    Cmd.Dispose()
                    ' The condition is kept in the exception for the caller to report.
                    Throw New PNetManufacturerwiseStockAndSaleNotFoundException(Me.Condition)
                End If
            Catch ex As PNetManufacturerwiseStockAndSaleNotFoundException
                Throw ex
            Catch ex As PNetManufacturerwiseStockAndSaleOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class
End Namespace
