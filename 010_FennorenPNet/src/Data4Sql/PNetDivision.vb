Option Explicit On
Option Strict On
Imports System.Data
Imports System.Data.Common
Imports Fennoren.Helper.Environment

Namespace Data4Sql
    ''' <summary>
    ''' Represents a row from the PNetDivision table.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
	Public Class PNetDivision
        Inherits Fennoren.PNet.GenericPNetDivision

#Region "Constructors"
        ''' <summary>
        ''' Search for all PNetDivision rows and store them.
        ''' </summary>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection)
            ' Passes no transaction, so the commands built for this instance run outside any
            ' transaction.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Search for all PNetDivision rows and store them.
        ''' </summary> 
        ''' <param name="Connection">The database connection instance to use.</param> 
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Only ActionCommand is prepared here. This constructor does not load a row, so it
            ' raises neither the not-found nor the overflow exception.
            ActionCommand = CreateCommand()
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetDivision table that matches the condition.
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
        ''' Retrieve the row from the PNetDivision table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>This instance behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetDivision table that matches the condition.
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
        ''' Retrieve the row from the PNetDivision table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param>
        ''' <param name="IsLockRequired">Is this object require a Update Lock (differs from Shared Lock) to be kept on it while it at least remains in non changed status.</param>
        ''' <param name="LockType">The type of lock that should apply on the fetched row.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ' The load below builds a separate command rather than using ActionCommand.
            ActionCommand = CreateCommand()

            Try
                ' The override runs its own select, so no reader is handed in. No match raises
                ' PNetDivisionNotFoundException and several matches raise
                ' PNetDivisionOverflowException, so the constructor finishes only on exactly one
                ' row.
                SetFieldValuesToFieldMembers(Nothing)
            Catch NoRowException As PNetDivisionNotFoundException
                Throw NoRowException
            Catch OverRowException As PNetDivisionOverflowException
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
                Dim RdrPNetDivision As DbDataReader = Cmd.ExecuteReader
                If RdrPNetDivision.HasRows Then
                    RdrPNetDivision.Read()
                    ' The first row fills the fields before the second row is checked, so on
                    ' overflow they already hold the first row's values.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(RdrPNetDivision)
                    Catch
                        RdrPNetDivision.Close()
                        Cmd.Dispose()
                        Throw
                    End Try

                    ' True means at least two rows matched the condition. Only one extra row is
                    ' read.
                    If RdrPNetDivision.Read() Then
                        ' The reader is closed before the throw so the connection has no open
                        ' reader left behind.
                        RdrPNetDivision.Close()
                        ' Close any readers after you are done
                        Cmd.Dispose()
                        Throw New PNetDivisionOverflowException(Me.Condition)
                    End If
                    RdrPNetDivision.Close()
                    Cmd.Dispose()

                Else
                    RdrPNetDivision.Close()
                    Cmd.Dispose()
                    ' The condition goes into the exception to show which lookup came back empty.
                    Throw New PNetDivisionNotFoundException(Me.Condition)
                End If
            Catch ex As PNetDivisionNotFoundException
                Throw ex
            Catch ex As PNetDivisionOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Public Shared Function GetDivision(ByVal Con As DbConnection) As DataSet
            Dim Da As DbDataAdapter
            Dim Cmd As DbCommand
            Dim Ds As DataSet
            Try
                Cmd = Factory.CreateCommand(Con)
                With Cmd
                    .Connection = Con
                    Ds = New DataSet
                    ' Reads from the Divisions table rather than PNetDivision. The code comes
                    ' first and the name second, the reverse of the other lookups. There is no
                    ' ORDER BY, so row order is left to the database.
                    .CommandText = "select Divisioncode,DivisionName from Divisions"
                    Da = Factory.CreateAdapter(Cmd)
                    ' Fill opens a closed connection and closes it again afterwards; an open
                    ' connection stays open.
                    Da.Fill(Ds)

                    ' The Finally block runs before this Return hands Ds back to the caller.
                    Return Ds
                End With
            Catch ex As Exception
                Throw ex
            Finally
                Cmd.Dispose()
                Da.Dispose()
                Ds.Dispose()
            End Try
        End Function
    End Class
End Namespace
