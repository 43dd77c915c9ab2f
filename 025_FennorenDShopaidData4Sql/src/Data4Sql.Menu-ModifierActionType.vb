Imports System.Data.SqlClient
Imports Fennoren

#Region "Modifier Action Type Master"
<Serializable()> _
Public Class ModifierActionTypeMaster
    Inherits GenericModifierActionTypeMaster

    ''' <summary>
    ''' Builds an empty record and reads nothing from the database; only the base state, a
    ''' SqlCommand for later actions and the MSSQL connection type are set.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads exactly one row while constructing. Condition is a raw SQL predicate placed after
    ''' WHERE, and the load below throws if it matches no row or more than one, so a constructed
    ''' object holds a single matched row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' ActionCommand and ConnectionType are assigned only after MyBase.New returns, so they are
        ' in place before the load below but not while the base constructor runs.
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override ignores its Reader argument and opens its own
            ' reader from Table and Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ModifierActionTypeMasterNotFoundException
            Throw ex
        Catch ex As ModifierActionTypeMasterOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Selects every column of Table under the stored Condition and hands the first row to the base
    ''' mapping. For example, a Condition matching one row fills the fields and returns; no match
    ''' raises the not-found exception; two matches raise the overflow exception after the first row
    ''' has already been mapped into the fields.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempCmd As SqlClient.SqlCommand = Nothing
        Dim lobjDR As SqlDataReader = Nothing
        Try
            Dim TempQuery As String
            ' With IsLockRequired the select adds UPDLOCK. Inside the supplied Transaction this
            ' keeps other writers, and other readers using the same hint, off the matched rows
            ' until that transaction ends. Without a transaction the lock lasts only for the
            ' statement.
            If IsLockRequired Then
                TempQuery = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                TempQuery = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            TempCmd = New SqlClient.SqlCommand(TempQuery, Connection)
            ' The command has to join the caller's transaction, because SqlClient refuses to run a
            ' command on a connection with a pending local transaction unless the command's
            ' Transaction is set to it.
            TempCmd.Transaction = Transaction
            lobjDR = TempCmd.ExecuteReader
            ' HasRows is tested before Read, so an empty result is reported as not found rather
            ' than leaving every field unset.
            If lobjDR.HasRows Then
                lobjDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lobjDR)
                ' A second successful Read means the Condition is not unique. The exception is
                ' still raised even though the fields already hold the first row's values.
                If lobjDR.Read Then
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Throw (New ModifierActionTypeMasterOverflowException(Condition))
                Else
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Return
                End If
            Else
                lobjDR.Close()
                TempCmd.Dispose()
                Throw (New ModifierActionTypeMasterNotFoundException(Condition))
            End If
        Catch ex As ModifierActionTypeMasterNotFoundException
            Throw ex
        Catch ex As ModifierActionTypeMasterOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        Finally
            If lobjDR IsNot Nothing AndAlso Not lobjDR.IsClosed Then
                lobjDR.Close()
            End If
            TempCmd.Dispose()
        End Try
    End Sub
End Class

#End Region

#Region "MIndentInformation"
''' <summary>
''' SQL Server form of the base MIndentInformation record. It uses the same one-row load as the
''' other classes here and adds a bulk delete.
''' </summary>
<Serializable()> _
Public Class MIndentInformation
    Inherits GenericMIndentInformation

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Throws the not-found or overflow exception when Condition does not match exactly one row, so
    ''' a caller must be ready to handle failure at construction time.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MIndentInformationNotFoundException
            Throw ex
        Catch ex As MIndentInformationOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The same single-row rule applies here: zero rows raise the not-found exception, and two or
    ''' more rows raise the overflow exception once the first row has been mapped.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempCmd As SqlClient.SqlCommand = Nothing
        Dim lobjDR As SqlDataReader = Nothing
        Try
            Dim TempQuery As String
            ' UPDLOCK is added only when the constructor asked for it; it holds the rows until the
            ' caller's transaction commits or rolls back.
            If IsLockRequired Then
                TempQuery = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                TempQuery = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            TempCmd = New SqlClient.SqlCommand(TempQuery, Connection)
            TempCmd.Transaction = Transaction
            lobjDR = TempCmd.ExecuteReader
            If lobjDR.HasRows Then
                lobjDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lobjDR)
                ' A second row signals an ambiguous Condition, so the record is rejected rather
                ' than silently keeping the first match.
                If lobjDR.Read Then
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Throw (New MIndentInformationOverflowException(Condition))
                Else
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Return
                End If
            Else
                lobjDR.Close()
                TempCmd.Dispose()
                Throw (New MIndentInformationNotFoundException(Condition))
            End If
        Catch ex As MIndentInformationNotFoundException
            Throw ex
        Catch ex As MIndentInformationOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        Finally
            If lobjDR IsNot Nothing AndAlso Not lobjDR.IsClosed Then
                lobjDR.Close()
            End If
            TempCmd.Dispose()
        End Try
    End Sub

    '<summary>
    'Deletes all the MIndentInformations matching the given criteria below.
    'Accepts suitable SQL Statement as parameter assuming <WhereClause></WhereClause> tags.
    '</summary>

    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)

        Try
            Dim TempCmd As New SqlClient.SqlCommand
            With TempCmd
                .Connection = Tempcon
                ' Running inside the caller's transaction means the delete is undone if that
                ' transaction rolls back.
                .Transaction = TempTrans
                ' Criteria is appended word for word after WHERE, so it must be a complete
                ' predicate. For example, "Status=0" yields "Delete From MIndentInformation where
                ' Status=0". An empty Criteria leaves a bare WHERE, which the server rejects.
                .CommandText = "Delete From MIndentInformation where " & Criteria
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 makes the client wait without limit, so a large delete or
                ' a blocked lock never times out on this side.
                .CommandTimeout = 0
            End With
            ' The affected-row count is not returned, so a caller cannot tell from this method
            ' whether any rows matched.
            TempCmd.ExecuteNonQuery()
            TempCmd.Dispose()
        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

End Class


#End Region

#Region "Menu4Module"
''' <summary>
''' SQL Server form of the base Menu4Module record, with the usual single-row load and a query for
''' the highest module id.
''' </summary>
<Serializable()> _
Public Class Menu4Module
    Inherits GenericMenu4Module

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' As with the other records, a Condition matching zero rows or several rows makes construction
    ''' fail with the matching exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As Menu4ModuleNotFoundException
            Throw ex
        Catch ex As Menu4ModuleOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads Table under Condition, optionally with UPDLOCK, and keeps a result only when exactly
    ''' one row comes back.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempCmd As SqlClient.SqlCommand = Nothing
        Dim lobjDR As SqlDataReader = Nothing
        Try
            Dim TempQuery As String
            If IsLockRequired Then
                TempQuery = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                TempQuery = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            TempCmd = New SqlClient.SqlCommand(TempQuery, Connection)
            TempCmd.Transaction = Transaction
            lobjDR = TempCmd.ExecuteReader
            If lobjDR.HasRows Then
                lobjDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lobjDR)
                ' Here the parentheses on Read make no difference; a second row still raises the
                ' overflow exception.
                If lobjDR.Read() Then
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Throw (New Menu4ModuleOverflowException(Condition))
                Else
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Return
                End If
            Else
                lobjDR.Close()
                TempCmd.Dispose()
                Throw (New Menu4ModuleNotFoundException(Condition))
            End If
        Catch ex As Menu4ModuleNotFoundException
            Throw ex
        Catch ex As Menu4ModuleOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        Finally
            If lobjDR IsNot Nothing AndAlso Not lobjDR.IsClosed Then
                lobjDR.Close()
            End If
            TempCmd.Dispose()
        End Try
    End Sub
    '<summary>
    'Gets the last autonumber value of the primary key of the table.
    '</summary>

    Public Overloads Shared Function GetLastCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim TempCmd As New SqlClient.SqlCommand
        Dim TempDr As SqlClient.SqlDataReader = Nothing
        Try
            With TempCmd
                .Connection = TempCon
                .Transaction = TempTrans
                ' Takes MAX(moduleId) with UPDLOCK. Inside TempTrans, the lock keeps another
                ' transaction running the same locked query waiting until this transaction ends.
                ' The module table is named directly here rather than taken from the Table member.
                .CommandText = "Select Max(moduleId) from Menu4Modules with (updlock)"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            TempDr = TempCmd.ExecuteReader()
            ' LastId is an Integer widened to Long on return; CInt throws OverflowException if the
            ' stored maximum is beyond the Integer range.
            Dim LastId As Integer
            ' An aggregate always returns one row, and it holds NULL when the table is empty, so
            ' LastId stays 0. For example, ids 1, 2 and 7 give 7, and an empty table gives 0.
            If TempDr.Read Then
                If Not IsDBNull(TempDr(0)) Then
                    LastId = CInt(TempDr(0))
                End If
            End If
            TempDr.Close()
            Return LastId
        Catch ex As System.Exception
            Throw ex
        Finally
            ' Closes the reader on the failure path; on success it was already closed before the
            ' return.
            If TempDr IsNot Nothing AndAlso TempDr.IsClosed = False Then TempDr.Close()
            TempCmd.Dispose()
        End Try
    End Function

End Class

#End Region
#Region "Menu4Package"
''' <summary>
''' SQL Server form of the base Menu4Package record, loaded by the same one-row rule.
''' </summary>
<Serializable()> _
Public Class Menu4Package
    Inherits GenericMenu4Package

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Construction loads immediately and throws the not-found or overflow exception if Condition
    ''' does not isolate one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As Menu4PackageNotFoundException
            Throw ex
        Catch ex As Menu4PackageOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SELECT from Table and Condition, joins the caller's transaction, and accepts only
    ''' a single matching row.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempCmd As SqlClient.SqlCommand = Nothing
        Dim lobjDR As SqlDataReader = Nothing
        Try
            Dim TempQuery As String
            If IsLockRequired Then
                TempQuery = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                TempQuery = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            TempCmd = New SqlClient.SqlCommand(TempQuery, Connection)
            TempCmd.Transaction = Transaction
            lobjDR = TempCmd.ExecuteReader
            If lobjDR.HasRows Then
                lobjDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lobjDR)
                ' Rows beyond the first are treated as an error rather than ignored.
                If lobjDR.Read Then
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Throw (New Menu4PackageOverflowException(Condition))
                Else
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Return
                End If
            Else
                lobjDR.Close()
                TempCmd.Dispose()
                Throw (New Menu4PackageNotFoundException(Condition))
            End If
        Catch ex As Menu4PackageNotFoundException
            Throw ex
        Catch ex As Menu4PackageOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        Finally
            If lobjDR IsNot Nothing AndAlso Not lobjDR.IsClosed Then
                lobjDR.Close()
            End If
            TempCmd.Dispose()
        End Try
    End Sub

End Class

#End Region
#Region "Menu4Version"
''' <summary>
''' SQL Server form of the base Menu4Version record, loaded by the same one-row rule.
''' </summary>
<Serializable()> _
Public Class Menu4Version
    Inherits GenericMenu4Version

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads at construction; zero or multiple matches end construction with an exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As Menu4VersionNotFoundException
            Throw ex
        Catch ex As Menu4VersionOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Executes the select inside Transaction so uncommitted changes made earlier in the same
    ''' transaction are visible to the read.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempCmd As SqlClient.SqlCommand = Nothing
        Dim lobjDR As SqlDataReader = Nothing
        Try
            Dim TempQuery As String
            If IsLockRequired Then
                TempQuery = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                TempQuery = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            TempCmd = New SqlClient.SqlCommand(TempQuery, Connection)
            TempCmd.Transaction = Transaction
            lobjDR = TempCmd.ExecuteReader
            If lobjDR.HasRows Then
                lobjDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lobjDR)
                ' Any further row after the first triggers the overflow exception.
                If lobjDR.Read Then
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Throw (New Menu4VersionOverflowException(Condition))
                Else
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Return
                End If
            Else
                lobjDR.Close()
                TempCmd.Dispose()
                Throw (New Menu4VersionNotFoundException(Condition))
            End If
        Catch ex As Menu4VersionNotFoundException
            Throw ex
        Catch ex As Menu4VersionOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        Finally
            If lobjDR IsNot Nothing AndAlso Not lobjDR.IsClosed Then
                lobjDR.Close()
            End If
            TempCmd.Dispose()
        End Try
    End Sub

End Class

#End Region
#Region "MenuMaster"
''' <summary>
''' SQL Server form of the base MenuMaster record, loaded by the same one-row rule.
''' </summary>
<Serializable()> _
Public Class MenuMaster
    Inherits GenericMenuMaster

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' With IsLockRequired set, the row stays update-locked for the rest of the caller's
    ''' transaction once construction succeeds.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MenuMasterNotFoundException
            Throw ex
        Catch ex As MenuMasterOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same single-row load: not found on zero rows, overflow on more than one, with the fields
    ''' mapped from the first row before the overflow check.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempCmd As SqlClient.SqlCommand = Nothing
        Dim lobjDR As SqlDataReader = Nothing
        Try
            Dim TempQuery As String
            If IsLockRequired Then
                TempQuery = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                TempQuery = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            TempCmd = New SqlClient.SqlCommand(TempQuery, Connection)
            TempCmd.Transaction = Transaction
            lobjDR = TempCmd.ExecuteReader
            If lobjDR.HasRows Then
                lobjDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lobjDR)
                ' The overflow exception carries the Condition text that matched too many rows.
                If lobjDR.Read Then
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Throw (New MenuMasterOverflowException(Condition))
                Else
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Return
                End If
            Else
                lobjDR.Close()
                TempCmd.Dispose()
                Throw (New MenuMasterNotFoundException(Condition))
            End If
        Catch ex As MenuMasterNotFoundException
            Throw ex
        Catch ex As MenuMasterOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        Finally
            If lobjDR IsNot Nothing AndAlso Not lobjDR.IsClosed Then
                lobjDR.Close()
            End If
            TempCmd.Dispose()
        End Try
    End Sub

End Class

#End Region
#Region "MenuPermission4Roles"
''' <summary>
''' SQL Server form of the base MenuPermission4Roles record, with the usual single-row load and a
''' check on permissions for module 0.
''' </summary>
<Serializable()> _
Public Class MenuPermission4Roles
    Inherits GenericMenuPermission4Roles

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Throws when Condition matches no permission row or several, so the Condition needs to
    ''' identify one row uniquely.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MenuPermission4RolesNotFoundException
            Throw ex
        Catch ex As MenuPermission4RolesOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads one permission row through the base mapping and rejects empty or ambiguous results.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempCmd As SqlClient.SqlCommand = Nothing
        Dim lobjDR As SqlDataReader = Nothing
        Try
            Dim TempQuery As String
            If IsLockRequired Then
                TempQuery = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                TempQuery = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            TempCmd = New SqlClient.SqlCommand(TempQuery, Connection)
            TempCmd.Transaction = Transaction
            lobjDR = TempCmd.ExecuteReader
            If lobjDR.HasRows Then
                lobjDR.Read()
                MyBase.SetFieldValuesToFieldMembers(lobjDR)
                ' A second matching row means the Condition is ambiguous, so the overflow
                ' exception is raised.
                If lobjDR.Read Then
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Throw (New MenuPermission4RolesOverflowException(Condition))
                Else
                    lobjDR.Close()
                    TempCmd.Dispose()
                    Return
                End If
            Else
                lobjDR.Close()
                TempCmd.Dispose()
                Throw (New MenuPermission4RolesNotFoundException(Condition))
            End If
        Catch ex As MenuPermission4RolesNotFoundException
            Throw ex
        Catch ex As MenuPermission4RolesOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        Finally
            If lobjDR IsNot Nothing AndAlso Not lobjDR.IsClosed Then
                lobjDR.Close()
            End If
            TempCmd.Dispose()
        End Try
    End Sub

    '<summary>
    'Checks whether menu id assigned some permission for module id =0
    '</summary>
    Public Overloads Shared Function IsMenuValid(ByVal MenuId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim TempCmd As SqlClient.SqlCommand = Nothing
        Try
            TempCmd = New SqlClient.SqlCommand
            TempCmd.Connection = TempCon
            ' The transaction is attached only when one is supplied; with Nothing the query runs
            ' on its own.
            If Not TempTrans Is Nothing Then TempCmd.Transaction = TempTrans
            ' The IF EXISTS batch always returns one status value of 1 or 0, so ExecuteScalar
            ' never returns Nothing and CBool maps it to True or False. For example, MenuId 12
            ' gives True when any row has Moduleid=0 and menuid=12.
            TempCmd.CommandText = "if exists (select * from MenuPermission4Roles where Moduleid=0 and menuid=" & CStr(MenuId) & ") select 1 as status else select 0 as status"
            TempCmd.CommandType = CommandType.Text
            TempCmd.CommandTimeout = 0
            ' return boolean type
            Return CBool(TempCmd.ExecuteScalar())
        Catch ex As System.Exception
            Throw ex
        Finally
            TempCmd.Dispose()
        End Try
    End Function

End Class

#End Region
