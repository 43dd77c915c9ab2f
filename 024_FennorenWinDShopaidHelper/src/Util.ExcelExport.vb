' Builds SELECT statements at run time from the MasterForms and MasterSettings tables, so that a
' form's configured fields can be exported and spreadsheet headers can be mapped back to field
' names on import. Each export method looks up the form's id and table by form name, lists the
' configured field names, and adds a constant IsUpdated column of 0. It then runs the built text
' through GetDataSet4Query. Captions are stripped of %, _, ., comma, / and - on both the export
' and import sides, so the exported headers can be found again. LoadImportHeaderinHastable must
' run before GetFieldNameFromHashtable, because the latter reads the shared ImportHeader table
' that the former fills. On any error a message box is shown and the function returns Nothing.
#Region "Imports Directives"

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Environment
Imports System.Text
Imports FarPoint.Win.Spread
Imports System.Management.ManagementObjectSearcher
Imports System.Net.NetworkInformation.NetworkInterface
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports SpeechLib
Imports System.Management
Imports System.Text.UnicodeEncoding
Imports Fennoren.Win.Shopaid4Sql.DBUtilities
Imports System.Xml.XPath
Imports NZipLib
Imports System.Data.DataTable
Imports System.Windows.Forms.Integration
Imports Fennoren.win.DShopaid.Maintainence

#End Region

Partial Public Class Util

#Region "	Export Fields From Forms"

	''' <summary>
	''' This function is user for exporting data from forms
	''' </summary>
	''' <param name="ModuleName"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function ExportDataToXML(ByVal ModuleName As String) As DataSet

		Try
			Dim ds As New DataSet
			' Single quotes in the form name are doubled so the SQL literal stays intact, and only
			' the first matching row is used.
			ds = GetDataSet4Query("Select Formid,TableName from MasterForms where FormName ='" & Replace(Trim(ModuleName), "'", "''") & "'", Nothing)
			' If no form matches, reading Rows(0) throws, and the Catch shows the message and
			' returns Nothing.
			Dim FrmID As Int16 = Val(ds.Tables(0).Rows(0).Item(0))
			Dim dsExcel As New DataSet
			dsExcel = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmID & " and isVisible=1", Nothing)
			Dim sbStr As New StringBuilder
			Dim ctr As Int16
			sbStr.Append("Select ")

			For ctr = 0 To dsExcel.Tables(0).Rows.Count - 1
				' For form 2, every column except Barcode is qualified with the form's table name,
				' giving for example Dvw_OrgProductsNew.ProductCode. Barcode is left bare so it
				' resolves to the joined barcode table.
				If FrmID = 2 Then
					If UCase(dsExcel.Tables(0).Rows(ctr).Item(1)) <> UCase("Barcode") Then
						sbStr.Append(ds.Tables(0).Rows(0).Item(1) & "." & dsExcel.Tables(0).Rows(ctr).Item(1))
					Else
						sbStr.Append(dsExcel.Tables(0).Rows(ctr).Item(1))
					End If

				Else
					sbStr.Append(dsExcel.Tables(0).Rows(ctr).Item(1))
				End If

				sbStr.Append(",")
			Next
			' The constant column absorbs the trailing comma from the loop. With no visible fields
			' the query is simply Select 0 as [IsUpdated] From the table.
			sbStr.Append("0 as [IsUpdated] From ")
			sbStr.Append(ds.Tables(0).Rows(0).Item(1))

			If FrmID = 2 Then
				' The join names Dvw_OrgProductsNew directly, so for form 2 the table stored in
				' MasterForms must be that view.
				sbStr.Append(" left outer join barcode ")
				sbStr.Append(" on barcode.productcode=Dvw_OrgProductsNew.productcode ")
			End If


			ds = New DataSet
			ds = GetDataSet4Query(sbStr.ToString, Nothing)
			Return ds
		Catch ex As Exception
			XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Common), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
	End Function

	''' <summary>
	''' This function is used to export data to Excel.
	''' </summary>
	''' <param name="ModuleName"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function ExportDataToExcel(ByVal ModuleName As String) As DataSet

		Try
			Dim ds As New DataSet
			ds = GetDataSet4Query("Select Formid,TableName from MasterForms where FormName ='" & Replace(Trim(ModuleName), "'", "''") & "'", Nothing)
			Dim FrmID As Int16 = Val(ds.Tables(0).Rows(0).Item(0))
			Dim dsExcel As New DataSet
			' Unlike the XML export, rows with Moduleid 999999 are left out of the Excel columns.
			dsExcel = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmID & " and isVisible=1 and Moduleid <> 999999", Nothing)
			Dim sbStr As New StringBuilder
			Dim ctr As Int16
			sbStr.Append("Select ")

			For ctr = 0 To dsExcel.Tables(0).Rows.Count - 1
				sbStr.Append(dsExcel.Tables(0).Rows(ctr).Item(1))
				sbStr.Append(" As [")
				' The caption becomes the column alias after the listed characters are stripped,
				' so Sale-Rate/Unit becomes [SaleRateUnit]. This is the same form that the import
				' lookups search for.
				sbStr.Append(Replace(Replace(Replace(Replace(Replace(Replace(Trim(dsExcel.Tables(0).Rows(ctr).Item(0)), "%", ""), "_", ""), ".", ""), ",", ""), "/", ""), "-", ""))
				sbStr.Append("]")
				sbStr.Append(",")
			Next
			sbStr.Append("0 as [IsUpdated] From ")
			sbStr.Append(ds.Tables(0).Rows(0).Item(1))
			ds = New DataSet
			ds = GetDataSet4Query(sbStr.ToString, Nothing)
			Return ds
		Catch ex As Exception
			XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Common), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
	End Function

	''' <summary>
	''' This function is used to export data to Excel.
	''' </summary>
	''' <param name="ModuleName"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function ExportBatchesToExcel(ByVal ModuleName As String, Optional ByVal Mode As Int16 = 0) As DataSet

		Try
			Dim ds As New DataSet
			If Mode = 0 Then
				' This query is run only to learn the table's column list. A DataColumn's Caption
				' defaults to its ColumnName when no caption has been set.
				ds = GetDataSet4Query("select * From Batches where BatchCode=1", Nothing)
			Else
				ds = GetDataSet4Query("Select * From ExpiryBatches where GenBatchCode=1", Nothing)
			End If

			Dim sbStr As New StringBuilder
			Dim ctr As Int16
			sbStr.Append("Select ")

			For ctr = 0 To ds.Tables(0).Columns.Count - 1
				sbStr.Append(ds.Tables(0).Columns(ctr).Caption)
				sbStr.Append(",")
			Next
			' Mode 0 selects from Batches, and any other value selects from ExpiryBatches, each
			' limited to batch code 1.
			sbStr.Append("0 as [IsUpdated] From  ")
			If Mode = 0 Then
				sbStr.Append("Batches where BatchCode=1")
			Else
				sbStr.Append("ExpiryBatches where GenBatchCode=1")
			End If
			ds = New DataSet
			ds = GetDataSet4Query(sbStr.ToString, Nothing)
			Return ds
		Catch ex As Exception
			XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Common), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
	End Function
#End Region

#Region "	Import Excel"

	''' <summary>
	''' This function is used to set the Cell Type for import spreadsheet.
	''' </summary>
	''' <param name="Caption"></param>
	''' <param name="Frmid"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetImportExcelHeaderCellType(ByVal Caption As String, ByVal Frmid As Int16) As CellType.ICellType
		Try
			Dim ds As New DataSet
			' The nested SQL Replace strips the same characters as the export alias, so a header
			' read back from the sheet matches its MasterSettings row.
			ds = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & Frmid & " and Replace(Replace(Replace(Replace(Replace(Replace(DefaultCaption,'%', ''), '_', ''), '.', ''), ',', ''), '/', ''), '-', '')='" & Replace(Caption, "'", "''") & "'", Nothing)
			' Field types 2, 3 and 4 get a numeric cell. Any other type falls through and returns
			' Nothing.
			If Val(ds.Tables(0).Rows(0).Item(2)) = 2 Or Val(ds.Tables(0).Rows(0).Item(2)) = 3 Or Val(ds.Tables(0).Rows(0).Item(2)) = 4 Then
				Dim numcell As New CellType.NumberCellType


				Return numcell
			End If
		Catch ex As Exception
			XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Common), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try

	End Function

	''' <summary>
	''' This function is used to load caption from masterSettings table for import purpose.
	''' </summary>
	''' <param name="FrmId"></param>
	''' <remarks></remarks>
	Public Shared Sub LoadImportHeaderinHastable(ByVal FrmId As Int16)
		Dim ds As DataSet
		Try
			ds = New DataSet
			ds = GetDataSet4Query("Select DefaultCaption,FieldName,FieldType,ParameterValue From MasterSettings where Formid=" & FrmId, Nothing)
			' A new Hashtable replaces any earlier one on every call. A duplicate stripped caption
			' makes Add throw, leaving the table partly filled.
			ImportHeader = New Hashtable
			Dim ctr As Int16
			Dim str As String
			For ctr = 0 To ds.Tables(0).Rows.Count - 1
				str = Replace(Replace(Replace(Replace(Replace(Replace(ds.Tables(0).Rows(ctr).Item(0), "%", ""), "_", ""), ".", ""), ",", ""), "/", ""), "-", "")
				ImportHeader.Add(str, ds.Tables(0).Rows(ctr).Item(1))
			Next
		Catch ex As Exception
			XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Common), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
		Finally
			If Not ds Is Nothing Then
				ds.Dispose()
			End If
		End Try
	End Sub

	Public Shared Function GetFieldNameFromHashtable(ByVal str As String) As String
		' A Hashtable returns Nothing for a missing key, and its default key comparison is
		' case-sensitive.
		Return ImportHeader(str)

	End Function

#End Region

End Class
