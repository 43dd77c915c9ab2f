#Region " Imports Statements "

Imports System
Imports System.Xml.Xsl
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.OracleClient
Imports MySql.Data.MySqlClient
Imports System.Data.Common
Imports System.Collections.Specialized

#End Region

' Common Library Namespace
#Region " Generic Wrapper Class "

''' <summary>
''' Base for table-row wrappers that turns recorded field changes into one INSERT or UPDATE, or a
''' DELETE by condition, run on the given connection and transaction. Table and ActionCommand are
''' only read in this class, so both must hold values before Update or Delete is called.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericWrapper

    'Business Logic Data Fields
    Protected Table As String
    Protected Connection As DbConnection
    Protected Transaction As DbTransaction
    ''' <summary>
    ''' Command reused by Update and Delete for execution and parameter creation; both dispose it
    ''' and set it to Nothing after running.
    ''' </summary>
    Protected ActionCommand As DbCommand
    Protected Query As String
    Protected QueryBuilder As System.Text.StringBuilder
    ''' <summary>
    ''' Raw SQL text appended after WHERE in select, update and delete statements; it is
    ''' concatenated as-is, not parameterised.
    ''' </summary>
    Protected Condition As String
    ''' <summary>
    ''' Prefix placed before generated placeholder names; it must match the prefix CreateParameter
    ''' uses for the same provider so names line up.
    ''' </summary>
    Protected ParamCharacter As String
    ''' <summary>
    ''' 1 means the wrapper inserts a new row (first constructor), 2 means it updates or deletes
    ''' rows matching Condition (second constructor); Update branches on it and Delete acts only on
    ''' 2.
    ''' </summary>
    Protected UpdateMode As Integer
    ''' <summary>
    ''' Set True once an Update or Delete touches at least one row; after that, further Update or
    ''' Delete calls throw instead of running again.
    ''' </summary>
    Protected Property IsAffected As Boolean
    ''' <summary>
    ''' Keyed by field name, with the column name as value; Update reads the key to find parameter
    ''' entries and the value to name the column in SQL.
    ''' </summary>
    Protected DirtyFields As NameValueCollection
    Protected AssignmentParams As Hashtable
    ''' <summary>
    ''' In update mode each value is an "operator|value" string, split on the bar; in insert mode
    ''' the stored object is bound as the value directly.
    ''' </summary>
    Protected ExpressionParams As Hashtable
    Protected ConnectionType As DBConnectionType
    Protected IsLockRequired As Boolean
    Protected LockType As DBRowLockType

#Region " Constructor Functions "

    'Constructor Functions
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' The checks run in order null, broken, closed, so a Nothing connection is rejected before
        ' its State is read.
        Try
            'Connection as DBNULL not allowed
            If Connection Is Nothing Then
                Throw New DBConnectionNullException
            End If
            'Connection as BROKEN not allowed
            If Connection.State = ConnectionState.Broken Then
                Throw New DBConnectionBrokenException
            End If
            'Connection as CLOSED not allowed
            If Connection.State = ConnectionState.Closed Then
                Throw New DBConnectionClosedException
            End If
            ' Transaction may be Nothing, in which case commands run without a transaction.
            Me.Connection = Connection
            Me.Transaction = Transaction
            ' Insert mode: Update builds an INSERT, and Delete returns 0 without touching the
            ' database.
            UpdateMode = 1
            DirtyFields = New NameValueCollection
            AssignmentParams = New Hashtable
            ExpressionParams = New Hashtable
            ' Provider is chosen by matching the connection's ToString text to the listed type
            ' names; unmatched text falls back to SQL Server settings.
            Select Case Me.Connection.ToString
                Case "System.Data.SqlClient.SqlConnection"
                    ParamCharacter = "@"
                    ConnectionType = DBConnectionType.MSSQL
                Case "MySql.Data.MySqlClient.MySqlConnection"
                    ParamCharacter = "?"
                    ConnectionType = DBConnectionType.MYSQL
                Case "System.Data.OracleClient.OracleConnection"
                    ' Oracle gets no prefix, so generated placeholders are bare names such as
                    ' p_Qty.
                    ParamCharacter = ""
                    ConnectionType = DBConnectionType.ORACLE
                Case "System.Data.Odbc.OdbcConnection"
                    ParamCharacter = "@"
                    ConnectionType = DBConnectionType.ODBC
                Case "System.Data.OleDb.OleDbConnection"
                    ParamCharacter = "@"
                    ConnectionType = DBConnectionType.OLEDB
                Case Else
                    ParamCharacter = "@"
                    ConnectionType = DBConnectionType.MSSQL
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Update/delete constructor: the wrapper is bound to the rows that Condition selects,
    ''' optionally with a row lock taken by CreateSelectQuery.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal LockType As DBRowLockType = DBRowLockType.UpdateLock)

        Try
            'Connection as DBNULL not allowed
            If Connection Is Nothing Then
                Throw New DBConnectionNullException
            End If
            'Connection as BROKEN not allowed
            If Connection.State = ConnectionState.Broken Then
                Throw New DBConnectionBrokenException
            End If
            'Connection as CLOSED not allowed
            If Connection.State = ConnectionState.Closed Then
                Throw New DBConnectionClosedException
            End If
            'Blank condition not allowed
            If Condition = "" Then
                Throw New ConditionNullException
            End If
            'Lock with null transaction
            If IsLockRequired And Transaction Is Nothing Then
                Throw New TransactionNullException
            End If
            Me.IsLockRequired = IsLockRequired
            Me.LockType = LockType
            Me.Condition = Condition
            Me.Connection = Connection
            Me.Transaction = Transaction
            ' Update mode: Update builds an UPDATE ending in WHERE Condition, and Delete is
            ' allowed.
            UpdateMode = 2
            DirtyFields = New NameValueCollection
            AssignmentParams = New Hashtable
            ExpressionParams = New Hashtable
            Select Case Me.Connection.ToString
                Case "System.Data.SqlClient.SqlConnection"
                    ParamCharacter = "@"
                    ConnectionType = DBConnectionType.MSSQL
                Case "MySql.Data.MySqlClient.MySqlConnection"
                    ParamCharacter = "?"
                    ConnectionType = DBConnectionType.MYSQL
                Case "System.Data.OracleClient.OracleConnection"
                    ParamCharacter = ""
                    ConnectionType = DBConnectionType.ORACLE
                Case "System.Data.Odbc.OdbcConnection"
                    ParamCharacter = "@"
                    ConnectionType = DBConnectionType.ODBC
                Case "System.Data.OleDb.OleDbConnection"
                    ParamCharacter = "@"
                    ConnectionType = DBConnectionType.OLEDB
                Case Else
                    ParamCharacter = "@"
                    ConnectionType = DBConnectionType.MSSQL
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " Protected Functions "

    'For Create Select Query By Lock Type
    Protected Function CreateSelectQuery() As String

        ' Builds SELECT * text for Table and Condition, adding the lock hint or clause that
        ' matches the provider and LockType when IsLockRequired is True; the text is also stored
        ' in Query.
        Try
            If IsLockRequired = True Then
                Select Case ConnectionType
                    Case Fennoren.DBConnectionType.MSSQL
                        'Incase of Switch True to honor SQL Server Type
                        Select Case LockType
                            Case Fennoren.DBRowLockType.UpdateLock
                                'Lock row for Updation
                                Query = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
                            Case Fennoren.DBRowLockType.NoLock
                                'Lock no row
                                Query = "SELECT * FROM " & Table & " WITH (NOLOCK) WHERE " & Condition
                            Case Fennoren.DBRowLockType.XLock
                                'Lock Row for Deletion
                                Query = "SELECT * FROM " & Table & " WITH (XLOCK) WHERE " & Condition
                        End Select
                    Case Fennoren.DBConnectionType.MYSQL
                        'Incase of Switch True to honor MySQL Type
                        Select Case LockType
                            'MySQL does not provide a UpdateLock facility
                            'And will provide ForeignKey Check issue if a lock upon deletion is done 
                            'So we will keep quite with the XLock and provide a space for it
                            'Lock Row for Updation and Deletion
                            Case DBRowLockType.XLock, DBRowLockType.UpdateLock
                                ' FOR UPDATE takes exclusive locks on the selected rows until the
                                ' enclosing transaction ends, so both UpdateLock and XLock map to
                                ' it here.
                                Query = "SELECT * FROM " & Table & " WHERE " & Condition & " FOR UPDATE"
                            Case DBRowLockType.NoLock
                                'Lock no row
                                Query = "SELECT * FROM " & Table & " WHERE " & Condition
                        End Select
                    Case DBConnectionType.ORACLE
                        'Incase of Select Case to honor Oracle Type
                        Select Case LockType
                            Case DBRowLockType.XLock
                                'Lock Row for Updation and Deletion
                                Query = "SELECT * FROM " & Table & " WHERE " & Condition & " FOR UPDATE"
                            Case DBRowLockType.NoLock
                                'Lock no row
                                Query = "SELECT * FROM " & Table & " WHERE " & Condition
                        End Select
                    Case DBConnectionType.ODBC

                    Case DBConnectionType.OLEDB
                        'Lock capabilities are not available in ACCESS OLEDB Provider
                End Select
            Else
                ' Without a lock request every provider gets the same plain SELECT.
                Query = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            Return Query
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'For Creating a command from member Connection
    Protected Function CreateCommand() As DbCommand

        ' Returns an empty command of the provider type for ConnectionType, so CreateAdapter can
        ' later cast it back to that concrete type.
        Try
            Select Case ConnectionType
                Case DBConnectionType.MSSQL
                    Return New SqlClient.SqlCommand
                Case DBConnectionType.MYSQL
                    Return New MySql.Data.MySqlClient.MySqlCommand
                Case DBConnectionType.ORACLE
                    Return New System.Data.OracleClient.OracleCommand
                Case DBConnectionType.ODBC
                    Return New Odbc.OdbcCommand
                Case DBConnectionType.OLEDB
                    Return New OleDb.OleDbCommand
                Case Else
                    Return New SqlClient.SqlCommand
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'For creating adapters from member Connection
    Protected Function CreateAdapter(ByVal Cmd As DbCommand) As DbDataAdapter

        ' Cmd must be of the provider type for ConnectionType, such as one made by CreateCommand;
        ' a command of another type makes CType throw InvalidCastException.
        Try
            Select Case ConnectionType
                Case DBConnectionType.MSSQL
                    Return New SqlClient.SqlDataAdapter(CType(Cmd, SqlClient.SqlCommand))
                Case DBConnectionType.MYSQL
                    Return New MySql.Data.MySqlClient.MySqlDataAdapter(CType(Cmd, MySql.Data.MySqlClient.MySqlCommand))
                Case DBConnectionType.ORACLE
                    Return New OracleClient.OracleDataAdapter(CType(Cmd, OracleClient.OracleCommand))
                Case DBConnectionType.ODBC
                    Return New Odbc.OdbcDataAdapter(CType(Cmd, Odbc.OdbcCommand))
                Case DBConnectionType.OLEDB
                    Return New OleDb.OleDbDataAdapter(CType(Cmd, OleDb.OleDbCommand))
                Case Else
                    Return New SqlClient.SqlDataAdapter(CType(Cmd, SqlClient.SqlCommand))
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'For Creating Parameters from Member Connection
    Protected Function CreateParameter(ByVal ParameterName As String, ByVal ParameterValue As Object) As DbParameter

        Try
            ' Prefix added to the name mirrors ParamCharacter per provider, e.g. name "p_Qty"
            ' becomes "@p_Qty" for SQL Server and "?p_Qty" for MySQL.
            Select Case ConnectionType
                Case DBConnectionType.MSSQL
                    Return New SqlClient.SqlParameter("@" & ParameterName, ParameterValue)
                Case DBConnectionType.MYSQL
                    Return New MySql.Data.MySqlClient.MySqlParameter("?" & ParameterName, ParameterValue)
                Case DBConnectionType.ORACLE
                    Return New OracleClient.OracleParameter("" & ParameterName, ParameterValue)
                Case DBConnectionType.ODBC
                    Return New Odbc.OdbcParameter("@" & ParameterName, ParameterValue)
                Case DBConnectionType.OLEDB
                    Return New OleDb.OleDbParameter("@" & ParameterName, ParameterValue)
                Case Else
                    Return New SqlClient.SqlParameter("@" & ParameterName, ParameterValue)
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'Key of a field in AssignmentParams/ExpressionParams: "p_<Field>" or, in the newer row classes, "@param_<Field>"
    Private Function ParamKey(ByVal FieldName As String) As String
        ' Spaces are stripped first; e.g. "Unit Price" returns "@param_UnitPrice" if either map
        ' has that key, otherwise "p_UnitPrice" whether or not that key exists.
        Dim Name As String = Replace(FieldName, " ", "")
        If AssignmentParams.ContainsKey("@param_" & Name) OrElse ExpressionParams.ContainsKey("@param_" & Name) Then Return "@param_" & Name
        Return "p_" & Name
    End Function

#End Region

#Region " Public Functions "

    'Provides Automation for UPDATE Operations
    Public Overridable Function Update() As Integer

        ' Runs one statement per wrapper: an INSERT in mode 1 or an UPDATE in mode 2, each built
        ' from DirtyFields with one bound parameter per field, and returns 0 or 1.
        Try
            'For Inserts
            If UpdateMode = 1 Then '/////////////////////////////////////////////////Begin Of Insert Code
                ' A wrapper that has already affected a row refuses a second insert.
                If IsAffected = False Then
                    Dim FieldName As String 'Dirty Field's Name
                    Dim ParameterNumber As Integer 'Running counter for parameter build
                    Dim FieldNames() As String 'Array of Dirty field's name for enumeration
                    Dim AffectedRows As Integer 'Rows affected by the build query
                    Dim ParamBuffer As String
                    Dim ParameterNames As String
                    Dim Param As IDbDataParameter

                    'If the update mode is set to Insert, build the Insert Query
                    QueryBuilder = New System.Text.StringBuilder("INSERT INTO " & Table & " (")
                    'Enumerate the Dirty field names
                    FieldNames = DirtyFields.AllKeys
                    ' Collects the VALUES placeholders in the same order as the column list, so
                    ' column n pairs with placeholder n.
                    Dim ValueBuffer As New Text.StringBuilder
                    ' Example on SQL Server: DirtyFields {Name→CustName, Qty→Qty} yields INSERT
                    ' INTO T (CustName, Qty) VALUES (@p_Name, @p_Qty).
                    For Each FieldName In FieldNames
                        ParameterNumber += 1 'Increment the Parameter count
                        'Build the name for the parameter
                        ParameterNames = ParamKey(FieldName)
                        ParamBuffer = ParamCharacter & "p_" & Replace(FieldName, " ", "")
                        'If this is the last value to enumerated, do not add a comma in the query
                        If ParameterNumber = DirtyFields.Count Then
                            QueryBuilder.Append(DirtyFields(FieldName) & ") VALUES (")
                            ValueBuffer.Append(ParamBuffer & ")")
                            'Else if not last, end the parameter with a comma.
                        Else
                            QueryBuilder.Append(DirtyFields(FieldName) & ", ")
                            ValueBuffer.Append(ParamBuffer & ", ")
                        End If
                        ' The parameter is created by ActionCommand itself, so its type matches
                        ' the provider of that command.
                        Param = ActionCommand.CreateParameter
                        Param.ParameterName = ParamBuffer
                        ' Assigned values take precedence; otherwise the value comes from
                        ' ExpressionParams, and a field found in neither map is bound as Nothing.
                        If AssignmentParams.ContainsKey(ParameterNames) = True Then
                            Param.Value = AssignmentParams(ParameterNames)
                        Else
                            Param.Value = ExpressionParams(ParameterNames)
                        End If
                        ActionCommand.Parameters.Add(Param)
                    Next
                    QueryBuilder.Append(ValueBuffer.ToString)
                    'Insert Mode, Add the Value
                    ActionCommand.Connection = Connection
                    ActionCommand.CommandText = QueryBuilder.ToString
                    ActionCommand.Transaction = Transaction
                    'Execute the Non Query
                    Try
                        AffectedRows = ActionCommand.ExecuteNonQuery
                    Catch ex As Exception
                        ' The provider error is wrapped with the failing SQL text and table name
                        ' so callers can log which statement failed.
                        Throw New UpdationFailedException(QueryBuilder.ToString, ex.Message, Table)
                    End Try
                    ' After a successful run the buffers and maps are cleared and released, so
                    ' this wrapper instance does not build another statement from them.
                    QueryBuilder.Length = 0
                    ValueBuffer.Length = 0
                    AssignmentParams.Clear()
                    DirtyFields.Clear()
                    ActionCommand.Dispose()
                    DirtyFields = Nothing
                    AssignmentParams = Nothing
                    ExpressionParams = Nothing
                    ActionCommand = Nothing
                    ' A result above zero is reduced to 1 and marks the wrapper as affected, e.g.
                    ' three updated rows still return 1.
                    If AffectedRows > 0 Then
                        AffectedRows = 1 'Lets keep the limit 0 or 1
                        IsAffected = True
                    End If
                    Return AffectedRows
                Else '/////////////////////////////////////////////////End Of Insert Code
                    'Else Error. Insert not allowed if the record, IsAffected property is set to True
                    Throw New InsertionNotAllowedException
                End If
            ElseIf UpdateMode = 2 Then '/////////////////////////////////////////////////Begin Of Update Code
                'For Updates
                If IsAffected = False Then
                    Dim FieldName As String 'Dirty Field's Name
                    Dim ParameterName As String 'Parameter Name @x
                    Dim ParameterNumber As Integer 'Running counter for parameter build
                    Dim FieldNames() As String 'Array of Dirty field's name for enumeration
                    Dim AffectedRows As Integer 'Rows affected by the build query
                    Dim ExprValue() As String
                    Dim Param As IDbDataParameter
                    'If the update mode is set to Update, build the Update Query
                    QueryBuilder = New System.Text.StringBuilder("UPDATE " & Table & " SET ")
                    'Enumerate the Dirty field names
                    FieldNames = DirtyFields.AllKeys
                    ' Each dirty field adds one SET clause and one parameter, in the order given
                    ' by DirtyFields.AllKeys.
                    For Each FieldName In FieldNames
                        ParameterNumber += 1 'Increment the Parameter count
                        'Build the name for the parameter
                        ParameterName = ParamCharacter & "p_" & Replace(FieldName, " ", "")
                        'If this is the last value to enumerated, do not add a comma in the query
                        If ParameterNumber = DirtyFields.Count Then
                            'Check if Fields are assigned or given by expressions...
                            If AssignmentParams.ContainsKey(ParamKey(FieldName)) = True Then
                                QueryBuilder.Append(DirtyFields(FieldName) & " = " & ParameterName)
                            Else
                                'if expressed, then retrieve the data for the field first
                                'Retrieve the parameter data from hash-table
                                ExprValue = Split(CStr(ExpressionParams(ParamKey(FieldName))), "|")
                                ' Expression entries hold "operator|value"; index 0 is the
                                ' operator text placed in the SQL and index 1 is the bound value.
                                Select Case ConnectionType
                                    Case DBConnectionType.MSSQL
                                        ' Example: entry "+|5" for column Qty gives Qty =
                                        ' ISNULL(Qty, 0) +@p_Qty bound to "5"; ISNULL makes a NULL
                                        ' column count as 0 before the operator applies.
                                        QueryBuilder.Append(DirtyFields(FieldName) & " = ISNULL(" & DirtyFields(FieldName) & ", 0) " & ExprValue(0) & ParameterName & "")
                                    Case Else
                                        ' Other providers get Qty = Qty+@p_Qty with no NULL
                                        ' substitution.
                                        QueryBuilder.Append(DirtyFields(FieldName) & " = " & DirtyFields(FieldName) & "" & ExprValue(0) & ParameterName & "")
                                End Select
                            End If
                            'Else if not last, end the parameter with a comma.
                        Else
                            'Check if the specified value is assigend by a simple assignment or an expression
                            If AssignmentParams.ContainsKey(ParamKey(FieldName)) = True Then
                                QueryBuilder.Append(DirtyFields(FieldName) & " = " & ParameterName & ", ")
                            Else
                                'Retrieve the parameter data from Expressed Params
                                ExprValue = Split(CStr(ExpressionParams(ParamKey(FieldName))), "|")
                                Select Case ConnectionType
                                    Case DBConnectionType.MSSQL
                                        'Retrieve the parameter data from hash-table
                                        QueryBuilder.Append(DirtyFields(FieldName) & " = ISNULL(" & DirtyFields(FieldName) & ", 0) " & ExprValue(0) & ParameterName & ", ")
                                    Case Else
                                        QueryBuilder.Append(DirtyFields(FieldName) & " = " & DirtyFields(FieldName) & "" & ExprValue(0) & ParameterName & ", ")
                                End Select
                            End If
                        End If
                        'Assign the Theoritical Value to the Parameter
                        Param = ActionCommand.CreateParameter
                        ' Parameter name matches the placeholder written into the SET clause
                        ' above.
                        Param.ParameterName = ParameterName
                        If AssignmentParams.ContainsKey(ParamKey(FieldName)) = True Then
                            Param.Value = AssignmentParams(ParamKey(FieldName))
                        Else
                            ExprValue = Split(CStr(ExpressionParams(ParamKey(FieldName))), "|")
                            ' Only the text after the bar is bound, as a string; the operator has
                            ' already been written into the SQL.
                            Param.Value = ExprValue(1)
                        End If
                        ActionCommand.Parameters.Add(Param)
                    Next
                    'Form the condition off the table record(s) that have to be updated
                    If Not Condition = "" Then
                        ' Condition is required by the update constructor, so this branch adds it
                        ' for every wrapper built that way.
                        QueryBuilder.Append(" WHERE " & Condition)
                    End If
                    'Update case, check get the condition
                    ActionCommand.Connection = Connection
                    ActionCommand.CommandText = QueryBuilder.ToString
                    ActionCommand.Transaction = Transaction
                    'Execute the Non Query
                    Try
                        AffectedRows = ActionCommand.ExecuteNonQuery
                    Catch ex As Exception
                        Throw New UpdationFailedException(QueryBuilder.ToString, ex.Message, Table)
                    End Try
                    QueryBuilder.Length = 0
                    AssignmentParams.Clear()
                    ExpressionParams.Clear()
                    DirtyFields.Clear()
                    ActionCommand.Dispose()
                    DirtyFields = Nothing
                    AssignmentParams = Nothing
                    ExpressionParams = Nothing
                    ActionCommand = Nothing
                    ' Same 0-or-1 result and IsAffected marking as the insert branch, so a later
                    ' Update or Delete call throws.
                    If AffectedRows > 0 Then
                        AffectedRows = 1 'Lets keep the limit 0 or 1
                        IsAffected = True
                    End If
                    Return AffectedRows
                Else
                    'Else Error. Modification not allowed if IsAffected is set to True
                    Throw New ModificationNotAllowedException
                End If
            End If
        Catch ex As UpdationFailedException
            Throw ex
        Catch ex As InsertionNotAllowedException
            Throw ex
        Catch ex As ModificationNotAllowedException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes the rows matching Condition using ActionCommand, returning 1 if any row was removed
    ''' and 0 otherwise; in insert mode it returns 0 without running anything.
    ''' </summary>
    Public Overridable Function Delete() As Integer

        Try
            Dim AffectedRows As Integer
            'Only if the record has been updated
            If UpdateMode = 2 Then
                ' Once a delete or update has affected rows, a further delete is refused with
                ' DeletionNotAllowedException.
                If IsAffected = False Then
                    ' Same Condition as the update statement, e.g. Table "Orders" and Condition
                    ' "Id = 5" give DELETE FROM Orders WHERE Id = 5.
                    Query = "DELETE FROM " & Table & " WHERE " & Condition
                    ActionCommand.Connection = Connection
                    ActionCommand.CommandText = Query
                    ActionCommand.Transaction = Transaction
                    'Execute the Non Query
                    AffectedRows = ActionCommand.ExecuteNonQuery
                    ActionCommand.Dispose()
                    ActionCommand = Nothing
                    If AffectedRows > 0 Then
                        AffectedRows = 1 'Lets keep the limit 0 or 1
                        IsAffected = True
                    End If
                Else
                    'Else Error. A record cannot be deleted more than once
                    Throw New DeletionNotAllowedException
                End If
            End If
            ' AffectedRows starts at 0, so insert mode and deletes that match no rows both return
            ' 0.
            Return AffectedRows
        Catch ex As DeletionNotAllowedException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class

#End Region

#Region " Exception Classes "

'*************************
'Common Error Messages
'*************************

<Serializable()> _
Public Class FennorenApplicationException
    Inherits ApplicationException

    ''' <summary>
    ''' Date and time of construction, stored as already formatted text rather than as a DateTime
    ''' value.
    ''' </summary>
    Private m_ExceptionRaisedOnDate As String
    Private m_ExceptionRaisedOnTime As String

    Public ReadOnly Property ExceptionRaisedOnDate() As String
        Get
            Return m_ExceptionRaisedOnDate
        End Get
    End Property
    Public ReadOnly Property ExceptionRaisedOnTime() As String
        Get
            Return m_ExceptionRaisedOnTime
        End Get
    End Property
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
        ' Date uses a two-digit day, abbreviated month name and four-digit year; time uses a
        ' 12-hour clock with an AM/PM designator.
        m_ExceptionRaisedOnDate = Format(Now, "dd-MMM-yyyy")
        m_ExceptionRaisedOnTime = Format(Now, "hh:mm:ss tt")
    End Sub

End Class

''' <summary>
''' Carries the name of a field that already has an assignment entry.
''' </summary>
<Serializable()> _
Public Class AssignmentFoundException
    Inherits FennorenApplicationException

    Private m_FieldName As String
    Public ReadOnly Property AssignedField() As String
        Get
            Return m_FieldName
        End Get
    End Property

    Public Sub New(ByVal FieldName As String)
        MyBase.New("Field Already added in an Assignment")
        m_FieldName = FieldName
    End Sub

End Class

''' <summary>
''' Thrown by the update constructor when Condition is empty or Nothing.
''' </summary>
<Serializable()> _
Public Class ConditionNullException
    Inherits FennorenApplicationException

    Public Sub New()
        MyBase.New("No condition specified")
    End Sub

End Class

''' <summary>
''' Thrown by both constructors when the connection's State is Broken.
''' </summary>
<Serializable()> _
Public Class DBConnectionBrokenException
    Inherits FennorenApplicationException
    Public Sub New()
        MyBase.New("Database Connection Broken")
    End Sub

End Class

<Serializable()> _
Public Class DBConnectionClosedException
    Inherits FennorenApplicationException

    Public Sub New()
        MyBase.New("Database Connection Closed")
    End Sub

End Class

<Serializable()> _
Public Class DBConnectionNullException
    Inherits FennorenApplicationException

    Public Sub New()
        MyBase.New("Null Database Connection")
    End Sub

End Class

<Serializable()> _
Public Class DeletionNotAllowedException
    Inherits FennorenApplicationException

    Public Sub New()
        MyBase.New("Deletion not allowed at current position")
    End Sub

End Class

''' <summary>
''' Carries the text passed in as DuplicateLink alongside a fixed "Duplicate Key Found" message.
''' </summary>
<Serializable()> _
Public Class DuplicateKeyFoundException
    Inherits FennorenApplicationException

    Private m_DuplicateLink As String
    Public ReadOnly Property DuplicateLink() As String
        Get
            ' Nothing also compares equal to "" here, so both a missing and an empty link return
            ' the placeholder text.
            If Not m_DuplicateLink = "" Then
                Return m_DuplicateLink
            Else
                Return "Link not specified in the exception"
            End If
        End Get
    End Property
    Public Sub New(ByVal DuplicateLink As String)
        MyBase.New("Duplicate Key Found")
        m_DuplicateLink = DuplicateLink
    End Sub

End Class

''' <summary>
''' Carries the name of a field that already has an expression entry.
''' </summary>
<Serializable()> _
Public Class ExpressionFoundException
    Inherits FennorenApplicationException

    Private m_FieldName As String
    Public ReadOnly Property ExpressedField() As String
        Get
            Return m_FieldName
        End Get
    End Property
    Public Sub New(ByVal FieldName As String)
        MyBase.New("Field Already added in an Expression")
        m_FieldName = FieldName
    End Sub

End Class

<Serializable()> _
Public Class InsertionNotAllowedException
    Inherits FennorenApplicationException

    Public Sub New()
        MyBase.New("Insertion not allowed at current position")
    End Sub

End Class

<Serializable()> _
Public Class ModificationNotAllowedException
    Inherits FennorenApplicationException

    Public Sub New()
        MyBase.New("Modification not allowed at current position")
    End Sub

End Class

''' <summary>
''' Carries the name of the missing property and of the type searched, with a caller-supplied
''' message.
''' </summary>
<Serializable()> _
Public Class PropertyNotFoundException
    Inherits FennorenApplicationException

    Private m_PropertyName As String
    Private m_TypeName As String
    Public ReadOnly Property PropertyName() As String
        Get
            Return m_PropertyName
        End Get
    End Property
    Public ReadOnly Property TypeName() As String
        Get
            Return m_TypeName
        End Get
    End Property
    Public Sub New(ByVal ExceptionMessage As String, ByVal PropertyName As String, ByVal TypeName As String)
        MyBase.New(ExceptionMessage)
        m_PropertyName = PropertyName
        m_TypeName = TypeName
    End Sub

End Class

''' <summary>
''' Thrown by the update constructor when a lock is requested without a transaction.
''' </summary>
<Serializable()> _
Public Class TransactionNullException
    Inherits FennorenApplicationException

    Public Sub New()
        MyBase.New("Transaction could not be null when a lock is required")
    End Sub

End Class

''' <summary>
''' Thrown by Update when ExecuteNonQuery fails; it keeps the generated SQL, the provider's error
''' text and the table name.
''' </summary>
<Serializable()> _
Public Class UpdationFailedException
    Inherits FennorenApplicationException
    Private m_QueryString As String
    Private m_InnerExceptionMessage As String
    Private m_FailedTable As String
    Public ReadOnly Property QueryString() As String
        Get
            Return m_QueryString
        End Get
    End Property
    Public ReadOnly Property InnerExceptionMessage() As String
        Get
            Return m_InnerExceptionMessage
        End Get
    End Property
    Public ReadOnly Property FailedTable() As String
        Get
            Return m_FailedTable
        End Get
    End Property
    Public Sub New(ByVal QueryString As String, ByVal InnerExceptionMessage As String, ByVal FailedTable As String)
        ' Message combines table and provider error text, e.g. "Updation Failed - Orders : "
        ' followed by the provider's message.
        MyBase.New("Updation Failed - " & FailedTable & " : " & InnerExceptionMessage)
        m_QueryString = QueryString
        m_InnerExceptionMessage = InnerExceptionMessage
        m_FailedTable = FailedTable
    End Sub
End Class

#End Region
