Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient

''' <summary>
''' Binds the generic base type to SQL Server. Each constructor gives the base a SqlCommand as
''' ActionCommand and sets ConnectionType to MSSQL. The condition constructor then loads exactly one
''' row through the override below.
''' </summary>
<Serializable()> _
Public Class STrans
    Inherits GenericSTrans

    ''' <summary>
    ''' Creates an instance without touching the database, so no row is read and no not-found or
    ''' overflow exception can arise here.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        ' The SQL Server command and connection type are set only after MyBase.New returns. Code
        ' that runs inside the base constructor therefore sees them unset; code that runs after
        ' this constructor sees them set.
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the single row that matches Condition. Condition is a raw WHERE fragment, such as
    ''' "Code = 'A1'", and is inserted into the SQL text unchanged. With IsLockRequired True, the
    ''' read takes update locks inside Transaction.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Runs only after ActionCommand and ConnectionType are set. Nothing is passed because
            ' the override opens its own reader from Table and Condition instead of reading from
            ' the argument.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As STransNotFoundException
            ' Each catch rethrows the same exception. Callers therefore receive the not-found,
            ' overflow or database exception type directly from the constructor.
            Throw ex
        Catch ex As STransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Builds a SELECT from the base Table and Condition and runs it on the base Connection within
    ''' the base Transaction. It then hands the reader, positioned on the first row, to the base
    ''' overload, which fills the field members from that row.
    ''' </summary>
    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim Cmd As SqlClient.SqlCommand
        Dim sSQL As String
        Dim Rdr As SqlClient.SqlDataReader

        Try

            ' UPDLOCK makes SQL Server keep update locks on the rows read until the surrounding
            ' transaction ends. This stops a second locking reader from taking the same rows
            ' before this one writes. Without a transaction, the lock ends with the statement.
            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            Cmd = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            ' SqlClient rejects a command on a connection with a pending local transaction unless
            ' the command is enlisted in it. The base Transaction is therefore copied even when it
            ' is Nothing, which is valid when no transaction is open.
            Cmd.Transaction = MyBase.Transaction
            Rdr = Cmd.ExecuteReader

            ' Zero rows: the not-found exception. One row: fields are loaded, the second Read
            ' returns False, and the method returns. Two or more rows: fields are already filled
            ' from the first row when the overflow exception is thrown.
            If Rdr.HasRows Then
                Rdr.Read()

                MyBase.SetFieldValuesToFieldMembers(Rdr)

                ' This second Read enforces that Condition identifies one row only. It fetches
                ' nothing into the members; it only tests whether another row exists.
                If Rdr.Read Then
                    ' The reader is closed before the throw because an open reader blocks further
                    ' commands on the same connection. The Finally block then sees it closed and
                    ' skips it.
                    Rdr.Close()
                    Cmd.Dispose()
                    Throw New STransOverflowException(MyBase.Condition)
                Else
                    Rdr.Close()
                    Cmd.Dispose()
                End If
            Else
                Rdr.Close()
                Cmd.Dispose()
                Throw New STransNotFoundException(MyBase.condition)
            End If

        Catch ex As STransNotFoundException
            Throw ex
        Catch ex As STransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' This covers paths that fail before the explicit cleanup, such as ExecuteReader or
            ' the base copy throwing. Rdr is Nothing if ExecuteReader itself failed, hence the
            ' Nothing test before IsClosed.
            If Not Rdr Is Nothing AndAlso Not Rdr.IsClosed Then
                Rdr.Close()
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

    End Sub

End Class

''' <summary>
''' Same SQL Server binding as STrans, applied to GenericStrength. Lookups raise the Strength
''' not-found and overflow exceptions instead.
''' </summary>
<Serializable()> _
Public Class Strength
    Inherits GenericStrength

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads one Strength row by Condition. It fails with StrengthNotFoundException on no match or
    ''' StrengthOverflowException on several matches.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Must follow the two assignments above so the loaded object is already configured for
            ' SQL Server if it is used for later commands.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StrengthNotFoundException
            Throw ex
        Catch ex As StrengthOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim Cmd As SqlClient.SqlCommand
        Dim sSQL As String
        Dim Rdr As SqlClient.SqlDataReader

        Try

            ' IsLockRequired comes from the constructor argument, so the lock choice is fixed when
            ' the object is created.
            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            Cmd = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            Cmd.Transaction = MyBase.Transaction
            Rdr = Cmd.ExecuteReader

            If Rdr.HasRows Then
                Rdr.Read()

                MyBase.SetFieldValuesToFieldMembers(Rdr)

                ' A duplicate match still leaves this instance holding the first row's values, but
                ' construction fails, so the caller never receives the object.
                If Rdr.Read Then
                    Rdr.Close()
                    Cmd.Dispose()
                    Throw New StrengthOverflowException(MyBase.Condition)
                Else
                    Rdr.Close()
                    Cmd.Dispose()
                End If
            Else
                Rdr.Close()
                Cmd.Dispose()
                Throw New StrengthNotFoundException(MyBase.condition)
            End If

        Catch ex As StrengthNotFoundException
            Throw ex
        Catch ex As StrengthOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every exit, including the normal one, where the reader is already closed and
            ' only the command is disposed again.
            If Not Rdr Is Nothing AndAlso Not Rdr.IsClosed Then
                Rdr.Close()
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

    End Sub

End Class

''' <summary>
''' SQL Server binding for GenericStylistSkillSetServiceLink, with the same one-row-by-condition
''' loading rule as the classes above.
''' </summary>
<Serializable()> _
Public Class StylistSkillSetServiceLink
    Inherits GenericStylistSkillSetServiceLink

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Any exception thrown here, including the link-specific not-found and overflow types,
            ' ends construction.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StylistSkillSetServiceLinkNotFoundException
            Throw ex
        Catch ex As StylistSkillSetServiceLinkOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim Cmd As SqlClient.SqlCommand
        Dim sSQL As String
        Dim Rdr As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            Cmd = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            Cmd.Transaction = MyBase.Transaction
            Rdr = Cmd.ExecuteReader

            ' HasRows is tested before Read, so an empty result goes straight to the not-found
            ' branch without reading.
            If Rdr.HasRows Then
                Rdr.Read()

                MyBase.SetFieldValuesToFieldMembers(Rdr)

                If Rdr.Read Then
                    Rdr.Close()
                    Cmd.Dispose()
                    Throw New StylistSkillSetServiceLinkOverflowException(MyBase.Condition)
                Else
                    Rdr.Close()
                    Cmd.Dispose()
                End If
            Else
                Rdr.Close()
                Cmd.Dispose()
                Throw New StylistSkillSetServiceLinkNotFoundException(MyBase.condition)
            End If

        Catch ex As StylistSkillSetServiceLinkNotFoundException
            Throw ex
        Catch ex As StylistSkillSetServiceLinkOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' The reader is closed before the command is disposed, matching the order used on the
            ' explicit paths above.
            If Not Rdr Is Nothing AndAlso Not Rdr.IsClosed Then
                Rdr.Close()
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

    End Sub

End Class

''' <summary>
''' SQL Server binding for GenericSubCategory. Loading throws SubCategoryNotFoundException or
''' SubCategoryOverflowException depending on how many rows match.
''' </summary>
<Serializable()> _
Public Class SubCategory
    Inherits GenericSubCategory

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Condition was already stored by the base constructor, and the override reads it back
            ' through MyBase.Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SubCategoryNotFoundException
            Throw ex
        Catch ex As SubCategoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim Cmd As SqlClient.SqlCommand
        Dim sSQL As String
        Dim Rdr As SqlClient.SqlDataReader

        Try

            ' Only the table hint differs between the two statements; both select every column so
            ' the base overload can find the columns it copies.
            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            Cmd = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            Cmd.Transaction = MyBase.Transaction
            Rdr = Cmd.ExecuteReader

            If Rdr.HasRows Then
                Rdr.Read()

                MyBase.SetFieldValuesToFieldMembers(Rdr)

                ' With Condition "ParentCode = 'X'" matching three rows, the first row is copied
                ' and this Read returns True, so the overflow exception carries that condition
                ' text.
                If Rdr.Read Then
                    Rdr.Close()
                    Cmd.Dispose()
                    Throw New SubCategoryOverflowException(MyBase.Condition)
                Else
                    Rdr.Close()
                    Cmd.Dispose()
                End If
            Else
                Rdr.Close()
                Cmd.Dispose()
                Throw New SubCategoryNotFoundException(MyBase.condition)
            End If

        Catch ex As SubCategoryNotFoundException
            Throw ex
        Catch ex As SubCategoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not Rdr Is Nothing AndAlso Not Rdr.IsClosed Then
                Rdr.Close()
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

    End Sub

End Class

''' <summary>
''' SQL Server binding for GenericSubClass, following the same construct, query and one-row check
''' sequence.
''' </summary>
<Serializable()> _
Public Class SubClass
    Inherits GenericSubClass

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' A failed lookup surfaces as SubClassNotFoundException or SubClassOverflowException
            ' from the constructor.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SubClassNotFoundException
            Throw ex
        Catch ex As SubClassOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim Cmd As SqlClient.SqlCommand
        Dim sSQL As String
        Dim Rdr As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            Cmd = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            ' Transaction is the one passed to the constructor. With a lock request, the update
            ' locks last as long as this transaction does.
            Cmd.Transaction = MyBase.Transaction
            Rdr = Cmd.ExecuteReader

            If Rdr.HasRows Then
                Rdr.Read()

                MyBase.SetFieldValuesToFieldMembers(Rdr)

                If Rdr.Read Then
                    Rdr.Close()
                    Cmd.Dispose()
                    Throw New SubClassOverflowException(MyBase.Condition)
                Else
                    Rdr.Close()
                    Cmd.Dispose()
                End If
            Else
                Rdr.Close()
                Cmd.Dispose()
                Throw New SubClassNotFoundException(MyBase.condition)
            End If

        Catch ex As SubClassNotFoundException
            Throw ex
        Catch ex As SubClassOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not Rdr Is Nothing AndAlso Not Rdr.IsClosed Then
                Rdr.Close()
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

    End Sub

End Class

''' <summary>
''' SQL Server binding for GenericSupplier, plus a shared helper that seeds monthly rows in
''' SupplierTrans from the Suppliers table.
''' </summary>
<Serializable()> _
Public Class Supplier
    Inherits GenericSupplier

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Loads the supplier matched by Condition. An ambiguous condition fails with
            ' SupplierOverflowException rather than choosing a row.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SupplierNotFoundException
            Throw ex
        Catch ex As SupplierOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim Cmd As SqlClient.SqlCommand
        Dim sSQL As String
        Dim Rdr As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            Cmd = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            Cmd.Transaction = MyBase.Transaction
            Rdr = Cmd.ExecuteReader

            If Rdr.HasRows Then
                Rdr.Read()

                MyBase.SetFieldValuesToFieldMembers(Rdr)

                ' A supplier condition that matches more than one row is treated as an error, not
                ' as the first match.
                If Rdr.Read Then
                    Rdr.Close()
                    Cmd.Dispose()
                    Throw New SupplierOverflowException(MyBase.Condition)
                Else
                    Rdr.Close()
                    Cmd.Dispose()
                End If
            Else
                Rdr.Close()
                Cmd.Dispose()
                Throw New SupplierNotFoundException(MyBase.condition)
            End If

        Catch ex As SupplierNotFoundException
            Throw ex
        Catch ex As SupplierOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not Rdr Is Nothing AndAlso Not Rdr.IsClosed Then
                Rdr.Close()
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shared, so it needs no loaded Supplier and uses only the connection and optional transaction
    ''' it is given. A single INSERT ... SELECT adds one SupplierTrans row per Suppliers row, each
    ''' with the same MonthofStatistics and that row's SupplierCode.
    ''' </summary>
    Public Overloads Shared Function CreateSupplierTrans(ByVal MonthofStatistics As Date, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As Object
        Dim Cmd As SqlClient.SqlCommand
        Dim sSQL As String

        Try

            sSQL = "Insert into SupplierTrans (MonthofStatistics,SupplierCode) "
            ' Format with "yyyyMMdd" yields eight digits (year, month, day) with no separators.
            ' SQL Server reads this form as a date regardless of language settings. The statement
            ' itself does not check for rows that already exist for that month.
            sSQL &= "Select '" & Format(MonthofStatistics, "yyyyMMdd") & "',SupplierCode from Suppliers"

            Cmd = New SqlClient.SqlCommand()

            With Cmd
                .Connection = TempCon

                ' The transaction is set only when one is supplied. Otherwise the insert runs on
                ' its own and commits when the statement completes.
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If

                .CommandText = sSQL
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets SqlCommand wait without a time limit, since the
                ' insert's cost grows with the size of Suppliers.
                .CommandTimeout = 0
            End With

            ' The row count from ExecuteNonQuery is not kept; the caller learns only whether the
            ' insert succeeded or threw.
            Cmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        Finally
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

    End Function

End Class

''' <summary>
''' SQL Server binding for GenericSupplierAckDetail, with the usual single-row loading plus a shared
''' bulk delete.
''' </summary>
<Serializable()> _
Public Class SupplierAckDetail
    Inherits GenericSupplierAckDetail

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Construction fails with SupplierAckDetailNotFoundException or
            ' SupplierAckDetailOverflowException when Condition does not match exactly one row.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SupplierAckDetailNotFoundException
            Throw ex
        Catch ex As SupplierAckDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim Cmd As SqlClient.SqlCommand
        Dim sSQL As String
        Dim Rdr As SqlClient.SqlDataReader

        Try

            If IsLockRequired Then
                sSQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                sSQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            Cmd = New SqlClient.SqlCommand(sSQL, MyBase.Connection)
            Cmd.Transaction = MyBase.Transaction
            Rdr = Cmd.ExecuteReader

            If Rdr.HasRows Then
                Rdr.Read()

                MyBase.SetFieldValuesToFieldMembers(Rdr)

                ' Exactly one matching row is required; a second row turns a completed load into
                ' SupplierAckDetailOverflowException.
                If Rdr.Read Then
                    Rdr.Close()
                    Cmd.Dispose()
                    Throw New SupplierAckDetailOverflowException(MyBase.Condition)
                Else
                    Rdr.Close()
                    Cmd.Dispose()
                End If
            Else
                Rdr.Close()
                Cmd.Dispose()
                Throw New SupplierAckDetailNotFoundException(MyBase.condition)
            End If

        Catch ex As SupplierAckDetailNotFoundException
            Throw ex
        Catch ex As SupplierAckDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not Rdr Is Nothing AndAlso Not Rdr.IsClosed Then
                Rdr.Close()
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Removes rows from SupplierAckDetail without loading them. With no Criteria, every row is
    ''' removed; otherwise only the rows the WHERE fragment selects. It returns the value from
    ''' ExecuteNonQuery.
    ''' </summary>
    Public Overloads Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim Cmd As SqlClient.SqlCommand

        Try

            Cmd = New SqlClient.SqlCommand()

            With Cmd
                .Connection = TempCon
                ' Assigned even when TempTrans is Nothing, which is valid for a connection with no
                ' open transaction. When set, SQL Server can roll back either statement along with
                ' the transaction.
                .Transaction = TempTrans
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                ' TRUNCATE removes all rows and returns -1 from ExecuteNonQuery, since it is not
                ' an INSERT, UPDATE or DELETE. It also cannot run on a table referenced by a
                ' foreign key. A DELETE with Criteria returns the number of rows removed, for
                ' example 4 when four rows match.
                If Criteria Is Nothing Then
                    .CommandText = "Truncate Table SupplierAckDetail"
                Else
                    .CommandText = "delete from SupplierAckDetail where " & Criteria
                End If
            End With

            ' The count goes back to the caller before Finally disposes the command, so the return
            ' value is unaffected by the cleanup.
            Return Cmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        Finally
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

    End Function

End Class
