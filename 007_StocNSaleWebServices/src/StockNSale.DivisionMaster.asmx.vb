Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.IO
Imports NZlib.GZip
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data.SqlClient
Imports System.Data
Imports System.Configuration
Imports Fennoren.Win.DShopaid.Helper

Partial Public Class StockNSale
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Takes a compressed XML dataset of divisions and inserts or updates each row by DivisionCode
    ''' inside one transaction. It then logs the import and reports the outcome as a string rather
    ''' than throwing. ServerIp is not read here. Databasename is used as an appSettings key, and
    ''' the value found there is the connection string.
    ''' </summary>
    <WebMethod()> _
    Public Function UpdateDivisionMaster(ByVal ServerIp As String, ByVal Databasename As String, ByVal bytInput() As Byte) As String

        ' Progress marker set before each stage. The outer Catch appends it to the error text, so
        ' a caller can tell how far the call got.
        Dim lineno As String = ""
        Try

            Dim I As Integer
            Dim dsInput As DataSet
            lineno = "Line 711"

            Dim divs As Division

            Dim strXML As String
            ' DeCompress inflates the bytes and decodes them as UTF-8 XML. When it fails it gives
            ' Nothing, and the StringReader below then throws into the outer Catch.
            strXML = DeCompress(bytInput)

            Dim strrInput As System.IO.StringReader
            strrInput = New StringReader(strXML)

            dsInput = New DataSet
            ' InferSchema builds columns from the XML itself, so every field arrives as text and
            ' the CType calls below do the parsing.
            dsInput.ReadXml(strrInput, XmlReadMode.InferSchema)

            Dim dtnow As DateTime


            lineno = "Line 716"

            ' Only the first table is read. An empty table returns NORECSFOUND before any
            ' connection is opened. Input with no table at all makes Tables(0) throw into the
            ' outer Catch.
            If dsInput.Tables(0).Rows.Count > 0 Then
                ' ModCon and Trans are class members shared with the other update methods. Every
                ' Division below is bound to this same connection and transaction.
                ModCon = GetWebConnection(ConfigurationManager.AppSettings(Databasename))
                ModCon.Open()
                Trans = ModCon.BeginTransaction
                For I = 0 To dsInput.Tables(0).Rows.Count - 1
                    Try
                        ' Looks up the existing division by code. Single quotes are doubled, so a
                        ' code like A'B becomes the filter DivisionCode = 'A''B'.
                        divs = New Division("DivisionCode = '" & Replace(dsInput.Tables(0).Rows(I).Item("DivisionCode").ToString(), "'", "''") & "'", ModCon, Trans, False)
                    Catch ex As DivisionNotFoundException
                        ' A missing code is not an error here. A new Division is built on the same
                        ' connection and transaction and given the code, so Update adds it.
                        divs = New Division(ModCon, Trans)
                        ' The raw value is used without quote doubling, because it is a property
                        ' value, not filter text.
                        divs.DivisionCode = CType(dsInput.Tables(0).Rows(I).Item("DivisionCode"), String)
                    End Try
                    ' Each field is copied only when its column exists and the value is not
                    ' DBNull. So a file carrying just DivisionCode and Phone changes only the
                    ' phone of an existing division and leaves its other fields as stored.
                    If dsInput.Tables(0).Columns.Contains("DivisionName") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("DivisionName")) Then
                            divs.DivisionName = CType(dsInput.Tables(0).Rows(I).Item("DivisionName"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Abbreviation") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Abbreviation")) Then
                            divs.Abbreviation = CType(dsInput.Tables(0).Rows(I).Item("Abbreviation"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Manufacturercode") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Manufacturercode")) Then
                            divs.Manufacturercode = CType(dsInput.Tables(0).Rows(I).Item("Manufacturercode"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Address1") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Address1")) Then
                            divs.Address1 = CType(dsInput.Tables(0).Rows(I).Item("Address1"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Address2") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Address2")) Then
                            divs.Address2 = CType(dsInput.Tables(0).Rows(I).Item("Address2"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Address3") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Address3")) Then
                            divs.Address3 = CType(dsInput.Tables(0).Rows(I).Item("Address3"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Citycode") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Citycode")) Then
                            ' The text is converted here, so "12" becomes 12. A non-numeric value
                            ' throws InvalidCastException, which ends the whole call with nothing
                            ' committed.
                            divs.Citycode = CType(dsInput.Tables(0).Rows(I).Item("Citycode"), Integer)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("State") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("State")) Then
                            divs.State = CType(dsInput.Tables(0).Rows(I).Item("State"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Pincode") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Pincode")) Then
                            divs.Pincode = CType(dsInput.Tables(0).Rows(I).Item("Pincode"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Contactperson1") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Contactperson1")) Then
                            divs.Contactperson1 = CType(dsInput.Tables(0).Rows(I).Item("Contactperson1"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Phone") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Phone")) Then
                            divs.Phone = CType(dsInput.Tables(0).Rows(I).Item("Phone"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Fax") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Fax")) Then
                            divs.Fax = CType(dsInput.Tables(0).Rows(I).Item("Fax"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("Email") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("Email")) Then
                            divs.Email = CType(dsInput.Tables(0).Rows(I).Item("Email"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("CreationDate") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("CreationDate")) Then
                            ' The date is parsed from the XML text. A value that does not convert
                            ' throws and aborts the call like any other bad field.
                            divs.CreationDate = CType(dsInput.Tables(0).Rows(I).Item("CreationDate"), Date)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("ModifiedDate") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("ModifiedDate")) Then
                            divs.ModifiedDate = CType(dsInput.Tables(0).Rows(I).Item("ModifiedDate"), Date)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("CreatedbyUser") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("CreatedbyUser")) Then
                            divs.CreatedbyUser = CType(dsInput.Tables(0).Rows(I).Item("CreatedbyUser"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("ModifiedbyUser") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("ModifiedbyUser")) Then
                            divs.ModifiedbyUser = CType(dsInput.Tables(0).Rows(I).Item("ModifiedbyUser"), String)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("isActive") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("isActive")) Then
                            ' VB conversion accepts True/False text and numeric text, so "1" gives
                            ' True and "0" gives False.
                            divs.isActive = CType(dsInput.Tables(0).Rows(I).Item("isActive"), Boolean)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("ExpiryDays") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("ExpiryDays")) Then
                            divs.ExpiryDays = CType(dsInput.Tables(0).Rows(I).Item("ExpiryDays"), Integer)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("NonMovingDays1") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("NonMovingDays1")) Then
                            divs.NonMovingDays1 = CType(dsInput.Tables(0).Rows(I).Item("NonMovingDays1"), Integer)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("NonMovingDays2") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("NonMovingDays2")) Then
                            divs.NonMovingDays2 = CType(dsInput.Tables(0).Rows(I).Item("NonMovingDays2"), Integer)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("ROPRatio") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("ROPRatio")) Then
                            ' Parsed as Double from text. The same abort-on-bad-value rule as the
                            ' other typed fields applies.
                            divs.ROPRatio = CType(dsInput.Tables(0).Rows(I).Item("ROPRatio"), Double)
                        End If
                    End If
                    If dsInput.Tables(0).Columns.Contains("AllowExpiryClaim") = True Then
                        If Not IsDBNull(dsInput.Tables(0).Rows(I).Item("AllowExpiryClaim")) Then
                            divs.AllowExpiryClaim = CType(dsInput.Tables(0).Rows(I).Item("AllowExpiryClaim"), Boolean)
                        End If
                    End If

                    lineno = "Line 756"

                    ' Writes this division within Trans. A failure here stops the loop, and rows
                    ' already updated are lost with it, because the commit comes only after the
                    ' loop.
                    divs.Update()
                Next

                lineno = "Line 760"
                Try
                    ' Prefers the database's own time for the import log. It falls back to this
                    ' server's clock if that query fails.
                    dtnow = Util.GetDateTime(ModCon, Trans)
                Catch ex As Exception
                    dtnow = Now
                End Try
                ' Logs the import in the same transaction, so the log row and the division changes
                ' are committed or lost together. The date goes in through FormatDateParameter in
                ' the invariant yyyy-MM-ddTHH:mm:ss form.
                ExecuteQry(ModCon, CmdType.Text, Trans, "Insert into DosStockNsaleImportDetail(ImportedTable,ImportDate,SyncDate) Values('Divisions','" & FormatDateParameter(dtnow) & "','" & FormatDateParameter(dtnow) & "')", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
                ' This is the only commit point for the whole batch.
                Trans.Commit()
                lineno = "Line 763"
                Return "SUCCESS"
            Else
                Return "NORECSFOUND"
            End If


        Catch ex As Exception
            ' Errors come back as text ending in " After Line " plus the marker. Callers must
            ' therefore compare the result with SUCCESS and NORECSFOUND rather than wait for an
            ' exception.
            Return ex.Message.ToString & " After Line " & lineno
        Finally
            ' Runs on every exit path. Disposing the connection before a commit means no change
            ' from this call is kept.
            If ModCon IsNot Nothing Then
                ModCon.Dispose()
            End If
        End Try

    End Function

End Class
