Option Explicit On
Option Strict On
Imports System.Data
Imports System.Data.Common
Imports Fennoren.Helper.Environment

Namespace Data4Sql
    ''' <summary>
    ''' Represents a row from the PNetDistrict table.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
	Public Class PNetDistrict
        Inherits Fennoren.PNet.GenericPNetDistrict

#Region "Constructors"
        ''' <summary>
        ''' Search for all PNetDistrict rows and store them.
        ''' </summary>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection)
            ' Passes no transaction, so the commands built for this instance run outside any
            ' transaction.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Search for all PNetDistrict rows and store them.
        ''' </summary> 
        ''' <param name="Connection">The database connection instance to use.</param> 
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Only ActionCommand is set up here. No row is read by this constructor, so neither
            ' the not-found nor the overflow exception comes from it.
            ActionCommand = CreateCommand()
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetDistrict table that matches the condition.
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
        ''' Retrieve the row from the PNetDistrict table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>This instance behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetDistrict table that matches the condition.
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
        ''' Retrieve the row from the PNetDistrict table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param>
        ''' <param name="IsLockRequired">Is this object require a Update Lock (differs from Shared Lock) to be kept on it while it at least remains in non changed status.</param>
        ''' <param name="LockType">The type of lock that should apply on the fetched row.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ' The load below does not go through ActionCommand; it creates its own command.
            ActionCommand = CreateCommand()

            Try
                ' The override runs its own select, so no reader is handed in. No matching row
                ' raises PNetDistrictNotFoundException and more than one raises
                ' PNetDistrictOverflowException, so a constructed instance always stands for
                ' exactly one row.
                SetFieldValuesToFieldMembers(Nothing)
            Catch NoRowException As PNetDistrictNotFoundException
                Throw NoRowException
            Catch OverRowException As PNetDistrictOverflowException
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
                Dim RdrPNetDistrict As DbDataReader = Cmd.ExecuteReader
                If RdrPNetDistrict.HasRows Then
                    RdrPNetDistrict.Read()
                    ' The fields take the first row's values before the second row is checked, so
                    ' they are already filled when the overflow exception is raised.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(RdrPNetDistrict)
                    Catch
                        RdrPNetDistrict.Close()
                        Cmd.Dispose()
                        Throw
                    End Try

                    ' A second row means the condition was not unique. Only one extra row is read,
                    ' so the exception cannot say how many rows matched.
                    If RdrPNetDistrict.Read() Then
                        ' Closing the reader before throwing leaves the connection with no open
                        ' reader when the exception reaches the caller.
                        RdrPNetDistrict.Close()
                        ' Close any readers after you are done
                        Cmd.Dispose()
                        Throw New PNetDistrictOverflowException(Me.Condition)
                    End If
                    RdrPNetDistrict.Close()
                    Cmd.Dispose()

                Else
                    RdrPNetDistrict.Close()
                    Cmd.Dispose()
                    ' The condition is carried in the exception so the caller can tell which
                    ' lookup found nothing.
                    Throw New PNetDistrictNotFoundException(Me.Condition)
                End If
            Catch ex As PNetDistrictNotFoundException
                Throw ex
            Catch ex As PNetDistrictOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Public Shared Function GetDistrictNameAndCode(ByVal Con As DbConnection) As DataSet
            Dim Cmd As DbCommand
            Dim Ds As New DataSet
            Dim DGetDistrictNameAndCode As DbDataAdapter
            Try
                ' Ordered by district name for display, with the name first and the code second in
                ' each row.
                Dim SQL As String = "SELECT DistrictName,DistrictCode from PNetDistrict ORDER BY DistrictName"
                Cmd = Factory.CreateCommand(Con)
                With Cmd
                    .Connection = Con
                    .CommandText = SQL
                End With
                DGetDistrictNameAndCode = Factory.CreateAdapter(Cmd)
                ' Fill opens the connection if it is closed and closes it afterwards, leaving an
                ' open connection open. The rows land in the DataSet's first table.
                DGetDistrictNameAndCode.Fill(Ds)
            Catch ex As Exception
                Throw ex
            Finally
                Cmd.Dispose()
            End Try
            Return Ds
        End Function

    End Class
End Namespace
