Imports Fennoren.PNet
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web.UI
Imports System.Configuration
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Exception
Imports System.Data.SqlTypes
Imports System.Globalization

''' <summary>
''' Every member is Shared, so callers use these helpers through the class name and never need a
''' Page instance. The "Provider" app setting chooses which ADO.NET family the factory methods below
''' create.
''' </summary>
Public Class Helper
    Inherits Page

    ''' <summary>
    ''' Builds an empty command for the provider named in the "Provider" app setting. A missing or
    ''' unrecognised value falls back to a SQL Server command, just as the other factory methods
    ''' here do.
    ''' </summary>
    Public Shared Function GetCommand() As IDbCommand
        Select Case ConfigurationManager.AppSettings("Provider")
            Case "SQL"
                Return New SqlCommand
            Case "MYSQL"
                Return New MySqlCommand
            Case "ORACLE"
                Return New OracleClient.OracleCommand
            Case "ODBC"
                Return New Odbc.OdbcCommand
            Case "OLEDB"
                Return New OleDb.OleDbCommand
            Case Else
                Return New SqlCommand
        End Select
    End Function

    ''' <summary>
    ''' Picks the data adapter from the same "Provider" switch as GetCommand. This keeps the adapter
    ''' from the same family as the command later assigned to its SelectCommand.
    ''' </summary>
    Public Shared Function GetDataAdapter() As IDbDataAdapter
        Select Case ConfigurationManager.AppSettings("Provider")

            Case "SQL"
                Return New SqlDataAdapter
            Case "MYSQL"
                Return New MySqlDataAdapter
            Case "ORACLE"
                Return New OracleClient.OracleDataAdapter
            Case "ODBC"
                Return New Odbc.OdbcDataAdapter
            Case "OLEDB"
                Return New OleDb.OleDbDataAdapter
            Case Else
                Return New SqlDataAdapter
        End Select
    End Function

    ''' <summary>
    ''' Builds the connection from UtilPage's connection string, using the class chosen by
    ''' "Provider". The connection is returned unopened, so the caller must open and close it.
    ''' </summary>
    Public Shared Function GetConnection() As IDbConnection
        Dim oUtilPage As New UtilPage
        Select Case ConfigurationManager.AppSettings("Provider")
            Case "SQL"
                Return New SqlConnection(oUtilPage.GetConnectionString())
            Case "MYSQL"
                Return New MySqlConnection(oUtilPage.GetConnectionString())
            Case "ORACLE"
                Return New OracleClient.OracleConnection(oUtilPage.GetConnectionString())
            Case "ODBC"
                Return New Odbc.OdbcConnection(oUtilPage.GetConnectionString())
            Case "OLEDB"
                Return New OleDb.OleDbConnection(oUtilPage.GetConnectionString())
            Case Else
                Return New SqlConnection(oUtilPage.GetConnectionString())
        End Select
    End Function

    ''' <summary>
    ''' Works like GetConnection, but the connection string comes from
    ''' UtilPage.GetWSalConnectionString for the given Key. This lets one provider setting serve
    ''' more than one database.
    ''' </summary>
    Public Shared Function GetWSalConnection(ByVal Key As String) As IDbConnection
        Dim oUtilPage As New UtilPage
        Select Case ConfigurationManager.AppSettings("Provider")
            Case "SQL"
                Return New SqlConnection(oUtilPage.GetWSalConnectionString(Key))
            Case "MYSQL"
                Return New MySqlConnection(oUtilPage.GetWSalConnectionString(Key))
            Case "ORACLE"
                Return New OracleClient.OracleConnection(oUtilPage.GetWSalConnectionString(Key))
            Case "ODBC"
                Return New Odbc.OdbcConnection(oUtilPage.GetWSalConnectionString(Key))
            Case "OLEDB"
                Return New OleDb.OleDbConnection(oUtilPage.GetWSalConnectionString(Key))
            Case Else
                Return New SqlConnection(oUtilPage.GetWSalConnectionString(Key))
        End Select
    End Function

    ''' <summary>
    ''' Returns a standalone parameter object of the configured provider's type. It is for callers
    ''' that build a parameter before they have a command to call CreateParameter on.
    ''' </summary>
    Public Shared Function GetParameter() As IDbDataParameter
        Select Case ConfigurationManager.AppSettings("Provider")

            Case "SQL"
                Return New SqlParameter
            Case "MYSQL"
                Return New MySqlParameter
            Case "ORACLE"
                Return New OracleClient.OracleParameter
            Case "ODBC"
                Return New Odbc.OdbcParameter
            Case "OLEDB"
                Return New OleDb.OleDbParameter
            Case Else
                Return New SqlParameter
        End Select
    End Function

    ''' <summary>
    ''' Returns the prefix to put before named parameters in SQL text for the configured provider.
    ''' MySQL gets "?", Oracle gets an empty prefix, and every other case, including an unknown
    ''' provider, gets "@".
    ''' </summary>
    Public Shared Function GetParamChar() As String
        Select Case ConfigurationManager.AppSettings("Provider")
            Case "SQL"
                Return "@"
            Case "MYSQL"
                Return "?"
            Case "ORACLE"
                Return ""
            Case "ODBC"
                Return "@"
            Case "OLEDB"
                Return "@"
            Case Else
                Return "@"
        End Select
    End Function

    Public Shared Function GetAssembly() As System.Reflection.Assembly
        ' Loads the assembly by its simple name. GetASBText later resolves its data classes from
        ' an assembly like this one.
        Return System.Reflection.Assembly.Load("Fennoren.PNet")
    End Function

    ''' <summary>
    ''' Forwards to UtilPage, so pages and shared code read the connection string from one source.
    ''' </summary>
    Public Shared Function GetConnectionString() As String
        Dim oUtilPage As New UtilPage
        Return oUtilPage.GetConnectionString
    End Function

    Public Shared Function GetDataPath() As String
        Dim oUtilPage As New UtilPage
        Return oUtilPage.GetDataPath
    End Function

    ''' <summary>
    ''' Runs QueryString as plain SQL text and returns everything the adapter fills, one DataTable
    ''' for each result set.
    ''' </summary>
    Public Shared Function GetDataSet4Query(ByVal QueryString As String) As DataSet
        Dim oDataAdapter As IDbDataAdapter
        Dim oCommand As IDbCommand
        Dim oConnection As IDbConnection
        Try
            'Create Connection
            oConnection = GetConnection()
            ' The connection string that GetConnection built is replaced here by the
            ' "ConnectionString4SS" app setting. The query therefore runs against that database,
            ' while the connection class still follows "Provider".
            oConnection.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            oConnection.Open()
            'Create Command
            oCommand = GetCommand()
            oCommand.Connection = oConnection
            oCommand.CommandText = QueryString
            oCommand.CommandType = CommandType.Text
            'Create Adapter
            oDataAdapter = GetDataAdapter()
            oDataAdapter.SelectCommand = oCommand
            'Create Dataset
            Dim oDataSet As New DataSet
            oDataAdapter.Fill(oDataSet)
            Return oDataSet
        Catch ex As Exception
            ' Callers only ever see an ApplicationException that carries the original message
            ' text.
            Throw New ApplicationException(ex.Message)
        Finally
            If Not oCommand Is Nothing Then oCommand.Dispose()
            If Not oDataAdapter Is Nothing Then oDataAdapter = Nothing
            ' Closing in Finally releases the connection whether Fill succeeded or threw. Setting
            ' the adapter to Nothing only drops the local reference.
            If Not oConnection Is Nothing Then oConnection.Close()
        End Try
    End Function

    Public Shared Function GetDataSet4StoredProcedure(ByVal StoredProcedureName As String, ByVal ParameterValue As String) As DataSet
        Dim oDataAdapter As IDbDataAdapter
        Dim oCommand As IDbCommand
        Dim oConnection As IDbConnection
        Dim oParameter As IDbDataParameter
        Try
            'Create Connection
            oConnection = GetConnection()
            oConnection.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            oConnection.Open()

            'Create Command
            oCommand = GetCommand()
            oCommand.Connection = oConnection
            oCommand.CommandText = StoredProcedureName
            oCommand.CommandType = CommandType.StoredProcedure

            'Create Parameter
            oParameter = oCommand.CreateParameter
            oParameter.ParameterName = "@Keyword"
            oParameter.Value = ParameterValue
            oCommand.Parameters.Add(oParameter)

            'Create Adapter
            oDataAdapter = GetDataAdapter()
            oDataAdapter.SelectCommand = oCommand
            'Create Dataset
            Dim oDataSet As New DataSet
            oDataAdapter.Fill(oDataSet)
            Return oDataSet
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        Finally
            If Not oCommand Is Nothing Then oCommand.Dispose()
            If Not oConnection Is Nothing Then oConnection.Close()

        End Try
    End Function

    Public Shared Function GetDataSet4StoredProcedure(ByVal StoredProcedureName As String, ByVal ParameterValue As String, ByVal PageNo As Integer) As DataSet
        Dim oDataAdapter As IDbDataAdapter
        Dim oCommand As IDbCommand
        Dim oConnection As IDbConnection
        Dim oParameter As IDbDataParameter
        Try
            'Create Connection
            oConnection = GetConnection()
            oConnection.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            oConnection.Open()

            'Create Command
            oCommand = GetCommand()
            oCommand.Connection = oConnection
            oCommand.CommandText = StoredProcedureName
            oCommand.CommandType = CommandType.StoredProcedure

            'Create Parameter
            oParameter = oCommand.CreateParameter
            oParameter.ParameterName = "@Keyword"
            oParameter.Value = ParameterValue
            oCommand.Parameters.Add(oParameter)

            oParameter = oCommand.CreateParameter
            oParameter.ParameterName = "@PageNo"
            oParameter.Value = PageNo
            oCommand.Parameters.Add(oParameter)

            'Create Adapter
            oDataAdapter = GetDataAdapter()
            oDataAdapter.SelectCommand = oCommand
            'Create Dataset
            Dim oDataSet As New DataSet
            oDataAdapter.Fill(oDataSet)
            Return oDataSet
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        Finally
            If Not oCommand Is Nothing Then oCommand.Dispose()
            If Not oConnection Is Nothing Then oConnection.Close()

        End Try
    End Function

    Public Shared Function GetDataSet4StoredProcedure(ByVal StoredProcedureName As String, ByVal ParameterValue As String, ByVal PageNo As Integer, ByVal SupplierCode As String) As DataSet
        Dim oDataAdapter As IDbDataAdapter
        Dim oCommand As IDbCommand
        Dim oConnection As IDbConnection
        Dim oParameter As IDbDataParameter
        Try
            'Create Connection
            oConnection = GetConnection()
            oConnection.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            oConnection.Open()

            'Create Command
            oCommand = GetCommand()
            oCommand.Connection = oConnection
            oCommand.CommandText = StoredProcedureName
            oCommand.CommandType = CommandType.StoredProcedure

            'Create Parameter
            oParameter = oCommand.CreateParameter
            oParameter.ParameterName = "@Keyword"
            oParameter.Value = ParameterValue
            oCommand.Parameters.Add(oParameter)

            oParameter = oCommand.CreateParameter
            oParameter.ParameterName = "@PageNo"
            oParameter.Value = PageNo
            oCommand.Parameters.Add(oParameter)

            oParameter = oCommand.CreateParameter
            oParameter.ParameterName = "@SupplierCode"
            oParameter.Value = SupplierCode
            oCommand.Parameters.Add(oParameter)

            'Create Adapter
            oDataAdapter = GetDataAdapter()
            oDataAdapter.SelectCommand = oCommand
            'Create Dataset
            Dim oDataSet As New DataSet
            oDataAdapter.Fill(oDataSet)
            Return oDataSet
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        Finally
            If Not oCommand Is Nothing Then oCommand.Dispose()
            If Not oConnection Is Nothing Then oConnection.Close()

        End Try
    End Function

    ''' <summary>
    ''' Always uses SqlClient types, whatever "Provider" says, and runs on the caller's open
    ''' connection and optional transaction. The result is the distinct non-null values of one
    ''' column.
    ''' </summary>
    Public Overloads Shared Function GetUniqueValues(ByVal Table As String, _
                    ByVal UniqueField As String, _
                    ByVal Condition As String, _
                    ByVal Connection As SqlClient.SqlConnection, _
                    Optional ByVal Transaction As SqlClient.SqlTransaction = Nothing) As String()
        Try
            ' The field and table names are bracket-quoted, but Condition is appended as is after
            ' WHERE. It must therefore be a complete SQL predicate, such as a column compared with
            ' a literal.
            Dim sQuery As String = "SELECT " & QuoteIdentifier(UniqueField) & " FROM " & QuoteIdentifier(Table) & " WHERE " & Condition
            Dim oCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sQuery, Connection)
            oCmd.Transaction = Transaction
            Dim oDa As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(oCmd)

            Dim oDt As New DataTable
            oDa.Fill(oDt)

            Dim Return_Array() As String
            If oDt.Rows.Count > 0 Then
                Dim k As Integer
                ReDim Return_Array(oDt.Rows.Count - 1)
                ' The Hashtable is used as a set. Adding a key that is already present throws
                ' ArgumentException, which the empty Catch below swallows. That skips the
                ' duplicate and leaves k unchanged.
                Dim objTable As New Hashtable
                For i As Integer = 0 To oDt.Rows.Count - 1
                    ' Null cells are skipped entirely. Example: the values A, NULL, A, B fill
                    ' slots 0 and 1 with A and B, so k ends at 2.
                    If Not IsDBNull(oDt.Rows(i).Item(0)) Then
                        Try
                            objTable.Add(oDt.Rows(i).Item(0), "")
                            Return_Array(k) = oDt.Rows(i).Item(0)
                            k = k + 1
                        Catch ex As ArgumentException
                        End Try
                    End If

                Next
                ' Shrinks the array to the k values actually kept. If every row held null, k is 0
                ' and the bound becomes -1, which gives an empty array. If the query returned no
                ' rows at all, the array is never allocated and Nothing is returned.
                ReDim Preserve Return_Array(k - 1)
                objTable = Nothing
                oDt = Nothing
                oDa = Nothing
                oCmd = Nothing
            End If
            Return Return_Array
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column of the first row that matches Condition, converted to String. It
    ''' yields Nothing when no row matches or the value is null, because the function result is then
    ''' never assigned.
    ''' </summary>
    Public Overloads Shared Function GetValue(ByVal Table As String, _
                    ByVal RequiredField As String, _
                    ByVal Condition As String, _
                    ByVal Connection As SqlClient.SqlConnection, _
                    Optional ByVal Transaction As SqlClient.SqlTransaction = Nothing) As String
        Try
            Dim sQuery As String = "SELECT " & QuoteIdentifier(RequiredField) & " FROM " & QuoteIdentifier(Table) & " WHERE " & Condition
            Dim oCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sQuery, Connection)
            oCmd.Transaction = Transaction
            Dim oDa As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(oCmd)

            Dim oDt As New DataTable
            oDa.Fill(oDt)

            If oDt.Rows.Count > 0 Then
                If Not IsDBNull(oDt.Rows(0).Item(0)) Then
                    GetValue = oDt.Rows(0).Item(0)
                End If
                oDt = Nothing
                oDa = Nothing
                oCmd = Nothing
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Wraps a name in square brackets and doubles any closing bracket inside it. That keeps the
    ''' name a single identifier; for example, a]b becomes [a]]b].
    ''' </summary>
    Private Shared Function QuoteIdentifier(ByVal Name As String) As String
        Return "[" & Replace(Name, "]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Drops the first character of the code and converts the rest to an integer, so R123 gives
    ''' 123. The code must be at least one character long and the rest must be numeric, otherwise
    ''' the call throws.
    ''' </summary>
    Public Shared Function GetUserNumber(ByVal UserCode As String) As Integer
        Return CType(Strings.Right(UserCode, Len(UserCode) - 1), Integer)
    End Function

    ''' <summary>
    ''' Only the leading character decides the result: R gives 1 and anything else gives 2.
    ''' </summary>
    Public Shared Function GetUserType(ByVal UserCode As String) As Integer
        If Left(UserCode, 1) = "R" Then
            Return 1
        Else
            Return 2
        End If
    End Function

    ''' <summary>
    ''' Builds day/abbreviated-month/year with no padding on the day. Day 5 of month 3 gives 5/Mar/
    ''' followed by the four-digit year.
    ''' </summary>
    Public Shared Function Date2String(ByVal D As Date) As String
        Return D.Day & "/" & Helper.GetMonthString(D.Month) & "/" & D.Year
    End Function

    ''' <summary>
    ''' Like Date2String, but the day is zero-padded and the parts are joined with hyphens. Day 5 of
    ''' month 3 gives 05-Mar- followed by the year.
    ''' </summary>
    Public Shared Function DateString(ByVal D As Date) As String
        Return Helper.GetDayString(D.Day) & "-" & Helper.GetMonthString(D.Month) & "-" & D.Year
    End Function

    ''' <summary>
    ''' Expects day/month/year text and swaps the first two parts, so 25/12/ plus a year becomes
    ''' 12/25/ plus that year. The array declared with bound 3 is replaced by the array Split
    ''' returns.
    ''' </summary>
    Public Shared Function Format2MMDDYYYY(ByVal D As String) As String
        Dim sDate1(3) As String
        sDate1 = D.Split(CChar("/"))
        Return sDate1(1) & "/" & sDate1(0) & "/" & sDate1(2)
    End Function

    ''' <summary>
    ''' Produces year-month-day for use in query text. The day is padded but the month is not, so
    ''' month 3 day 5 gives the year followed by -3-05.
    ''' </summary>
    Public Shared Function FormatDateParameter(ByVal D As Date) As String
        Return D.Year & "-" & D.Month & "-" & Helper.GetDayString(D.Day)
    End Function

    ''' <summary>
    ''' Any month outside 1 to 12 leaves sMonth unassigned, so Nothing is returned. Date.Month
    ''' always falls inside that range.
    ''' </summary>
    Private Shared Function GetMonthString(ByVal Month As Integer) As String
        Dim sMonth As String
        Select Case Month
            Case 1
                sMonth = "Jan"
            Case 2
                sMonth = "Feb"
            Case 3
                sMonth = "Mar"
            Case 4
                sMonth = "Apr"
            Case 5
                sMonth = "May"
            Case 6
                sMonth = "Jun"
            Case 7
                sMonth = "Jul"
            Case 8
                sMonth = "Aug"
            Case 9
                sMonth = "Sep"
            Case 10
                sMonth = "Oct"
            Case 11
                sMonth = "Nov"
            Case 12
                sMonth = "Dec"
        End Select
        Return sMonth
    End Function

    Private Shared Function GetDayString(ByVal Day As Integer) As String
        ' Pads one-digit days with a leading zero, so 7 becomes 07 and 17 stays 17.
        Return IIf(Strings.Len(Day.ToString) = 1, "0" + Day.ToString, Day.ToString)
    End Function

    ''' <summary>
    ''' Gives day/month/year with no padding on any part.
    ''' </summary>
    Public Shared Function GetDate(ByVal D As Date) As String
        Return D.Day & "/" & D.Month & "/" & D.Year
    End Function

    ''' <summary>
    ''' Converts day/month/year text to month/day/year. Empty input returns Nothing.
    ''' </summary>
    Public Shared Function DateFormat(ByVal D As String) As String
        If D = "" Or D = Nothing Or IsDBNull(D) Or D = "#12:00:00 AM#" Then
            Return Nothing
        Else
            Dim sDate() As String
            sDate = D.Split(CChar("/"))
            ' Left of 4 keeps only the year from the third part, so a time after the year, as in a
            ' date followed by 10:00, is dropped.
            Return sDate(1) & "/" & sDate(0) & "/" & Strings.Left(sDate(2), 4)
        End If
    End Function

    Public Shared Function GetMonthAndYearOnly(ByVal D As Date) As String
        Return D.Month & "/" & D.Year
    End Function

    ''' <summary>
    ''' Converts year-month-day text to day/month/two-digit-year. Empty input returns an empty
    ''' string rather than Nothing. With a four-digit year, Right of 2 keeps its last two digits.
    ''' </summary>
    Public Shared Function DateFormatYMD2DMY(ByVal D As String) As String
        If D = "" Or D = Nothing Or IsDBNull(D) Or D = "#12:00:00 AM#" Then
            Return ""
        Else
            Dim sDate() As String
            sDate = D.Split(CChar("-"))
            Return sDate(2) & "/" & sDate(1) & "/" & Strings.Right(sDate(0), 2)
        End If
    End Function

    ''' <summary>
    ''' Shifts each character code by (i + 1), adding for odd positions and subtracting for even
    ''' ones, counting from 1. For example, A (65) becomes C (67) and B (66) becomes ? (63).
    ''' </summary>
    Public Shared Function Encrypt(ByVal S As String) As String
        Dim sBuff As String
        Dim i As Integer
        Dim sign As Integer = 1
        For i = 1 To Len(S)
            sBuff = sBuff & Chr(Asc(Mid(S, i, 1)) + (i + 1) * sign)
            sign = sign * -1
        Next
        Return sBuff
    End Function

    ''' <summary>
    ''' Applies the same position-based offsets as Encrypt with the opposite sign, so
    ''' Decrypt(Encrypt(s)) gives back s.
    ''' </summary>
    Public Shared Function Decrypt(ByVal S As String) As String
        Dim sBuff As String
        Dim i As Integer
        Dim sign As Integer = 1
        For i = 1 To Len(S)
            sBuff = sBuff & Chr(Asc(Mid(S, i, 1)) - (i + 1) * sign)
            sign = sign * -1
        Next
        Return sBuff
    End Function

    ''' <summary>
    ''' The two layouts FormatErrorMessage actually renders: HTML uses &lt;br&gt; between lines, and
    ''' ConsoleApp uses CRLF.
    ''' </summary>
    Enum ErrorMsgFormat
        HTML = 1
        ConsoleApp = 2
    End Enum

    ''' <summary>
    ''' Builds a short report from the exception: its message, then the source file, method and line
    ''' number taken from the last line of the stack trace. Each piece is appended only when its
    ''' pattern matches.
    ''' </summary>
    Public Shared Function FormatErrorMessage(ByVal Ex As Exception, _
                                              Optional ByVal FormatType As Fennoren.ErrorMsgFormat = Fennoren.ErrorMsgFormat.Text) As String
        Dim sBuff As String
        Dim sStack As String
        Dim sText() As String
        Dim oRgx As New Regex("\134\w+(\56|\56(aspx)\56)(vb)")
        Dim sLNo As String
        Dim oRgx1 As New Regex("\w+\050")
        Dim oRgx2 As New Regex("(line)\s*\d+")
        Dim oMatch As Match

        ' Ex.ToString begins with the exception type name followed by a colon. This keeps that
        ' type name, which is appended after the line number at the end.
        sLNo = Ex.ToString.Substring(0, Ex.ToString.IndexOf(":"))

        'The formats read as plain text take the line layout, the others the HTML one
        Select Case FormatType
            ' Formats that are read as plain text are folded into the CRLF layout. Every other
            ' value gets the HTML layout.
            Case Fennoren.ErrorMsgFormat.ConsoleApp, Fennoren.ErrorMsgFormat.JavaScript, Fennoren.ErrorMsgFormat.Script, Fennoren.ErrorMsgFormat.Text, Fennoren.ErrorMsgFormat.SingleLine, Fennoren.ErrorMsgFormat.Xml
                FormatType = ErrorMsgFormat.ConsoleApp
            Case Else
                FormatType = ErrorMsgFormat.HTML
        End Select

        'Fill StackTrace
        sStack = Ex.StackTrace
        sText = Strings.Split(sStack, vbCrLf, , CompareMethod.Binary)
        ' The last stack line is the frame furthest from where the exception was thrown, and only
        ' that line is searched below.
        sStack = sText(UBound(sText))

        If FormatType = ErrorMsgFormat.HTML Then
            sBuff = Ex.Message + "<br>"
        ElseIf FormatType = ErrorMsgFormat.ConsoleApp Then
            sBuff = Ex.Message + vbCrLf
        End If

        'Fill Class 
        oMatch = oRgx.Match(sStack)
        If oMatch.Success Then
            If FormatType = ErrorMsgFormat.HTML Then
                ' The substring starts one character past the match and drops its last three
                ' characters, keeping just the matched name.
                sBuff = sBuff + "Source  : " + sStack.Substring(oMatch.Index + 1, oMatch.Length - 4) + "<br>"
            ElseIf FormatType = ErrorMsgFormat.ConsoleApp Then
                sBuff = sBuff + "Source  : " + sStack.Substring(oMatch.Index + 1, oMatch.Length - 4) + vbCrLf
            End If
        End If

        'Fill Method
        oMatch = oRgx1.Match(sStack)
        If oMatch.Success Then
            If FormatType = ErrorMsgFormat.HTML Then
                ' Drops the match's final character, keeping the method name.
                sBuff = sBuff + "Method : " + sStack.Substring(oMatch.Index, oMatch.Length - 1) + "<br>"
            ElseIf FormatType = ErrorMsgFormat.ConsoleApp Then
                sBuff = sBuff + "Method : " + sStack.Substring(oMatch.Index, oMatch.Length - 1) + vbCrLf
            End If
        End If

        'Fill Line
        oMatch = oRgx2.Match(sStack)
        If oMatch.Success Then
            If FormatType = ErrorMsgFormat.HTML Then
                sBuff = sBuff + "Line No : " + sStack.Substring(oMatch.Index + 5, oMatch.Length - 5) + "<br>" + sLNo
            ElseIf FormatType = ErrorMsgFormat.ConsoleApp Then
                sBuff = sBuff + "Line No : " + sStack.Substring(oMatch.Index + 5, oMatch.Length - 5) + vbCrLf + sLNo
            End If
        End If
        Return sBuff
    End Function

    ''' <summary>
    ''' Takes the current time from UtilPage and keeps only its date part, with midnight as the
    ''' time.
    ''' </summary>
    Public Shared Function GetDateOnly() As Date
        Try
            Dim oUtilPage As New UtilPage
            Return oUtilPage.GetDateTime().Date
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function GetDateTime() As DateTime
        Try
            Dim oUtilPage As New UtilPage
            Return oUtilPage.GetDateTime
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Forwards to UtilPage and returns its text unchanged. Rethrowing with Throw ex restarts the
    ''' stack trace at this method.
    ''' </summary>
    Public Shared Function GetTimeDiff() As String
        Try
            Dim oUtilPage As New UtilPage
            Return oUtilPage.GetTimeDiff
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks up a display value described by an XML node. The node's attributes name a data class,
    ''' a key field, how to type the key, and the property to read back. The result is an empty
    ''' string when there is no value or the property doesn't exist, and "-NOT SET-" when the
    ''' property is null.
    ''' </summary>
    Public Shared Function GetASBText(ByVal Node As XmlElement, ByRef Con As IDbConnection, ByRef Asm As Assembly) As String
        Dim Obj, PropValue As Object
        Dim parameters() As Object
        If Node.GetAttribute("Value") Is Nothing Then Return ""
        If Node.GetAttribute("Value") = "" Then Return ""
        Try
            ' The class is resolved by name from the namespace Fennoren.PNet.Data4Sql inside the
            ' assembly passed in.
            Dim type As Type = Asm.GetType("Fennoren.PNet.Data4Sql." & Node.GetAttribute("AsbMasterClass"))
            If Node.GetAttribute("AsbInputType") = 1 Then
                Dim dValue As Decimal
                ' With input type 1 the value must parse as an invariant-culture number. For
                ' example, " 12.50 " is trimmed and yields [Field] = 12.50, and text that isn't a
                ' number throws FormatException.
                If Not Decimal.TryParse(Node.GetAttribute("Value").Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, dValue) Then
                    Throw New FormatException("Value is not a valid number.")
                End If
                parameters = New Object() {QuoteIdentifier(Node.GetAttribute("AsbInputField")) & " = " & dValue.ToString(CultureInfo.InvariantCulture), Con, Nothing, Nothing}
            ElseIf Node.GetAttribute("AsbInputType") = 2 Then
                ' With input type 2 the value becomes a quoted literal with its single quotes
                ' doubled, so it's becomes 'it''s'.
                parameters = New Object() {QuoteIdentifier(Node.GetAttribute("AsbInputField")) & " = '" & Replace(Node.GetAttribute("Value"), "'", "''") & "'", Con, Nothing, Nothing}
            End If

            ' The constructor receives the condition, the connection and two Nothing values. For
            ' any other input type, parameters stays Nothing, and the class's parameterless
            ' constructor is used instead.
            Obj = Activator.CreateInstance(type, parameters)
            Dim pInfo As PropertyInfo = type.GetProperty(Node.GetAttribute("AsbOutputField"))

            If Not pInfo Is Nothing Then
                PropValue = pInfo.GetValue(Obj, Nothing)
                If Not PropValue Is Nothing Then
                    Return PropValue.ToString
                Else
                    Return "-NOT SET-"
                End If
            Else : Return ""
            End If
        Catch ex As System.Exception
            ' Exceptions thrown inside a constructor or property getter that are reached through
            ' reflection arrive wrapped. Rethrowing the inner exception gives callers the real
            ' error.
            If Not ex.InnerException Is Nothing Then
                Throw ex.InnerException
            Else : Throw ex
            End If
        End Try
    End Function

    Public Shared Function IsCachingSetInReports() As Boolean
        ' Val gives 0 for a missing setting or non-numeric text. So only a setting that starts
        ' with a non-zero number turns caching on: 1 enables it, while "yes" or a missing setting
        ' does not.
        Return Val(ConfigurationManager.AppSettings("UseCachingInReports")) <> 0
    End Function

    Public Shared Function GetConnectionFromSession() As Data.Common.DbConnection
        ' A new UtilPage is created on every call, and it supplies the connection kept for the
        ' session.
        Return New UtilPage().GetConnectionFromSession()
    End Function

    Public Shared Sub ValidateSession()
        Dim oUtilPage As New UtilPage
        ' Called for its side effect only: the session that GetSession returns is discarded.
        oUtilPage.GetSession()
    End Sub

    ''' <summary>
    ''' Reads one value from the Optionparameter table on the caller's connection and optional
    ''' transaction. It returns Nothing when no row matches.
    ''' </summary>
    Public Shared Function GetOptionParamValue(ByVal ParameterKey As String, ByVal Con As Data.Common.DbConnection, Optional ByVal Trans As Data.Common.DbTransaction = Nothing) As String
        ' GetCommand returns an IDbCommand, and it is narrowed here to DbCommand. That works for
        ' each provider GetCommand can build.
        Dim Cmd As Data.Common.DbCommand = GetCommand()
        ' Single quotes in the key are doubled so the key stays inside its string literal.
        Cmd.CommandText = "Select Parametervalue from Optionparameter where parameterkey='" & Replace(ParameterKey, "'", "''") & "'"
        Cmd.Connection = Con
        Cmd.Transaction = Trans
        Cmd.ExecuteScalar()
        Return Cmd.ExecuteScalar
    End Function
End Class
