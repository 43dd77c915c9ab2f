' Maps six report-metadata record types onto SQL Server by subclassing generic base classes and
' swapping in SqlClient objects. Each class sets its command to a SqlCommand and marks its
' connection type as SqlServer. The condition constructor then loads exactly one row by running
' SELECT * FROM Table WHERE Condition and handing the positioned reader to the base
' SetFieldValuesToFieldMembers. Zero matching rows raise the class's NotFound exception and more
' than one raise its Overflow exception. Shared helpers run stand-alone statements on the caller's
' connection and optional transaction, and the caller keeps ownership of both.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren
Namespace Data4Sql
    
    ''' <summary>
    ''' Drill-down record for SQL Server. Unlike the other classes here, it closes its reader even
    ''' when the base field mapping fails, and it offers a locked maximum-id lookup.
    ''' </summary>
    <System.Serializable()>  _
    Public Class ReportDrillDown
        Inherits GenericReportDrillDown
        
        ''' <summary>
        ''' Builds an empty record without querying. Replacing ActionCommand with a SqlCommand and
        ''' setting ConnectionType after the base constructor makes the SQL Server settings win over
        ''' whatever the base assigned.
        ''' </summary>
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
        End Sub
        
        ''' <summary>
        ''' Loads one existing row. Condition is pasted verbatim after WHERE, so it must be a
        ''' complete SQL predicate valid for Me.Table. IsLockRequired is passed only to the base;
        ''' the SELECT built below does not use it.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
            Try 
                ' Nothing is passed because the override ignores its Reader argument and opens its
                ' own reader from Table and Condition.
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ReportDrillDownNotFoundException
                Throw ex
            Catch ex As ReportDrillDownOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try 
                ' The empty-string pieces add nothing. With a Table value of T and a Condition of
                ' DrillDownId=5, the text is "SELECT * FROM T WHERE DrillDownId=5". An empty
                ' Condition leaves a bare WHERE, which the server rejects, and that error is
                ' rethrown as a general exception.
                Dim SelectCommandText As String = ("SELECT * " & _
                            ("FROM " & (Me.Table & ("" & (" " & ("WHERE " & (Me.Condition & "")))))))
                Dim ActionCommand As New SqlCommand(SelectCommandText, CType(Me.Connection,SqlConnection))
                ' A Nothing transaction casts to Nothing and the query runs outside any
                ' transaction. SqlClient refuses to execute a command on a connection with a
                ' pending local transaction unless that transaction is assigned here.
                ActionCommand.Transaction = CType(Me.Transaction,SqlTransaction)
                Dim DataReader As SqlDataReader = ActionCommand.ExecuteReader
                ' HasRows distinguishes zero matches before reading. Read then positions the
                ' reader on the first row so the base can copy its columns.
                If DataReader.HasRows Then
                    DataReader.Read()
                    ' If mapping fails, the reader is closed and the command disposed before
                    ' rethrowing. An open reader would otherwise block further commands on the
                    ' same connection.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(DataReader)
                    Catch
                        DataReader.Close()
                        ActionCommand.Dispose()
                        Throw
                    End Try
                    ' A second successful Read means Condition matched several rows. The first
                    ' row's values are already in the members when the Overflow exception is
                    ' thrown. For example, a Condition of ReportId=3 that matches two rows ends up
                    ' here.
                    If DataReader.Read Then
                        DataReader.Close()
                        ActionCommand.Dispose()
                        Throw New ReportDrillDownOverflowException(Me.Condition)
                    End If
                    DataReader.Close()
                    ActionCommand.Dispose()
                Else
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw New ReportDrillDownNotFoundException(Me.Condition)
                End If
            Catch ex As ReportDrillDownNotFoundException
                Throw ex
            Catch ex As ReportDrillDownOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        ''' <summary>
        ''' Returns the largest DrillDownId in ReportDrillDown, or 0 for an empty table because of
        ''' isnull. For example, ids 1, 4 and 7 give 7. UPDLOCK keeps an update lock on what was
        ''' read until TempTrans ends, so a second transaction running the same lookup waits.
        ''' Outside a transaction the lock ends with the statement.
        ''' </summary>
        Public Shared Function GetLastDrillDownId(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Integer
            Try 
                Dim ActionCommand As New SqlCommand
                With ActionCommand
                    .Connection = CType(TempCon,SqlConnection)
                    .Transaction = CType(TempTrans,SqlTransaction)
                    .CommandText = ("Select isnull(Max(DrillDownId),0) from ReportDrillDown with (updlock)")
                    .CommandType = CommandType.Text
                    ' CommandTimeout 0 lets the command wait without limit, which matters while it
                    ' is blocked behind another transaction's update lock.
                    .CommandTimeout = 0
                End With
                Dim DrillDownId As Integer = CType(ActionCommand.ExecuteScalar(),Integer)
                Return DrillDownId
            Catch ex As Exception
                Throw ex
            End Try
        End Function
    End Class
    
    ''' <summary>
    ''' Graph-setting record for SQL Server. It follows the same single-row load pattern as
    ''' ReportDrillDown and has no extra shared helpers.
    ''' </summary>
    <System.Serializable()>  _
    Public Class ReportGraphSetting
        Inherits GenericReportGraphSetting
        
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
        End Sub
        
        ''' <summary>
        ''' Loads the unique row matching Condition. Its NotFound and Overflow exceptions are
        ''' specific to this type.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
            Try 
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ReportGraphSettingNotFoundException
                Throw ex
            Catch ex As ReportGraphSettingOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        ''' <summary>
        ''' Same query shape and row-count rules as the drill-down override. The first row is mapped
        ''' by the base before the reader is tested for a second row.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try 
                Dim SelectCommandText As String = ("SELECT * " & _
                            ("FROM " & (Me.Table & ("" & (" " & ("WHERE " & (Me.Condition & "")))))))
                Dim ActionCommand As New SqlCommand(SelectCommandText, CType(Me.Connection,SqlConnection))
                ActionCommand.Transaction = CType(Me.Transaction,SqlTransaction)
                Dim DataReader As SqlDataReader = ActionCommand.ExecuteReader
                If DataReader.HasRows Then
                    DataReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(DataReader)
                    If DataReader.Read Then
                        DataReader.Close()
                        ActionCommand.Dispose()
                        Throw New ReportGraphSettingOverflowException(Me.Condition)
                    End If
                    DataReader.Close()
                    ActionCommand.Dispose()
                Else
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw New ReportGraphSettingNotFoundException(Me.Condition)
                End If
            Catch ex As ReportGraphSettingNotFoundException
                Throw ex
            Catch ex As ReportGraphSettingOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
    End Class
    
    ''' <summary>
    ''' Input-parameter record for SQL Server. It adds a helper that reads the whole table and a
    ''' locked maximum-id lookup.
    ''' </summary>
    <System.Serializable()>  _
    Public Class ReportInputParameter
        Inherits GenericReportInputParameter
        
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
        End Sub
        
        ''' <summary>
        ''' Loads the unique ReportInputParameter row matching Condition, raising this type's
        ''' NotFound or Overflow exception otherwise.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
            Try 
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ReportInputParameterNotFoundException
                Throw ex
            Catch ex As ReportInputParameterOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        ''' <summary>
        ''' Builds "SELECT * FROM &lt;Table&gt; WHERE &lt;Condition&gt;" and requires exactly one
        ''' match. A missing row raises NotFound, and an extra row raises Overflow after the first
        ''' row is mapped.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try 
                Dim SelectCommandText As String = ("SELECT * " & _
                            ("FROM " & (Me.Table & ("" & (" " & ("WHERE " & (Me.Condition & "")))))))
                Dim ActionCommand As New SqlCommand(SelectCommandText, CType(Me.Connection,SqlConnection))
                ActionCommand.Transaction = CType(Me.Transaction,SqlTransaction)
                Dim DataReader As SqlDataReader = ActionCommand.ExecuteReader
                If DataReader.HasRows Then
                    DataReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(DataReader)
                    If DataReader.Read Then
                        DataReader.Close()
                        ActionCommand.Dispose()
                        Throw New ReportInputParameterOverflowException(Me.Condition)
                    End If
                    DataReader.Close()
                    ActionCommand.Dispose()
                Else
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw New ReportInputParameterNotFoundException(Me.Condition)
                End If
            Catch ex As ReportInputParameterNotFoundException
                Throw ex
            Catch ex As ReportInputParameterOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        ''' <summary>
        ''' Returns every ReportInputParameter row in a new DataTable. No transaction is assigned,
        ''' so TempCon must not carry a pending local transaction. SqlDataAdapter.Fill opens a
        ''' closed connection and closes it again afterwards, but it leaves an already open one
        ''' open.
        ''' </summary>
        Public Shared Function GetAllReportInputParameters(ByVal TempCon As IDbConnection) As DataTable
            Dim SQLDataAdapter As SqlDataAdapter = Nothing
            Dim ActionCommand As SqlCommand = Nothing
            Try 
                ActionCommand = New SqlCommand
                With ActionCommand
                    .Connection = CType(TempCon,SqlConnection)
                    .CommandText = "SELECT * FROM ReportInputParameter"
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Dim ReturnDataTable As New DataTable
                SQLDataAdapter = New SqlDataAdapter(ActionCommand)
                SQLDataAdapter.Fill(ReturnDataTable)
                Return ReturnDataTable
            Catch ex As Exception
                Throw ex
            Finally
                ' Both the command and the adapter are disposed after the table has been filled;
                ' the returned DataTable stays usable because it holds its own copy of the rows.
                ActionCommand.Dispose()
                SQLDataAdapter.Dispose()
            End Try
        End Function
        
        ''' <summary>
        ''' Returns the highest ParameterId, or 0 when the table is empty, with the same UPDLOCK
        ''' behaviour as GetLastDrillDownId. The result is typed Long, but the scalar is first
        ''' converted to Integer, so values outside the Integer range fail at that conversion.
        ''' </summary>
        Public Shared Function GetLastParameterId(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
            Try 
                Dim ActionCommand As New SqlCommand
                With ActionCommand
                    .Connection = CType(TempCon,SqlConnection)
                    .Transaction = CType(TempTrans,SqlTransaction)
                    .CommandText = ("Select isnull(Max(ParameterId),0) from ReportInputParameter with (updlock)")
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Dim ParameterId As Integer = CType(ActionCommand.ExecuteScalar(),Integer)
                Return CType(ParameterId,Long)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
    End Class
    
    ''' <summary>
    ''' Report-option record for SQL Server. It adds helpers that count, read and delete rows of the
    ''' ReportOptions table.
    ''' </summary>
    <System.Serializable()>  _
    Public Class ReportOption
        Inherits GenericReportOption
        
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
        End Sub
        
        ''' <summary>
        ''' Loads the unique row matching Condition from Me.Table, raising this type's NotFound or
        ''' Overflow exception otherwise.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
            Try 
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ReportOptionNotFoundException
                Throw ex
            Catch ex As ReportOptionOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        ''' <summary>
        ''' Uses the shared single-row load rules: exactly one match is mapped, none raises
        ''' NotFound, and two or more raise Overflow.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try 
                Dim SelectCommandText As String = ("SELECT * " & _
                            ("FROM " & (Me.Table & ("" & (" " & ("WHERE " & (Me.Condition & "")))))))
                Dim ActionCommand As New SqlCommand(SelectCommandText, CType(Me.Connection,SqlConnection))
                ActionCommand.Transaction = CType(Me.Transaction,SqlTransaction)
                Dim DataReader As SqlDataReader = ActionCommand.ExecuteReader
                If DataReader.HasRows Then
                    DataReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(DataReader)
                    If DataReader.Read Then
                        DataReader.Close()
                        ActionCommand.Dispose()
                        Throw New ReportOptionOverflowException(Me.Condition)
                    End If
                    DataReader.Close()
                    ActionCommand.Dispose()
                Else
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw New ReportOptionNotFoundException(Me.Condition)
                End If
            Catch ex As ReportOptionNotFoundException
                Throw ex
            Catch ex As ReportOptionOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        ''' <summary>
        ''' Returns a count, not a flag: the number of ReportOptions rows whose ReportId equals the
        ''' argument. 0 means none exist. For example, ReportId 12 with three option rows yields
        ''' "Select count(*) from ReportOptions where ReportId=12" and returns 3.
        ''' </summary>
        Public Shared Function IsReportOptionExist(ByVal ReportId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Integer
            Dim Count As Integer = 0
            Try 
                Dim ActionCommandText As String = ("Select count(*) from ReportOptions where " & ("ReportId=" & CType(ReportId,String)))
                Dim ActionCommand As New SqlCommand
                ActionCommand.Connection = CType(TempCon,SqlConnection)
                ' The transaction is assigned only when supplied, so the helper also works on a
                ' connection with no transaction.
                If (Not (TempTrans) Is Nothing) Then
                    ActionCommand.Transaction = CType(TempTrans,SqlTransaction)
                End If
                ActionCommand.CommandTimeout = 0
                ActionCommand.CommandType = CommandType.Text
                ActionCommand.CommandTimeout = 0
                ActionCommand.CommandText = ActionCommandText
                Count = CType(ActionCommand.ExecuteScalar(),Integer)
            Catch ex As Exception
                Throw ex
            End Try
            Return Count
        End Function
        
        ''' <summary>
        ''' Reads all ReportOptions rows into a new DataSet. Fill puts them in a single table that
        ''' it names "Table" by default, so callers usually read Tables(0).
        ''' </summary>
        Public Shared Function GetAllReportOptions(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As DataSet
            Try 
                Dim ActionCommandText As String = "Select * from ReportOptions"
                Dim ActionCommand As New SqlCommand
                ActionCommand.Connection = CType(TempCon,SqlConnection)
                If (Not (TempTrans) Is Nothing) Then
                    ActionCommand.Transaction = CType(TempTrans,SqlTransaction)
                End If
                ActionCommand.CommandTimeout = 0
                ActionCommand.CommandType = CommandType.Text
                ActionCommand.CommandTimeout = 0
                ActionCommand.CommandText = ActionCommandText
                Dim SQLDataAdapter As New SqlDataAdapter
                SQLDataAdapter.SelectCommand = ActionCommand
                Dim ReturnDataSet As New DataSet
                SQLDataAdapter.Fill(ReturnDataSet)
                Return ReturnDataSet
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        
        ''' <summary>
        ''' With Criteria Nothing, the whole table is cleared by TRUNCATE. Otherwise Criteria is
        ''' pasted after WHERE, so "ReportId=4" deletes only that report's options. An empty
        ''' Criteria string is not Nothing and produces an incomplete DELETE that the server
        ''' rejects.
        ''' </summary>
        Public Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
            Dim ActionCommand As SqlCommand = Nothing
            Try 
                ActionCommand = New SqlCommand
                ActionCommand.Connection = CType(TempCon,SqlConnection)
                ActionCommand.Transaction = CType(TempTrans,SqlTransaction)
                ActionCommand.CommandTimeout = 0
                ActionCommand.CommandType = CommandType.Text
                Dim CommandText As String
                If (Criteria Is Nothing) Then
                    CommandText = "Truncate Table ReportOptions"
                Else
                    CommandText = ("delete from ReportOptions where " & Criteria)
                End If
                ActionCommand.CommandText = CommandText
                ' ExecuteNonQuery reports affected rows only for INSERT, UPDATE and DELETE. The
                ' DELETE path therefore returns the number of rows removed, while the TRUNCATE
                ' path returns -1.
                Return ActionCommand.ExecuteNonQuery
            Catch ex As Exception
                Throw ex
            Finally
                ' The guard covers a failure before the command was created, so Finally does not
                ' dereference Nothing.
                If (Not (ActionCommand) Is Nothing) Then
                    ActionCommand.Dispose()
                End If
            End Try
        End Function
    End Class
    
    ''' <summary>
    ''' Print-info record for SQL Server. It adds a lookup that reads from the dvw_ReportPrintInfo
    ''' view.
    ''' </summary>
    <System.Serializable()>  _
    Public Class ReportPrintInfo
        Inherits GenericReportPrintInfo
        
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
        End Sub
        
        ''' <summary>
        ''' Loads the unique row matching Condition, raising this type's NotFound or Overflow
        ''' exception otherwise.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
            Try 
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ReportPrintInfoNotFoundException
                Throw ex
            Catch ex As ReportPrintInfoOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        ''' <summary>
        ''' Same single-row load as the other classes: the first row is copied into the members, and
        ''' NotFound or Overflow is raised when the match count is not one.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try 
                Dim SelectCommandText As String = ("SELECT * " & _
                            ("FROM " & (Me.Table & ("" & (" " & ("WHERE " & (Me.Condition & "")))))))
                Dim ActionCommand As New SqlCommand(SelectCommandText, CType(Me.Connection,SqlConnection))
                ActionCommand.Transaction = CType(Me.Transaction,SqlTransaction)
                Dim DataReader As SqlDataReader = ActionCommand.ExecuteReader
                If DataReader.HasRows Then
                    DataReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(DataReader)
                    If DataReader.Read Then
                        DataReader.Close()
                        ActionCommand.Dispose()
                        Throw New ReportPrintInfoOverflowException(Me.Condition)
                    End If
                    DataReader.Close()
                    ActionCommand.Dispose()
                Else
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw New ReportPrintInfoNotFoundException(Me.Condition)
                End If
            Catch ex As ReportPrintInfoNotFoundException
                Throw ex
            Catch ex As ReportPrintInfoOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        ''' <summary>
        ''' Returns ReportId, PrintId, PrintName and SetAsDefault from the view for one report/print
        ''' pair. A DataSet is returned even when nothing matches, in which case its table has no
        ''' rows.
        ''' </summary>
        Public Shared Function GetReportPrintInto(ByVal ReportId As Integer, ByVal PrintId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As DataSet
            Try 
                ' The tab acts as the separator before WHERE. ReportId 2 and PrintId 5 give
                ' "...from dvw_ReportPrintInfo<tab>where ReportId=2 and PrintId=5".
                Dim ActionCommandText As String = ("select ReportId,PrintId,PrintName,SetAsDefault from dvw_ReportPrintInfo" & ("" & (vbTab & ("where ReportId=" & (CType(ReportId,String) & (" and PrintId=" & CType(PrintId,String)))))))
                Dim ActionCommand As New SqlCommand
                ActionCommand.Connection = CType(TempCon,SqlConnection)
                If (Not (TempTrans) Is Nothing) Then
                    ActionCommand.Transaction = CType(TempTrans,SqlTransaction)
                End If
                ActionCommand.CommandTimeout = 0
                ActionCommand.CommandType = CommandType.Text
                ActionCommand.CommandText = ActionCommandText
                Dim SQLDataAdapter As New SqlDataAdapter
                SQLDataAdapter.SelectCommand = ActionCommand
                Dim ReturnDataSet As New DataSet
                SQLDataAdapter.Fill(ReturnDataSet)
                Return ReturnDataSet
            Catch ex As Exception
                Throw ex
            End Try
        End Function
    End Class
    
    ''' <summary>
    ''' Customized print-info record. Its condition constructor falls back to the ReportPrintInfo
    ''' table when no customized row matches.
    ''' </summary>
    <System.Serializable()>  _
    Public Class ReportPrintInfoCustomized
        Inherits GenericReportPrintInfoCustomized
        
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
        End Sub
        
        ''' <summary>
        ''' Tries the table assigned by the base constructor first. On NotFound, it switches
        ''' Me.Table to ReportPrintInfo and reruns the same Condition, so a matching customized row
        ''' takes precedence. Condition must therefore be valid against both tables. Me.Table stays
        ''' ReportPrintInfo after a fallback.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.SqlServer
            Try 
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ReportPrintInfoCustomizedNotFoundException
                Try 
                    Me.Table = "ReportPrintInfo"
                    ' The retry still throws ReportPrintInfoCustomizedNotFoundException when
                    ' neither table matches. An Overflow exception raised by either attempt is not
                    ' handled by this inner Catch and reaches the caller.
                    Me.SetFieldValuesToFieldMembers(Nothing)
                Catch mex As ReportPrintInfoCustomizedNotFoundException
                    Throw mex
                End Try
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        ''' <summary>
        ''' Reads from whichever table Me.Table currently names, which is how the constructor's
        ''' fallback reaches ReportPrintInfo with the same Condition.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try 
                Dim SelectCommandText As String = ("SELECT * " & _
                            ("FROM " & (Me.Table & ("" & (" " & ("WHERE " & (Me.Condition & "")))))))
                Dim ActionCommand As New SqlCommand(SelectCommandText, CType(Me.Connection,SqlConnection))
                ActionCommand.Transaction = CType(Me.Transaction,SqlTransaction)
                Dim DataReader As SqlDataReader = ActionCommand.ExecuteReader
                If DataReader.HasRows Then
                    DataReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(DataReader)
                    If DataReader.Read Then
                        DataReader.Close()
                        ActionCommand.Dispose()
                        Throw New ReportPrintInfoCustomizedOverflowException(Me.Condition)
                    End If
                    DataReader.Close()
                    ActionCommand.Dispose()
                Else
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw New ReportPrintInfoCustomizedNotFoundException(Me.Condition)
                End If
            Catch ex As ReportPrintInfoCustomizedNotFoundException
                Throw ex
            Catch ex As ReportPrintInfoCustomizedOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        
        ''' <summary>
        ''' Mode 1 clears default flags for a report/print pair; any other mode sets the
        ''' ReportPrintInfo default only when none is already set. When two statements run, they are
        ''' atomic together only if TempTrans is supplied.
        ''' </summary>
        Public Shared Sub UpdateSetAsDefaultValue(ByVal mode As Short, ByVal ReportId As Integer, ByVal PrintId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal FormCode As String = Nothing, Optional ByVal FormMaster As Integer = 0)
            Dim ActionCommand As SqlCommand = Nothing
            Try 
                ActionCommand = New SqlCommand
                ActionCommand.Connection = CType(TempCon,SqlConnection)
                If (Not (TempTrans) Is Nothing) Then
                    ActionCommand.Transaction = CType(TempTrans,SqlTransaction)
                End If
                ActionCommand.CommandTimeout = 0
                ActionCommand.CommandType = CommandType.Text
                Dim ActionCommandText As String
                If (mode = 1) Then
                    ' Without a FormCode, SetAsDefault is cleared in ReportPrintInfo first, at the
                    ' ExecuteNonQuery just below. The same command text is then replaced to clear
                    ' it in ReportPrintInfoCustomized, and that second statement runs after the
                    ' If.
                    If (FormCode Is Nothing) Then
                        ActionCommandText = ("Update ReportPrintInfo set SetAsDefault=0 where " & ("ReportId=" & (CType(ReportId,String) & (" and PrintId=" & CType(PrintId,String)))))
                        ActionCommand.CommandText = ActionCommandText
                        ActionCommand.ExecuteNonQuery()
                        ActionCommandText = ("Update ReportPrintInfoCustomized set SetAsDefault=0 where " & ("ReportId=" & (CType(ReportId,String) & (" and PrintId=" & CType(PrintId,String)))))
                    Else
                        ' With a FormCode, only SetAsSpecificDefault on matching customized rows
                        ' is cleared. ReportId 4, PrintId 2 and FormMaster 0 give "...where
                        ' ReportId=4 and PrintId=2 and FormatMasters=0 and FormatCode=@FormCode".
                        ' FormCode travels as a parameter, while the numbers are inlined.
                        ActionCommandText = ("Update ReportPrintInfoCustomized set " & ("SetAsSpecificDefault=0 where " & ("ReportId=" & (CType(ReportId,String) & (" and PrintId=" & (CType(PrintId,String) & (" and FormatMasters=" & (CType(FormMaster,String) & " and FormatCode=@FormCode"))))))))
                        ActionCommand.Parameters.AddWithValue("@FormCode", FormCode)
                    End If
                    ActionCommand.CommandText = ActionCommandText
                    ActionCommand.ExecuteNonQuery()
                Else
                    ' A single batch checks the view for a row of this pair whose SetAsDefault is
                    ' nonzero. Only when none exists does it set SetAsDefault=1 on the
                    ' ReportPrintInfo row. For example, mode 0 with ReportId 4 and PrintId 2 marks
                    ' that pair as default only when the view shows no nonzero flag for it.
                    ActionCommandText = ("if not exists(select Top 1 ReportId from dvw_ReportPrintInfo where " & ("ReportId=" & (CType(ReportId,String) & (" and PrintId=" & (CType(PrintId,String) & (" and SetAsDefault<>0) Update ReportPrintInfo set " & ("SetAsDefault=1 where " & ("ReportId=" & (CType(ReportId,String) & (" and PrintId=" & CType(PrintId,String)))))))))))
                    ActionCommand.CommandText = ActionCommandText
                    ActionCommand.ExecuteNonQuery()
                End If
            Catch ex As Exception
                Throw ex
            Finally
                If (Not (ActionCommand) Is Nothing) Then
                    ActionCommand.Dispose()
                End If
            End Try
        End Sub
    End Class
End Namespace
