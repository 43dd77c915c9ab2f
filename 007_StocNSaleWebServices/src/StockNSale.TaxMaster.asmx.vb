Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Web
Imports System.Data.SqlClient
Imports System.Data
Imports System.IO
Imports System.Math
Imports System.Configuration
Imports System.Security.Cryptography
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid

Partial Public Class StockNSale
    Inherits System.Web.Services.WebService

''' <summary>
''' Imports a compressed XML batch of tax records into the database named by the Databasename app
''' setting. Each row of the first table is inserted or updated inside one transaction, and the
''' result is "SUCCESS", "NORECSFOUND" or an exception message. ServerIp is not read here.
''' </summary>
<WebMethod()> Public Function UpdateTaxMaster(ByVal ServerIp As String, ByVal Databasename As String, ByVal bytInput As Byte()) As String
        Try
            Dim MasterXML As String
            Dim sr As StringReader
            Dim clsobj As Tax
            Dim MasterDS As DataSet

            ' DeCompress turns the bytes into XML text. With InferSchema the DataSet builds its
            ' columns from the XML itself, so values arrive as strings and only elements present
            ' in the batch become columns.
            MasterXML = DeCompress(bytInput)
            sr = New StringReader(MasterXML)
            MasterDS = New DataSet
            MasterDS.ReadXml(sr, XmlReadMode.InferSchema)

            ' XML that yields no table makes Tables(0) throw, and the outer Catch returns that
            ' message. An empty first table returns "NORECSFOUND" without opening a connection.
            If MasterDS.Tables(0).Rows.Count > 0 Then
                ' ModCon and Trans are not declared in this method. They are set here, and every
                ' Tax object, the log insert and the commit below use this one connection and
                ' transaction, so nothing is committed until every row has gone through.
                ModCon = GetWebConnection(ConfigurationManager.AppSettings(Databasename))
                ModCon.Open()
                Trans = ModCon.BeginTransaction
                Dim cntr As Integer

                For cntr = 0 To MasterDS.Tables(0).Rows.Count - 1
                    Try
                        ' Loads the existing record by tax code, doubling apostrophes so the code
                        ' stays inside the SQL quotes: O'1 becomes Taxcode = 'O''1'. When no row
                        ' matches, the TaxNotFoundException path builds an empty Tax on the same
                        ' transaction and sets only its code. The DataTable column lookup is not
                        ' case-sensitive here, so "TaxCode" reaches the same column as "Taxcode".
                        clsobj = New Tax("Taxcode = '" & Replace(MasterDS.Tables(0).Rows(cntr)("Taxcode").ToString(), "'", "''") & "'", ModCon, Trans, False)
                    Catch ex As TaxNotFoundException
                        clsobj = New Tax(ModCon, Trans)
                        clsobj.Taxcode = MasterDS.Tables(0).Rows(cntr)("TaxCode")
                    End Try
                    ' Each optional field is copied only when its column exists and the row value
                    ' is not null. An omitted or empty value keeps what was loaded from the
                    ' database, or the default for a new record. The string is converted
                    ' implicitly to the property's type, and a value that cannot convert ends the
                    ' whole import.
                    If MasterDS.Tables(0).Columns.Contains("Description") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("Description")) Then
                            clsobj.Description = MasterDS.Tables(0).Rows(cntr)("Description")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("Centralsalestax") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("Centralsalestax")) Then
                            clsobj.Centralsalestax = MasterDS.Tables(0).Rows(cntr)("Centralsalestax")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("Localsalestax") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("Localsalestax")) Then
                            clsobj.Localsalestax = MasterDS.Tables(0).Rows(cntr)("Localsalestax")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("Surcharge") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("Surcharge")) Then
                            clsobj.Surcharge = MasterDS.Tables(0).Rows(cntr)("Surcharge")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("Taxonmrp") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("Taxonmrp")) Then
                            clsobj.Taxonmrp = MasterDS.Tables(0).Rows(cntr)("Taxonmrp")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("InActive") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("InActive")) Then
                            clsobj.InActive = MasterDS.Tables(0).Rows(cntr)("InActive")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("Mrpinclusive") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("Mrpinclusive")) Then
                            clsobj.Mrpinclusive = MasterDS.Tables(0).Rows(cntr)("Mrpinclusive")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("CreationDate") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("CreationDate")) Then
                            clsobj.CreationDate = MasterDS.Tables(0).Rows(cntr)("CreationDate")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("ModifiedDate")) Then
                            clsobj.ModifiedDate = MasterDS.Tables(0).Rows(cntr)("ModifiedDate")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("CreatedbyUser")) Then
                            clsobj.CreatedbyUser = MasterDS.Tables(0).Rows(cntr)("CreatedbyUser")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("ModifiedbyUser")) Then
                            clsobj.ModifiedbyUser = MasterDS.Tables(0).Rows(cntr)("ModifiedbyUser")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("Taxmode") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("Taxmode")) Then
                            clsobj.Taxmode = MasterDS.Tables(0).Rows(cntr)("Taxmode")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("OldCode") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("OldCode")) Then
                            clsobj.OldCode = MasterDS.Tables(0).Rows(cntr)("OldCode")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("TaxApplicable") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("TaxApplicable")) Then
                            clsobj.TaxApplicable = MasterDS.Tables(0).Rows(cntr)("TaxApplicable")
                        End If
                    End If
                    If MasterDS.Tables(0).Columns.Contains("CommodityCode") Then
                        If Not IsDBNull(MasterDS.Tables(0).Rows(cntr)("CommodityCode")) Then
                            clsobj.CommodityCode = MasterDS.Tables(0).Rows(cntr)("CommodityCode")
                        End If
                    End If
                    ' Update runs on the open transaction for both loaded and new objects. An
                    ' exception here skips the commit, and its message becomes the result.
                    clsobj.Update()
                Next

                ' Takes the timestamp from the helper on the same connection and falls back to the
                ' web server's clock if that call fails, so a failed time lookup never aborts the
                ' import.
                Dim curDate As DateTime
                Try
                    curDate = Fennoren.Win.DShopaid.Helper.Util.GetDateTime(ModCon, Trans)
                Catch ex As Exception
                    curDate = Now
                End Try

                'Table DosStockNsaleImportDetail
                ExecuteQry(ModCon, CmdType.Text, Trans, "Insert into DosStockNsaleImportDetail(ImportedTable,ImportDate,SyncDate) Values('" & _
                "Tax" & "','" & FormatDateParameter(curDate) & "','" & FormatDateParameter(curDate) & "')", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)

                ' The log row for "Tax" is written in the same transaction just before this
                ' commit, so it is saved only together with the tax rows.
                Trans.Commit()
                UpdateTaxMaster = "SUCCESS"
            Else
                UpdateTaxMaster = "NORECSFOUND"
            End If
        Catch ex As Exception
            ' Errors come back as text rather than being thrown, so callers must treat any result
            ' other than "SUCCESS" or "NORECSFOUND" as a failure message.
            UpdateTaxMaster = ex.Message
        Finally
            If ModCon IsNot Nothing Then
                ModCon.Dispose()
            End If
        End Try

    End Function

End Class
