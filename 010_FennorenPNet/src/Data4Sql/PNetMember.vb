Option Explicit On
Option Strict On
Imports System.Data
Imports System.Data.Common
Imports Fennoren.Helper.Environment

Namespace Data4Sql
    ''' <summary>
    ''' Represents a row from the PNetMember table.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class PNetMember
        Inherits Fennoren.PNet.GenericPNetMember

#Region "Constructors"
        ''' <summary>
        ''' Search for all PNetMember rows and store them.
        ''' </summary>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection)
            ' Passes no transaction, so the commands built for this instance run outside any
            ' transaction.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Search for all PNetMember rows and store them.
        ''' </summary> 
        ''' <param name="Connection">The database connection instance to use.</param> 
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>Behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Only ActionCommand is prepared here. No row is loaded, so an instance built this way
            ' can still call GetMembers on its connection.
            ActionCommand = CreateCommand()
        End Sub


        ''' <summary>
        ''' Retrieve the row from the PNetMember table that matches the condition.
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
        ''' Retrieve the row from the PNetMember table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param> 
        ''' <remarks>This instance behaves like ReadOnly and NoLock.</remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Retrieve the row from the PNetMember table that matches the condition.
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
        ''' Retrieve the row from the PNetMember table that matches the condition.
        ''' </summary>
        ''' <param name="Condition">The condition expression to match. NULL or empty string will match all rows.</param>
        ''' <param name="Connection">The database connection instance to use.</param>
        ''' <param name="Transaction">The database transaction in which should this should run.</param>
        ''' <param name="IsLockRequired">Is this object require a Update Lock (differs from Shared Lock) to be kept on it while it at least remains in non changed status.</param>
        ''' <param name="LockType">The type of lock that should apply on the fetched row.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ' The load below builds its own command and does not use ActionCommand.
            ActionCommand = CreateCommand()

            Try
                ' The override runs its own select, so no reader is passed in. No match raises
                ' PNetMemberNotFoundException and several raise PNetMemberOverflowException, so
                ' the constructor completes only on exactly one row.
                SetFieldValuesToFieldMembers(Nothing)
            Catch NoRowException As PNetMemberNotFoundException
                Throw NoRowException
            Catch OverRowException As PNetMemberOverflowException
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
                Dim RdrPNetMember As DbDataReader = Cmd.ExecuteReader
                If RdrPNetMember.HasRows Then
                    RdrPNetMember.Read()
                    ' The first row fills the fields before uniqueness is checked, so they hold
                    ' that row even when the overflow exception follows.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(RdrPNetMember)
                    Catch
                        RdrPNetMember.Close()
                        Cmd.Dispose()
                        Throw
                    End Try

                    ' True means the condition matched at least two members. Only one extra row is
                    ' read.
                    If RdrPNetMember.Read() Then
                        ' The reader is closed before the throw so the connection has no open
                        ' reader left.
                        RdrPNetMember.Close()
                        ' Close any readers after you are done
                        Cmd.Dispose()
                        Throw New PNetMemberOverflowException(Me.Condition)
                    End If
                    RdrPNetMember.Close()
                    Cmd.Dispose()

                Else
                    RdrPNetMember.Close()
                    Cmd.Dispose()
                    ' The condition goes into the exception to show which member lookup found
                    ' nothing.
                    Throw New PNetMemberNotFoundException(Me.Condition)
                End If
            Catch ex As PNetMemberNotFoundException
                Throw ex
            Catch ex As PNetMemberOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' This is an instance method, so it runs on this instance's connection and in the
        ''' transaction the instance was given, if any.
        ''' </summary>
        Public Function GetMembers(ByVal MemberType As String) As DataSet
            Dim Da As DbDataAdapter
            Dim Cmd As DbCommand
            Dim Ds As DataSet
            Try
                Cmd = CreateCommand()
                With Cmd
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    ' The procedure is chosen by an exact match on MemberType. Any other value,
                    ' including Nothing or an empty string, falls through to the all-members
                    ' procedure.
                    If MemberType = "Retailers" Then
                        .CommandText = "ssp_GetRetailMembers4PNet"
                    ElseIf MemberType = "WholeSalers" Then
                        .CommandText = "ssp_GetWholesaleMembers4PNet"
                    ElseIf MemberType = "PrefSuppliers" Then
                        .CommandText = "ssp_GetPrefSup4PNet"
                    Else
                        .CommandText = "ssp_GetAllMembers4PNet"
                    End If
                End With
                Da = CreateAdapter(Cmd)
                Ds = New DataSet
                ' Fill opens a closed connection and closes it again when done, leaving an open
                ' one open. Each result set returned by the procedure becomes its own table.
                Da.Fill(Ds)
            Catch ex As Exception
                Throw ex
            Finally
                Cmd.Dispose()
                Da.Dispose()
                Ds.Dispose()
            End Try
            ' This line runs only after the Finally block has finished.
            Return Ds
        End Function
    End Class
End Namespace
