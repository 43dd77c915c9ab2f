Imports Fennoren.X.Data.Db
Namespace Data4Sql
    <Serializable()> _
    Partial Public Class PNetMfr4SS
        Inherits GenericPNetMfr4SS
        '-------------------------------------------------------------------------
        ' Unique constructor. Initializes the class in Insert situations.
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Connection As System.Data.Common.DbConnection)
            ' The record is not loaded here. With no transaction given, the instance is only set
            ' up to take a new record.
            Me.New(Connection, Nothing)
        End Sub

        '-------------------------------------------------------------------------
        ' Unique constructor. Initializes the class in Insert situations.
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        ' <param name="Transaction">The database transaction that will be
        ' used to select the record.</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Connection As System.Data.Common.DbConnection, _
                ByVal Transaction As System.Data.Common.DbTransaction)
            MyBase.New(Connection, Transaction)
            ' The action command is created after the base constructor has stored the connection
            ' and transaction, so the command is built on them.
            Me.ActionCommand = Me.CreateCommand()
        End Sub

        '-------------------------------------------------------------------------
        ' Constructor.  Loads the class with the proper information from the
        ' passed condition record.
        ' <param name="Condition">A condition that if met, will
        ' retrieve a record.</param>
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Condition As String, _
                ByVal Connection As System.Data.Common.DbConnection)
            ' This defaults to no transaction, no lock request and the NoLock type.
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        '-------------------------------------------------------------------------
        ' Constructor.  Loads the class with the proper information from the
        ' passed condition record.
        ' <param name="Condition">A condition that if met, will
        ' retrieve a record.</param>
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        ' <param name="Transaction">The database transaction that will be
        ' used to select the record.</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Condition As String, _
                ByVal Connection As System.Data.Common.DbConnection, _
                ByVal Transaction As System.Data.Common.DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        '-------------------------------------------------------------------------
        ' Constructor.  Loads the class with the proper information from the
        ' passed condition record.
        ' <param name="Condition">A condition that if met, will
        ' retrieve a record.</param>
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        ' <param name="Transaction">The database transaction that will be
        ' used to select the record.</param>
        ' <param name="IsLockRequired">True if should attempt to get row
        ' lock required, False otherwise. Default is False</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Condition As String, _
                ByVal Connection As System.Data.Common.DbConnection, _
                ByVal Transaction As System.Data.Common.DbTransaction, _
                ByVal IsLockRequired As Boolean)
            ' The lock request is passed on, but the lock type is always NoLock on this path. Use
            ' the five-argument form to choose a type.
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        '-------------------------------------------------------------------------
        ' Constructor.  Loads the class with the proper information from the
        ' passed condition record.
        ' <param name="Connection">The database connection that will be
        ' used to select the record.</param>
        ' <param name="Transaction">The database transaction that will be
        ' used to select the record.</param>
        ' <param name="IsLockRequired">True if a lock is immediately required, False otherwise</param>
        ' <param name="LockType">The type of the lock required</param>
        '-------------------------------------------------------------------------
        Public Sub New(ByVal Condition As String, _
                ByVal Connection As System.Data.Common.DbConnection, _
                ByVal Transaction As System.Data.Common.DbTransaction, _
                        ByVal IsLockRequired As Boolean, _
                        ByVal LockType As DBRowLockType)
            ' The base stores the condition and lock settings first, because the load below builds
            ' its query from this instance.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            Me.ActionCommand = Me.CreateCommand()

            Try
                ' Nothing is passed so that the override runs its own query. The override never
                ' reads its Reader argument.
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch knfExcp As PNetMfr4SSNotFoundException
                ' Not-found and overflow reach the caller under their own types, so no match can
                ' be told apart from several matches.
                Throw knfExcp
            Catch ovExcp As PNetMfr4SSOverflowException
                Throw ovExcp
            Catch sysExcp As Exception
                Throw sysExcp
            End Try
        End Sub
        '-------------------------------------------------------------------------
        ' Loads the members of this instance from the passed data reader.  If
        ' this method should set the members to the actual values of the data
        ' reader, pass NULL to the Reader parameter.
        ' <param name="Reader">An open data reader positioned on
        ' the record that this instance should load its values from.</param>
        ' <exceptions cref="PNetMfr4SSOverflowException">When the condition to the
        ' constructor retrieves more than one row of data.</exception>
        ' <exceptions cref="PNetMfr4SSNotFoundException">When the condition to the
        ' constructor retrieves no data.</exception>
        '-------------------------------------------------------------------------
        Protected Overloads Overrides Sub SetFieldValuesToFieldMembers( _
                ByVal Reader As System.Data.IDataReader)
            Dim myCmd As System.Data.Common.DbCommand = Nothing
            Dim myDR As System.Data.Common.DbDataReader = Nothing

            Try
                'Proceed to load the values only if the member fields are to
                'be loaded based on a condition.
                myCmd = Me.CreateCommand
                With myCmd
                    .CommandText = Me.CreateSelectQuery
                    .Connection = Me.Connection
                    ' The select runs in the instance's transaction, so it sees rows that the
                    ' transaction has written but not yet committed.
                    .Transaction = Me.Transaction
                End With

                myDR = myCmd.ExecuteReader

                If myDR.HasRows = True Then
                    'All is well: the record exists.  Continue.
                    myDR.Read() ' The pointer needs to be brought to the first record.
                    ' The members are filled from the first row before the second row is checked.
                    ' On overflow they already hold that first row's values.
                    MyBase.SetFieldValuesToFieldMembers(myDR)

                    'Now, check the overflow condition: if there is more than one
                    'row of information retrieved for the given condition.
                    If myDR.Read Then
                        'Whoops!  Overflow.  Two or more rows retrieved.
                        myDR.Close()
                        ' Reader and command are closed before the throw, so the connection is not
                        ' left with an open reader.
                        myCmd.Dispose()
                        Throw New PNetMfr4SSOverflowException(Me.Condition)
                    End If

                    myDR.Close()
                    myCmd.Dispose()

                Else
                    'This is basically like a record not found condition.
                    'However, we will distinguish between a calculated condition
                    'and a user defined condition.  Here, we will assume a record
                    'not found condition has occured when a user defined condition
                    'fails to match any record.
                    myDR.Close()
                    myCmd.Dispose()
                    ' The condition text goes into the exception, so the caller can see which
                    ' condition matched nothing.
                    Throw New PNetMfr4SSNotFoundException(Me.Condition)
                End If

            Catch knfExcp As PNetMfr4SSNotFoundException
                Throw knfExcp
            Catch ovExcp As PNetMfr4SSOverflowException
                Throw ovExcp
            Catch sysExcp As Exception
                If myDR IsNot Nothing Then myDR.Close()
                If myCmd IsNot Nothing Then myCmd.Dispose()
                Throw sysExcp
            End Try


        End Sub



    End Class
End Namespace
