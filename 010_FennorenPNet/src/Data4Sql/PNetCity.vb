Option Explicit On
Option Strict On
Imports System.Data
Imports System.Data.Common
Imports Fennoren.Helper.Environment

Namespace Data4Sql
    ''' <summary>
    ''' Represents a row from the PNetCity table.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
	Public Class PNetCity
        Inherits Fennoren.PNet.GenericPNetCity

#Region "Constructors"
        ''' <summary>
        ''' Search for all PNetCity rows and store them.
        ''' </summary>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection)
            ' Passes no transaction, so the commands built for this instance run outside any
            ' transaction.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Search for all PNetCity rows and store them.
        ''' </summary> 
        ''' <param name="Connection">The database connection instance to use.</param> 
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Only ActionCommand is prepared here. This constructor reads no row itself and raises
            ' neither the not-found nor the overflow exception.
            ActionCommand = CreateCommand()
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetCity table that matches the condition.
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
        ''' Retrieve the row from the PNetCity table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>This instance behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetCity table that matches the condition.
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
        ''' Retrieve the row from the PNetCity table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param>
        ''' <param name="IsLockRequired">Is this object require a Update Lock (differs from Shared Lock) to be kept on it while it at least remains in non changed status.</param>
        ''' <param name="LockType">The type of lock that should apply on the fetched row.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ' The row load below does not use ActionCommand; it creates a separate command of its
            ' own.
            ActionCommand = CreateCommand()

            Try
                ' The override opens its own reader, so no reader is passed in. Zero matching rows
                ' raise PNetCityNotFoundException and two or more raise PNetCityOverflowException,
                ' so the constructor never returns an instance without exactly one row behind it.
                SetFieldValuesToFieldMembers(Nothing)
            Catch NoRowException As PNetCityNotFoundException
                Throw NoRowException
            Catch OverRowException As PNetCityOverflowException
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
                Dim RdrPNetCity As DbDataReader = Cmd.ExecuteReader
                If RdrPNetCity.HasRows Then
                    RdrPNetCity.Read()
                    ' Fields are filled from the first row before the row count is known, so they
                    ' are already set when the overflow exception is raised.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(RdrPNetCity)
                    Catch
                        RdrPNetCity.Close()
                        Cmd.Dispose()
                        Throw
                    End Try

                    ' A second successful read means the condition matched more than one row. Only
                    ' one extra row is read, so three matches and thirty matches look the same.
                    If RdrPNetCity.Read() Then
                        ' The reader is closed before throwing, so the connection holds no open
                        ' reader when the caller gets the exception.
                        RdrPNetCity.Close()
                        ' Close any readers after you are done
                        Cmd.Dispose()
                        Throw New PNetCityOverflowException(Me.Condition)
                    End If
                    RdrPNetCity.Close()
                    Cmd.Dispose()

                Else
                    RdrPNetCity.Close()
                    Cmd.Dispose()
                    ' The condition goes into the exception so the caller can see which lookup
                    ' found nothing.
                    Throw New PNetCityNotFoundException(Me.Condition)
                End If
            Catch ex As PNetCityNotFoundException
                Throw ex
            Catch ex As PNetCityOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Public Shared Function GetCityNameAndCode(ByVal Con As DbConnection) As DataSet
            Dim Cmd As DbCommand
            Dim Ds As New DataSet
            Dim DGetCityNameAndCode As DbDataAdapter
            Try
                ' Rows come back sorted by name for display, with the name first and the code
                ' second.
                Dim SQL As String = "SELECT CityName,CityCode from PNetCity ORDER BY CityName"
                Cmd = Factory.CreateCommand(Con)
                With Cmd
                    .Connection = Con
                    .CommandText = SQL
                End With
                DGetCityNameAndCode = Factory.CreateAdapter(Cmd)
                ' Fill opens the connection if it is closed and closes it again afterwards; an
                ' already open connection stays open. The rows land in the DataSet's first table.
                DGetCityNameAndCode.Fill(Ds)
            Catch ex As Exception
                Throw ex
            Finally
                Cmd.Dispose()
            End Try
            Return Ds
        End Function

    End Class
End Namespace
