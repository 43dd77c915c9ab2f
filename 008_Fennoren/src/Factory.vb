' Builds ADO.NET provider objects (commands, data adapters and parameters) that match the provider
' of a given connection or command, so calling code can stay on the DbConnection, DbCommand and
' DbParameter base types. Each method picks its provider by comparing the argument's ToString()
' text with a full provider type name. A caller would typically create a command with
' CreateCommand, add parameters from CreateParameter, write placeholders with GetParamChar, and
' pass the command to CreateAdapter. Unrecognised types fall back to SqlClient, or to Odbc for
' parameters.
Imports System.Data.Common

Public Class Factory
    ''' <summary>
    ''' Returns a new command with no connection or text set, so the caller must attach Con and the
    ''' SQL itself.
    ''' </summary>
    Public Shared Function CreateCommand(ByVal Con As DbConnection) As DbCommand
        ' Matches on the ToString() text, not on the runtime type, so a subclass of one of these
        ' connections reaches Case Else.
        Select Case Con.ToString()
            Case "System.Data.SqlClient.SqlConnection"
                Return New System.Data.SqlClient.SqlCommand
            Case "MySql.Data.MySqlClient.MySqlConnection"
                Return New MySql.Data.MySqlClient.MySqlCommand
            Case "System.Data.OracleClient.OracleConnection"
                Return New System.Data.OracleClient.OracleCommand
            Case "System.Data.Odbc.OdbcConnection"
                Return New System.Data.Odbc.OdbcCommand
            Case "System.Data.OleDb.OleDbConnection"
                Return New System.Data.OleDb.OleDbCommand
            Case Else
                Return New System.Data.SqlClient.SqlCommand
        End Select
    End Function


    ''' <summary>
    ''' Wraps Cmd in the provider's adapter so Fill and Update run through the same command object.
    ''' </summary>
    Public Shared Function CreateAdapter(ByVal Cmd As DbCommand) As DbDataAdapter
        Select Case Cmd.ToString()
            Case "System.Data.SqlClient.SqlCommand"
                Return New System.Data.SqlClient.SqlDataAdapter(CType(Cmd, System.Data.SqlClient.SqlCommand))
            Case "MySql.Data.MySqlClient.MySqlCommand"
                Return New MySql.Data.MySqlClient.MySqlDataAdapter(CType(Cmd, MySql.Data.MySqlClient.MySqlCommand))
            Case "System.Data.OracleClient.OracleCommand"
                Return New System.Data.OracleClient.OracleDataAdapter(CType(Cmd, System.Data.OracleClient.OracleCommand))
            Case "System.Data.Odbc.OdbcCommand"
                Return New System.Data.Odbc.OdbcDataAdapter(CType(Cmd, System.Data.Odbc.OdbcCommand))
            Case "System.Data.OleDb.OleDbCommand"
                Return New System.Data.OleDb.OleDbDataAdapter(CType(Cmd, System.Data.OleDb.OleDbCommand))
            ' The fallback still casts Cmd to SqlCommand, so Cmd must be convertible to that type
            ' here.
            Case Else
                Return New System.Data.SqlClient.SqlDataAdapter(CType(Cmd, System.Data.SqlClient.SqlCommand))
        End Select

    End Function

    Public Shared Function CreateParameter(ByVal Con As DbConnection, ByVal ParameterName As String, ByVal ParameterValue As Object) As DbParameter
        Select Case Con.ToString()
            Case "System.Data.SqlClient.SqlConnection"
                Return New System.Data.SqlClient.SqlParameter("@" & ParameterName, ParameterValue)
            Case "MySql.Data.MySqlClient.MySqlConnection"
                Return New MySql.Data.MySqlClient.MySqlParameter("?" & ParameterName, ParameterValue)
            Case "System.Data.OracleClient.OracleConnection"
                Return New System.Data.OracleClient.OracleParameter(":" & ParameterName, ParameterValue)
            Case "System.Data.Odbc.OdbcConnection"
                Return New System.Data.Odbc.OdbcParameter("@" & ParameterName, ParameterValue)
            Case "System.Data.OleDb.OleDbConnection"
                Return New System.Data.OleDb.OleDbParameter("@" & ParameterName, ParameterValue)
            ' The fallback builds an Odbc parameter, while CreateCommand falls back to a SqlClient
            ' command.
            Case Else
                Return New System.Data.Odbc.OdbcParameter("@" & ParameterName, ParameterValue)

        End Select

    End Function


    ''' <summary>
    ''' Same prefixing and provider choice as the three-argument overload, plus a maximum Size for
    ''' variable-length values.
    ''' </summary>
    Public Shared Function CreateParameter(ByVal Con As DbConnection, ByVal ParameterName As String, ByVal ParameterValue As Object, ByVal Size As Integer) As DbParameter
        Dim Para As DbParameter
        Select Case Con.ToString()
            Case "System.Data.SqlClient.SqlConnection"
                Para = New System.Data.SqlClient.SqlParameter("@" & ParameterName, ParameterValue)
            Case "MySql.Data.MySqlClient.MySqlConnection"
                Para = New MySql.Data.MySqlClient.MySqlParameter("?" & ParameterName, ParameterValue)
            Case "System.Data.OracleClient.OracleConnection"
                Para = New System.Data.OracleClient.OracleParameter(":" & ParameterName, ParameterValue)
            Case "System.Data.Odbc.OdbcConnection"
                Para = New System.Data.Odbc.OdbcParameter("@" & ParameterName, ParameterValue)
            Case "System.Data.OleDb.OleDbConnection"
                Para = New System.Data.OleDb.OleDbParameter("@" & ParameterName, ParameterValue)
            Case Else
                Para = New System.Data.Odbc.OdbcParameter("@" & ParameterName, ParameterValue)

        End Select
        ' Size is set through the DbParameter base after the provider branch, so it applies to
        ' every case, including the fallback.
        Para.Size = Size
        Return Para
    End Function


    ''' <summary>
    ''' Returns the same prefix that CreateParameter adds, so SQL text written as GetParamChar(Con)
    ''' &amp; "Id" matches a parameter created with the name "Id".
    ''' </summary>
    Public Shared Function GetParamChar(ByVal Con As DbConnection) As String
        Select Case Con.ToString()
            Case "System.Data.SqlClient.SqlConnection"
                Return "@"
            Case "MySql.Data.MySqlClient.MySqlConnection"
                Return "?"
            Case "System.Data.OracleClient.OracleConnection"
                Return ":"
            Case "System.Data.Odbc.OdbcConnection"
                Return "@"
            Case "System.Data.OleDb.OleDbConnection"
                Return "@"
            Case Else
                Return "@"

        End Select
    End Function

End Class
