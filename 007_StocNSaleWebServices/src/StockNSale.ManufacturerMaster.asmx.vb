Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.Win.DShopaid
Imports Fennoren.Win.DShopaid.Helper
Imports System.Configuration
Imports System.Web.Caching
Imports Fennoren.DShopaid.Data4Sql

Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlCommand

Partial Public Class StockNSale
    Inherits System.Web.Services.WebService

#Region " Web Services"

    ''' <summary>
    ''' Applies a batch of manufacturer records, sent as a compressed XML payload, to the database
    ''' whose connection string is looked up by an appSettings key, inserting codes not found and
    ''' updating codes already present. The bytes are decompressed and read into a DataSet with an
    ''' inferred schema, and each row of the first table is matched to a Manufacturer by
    ''' Manufacturercode, copied field by field and saved with Update. After the rows, an import log
    ''' row is written and everything is committed in one transaction. The connection and
    ''' transaction are held in ModCon and Trans, which are declared outside this method and passed
    ''' to every database call here. The result is a status string: SUCCESS, NORECSFOUND, or the
    ''' message of the exception that stopped the run.
    ''' </summary>
    <WebMethod()> _
   Public Function UpdateManufacturerMaster(ByVal ServerIp As String, ByVal Databasename As String, ByVal bytInput() As Byte) As String

        ' One outer Try turns every failure, from bad compression or XML to a failed save, into a
        ' returned message instead of a SOAP fault. Callers must therefore tell SUCCESS and
        ' NORECSFOUND apart from arbitrary error text.
        Try
            Dim Count As Integer
            Dim DosManufacturer As Fennoren.DShopaid.Data4Sql.Manufacturer
            Dim Loc As String
            Dim ds As DataSet
            Dim xmlStrRdr As StringReader
            Dim ImpDate As DateTime

            Dim DecompressedXml As String
            Loc = " After Line 526"
            ' DeCompress must yield XML text, because the result goes straight into ReadXml. Input
            ' that does not decompress or parse throws, so the method returns that message before
            ' any connection is opened.
            DecompressedXml = DeCompress(bytInput)

            ' open a stream reader for it
            xmlStrRdr = New StringReader(DecompressedXml)

            ds = New DataSet
            ' InferSchema builds the columns from the elements actually present, so a field that
            ' no record carries has no column at all. A record that omits a field another record
            ' has gets DBNull in that column. Inferred columns hold strings, so every value later
            ' assigned to a Manufacturer property is converted implicitly from text.
            ds.ReadXml(xmlStrRdr, XmlReadMode.InferSchema)

            Loc = " After Line 531"

            ' Tables(0) is the first table inferred from the XML. XML with no record elements can
            ' yield no table, so this line throws and the error text is returned. Rows.Count of
            ' zero goes to NORECSFOUND without touching the database.
            If ds.Tables(0).Rows.Count > 0 Then

                ' Databasename is used only as a key into appSettings, and the value found there
                ' is handed to GetWebConnection. A missing key yields Nothing for that value, and
                ' whatever GetWebConnection or Open then throws becomes the returned message.
                ModCon = GetWebConnection(System.Configuration.ConfigurationManager.AppSettings(Databasename))
                ModCon.Open()
                ' A single transaction covers every row and the import log row. Commit happens
                ' only after all of them succeed, so one bad row leaves the whole batch
                ' uncommitted.
                Trans = ModCon.BeginTransaction()

                ' Rows are applied in document order. If a code appears twice, each row loads the
                ' record as the earlier row left it inside the transaction, so fields from the
                ' later row overwrite and fields it omits keep the earlier row's values.
                For Count = 0 To ds.Tables(0).Rows.Count - 1
                    Try
                        ' The code is embedded in a filter string with single quotes doubled, so a
                        ' code such as O'Neil becomes the literal 'O''Neil' and does not end the
                        ' string early. The lookup runs on the same connection and transaction, so
                        ' it also sees rows saved earlier in this batch.
                        DosManufacturer = New Fennoren.DShopaid.Data4Sql.Manufacturer("Manufacturercode = '" & Replace(ds.Tables(0).Rows(Count)("Manufacturercode").ToString(), "'", "''") & "'", ModCon, Trans, False)
                    Catch ex As Fennoren.DShopaid.ManufacturerNotFoundException
                        ' Only ManufacturerNotFoundException leads to creating a new record. Any
                        ' other exception from the lookup skips this Catch, reaches the outer
                        ' handler and aborts the batch.
                        DosManufacturer = New Fennoren.DShopaid.Data4Sql.Manufacturer(ModCon, Trans)
                        ' Only a new record gets its code set here. An existing record keeps the
                        ' code it was loaded with.
                        DosManufacturer.Manufacturercode = ds.Tables(0).Rows(Count)("Manufacturercode")
                    End Try
                    Loc = " After Line 547"

                    ' Each field follows the same two-step rule: a column missing from the
                    ' payload, or a DBNull in this row, leaves the property as it is. For an
                    ' existing manufacturer, a partial payload updates only the fields it carries,
                    ' and no field can be cleared to null this way. For example, a row without Fax
                    ' keeps the stored Fax, while an empty Fax element sends an empty string and
                    ' overwrites it.
                    If ds.Tables(0).Columns.Contains("Manufacturername") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Manufacturername")) Then
                            DosManufacturer.Manufacturername = ds.Tables(0).Rows(Count)("Manufacturername")
                        End If
                    End If

                    If ds.Tables(0).Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Abbreviation")) Then
                            DosManufacturer.Abbreviation = ds.Tables(0).Rows(Count)("Abbreviation")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Address1") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Address1")) Then
                            DosManufacturer.Address1 = ds.Tables(0).Rows(Count)("Address1")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Address2") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Address2")) Then
                            DosManufacturer.Address2 = ds.Tables(0).Rows(Count)("Address2")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Address3") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Address3")) Then
                            DosManufacturer.Address3 = ds.Tables(0).Rows(Count)("Address3")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Citycode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Citycode")) Then
                            DosManufacturer.Citycode = ds.Tables(0).Rows(Count)("Citycode")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("State") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("State")) Then
                            DosManufacturer.State = ds.Tables(0).Rows(Count)("State")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Pincode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Pincode")) Then
                            DosManufacturer.Pincode = ds.Tables(0).Rows(Count)("Pincode")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson1") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson1")) Then
                            DosManufacturer.Contactperson1 = ds.Tables(0).Rows(Count)("Contactperson1")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Phone") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Phone")) Then
                            DosManufacturer.Phone = ds.Tables(0).Rows(Count)("Phone")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Fax") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Fax")) Then
                            DosManufacturer.Fax = ds.Tables(0).Rows(Count)("Fax")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Email") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Email")) Then
                            DosManufacturer.Email = ds.Tables(0).Rows(Count)("Email")
                        End If
                    End If
                    ' CreationDate and ModifiedDate arrive as text from the inferred schema and
                    ' rely on implicit conversion. A value that does not convert throws, and the
                    ' whole batch is abandoned.
                    If ds.Tables(0).Columns.Contains("CreationDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CreationDate")) Then
                            DosManufacturer.CreationDate = ds.Tables(0).Rows(Count)("CreationDate")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("ModifiedDate")) Then
                            DosManufacturer.ModifiedDate = ds.Tables(0).Rows(Count)("ModifiedDate")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CreatedbyUser")) Then
                            DosManufacturer.CreatedbyUser = ds.Tables(0).Rows(Count)("CreatedbyUser")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("ModifiedbyUser")) Then
                            DosManufacturer.ModifiedbyUser = ds.Tables(0).Rows(Count)("ModifiedbyUser")
                        End If
                    End If
                    ' isActive is also text here, so it must be a value that converts to the
                    ' property's type, such as true or false. Any other value throws and aborts
                    ' the batch.
                    If ds.Tables(0).Columns.Contains("isActive") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("isActive")) Then
                            DosManufacturer.isActive = ds.Tables(0).Rows(Count)("isActive")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson2") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson2")) Then
                            DosManufacturer.Contactperson2 = ds.Tables(0).Rows(Count)("Contactperson2")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CstNo") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CstNo")) Then
                            DosManufacturer.CstNo = ds.Tables(0).Rows(Count)("CstNo")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("TinNo") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("TinNo")) Then
                            DosManufacturer.TinNo = ds.Tables(0).Rows(Count)("TinNo")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("OldCode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("OldCode")) Then
                            DosManufacturer.OldCode = ds.Tables(0).Rows(Count)("OldCode")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("PrintFormat") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("PrintFormat")) Then
                            DosManufacturer.PrintFormat = ds.Tables(0).Rows(Count)("PrintFormat")
                        End If
                    End If

                    ' The remaining blocks copy the contact person, C&F agency and other extended
                    ' fields under the same missing-or-null rule. A new field therefore needs only
                    ' another block of this shape before Update.
                    If ds.Tables(0).Columns.Contains("Tngstnumber") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Tngstnumber")) Then
                            DosManufacturer.Tngstnumber = ds.Tables(0).Rows(Count)("Tngstnumber")
                        End If
                    End If

                    If ds.Tables(0).Columns.Contains("Contactperson1Address1") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson1Address1")) Then
                            DosManufacturer.Contactperson1Address1 = ds.Tables(0).Rows(Count)("Contactperson1Address1")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson1Address2") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson1Address2")) Then
                            DosManufacturer.Contactperson1Address2 = ds.Tables(0).Rows(Count)("Contactperson1Address2")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson1Address3") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson1Address3")) Then
                            DosManufacturer.Contactperson1Address3 = ds.Tables(0).Rows(Count)("Contactperson1Address3")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson1Citycode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson1Citycode")) Then
                            DosManufacturer.Contactperson1Citycode = ds.Tables(0).Rows(Count)("Contactperson1Citycode")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson1State") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson1State")) Then
                            DosManufacturer.Contactperson1State = ds.Tables(0).Rows(Count)("Contactperson1State")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson1Pincode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson1Pincode")) Then
                            DosManufacturer.Contactperson1Pincode = ds.Tables(0).Rows(Count)("Contactperson1Pincode")
                        End If
                    End If

                    If ds.Tables(0).Columns.Contains("Contactperson2Address1") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson2Address1")) Then
                            DosManufacturer.Contactperson2Address1 = ds.Tables(0).Rows(Count)("Contactperson2Address1")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson2Address2") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson2Address2")) Then
                            DosManufacturer.Contactperson2Address2 = ds.Tables(0).Rows(Count)("Contactperson2Address2")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson2Address3") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson2Address3")) Then
                            DosManufacturer.Contactperson2Address3 = ds.Tables(0).Rows(Count)("Contactperson2Address3")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson2Citycode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson2Citycode")) Then
                            DosManufacturer.Contactperson2Citycode = ds.Tables(0).Rows(Count)("Contactperson2Citycode")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson2State") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson2State")) Then
                            DosManufacturer.Contactperson2State = ds.Tables(0).Rows(Count)("Contactperson2State")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("Contactperson2Pincode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("Contactperson2Pincode")) Then
                            DosManufacturer.Contactperson2Pincode = ds.Tables(0).Rows(Count)("Contactperson2Pincode")
                        End If
                    End If


                    If ds.Tables(0).Columns.Contains("CFAgency1") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency1")) Then
                            DosManufacturer.CFAgency1 = ds.Tables(0).Rows(Count)("CFAgency1")
                        End If
                    End If

                    If ds.Tables(0).Columns.Contains("CFAgency1Address1") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency1Address1")) Then
                            DosManufacturer.CFAgency1Address1 = ds.Tables(0).Rows(Count)("CFAgency1Address1")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CFAgency1Address2") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency1Address2")) Then
                            DosManufacturer.CFAgency1Address2 = ds.Tables(0).Rows(Count)("CFAgency1Address2")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CFAgency1Address3") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency1Address3")) Then
                            DosManufacturer.CFAgency1Address3 = ds.Tables(0).Rows(Count)("CFAgency1Address3")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CFAgency1Citycode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency1Citycode")) Then
                            DosManufacturer.CFAgency1Citycode = ds.Tables(0).Rows(Count)("CFAgency1Citycode")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CFAgency1State") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency1State")) Then
                            DosManufacturer.CFAgency1State = ds.Tables(0).Rows(Count)("CFAgency1State")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CFAgency1Pincode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency1Pincode")) Then
                            DosManufacturer.CFAgency1Pincode = ds.Tables(0).Rows(Count)("CFAgency1Pincode")
                        End If
                    End If

                    If ds.Tables(0).Columns.Contains("CFAgency2") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency2")) Then
                            DosManufacturer.CFAgency2 = ds.Tables(0).Rows(Count)("CFAgency2")
                        End If
                    End If

                    If ds.Tables(0).Columns.Contains("CFAgency2Address1") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency2Address1")) Then
                            DosManufacturer.CFAgency2Address1 = ds.Tables(0).Rows(Count)("CFAgency2Address1")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CFAgency2Address2") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency2Address2")) Then
                            DosManufacturer.CFAgency2Address2 = ds.Tables(0).Rows(Count)("CFAgency2Address2")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CFAgency2Address3") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency2Address3")) Then
                            DosManufacturer.CFAgency2Address3 = ds.Tables(0).Rows(Count)("CFAgency2Address3")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CFAgency2Citycode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency2Citycode")) Then
                            DosManufacturer.CFAgency2Citycode = ds.Tables(0).Rows(Count)("CFAgency2Citycode")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CFAgency2State") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency2State")) Then
                            DosManufacturer.CFAgency2State = ds.Tables(0).Rows(Count)("CFAgency2State")
                        End If
                    End If
                    If ds.Tables(0).Columns.Contains("CFAgency2Pincode") Then
                        If Not IsDBNull(ds.Tables(0).Rows(Count)("CFAgency2Pincode")) Then
                            DosManufacturer.CFAgency2Pincode = ds.Tables(0).Rows(Count)("CFAgency2Pincode")
                        End If
                    End If
                    Loc = " After Line 597"
                    ' Update writes this row through ModCon and Trans. Whether it inserts or
                    ' updates depends on which constructor created the object above. A failure
                    ' here aborts the loop and leaves earlier rows uncommitted.
                    DosManufacturer.Update()
                    Loc = " After Line 599"
                Next


                ' The import time comes from the database through the open transaction when
                ' possible. If that call fails for any reason, the web server's local clock is
                ' used, so the log row is still written and the batch is not lost for want of a
                ' timestamp.
                Try
                    ImpDate = Fennoren.Win.DShopaid.Helper.Util.GetDateTime(ModCon, Trans)
                Catch ex As Exception
                    ImpDate = Now
                End Try
                ' The log row records the import under the table name Manufacturers, with the same
                ' ImpDate for both ImportDate and SyncDate. It runs inside Trans, so it is
                ' committed together with the manufacturer changes and never without them.
                ExecuteQry(ModCon, CmdType.Text, Trans, "Insert into DosStockNsaleImportDetail(ImportedTable,ImportDate,SyncDate) Values('Manufacturers','" & FormatDateParameter(ImpDate) & "','" & FormatDateParameter(ImpDate) & "')", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)

                ' Commit is the only point where the batch becomes permanent. Every earlier exit
                ' through the outer Catch leaves the transaction uncommitted when the connection
                ' is disposed below.
                Trans.Commit()
                Return "SUCCESS"
            Else
                ' No connection is opened on this path, so the Finally block only acts if ModCon
                ' is already open.
                Return "NORECSFOUND"
            End If
        Catch ex As Exception
            ' Only the exception message is returned, so details such as which row failed are not
            ' included in the response.
            Return ex.Message
        Finally
            ' The connection is disposed only when it is open. This covers success, NORECSFOUND
            ' and failures after Open, while a null ModCon or a connection that never opened is
            ' left alone.
            If ModCon IsNot Nothing AndAlso ModCon.State = ConnectionState.Open Then
                ModCon.Dispose()
            End If
        End Try

    End Function

#End Region


End Class
