Imports System.IO
Imports DevExpress.XtraEditors

Partial Public Class ImportExportUtil

    ''' <summary>
    ''' Reads the master files of the central office (MS*.xml, written deflated by WriteMasterXml)
    ''' into the masters of this shop: each table of the file goes through the import of its
    ''' master, which commits row by row in transactions of its own.
    ''' </summary>
    Public Class MasterImportStatus
        ''' <summary>
        ''' Imports one master file and returns a line telling which tables were imported; on a
        ''' failure the line names the table and the error (the rows imported before it stay).
        ''' </summary>
        Public Function ReadMasterXml(ByVal con As IDbConnection, ByVal TransDate As Date, ByVal FileName As String) As String
            Dim Importer As New ImportExportUtil
            Dim ds As DataSet = Importer.XmlString2DataSet(Importer.DeCompress(File.ReadAllBytes(FileName)))
            If ds Is Nothing Then Return Path.GetFileName(FileName) & ": not a master file"
            Dim Imported As New List(Of String)
            Dim Current As String = ""
            Try
                For Each dt As DataTable In ds.Tables
                    Current = dt.TableName
                    If Importer.ImportMasterTable(dt, Format(TransDate, "d"), con, Nothing) Then Imported.Add(dt.TableName)
                Next
                Return Path.GetFileName(FileName) & ": " & String.Join(", ", Imported.ToArray())
            Catch ex As Exception
                Return Path.GetFileName(FileName) & ": " & Current & " - " & Util.FormatErrorMessage(ex, ErrorMsgFormat.SingleLine)
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Tells the user which days of master updates were taken in. The master files are named
    ''' MS followed by the day (MSddMMyyyy).
    ''' </summary>
    Public Class ImportDailyUpdates
        Public Sub XmlCurrentDate(ByVal FileName As String)
            XtraMessageBox.Show("Master updates of " & DayOfFile(FileName) & " imported.", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Public Sub XmlFromDateAndToDate(ByVal FirstFileName As String, ByVal LastFileName As String)
            XtraMessageBox.Show("Master updates from " & DayOfFile(FirstFileName) & " to " & DayOfFile(LastFileName) & " imported.", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Private Shared Function DayOfFile(ByVal FileName As String) As String
            Dim Digits As String = Mid(FileName, 3)
            Dim Day As Date
            If Date.TryParseExact(Digits, "ddMMyyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Day) Then
                Return Format(Day, "dd/MM/yyyy")
            End If
            Return FileName
        End Function
    End Class

    ''' <summary>
    ''' Hands one table of a master file to the import of its master, by the table names
    ''' WriteMasterXml gives. A table of another name is not imported (False).
    ''' </summary>
    Private Function ImportMasterTable(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction) As Boolean
        Select Case dt.TableName
            Case "Products" : Return ProductImport(dt, Transdate, con, trans)
            Case "Manufacturers" : Return ManufacturerImport(dt, Transdate, con, trans)
            Case "FreeSchemes" : Return FreeSchemeImport(dt, Transdate, con, trans)
            Case "Suppliers" : Return SupplierImport(dt, Transdate, con, trans)
            Case "Tax" : Return TaxImport(dt, Transdate, con, trans)
            Case "SchemeHeader" : Return SchemeHeaderImport(dt, Transdate, con, trans)
            Case "SchemeDetail" : Return SchemeDetailImport(dt, Transdate, con, trans)
            Case "Bank" : Return UserBankImport(dt, Transdate, con, trans)
            Case "CategoryMaster" : Return CategoryImport(dt, Transdate, con, trans)
            Case "Location" : Return LocationImport(dt, Transdate, con, trans)
            Case "CBank" : Return CustomerBankImport(dt, Transdate, con, trans)
            Case "ProductOrderAttributeLink" : Return ProdAttrLinkImport(dt, Transdate, con, trans)
            Case "ProductOrderAttributeMaster" : Return ProdAttrMasterImport(dt, Transdate, con, trans)
            Case "ProductOrderAttributeValue" : Return ProdAttrValueImport(dt, Transdate, con, trans)
            Case "Stores" : Return StoresImport(dt, Transdate, con, trans)
            Case "SubClass" : Return SubClassImport(dt, Transdate, con, trans)
            Case "Color" : Return ColorImport(dt, Transdate, con, trans)
            Case "Gender" : Return GenderImport(dt, Transdate, con, trans)
            Case "Size" : Return SizeImport(dt, Transdate, con, trans)
            Case "DeliveryTypes" : Return DeliveryTypesImport(dt, Transdate, con, trans)
            Case "VehicleType" : Return VehicleTypeImport(dt, Transdate, con, trans)
            Case "Barcodes" : Return BarCodeImport(dt, Transdate, con, trans)
            Case "UnitDescription" : Return UnitDescImport(dt, Transdate, con, trans)
        End Select
        Return False
    End Function
End Class
