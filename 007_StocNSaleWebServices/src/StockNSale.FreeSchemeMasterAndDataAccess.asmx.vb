Imports Fennoren.DShopaid.Web
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports Fennoren.Win.Shopaid
Imports System.IO
Imports System.Xml.Serialization
Imports System.Web.Services
Imports NZlib.Streams
Partial Public Class StockNSale
    Inherits System.Web.Services.WebService
#Region "Update Methods"

    ''' <summary>
    ''' Applies a compressed XML dataset of free schemes, keyed by Schemecode, in one transaction.
    ''' Each row is loaded or created, its present fields are copied, and it is saved. If a save
    ''' clashes on the primary key, the clashing existing scheme is marked deleted instead. The
    ''' method returns SUCCESS, NORECSFOUND or error text to the caller and does not throw.
    ''' </summary>
    <WebMethod()> _
    Public Function UpdateFreeSchemeMaster(ByVal ServerIp As String, ByVal Databasename As String, ByVal bytInput As Byte()) As String
        Dim FreeScheme As Fennoren.DShopaid.Data4Sql.FreeScheme
        Dim dsStocknsale As DataSet
        ' Loop index. The outer Catch also reads it to name the row that failed.
        Dim freeschemerowcount As Integer
        Dim Freeschemestr As String

        Try
            Dim srrdr As New StringReader(DeCompress(bytInput)) ' Creating StringReader '
            dsStocknsale = New DataSet
            dsStocknsale.ReadXml(srrdr, XmlReadMode.InferSchema) ' DataSet created from Serialised XML converted to stream eg, create datatable from XML'
            ' Only the first table matters. An empty one returns NORECSFOUND without touching the
            ' database.
            If dsStocknsale.Tables(0).Rows.Count > 0 Then
                ' Databasename is an appSettings key whose value is the connection string. That
                ' string opens ModCon, and Trans is shared by every scheme saved below.
                ModCon = GetWebConnection(System.Configuration.ConfigurationManager.AppSettings.Item(Databasename))
                ModCon.Open()
                Trans = ModCon.BeginTransaction
                For freeschemerowcount = 0 To dsStocknsale.Tables(0).Rows.Count - 1
                    Try
                        ' Val reads the leading number of the text, so "12" and "12abc" both give
                        ' the filter Schemecode =12. Text with no leading digits gives 0.
                        FreeScheme = New Fennoren.DShopaid.Data4Sql.FreeScheme("Schemecode =" & Val(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Schemecode")), ModCon, Trans, False)
                    Catch ex As Fennoren.DShopaid.FreeSchemeNotFoundException
                        ' When no scheme has that code, a new one is created on the same
                        ' connection and transaction, so Update adds it.
                        FreeScheme = New Fennoren.DShopaid.Data4Sql.FreeScheme(ModCon, Trans)
                        FreeScheme.Schemecode = Val(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Schemecode"))
                    End Try
                    ' Every field follows the same pattern: it is copied only if its column is
                    ' present and the value is not DBNull, so missing fields keep their stored
                    ' values. These assignments have no CType, so VB's implicit conversion turns
                    ' the inferred text into each property's type.
                    If dsStocknsale.Tables(0).Columns.Contains("Productcode") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Productcode")) Then
                            FreeScheme.Productcode = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Productcode")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("IsValid") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("IsValid")) Then
                            FreeScheme.IsValid = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("IsValid")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("BatchCode") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("BatchCode")) Then
                            FreeScheme.BatchCode = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("BatchCode")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("FsF") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("FsF")) Then
                            FreeScheme.FSF = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("FsF")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("isDeleted") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("isDeleted")) Then
                            ' Math.Abs of Val turns both "-1" and "1" into 1, so senders that use
                            ' either for true store the same value. "0" stays 0.
                            FreeScheme.isDeleted = Math.Abs(Val(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("isDeleted")))
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Description") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Description")) Then
                            FreeScheme.Description = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Description")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Orderquantity") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Orderquantity")) Then
                            FreeScheme.Orderquantity = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Orderquantity")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Freequantity") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Freequantity")) Then
                            FreeScheme.Freequantity = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Freequantity")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Freeproductcode") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Freeproductcode")) Then
                            FreeScheme.Freeproductcode = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Freeproductcode")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Discounttype") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Discounttype")) Then
                            FreeScheme.Discounttype = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Discounttype")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Discountvalue") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Discountvalue")) Then
                            FreeScheme.Discountvalue = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Discountvalue")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("DiscountQuantityAllocated") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("DiscountQuantityAllocated")) Then
                            FreeScheme.DiscountQuantityAllocated = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("DiscountQuantityAllocated")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("DiscountStockIssued") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("DiscountStockIssued")) Then
                            FreeScheme.DiscountStockIssued = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("DiscountStockIssued")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Valueissued") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Valueissued")) Then
                            FreeScheme.Valueissued = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Valueissued")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("FreeQuantityAllocated") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("FreeQuantityAllocated")) Then
                            FreeScheme.FreeQuantityAllocated = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("FreeQuantityAllocated")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Quantityissued") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Quantityissued")) Then
                            FreeScheme.Quantityissued = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Quantityissued")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("AvailableFreeQty") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("AvailableFreeQty")) Then
                            FreeScheme.AvailableFreeQty = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("AvailableFreeQty")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("AvailableDiscountQty") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("AvailableDiscountQty")) Then
                            FreeScheme.AvailableDiscountQty = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("AvailableDiscountQty")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Fromdate") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Fromdate")) Then
                            FreeScheme.Fromdate = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Fromdate")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Todate") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Todate")) Then
                            FreeScheme.Todate = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Todate")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Creationdate") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Creationdate")) Then
                            FreeScheme.Creationdate = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Creationdate")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Modifieddate") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Modifieddate")) Then
                            FreeScheme.Modifieddate = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Modifieddate")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Createdbyuser") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Createdbyuser")) Then
                            FreeScheme.Createdbyuser = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Createdbyuser")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Modifiedbyuser") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Modifiedbyuser")) Then
                            FreeScheme.Modifiedbyuser = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Modifiedbyuser")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("Importeddate") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Importeddate")) Then
                            FreeScheme.Importeddate = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Importeddate")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("IsImported") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("IsImported")) Then
                            FreeScheme.IsImported = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("IsImported")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("FileName") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("FileName")) Then
                            FreeScheme.FileName = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("FileName")
                        End If
                    End If
                    If dsStocknsale.Tables(0).Columns.Contains("BatchDescription") Then
                        If Not IsDBNull(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("BatchDescription")) Then
                            FreeScheme.BatchDescription = dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("BatchDescription")
                        End If
                    End If
                    ' Update has its own Try, so one row's failure does not have to end the call.
                    Try
                        FreeScheme.Update()
                    Catch ex As Exception
                        ' Upper-casing the message makes the primary-key text match
                        ' case-insensitive. Any other Update error is not rethrown, so that row
                        ' stays unsaved and the loop moves on to the next one.
                        If InStr(UCase(ex.Message.ToString), "VIOLATION OF PRIMARY KEY CONSTRAINT") > 0 Then
                            ' Builds a filter from the row's Productcode, BatchCode, IsValid and
                            ' FsF, each read through Val. Example: Productcode = 5 And BatchCode =
                            ' 2 And IsValid = 1 And FsF = 0.
                            Freeschemestr = "Productcode = " & Val(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Productcode"))
                            Freeschemestr &= " And BatchCode = " & Val(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("BatchCode"))
                            Freeschemestr &= " And IsValid = " & Val(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("IsValid"))
                            Freeschemestr &= " And FsF = " & Val(dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("FsF"))
                            ' Loads the existing scheme that matches those four values. If this
                            ' lookup or the Update after it throws, the error leaves this Catch
                            ' and reaches the outer handler, ending the call with nothing
                            ' committed.
                            FreeScheme = New Fennoren.DShopaid.Data4Sql.FreeScheme(Freeschemestr, ModCon, Trans, False)
                            ' The existing row is marked deleted and saved. The incoming row's own
                            ' values are not written in this branch.
                            FreeScheme.isDeleted = 1
                            FreeScheme.Update()
                        End If
                    End Try
                Next
                Dim FreeSchemedate As Date
                Try
                    ' Database time is preferred for the log entry, with the web server's clock as
                    ' the fallback.
                    FreeSchemedate = Fennoren.Win.DShopaid.Helper.Util.GetDateTime(ModCon, Trans)
                Catch ex As Exception
                    FreeSchemedate = Now
                End Try
                ' ExecMode is left out here, and its default of 0 equals
                ' ExecuteMode.ExecuteNonQuery, so the insert does run. It is part of Trans and
                ' commits together with the schemes.
                ExecuteQry(ModCon, CmdType.Text, Trans, "Insert into DosStockNsaleImportDetail(ImportedTable,ImportDate,SyncDate) Values('FreeSchemes','" & FormatDateParameter(FreeSchemedate) & "','" & FormatDateParameter(FreeSchemedate) & "')")
                ' Reached only after every row and the log insert. An exception before this point
                ' leaves nothing committed.
                Trans.Commit()
                Return "SUCCESS"
            Else
                Return "NORECSFOUND"
            End If

        Catch ex As Exception
            ' Row detail is appended only when the index is still inside the table and a
            ' Productcode column exists. After a full loop over 3 rows the index is 3, and 3 < 3
            ' fails, so errors in the logging or commit stage report just the message.
            Return "Err :[" & ex.Message & If(dsStocknsale IsNot Nothing AndAlso dsStocknsale.Tables.Count > 0 AndAlso freeschemerowcount < dsStocknsale.Tables(0).Rows.Count AndAlso dsStocknsale.Tables(0).Columns.Contains("Productcode"), " at Schemecode " & dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("SchemeCode") & ", ProductCode =" & dsStocknsale.Tables(0).Rows(freeschemerowcount).Item("Productcode"), "")
        Finally
            ' Here the connection is disposed only while it is still open, whereas the division
            ' method disposes it whenever it is set.
            If ModCon IsNot Nothing AndAlso ModCon.State = ConnectionState.Open Then ModCon.Dispose()
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Builds and runs a command on the caller's connection and transaction. A Cmdtype of 0 runs
    ''' Qry as text. Any other value runs SPname as a stored procedure with the given parameters
    ''' copied in.
    ''' </summary>
    Public Sub ExecuteQry(ByVal TempCon As IDbConnection, ByVal Cmdtype As Integer, Optional ByVal TTrans As IDbTransaction = Nothing, Optional ByVal Qry As String = Nothing, Optional ByVal Tempparam As MyParameterCollection = Nothing, Optional ByVal SPname As String = Nothing, Optional ByVal ExecMode As Integer = 0)
        Dim TempCommand As IDbCommand
        Dim Tempparameter As IDbDataParameter
        Dim Param As MyParameter
        Try
            TempCommand = GetCommand()
            With TempCommand
                .Connection = TempCon
                .Transaction = TTrans
                ' Compares with 0, the value of CmdType.Text, so callers may pass either the enum
                ' or a plain integer.
                If Cmdtype = 0 Then
                    .CommandType = CommandType.Text
                    .CommandText = Qry
                Else
                    .CommandText = SPname
                    .CommandType = CommandType.StoredProcedure
                    If Not (Tempparam Is Nothing) Then
                        ' Each MyParameter is copied by name and value only, so the parameter's
                        ' direction and type are left to the provider's defaults.
                        For Each Param In Tempparam
                            Tempparameter = GetParameter()
                            Tempparameter.ParameterName = Param.ParameterName
                            Tempparameter.Value = Param.parameterValue
                            .Parameters.Add(Tempparameter)
                        Next
                    End If
                End If
                ' A timeout of 0 lets the command wait without limit, so long imports are not cut
                ' off.
                .CommandTimeout = 0
            End With

            ' The optional ExecMode defaults to 0, which equals ExecuteNonQuery, so callers that
            ' omit it still execute the command.
            If ExecMode = ExecuteMode.ExecuteNonQuery Then
                TempCommand.ExecuteNonQuery()
            Else

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns Nothing instead of throwing when SqlConnection rejects the string. The connection is
    ''' not opened here, so callers must call Open themselves.
    ''' </summary>
    Public Shared Function GetWebConnection(ByVal ConnectionString As String) As IDbConnection

        Try
            Return New SqlConnection(ConnectionString)
        Catch ex As Exception
            Return Nothing

        End Try
    End Function
    Public Enum CmdType
        Text
        Storedprocedure
    End Enum
    Public Enum ExecuteMode
        ExecuteNonQuery
        ExecuteScalar
    End Enum

    ''' <summary>
    ''' Shared variant with typed enum arguments and a result: 1 after a non-query, or the
    ''' ExecuteScalar value otherwise. Its argument order differs from ExecuteQry: ExecMode comes
    ''' third, and SPname comes before the parameters.
    ''' </summary>
    Public Shared Function ExecuteQryNSP(ByVal TempCon As IDbConnection, ByVal Cmdtype As CmdType, ByVal ExecMode As ExecuteMode, Optional ByVal TTrans As IDbTransaction = Nothing, Optional ByVal Qry As String = Nothing, Optional ByVal SPname As String = Nothing, Optional ByVal Tempparam As MyParameterCollection = Nothing) As Object
        Dim TempCommand As IDbCommand
        Dim Tempparameter As IDbDataParameter
        Dim Param As MyParameter
        Try
            TempCommand = GetCommand()
            With TempCommand
                .Connection = TempCon
                .Transaction = TTrans
                If Cmdtype = CmdType.Text Then
                    .CommandType = CommandType.Text
                    .CommandText = Qry
                Else
                    .CommandText = SPname
                    .CommandType = CommandType.StoredProcedure
                    If Not (Tempparam Is Nothing) Then
                        For Each Param In Tempparam
                            Tempparameter = GetParameter()
                            Tempparameter.ParameterName = Param.ParameterName
                            Tempparameter.Value = Param.parameterValue
                            .Parameters.Add(Tempparameter)
                        Next
                    End If
                End If
                .CommandTimeout = 0
            End With

            If ExecMode = ExecuteMode.ExecuteNonQuery Then
                TempCommand.ExecuteNonQuery()
                Return 1
            Else
                Return TempCommand.ExecuteScalar
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Uses the invariant culture, so the yyyy-MM-ddTHH:mm:ss text does not depend on the server's
    ''' locale. This is the form embedded in the import-log inserts.
    ''' </summary>
    Public Shared Function FormatDateParameter(ByVal D As Date) As String
        Return D.ToString("yyyy-MM-ddTHH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Empties a table only if a user table of that name exists, so a missing table does nothing
    ''' instead of failing. The name goes in as a parameter and is resolved by object_id.
    ''' </summary>
    Public Shared Function Truncate(ByVal TableName As String, ByVal TempCon As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing)
        Dim mCmd As IDbCommand
        Dim TableParam As IDataParameter
        Try
            mCmd = New SqlCommand
            mCmd.Connection = TempCon
            If Not Trans Is Nothing Then

                mCmd.Transaction = Trans

            End If
            mCmd.CommandTimeout = 0
            mCmd.CommandType = CommandType.Text
            ' The existence check uses sysobjects type 'U', so views and system tables are never
            ' truncated by it.
            mCmd.CommandText = "if exists(Select * from sysobjects where type='U' and id=object_id(@TableName)) exec('Truncate table ' + @TableName)"
            TableParam = GetParameter()
            TableParam.ParameterName = "@TableName"
            TableParam.Value = TableName
            mCmd.Parameters.Add(TableParam)
            mCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Runs a text query and returns the filled DataSet. Database serves both as the appSettings
    ''' key for the connection string and, when given, as the database to switch to after opening.
    ''' </summary>
    Public Shared Function GetDataSet4Query(ByVal QueryString As String, Optional ByVal Database As String = Nothing) As DataSet
        Dim tempcon As IDbConnection, TempComm As IDbCommand, TempDA As IDbDataAdapter, TempDS As DataSet, Str As String
        Try
            ' Str records the last stage reached and is appended to the ApplicationException text.
            Str = " In GetDataSet4Query"
            tempcon = GetWebConnection(System.Configuration.ConfigurationManager.AppSettings.Item(Database))
            Str = " before tempcon open"
            tempcon.Open()
            Str = " after tempcon open"
            If (Not Database Is Nothing) Then
                tempcon.ChangeDatabase(Database)
            End If
            TempComm = GetCommand()
            TempComm.Connection = tempcon
            TempComm.CommandText = QueryString
            TempComm.CommandType = CommandType.Text
            TempComm.CommandTimeout = 0
            TempDA = GetDataAdapter()
            TempDA.SelectCommand = TempComm
            TempDS = New DataSet
            TempDA.Fill(TempDS)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & " " & Str)
        Finally
            ' The command is disposed and the connection closed in Finally, so the returned
            ' DataSet is already disconnected.
            TempComm.Dispose()
            tempcon.Close()
        End Try
        Return TempDS
    End Function
    ''' <summary>
    ''' These factories return SqlClient objects behind the IDb interfaces. The helpers above are
    ''' written against the interfaces but work with SQL Server objects.
    ''' </summary>
    Public Shared Function GetDataAdapter() As IDbDataAdapter
        Return New SqlDataAdapter
    End Function
    Public Shared Function GetParameter() As IDataParameter
        Return New SqlParameter
    End Function
    Public Shared Function GetCommand() As IDbCommand
        Return New SqlCommand
    End Function

    ''' <summary>
    ''' Inflates the deflate stream in 4096-byte chunks and decodes it as UTF-8. It returns the
    ''' whole text, or Nothing if reading or decoding throws.
    ''' </summary>
    Private Function DeCompress(ByVal BytInput As Byte()) As String

        Dim s As String = ""
        Dim i As Integer = 0
        Dim buffer As Byte() = New Byte(4095) {}
        Dim chars As Char() = New Char(4096) {}
        ' A Decoder keeps state between GetChars calls, so a multi-byte character split across two
        ' chunks is still decoded correctly.
        Dim utf8 As System.Text.Decoder = System.Text.Encoding.UTF8.GetDecoder()
        Dim inp As Stream
        inp = New InflaterInputStream(New MemoryStream(BytInput))
        Dim bytesRead As Integer
        Try
            While True
                bytesRead = inp.Read(buffer, 0, buffer.Length)
                If bytesRead > 0 Then
                    i = i + bytesRead
                    s = s & New String(chars, 0, utf8.GetChars(buffer, 0, bytesRead, chars, 0))
                Else
                    ' Read returns 0 at the end of the stream, which ends the loop.
                    Exit While
                End If
            End While
            inp.Close()

            Return s

        Catch ex As Exception
            ' Callers get Nothing for a corrupt or non-deflate payload. In the update methods the
            ' StringReader then throws, and the outer Catch returns that error as text.
            Return Nothing

        End Try
    End Function


End Class
