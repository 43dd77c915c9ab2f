Imports System.Data.SqlClient
''' <summary>
''' SQL Server binding of GenericInsuranceDiagnosis. It supplies a SqlCommand as ActionCommand, and
''' its loading constructor fills the object from exactly one row chosen by a raw WHERE condition.
''' Zero matches raise InsuranceDiagnosisNotFoundException and several matches raise
''' InsuranceDiagnosisOverflowException.
''' </summary>
<Serializable()> _
Public Class InsuranceDiagnosis
    Inherits GenericInsuranceDiagnosis
    ''' <summary>
    ''' Creates an unloaded object bound to the given connection and optional transaction; no query
    ''' runs, so the fields hold only what the base constructor gives them.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' MyBase.New must come first in a Visual Basic constructor, so the connection and
        ' transaction are handed to the base before anything else.
        MyBase.New(Connection, Transaction)
        ' A fresh SqlCommand is stored as ActionCommand so that later work through this object
        ' goes through the SqlClient provider.
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loading constructor: after the base has stored Condition, Connection, Transaction and
    ''' IsLockRequired, it reads the matching row at once, so construction either ends with filled
    ''' fields or throws.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' ActionCommand and ConnectionType are set before the load so the object is fully
        ' configured even though the read below uses its own command.
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override ignores its Reader parameter and opens its
            ' own reader from Me.Condition.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nf As InsuranceDiagnosisNotFoundException
            ' Not-found and overflow are rethrown as their own types so a caller can tell "no row"
            ' from "too many rows"; if either is thrown, the caller receives no object.
            Throw nf
        Catch ov As InsuranceDiagnosisOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Runs the SELECT built from Me.Table and Me.Condition, copies the first row into the fields
    ''' through the base method, and then requires that no second row exists.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Condition is spliced in as raw SQL and must be a complete predicate. For example,
            ' with IsLockRequired True and Condition "Code = 'A1'", the text becomes "SELECT *
            ' FROM <Table> WITH (UPDLOCK) WHERE Code = 'A1'".
            Dim lSQLText As String = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            ' DirectCast needs Connection to actually be a SqlConnection; any other IDbConnection
            ' implementation throws InvalidCastException here.
            Dim ldrCommand As New SqlCommand(lSQLText, DirectCast(Me.Connection, SqlConnection))
            ' SqlCommand refuses to run on a connection that has a pending transaction unless that
            ' transaction is assigned; a Nothing Transaction casts to Nothing and runs without
            ' one.
            ldrCommand.Transaction = DirectCast(Me.Transaction, SqlTransaction)
            Dim lReader As SqlDataReader
            ' While the reader is open it keeps the connection busy, so each exit path below
            ' closes it before leaving.
            lReader = ldrCommand.ExecuteReader

            If lReader.HasRows Then
                ' This Read positions the reader on the first row, because the base method copies
                ' values from the current row.
                lReader.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(lReader)
                Catch
                    lReader.Close()
                    ldrCommand.Dispose()
                    ' A bare Throw rethrows the caught exception with its stack trace intact.
                    Throw
                End Try
                ' A second successful Read means the Condition matched more than one row. With
                ' three matches, the fields already hold row one's values when the overflow is
                ' thrown.
                If lReader.Read() Then
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw New InsuranceDiagnosisOverflowException(Me.Condition)
                End If
                ' Normal exit: exactly one row was read and copied, and the reader is closed so
                ' the connection is free for the next command.
                lReader.Close()
                ldrCommand.Dispose()
            Else
                lReader.Close()
                ldrCommand.Dispose()
                ' Reached when the Condition matches zero rows; the reader is closed first so the
                ' connection is not left blocked.
                Throw New InsuranceDiagnosisNotFoundException(Me.Condition)
            End If
        Catch nf As InsuranceDiagnosisNotFoundException
            Throw nf
        Catch ov As InsuranceDiagnosisOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex

        End Try
    End Sub
End Class
''' <summary>
''' Same single-row SQL Server loader as InsuranceDiagnosis, built over GenericInsuranceNetwork and
''' reporting through InsuranceNetworkNotFoundException and InsuranceNetworkOverflowException.
''' </summary>
<Serializable()> _
Public Class InsuranceNetwork
    Inherits GenericInsuranceNetwork
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' IsLockRequired defaults to False, so a plain unlocked SELECT is used unless the caller asks
    ''' for the lock.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Any failure here, whether no row, several rows or a database error, escapes the
            ' constructor, so the caller never gets a half-loaded reference.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nf As InsuranceNetworkNotFoundException
            Throw nf
        Catch ov As InsuranceNetworkOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' An empty Condition leaves "WHERE " with nothing after it, and SQL Server rejects the
            ' statement when it executes.
            Dim lSQLText As String = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            Dim ldrCommand As New SqlCommand(lSQLText, DirectCast(Me.Connection, SqlConnection))
            ' With no transaction the command runs in autocommit mode, and any lock taken by the
            ' read lasts only for that statement.
            ldrCommand.Transaction = DirectCast(Me.Transaction, SqlTransaction)
            Dim lReader As SqlDataReader
            lReader = ldrCommand.ExecuteReader

            If lReader.HasRows Then
                lReader.Read()
                Try
                    ' Copying happens before the duplicate check, so the fields are already
                    ' overwritten from the first row even when an overflow follows.
                    MyBase.SetFieldValuesToFieldMembers(lReader)
                Catch
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw
                End Try
                If lReader.Read() Then
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw New InsuranceNetworkOverflowException(Me.Condition)
                End If
                lReader.Close()
                ldrCommand.Dispose()
            Else
                lReader.Close()
                ldrCommand.Dispose()
                ' Not-found carries the Condition text, so the failing predicate can be reported.
                Throw New InsuranceNetworkNotFoundException(Me.Condition)
            End If
        Catch nf As InsuranceNetworkNotFoundException
            Throw nf
        Catch ov As InsuranceNetworkOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex

        End Try
    End Sub
End Class
''' <summary>
''' SQL Server loader for GenericInsurancePlan using the same read, then check, then rethrow
''' sequence, with InsurancePlan-specific not-found and overflow exceptions.
''' </summary>
<Serializable()> _
Public Class InsurancePlan
    Inherits GenericInsurancePlan
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Construction performs a database round trip, so the connection must already be open
            ' when this constructor is called.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nf As InsurancePlanNotFoundException
            Throw nf
        Catch ov As InsurancePlanOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' WITH (UPDLOCK) takes update locks on the rows it reads and holds them until the
            ' surrounding transaction ends. This lets a caller read a plan and then change it
            ' without another transaction taking update or exclusive locks in between.
            Dim lSQLText As String = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            Dim ldrCommand As New SqlCommand(lSQLText, DirectCast(Me.Connection, SqlConnection))
            ldrCommand.Transaction = DirectCast(Me.Transaction, SqlTransaction)
            Dim lReader As SqlDataReader
            lReader = ldrCommand.ExecuteReader

            If lReader.HasRows Then
                lReader.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(lReader)
                Catch
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw
                End Try
                ' A unique row is enforced by reading ahead, not by TOP or a key, so the database
                ' may return and scan more than one match.
                If lReader.Read() Then
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw New InsurancePlanOverflowException(Me.Condition)
                End If
                lReader.Close()
                ldrCommand.Dispose()
            Else
                lReader.Close()
                ldrCommand.Dispose()
                Throw New InsurancePlanNotFoundException(Me.Condition)
            End If
        Catch nf As InsurancePlanNotFoundException
            Throw nf
        Catch ov As InsurancePlanOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex

        End Try
    End Sub
End Class
''' <summary>
''' SQL Server loader for GenericInsurancePlanTreatmentLink that follows the same single-row rules
''' as the other insurance classes here.
''' </summary>
<Serializable()> _
Public Class InsurancePlanTreatmentLink
    Inherits GenericInsurancePlanTreatmentLink
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Any exception other than the two typed ones, such as a SqlException or
            ' InvalidCastException, passes through the final catch unchanged in type.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nf As InsurancePlanTreatmentLinkNotFoundException
            Throw nf
        Catch ov As InsurancePlanTreatmentLinkOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The table name comes from Me.Table on the base object, so only the Condition varies
            ' between loads of this type.
            Dim lSQLText As String = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            Dim ldrCommand As New SqlCommand(lSQLText, DirectCast(Me.Connection, SqlConnection))
            ldrCommand.Transaction = DirectCast(Me.Transaction, SqlTransaction)
            Dim lReader As SqlDataReader
            lReader = ldrCommand.ExecuteReader

            If lReader.HasRows Then
                lReader.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(lReader)
                Catch
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw
                End Try
                If lReader.Read() Then
                    lReader.Close()
                    ldrCommand.Dispose()
                    ' More than one link row matching the Condition ends in this overflow, after
                    ' the reader is closed.
                    Throw New InsurancePlanTreatmentLinkOverflowException(Me.Condition)
                End If
                lReader.Close()
                ldrCommand.Dispose()
            Else
                lReader.Close()
                ldrCommand.Dispose()
                Throw New InsurancePlanTreatmentLinkNotFoundException(Me.Condition)
            End If
        Catch nf As InsurancePlanTreatmentLinkNotFoundException
            Throw nf
        Catch ov As InsurancePlanTreatmentLinkOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex

        End Try
    End Sub
End Class
''' <summary>
''' SQL Server loader for GenericInsuranceProductDetail with the same one-row contract.
''' </summary>
<Serializable()> _
Public Class InsuranceProductDetail
    Inherits GenericInsuranceProductDetail
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' After a successful return the object holds the values of the single matching row.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nf As InsuranceProductDetailNotFoundException
            Throw nf
        Catch ov As InsuranceProductDetailOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim lSQLText As String = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            Dim ldrCommand As New SqlCommand(lSQLText, DirectCast(Me.Connection, SqlConnection))
            ' The transaction must be the one that owns Connection; SqlClient rejects a
            ' transaction begun on a different connection.
            ldrCommand.Transaction = DirectCast(Me.Transaction, SqlTransaction)
            Dim lReader As SqlDataReader
            lReader = ldrCommand.ExecuteReader

            If lReader.HasRows Then
                lReader.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(lReader)
                Catch
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw
                End Try
                If lReader.Read() Then
                    lReader.Close()
                    ldrCommand.Dispose()
                    ' Thrown only after at least one row was copied, so the overflow never occurs
                    ' on an empty result.
                    Throw New InsuranceProductDetailOverflowException(Me.Condition)
                End If
                lReader.Close()
                ldrCommand.Dispose()
            Else
                lReader.Close()
                ldrCommand.Dispose()
                Throw New InsuranceProductDetailNotFoundException(Me.Condition)
            End If
        Catch nf As InsuranceProductDetailNotFoundException
            Throw nf
        Catch ov As InsuranceProductDetailOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex

        End Try
    End Sub
End Class
''' <summary>
''' SQL Server loader for GenericInsuranceTPA: one row by Condition, otherwise a TPA-specific
''' not-found or overflow exception.
''' </summary>
<Serializable()> _
Public Class InsuranceTPA
    Inherits GenericInsuranceTPA
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nf As InsuranceTPANotFoundException
            Throw nf
        Catch ov As InsuranceTPAOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' When the lock is not requested, the hint is replaced by an empty string, so both
            ' forms differ only in that segment.
            Dim lSQLText As String = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            Dim ldrCommand As New SqlCommand(lSQLText, DirectCast(Me.Connection, SqlConnection))
            ldrCommand.Transaction = DirectCast(Me.Transaction, SqlTransaction)
            Dim lReader As SqlDataReader
            lReader = ldrCommand.ExecuteReader

            If lReader.HasRows Then
                lReader.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(lReader)
                Catch
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw
                End Try
                ' This Read advances past the row already copied, and returns True only when
                ' another match exists.
                If lReader.Read() Then
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw New InsuranceTPAOverflowException(Me.Condition)
                End If
                lReader.Close()
                ldrCommand.Dispose()
            Else
                lReader.Close()
                ldrCommand.Dispose()
                Throw New InsuranceTPANotFoundException(Me.Condition)
            End If
        Catch nf As InsuranceTPANotFoundException
            Throw nf
        Catch ov As InsuranceTPAOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex

        End Try
    End Sub
End Class
''' <summary>
''' SQL Server loader for GenericInsuranceTreatment following the same read, copy and verify order
''' as the classes above.
''' </summary>
<Serializable()> _
Public Class InsuranceTreatment
    Inherits GenericInsuranceTreatment
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' If the row is missing, InsuranceTreatmentNotFoundException propagates out of this
            ' constructor.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nf As InsuranceTreatmentNotFoundException
            Throw nf
        Catch ov As InsuranceTreatmentOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim lSQLText As String = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            Dim ldrCommand As New SqlCommand(lSQLText, DirectCast(Me.Connection, SqlConnection))
            ldrCommand.Transaction = DirectCast(Me.Transaction, SqlTransaction)
            Dim lReader As SqlDataReader
            lReader = ldrCommand.ExecuteReader

            If lReader.HasRows Then
                lReader.Read()
                Try
                    ' The base method receives the reader positioned on the current row and copies
                    ' that row's columns into the fields.
                    MyBase.SetFieldValuesToFieldMembers(lReader)
                Catch
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw
                End Try
                If lReader.Read() Then
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw New InsuranceTreatmentOverflowException(Me.Condition)
                End If
                lReader.Close()
                ldrCommand.Dispose()
            Else
                lReader.Close()
                ldrCommand.Dispose()
                Throw New InsuranceTreatmentNotFoundException(Me.Condition)
            End If
        Catch nf As InsuranceTreatmentNotFoundException
            Throw nf
        Catch ov As InsuranceTreatmentOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex

        End Try
    End Sub
End Class
''' <summary>
''' SQL Server loader for GenericInternalTransferHeader, reading exactly one header row by
''' Condition.
''' </summary>
<Serializable()> _
Public Class InternalTransferHeader
    Inherits GenericInternalTransferHeader
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' The load runs inside the constructor, so passing a transaction and IsLockRequired
            ' True locks the header row from the moment the object exists.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nf As InternalTransferHeaderNotFoundException
            Throw nf
        Catch ov As InternalTransferHeaderOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim lSQLText As String = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            Dim ldrCommand As New SqlCommand(lSQLText, DirectCast(Me.Connection, SqlConnection))
            ldrCommand.Transaction = DirectCast(Me.Transaction, SqlTransaction)
            Dim lReader As SqlDataReader
            lReader = ldrCommand.ExecuteReader

            If lReader.HasRows Then
                lReader.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(lReader)
                Catch
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw
                End Try
                ' A duplicate header match stops the load with
                ' InternalTransferHeaderOverflowException.
                If lReader.Read() Then
                    lReader.Close()
                    ldrCommand.Dispose()
                    Throw New InternalTransferHeaderOverflowException(Me.Condition)
                End If
                lReader.Close()
                ldrCommand.Dispose()
            Else
                lReader.Close()
                ldrCommand.Dispose()
                Throw New InternalTransferHeaderNotFoundException(Me.Condition)
            End If
        Catch nf As InternalTransferHeaderNotFoundException
            Throw nf
        Catch ov As InternalTransferHeaderOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex

        End Try
    End Sub
End Class
''' <summary>
''' SQL Server loader for GenericKitchenMaster. It keeps the same one-row contract but moves reader
''' and command cleanup into a Finally block instead of an inner Try around the base copy.
''' </summary>
<Serializable()> _
Public Class KitchenMaster
    Inherits GenericKitchenMaster
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Not-found and overflow from the override pass straight out to the code creating the
            ' object.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nf As KitchenMasterNotFoundException
            Throw nf
        Catch ov As KitchenMasterOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The command and reader are declared outside the Try and start as Nothing, so the Finally
        ' block can tell whether they were ever created.
        Dim lSQLText As String
        Dim ldrCommand As SqlCommand = Nothing
        Dim lReader As SqlDataReader = Nothing
        Try
            lSQLText = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            ldrCommand = New SqlCommand(lSQLText, DirectCast(Me.Connection, SqlConnection))
            ldrCommand.Transaction = DirectCast(Me.Transaction, SqlTransaction)
            lReader = ldrCommand.ExecuteReader()

            If lReader.HasRows Then
                lReader.Read()
                ' There is no inner Try here; if copying throws, the Finally block below closes
                ' the reader and disposes the command.
                MyBase.SetFieldValuesToFieldMembers(lReader)
                If lReader.Read() Then
                    lReader.Close()
                    ldrCommand.Dispose()
                    ' The reader is closed before this throw, so the Finally block below skips
                    ' closing it again.
                    Throw New KitchenMasterOverflowException(Me.Condition)
                End If
                lReader.Close()
                ldrCommand.Dispose()
            Else
                lReader.Close()
                ldrCommand.Dispose()
                Throw New KitchenMasterNotFoundException(Me.Condition)
            End If
        Catch nf As KitchenMasterNotFoundException
            Throw nf
        Catch ov As KitchenMasterOverflowException
            Throw ov
        Catch ex As Exception
            Throw ex
        Finally
            ' The reader is still open only when an exception was thrown after ExecuteReader and
            ' before an explicit Close, such as a failure inside the base copy.
            If lReader IsNot Nothing AndAlso Not lReader.IsClosed Then
                lReader.Close()
            End If
            ' This check covers the case where the SqlCommand constructor itself was never
            ' reached, for example when building the SQL text failed.
            If ldrCommand IsNot Nothing Then
                ldrCommand.Dispose()
            End If
        End Try
    End Sub
End Class
