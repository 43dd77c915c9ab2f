Imports System.Data.SqlClient
Imports System.Data

''' <summary>
''' Provides SQL Server access for the country record. It has the same construction and single-row
''' fetch pattern as the other record classes, but without lock support in the query.
''' </summary>
<Serializable()> _
Public Class Country
    Inherits GenericCountry
#Region "Constructors And Destructors"

    ''' <summary>
    ''' Creates an instance without reading from the database.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the country row for Condition during construction. IsLockRequired is passed to the
    ''' base, but the fetch below never reads it.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override opens its own reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch objCountryNotFoundException As CountryNotFoundException
            Throw objCountryNotFoundException
        Catch objCountryOverflowException As CountryOverflowException
            Throw objCountryOverflowException
        Catch objException As Exception
            Throw objException
        End Try
    End Sub

#End Region

#Region "Methods Used For Fetching The Data"

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim objReader As SqlClient.SqlDataReader
        Dim strSelect As String
        Dim objCommand As SqlCommand
        Try
            ' There is no UPDLOCK branch, so the select runs the same way whatever IsLockRequired
            ' holds. Condition is inserted verbatim after WHERE.
            strSelect = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            objCommand = New SqlCommand(strSelect, MyBase.Connection)
            objCommand.Transaction = MyBase.Transaction
            objReader = objCommand.ExecuteReader
            ' One row fills the fields and returns. No rows falls through to the not-found
            ' exception.
            If objReader.HasRows Then
                objReader.Read()
                MyBase.SetFieldValuesToFieldMembers(objReader)
                ' A second row signals that Condition matched several countries. The first row's
                ' values are already stored when the overflow exception is thrown.
                If objReader.Read() Then
                    objReader.Close()
                    objCommand.Dispose()
                    Throw New CountryOverflowException(MyBase.Condition)
                End If
                objReader.Close()
                objCommand.Dispose()
                Exit Sub
            End If

            objReader.Close()
            objCommand.Dispose()
            Throw New CountryNotFoundException(MyBase.Condition)
        Catch objException As CountryNotFoundException
            Throw objException
        Catch objException As CountryOverflowException
            Throw objException
        Catch objException As System.Exception
            Throw objException
        Finally
            ' Close and Dispose are repeated on paths that already ran them, and repeating them is
            ' harmless for SqlDataReader and SqlCommand.
            If Not objReader Is Nothing Then objReader.Close()
            If Not objCommand Is Nothing Then objCommand.Dispose()
        End Try
    End Sub

#End Region

End Class
