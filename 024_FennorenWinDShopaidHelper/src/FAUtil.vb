' Links master records to financial-accounting ledgers and statistics through stored procedures,
' and lines up two hierarchical grids. CreateFALinkedLedgers, UpdateFAStatistics and IsDeletable
' first read option 9, Live Statistics Updation In FacPack. When that option is off, they return
' True without touching the database. Otherwise they pass the caller's connection and optional
' transaction to the stored-procedure helpers and show any error in a message box instead of
' throwing. setSpread works only on the two FarPoint sheets it is given.
Imports System.Windows.Forms
Imports namefields4MCL

Public Class FAUtil
    Public Shared DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    ''' <summary>
    ''' Caption for the message boxes. It is one name when PackageId is 1 or 6 and another
    ''' otherwise, and it is fixed once when the class is first used.
    ''' </summary>
    Public Shared msgheader As String = IIf(PackageId = 1 Or PackageId = 6, "Shopaid.Net-DE", "Shopaid.Net-RE")

    Public Shared Function CreateFALinkedLedgers(ByVal nMaster As FALEDGERMASTEREnum, ByVal sCode As String, ByVal sDescription As String, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal nMode As Integer = 0) As Boolean
        Try
            Dim bLS As Boolean = GetOptionParameter(9, "Live Statistics Updation In FacPack", False, False, Nothing, Nothing, Nothing)
            If bLS = False Then Return True
            ' A blank code or the literal 0 is refused before any procedure runs, and so is a
            ' blank description.
            If sCode = "" Or sCode = "0" Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Unable to Create FA Linked Ledgers " + vbCrLf + "Valid Code Required", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Trim(sDescription) = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Unable to Create FA Linked Ledgers " + vbCrLf + "Valid Description Required", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Dim mp As New MyParameterCollection
            mp.Add(New MyParameter("@Code", sCode))
            mp.Add(New MyParameter("@Desc", sDescription))
            ' Each master type maps to its own procedure, which receives @Code and @Desc. A value
            ' not listed here runs nothing and still returns True.
            If nMaster = FALEDGERMASTEREnum.TAX Then
                ExecuteSP("dsp_FATaxLedgers", mp, Con, Trans)
            ElseIf nMaster = FALEDGERMASTEREnum.CUSTOMER Then
                ExecuteSP("dsp_FACustomerLedgers", mp, Con, Trans)
            ElseIf nMaster = FALEDGERMASTEREnum.SUPPLIER Then
                ExecuteSP("dsp_FASupplierLedgers", mp, Con, Trans)
            ElseIf nMaster = FALEDGERMASTEREnum.CREDITDEBITMASTER Then
                ExecuteSP("dsp_FACreditDebitMasterLedgers", mp, Con, Trans)
            ElseIf nMaster = FALEDGERMASTEREnum.BANK Then
                ' Bank ledgers need two calls in this order: the group setup procedure first, then
                ' the ledger procedure.
                ExecuteSP("dsp_FaInitBankGroup", mp, Con, Trans)
                ExecuteSP("dsp_FABankLedgers", mp, Con, Trans)
            ElseIf nMaster = FALEDGERMASTEREnum.PETTYCASH Then
                ' Only petty cash sends the extra @nMode parameter.
                mp.Add(New MyParameter("@nMode", nMode))
                ExecuteSP("dsp_FAPettyCashLedgers", mp, Con, Trans)
            ElseIf nMaster = FALEDGERMASTEREnum.TERMINALLEDGERS Then
                ExecuteSP("dsp_FATerminalLedgers", mp, Con, Trans)
            End If
            Return True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The string "0" converts to the Boolean False.
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Sends one voucher's number, date, type and mode to Dsp_FAUpdateStatistics. The returned
    ''' DataSet is discarded, so True means only that no exception occurred.
    ''' </summary>
    Public Shared Function UpdateFAStatistics(ByVal nTransType As FAUPDATIONTYPE, ByVal nVoucherType As FAVOUCHERTYPE, ByVal sTransNo As String, ByVal dTransDate As Date, Optional ByVal Con As IDbConnection = Nothing, Optional ByVal Trans As IDbTransaction = Nothing) As Boolean
        Try
            Dim bLS As Boolean = GetOptionParameter(9, "Live Statistics Updation In FacPack", False, False, Nothing, Nothing, Nothing)
            If bLS = False Then Return True
            Dim mp As New MyParameterCollection
            mp.Add(New MyParameter("@VoucherNo", sTransNo))
            mp.Add(New MyParameter("@VoucherDate", dTransDate))
            mp.Add(New MyParameter("@VoucherId", nVoucherType))
            mp.Add(New MyParameter("@Mode", nTransType))
            Dim Ds As New DataSet
            Ds = GetDataSet4SP("Dsp_FAUpdateStatistics", mp, Con, Trans)
            Return True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), "FALinking", MessageBoxButtons.OK)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Pads two sheets so that each level value, held in Col1 of Sp1 and Col2 of Sp2, takes up the
    ''' same number of rows in both. The rows are expected to be grouped by level in ascending
    ''' order, because each sheet's last row gives its highest level and the larger of the two is
    ''' used. The MaxLevels argument is overwritten.
    ''' </summary>
    Public Shared Sub setSpread(ByVal Sp1 As FarPoint.Win.Spread.FpSpread, ByVal Sp2 As FarPoint.Win.Spread.FpSpread, ByVal Col1 As Int16, ByVal Col2 As Int16, Optional ByVal MaxLevels As Int16 = 0)
        Try
            Dim iCnt As Int32
            Dim nVal As Int16
            Dim nColv As Int32
            Dim pRow, iRow As Int16
            Dim pcode As Int32
            Dim oCntr As Int32
            Dim maxp As Int16
            Dim maxi As Int16
            pRow = -1 : iRow = -1
            MaxLevels = IIf(Sp1.ActiveSheet.Cells(Sp1.ActiveSheet.RowCount - 1, Col1).Value > Sp2.ActiveSheet.Cells(Sp2.ActiveSheet.RowCount - 1, Col2).Value, Sp1.ActiveSheet.Cells(Sp1.ActiveSheet.RowCount - 1, Col1).Value, Sp2.ActiveSheet.Cells(Sp2.ActiveSheet.RowCount - 1, Col2).Value)
            ' For each level, the scan starts just after the previous group, counts the
            ' consecutive matching rows and remembers the last one. For example, if level 1 has
            ' three rows in Sp1 and one in Sp2, two blank rows go into Sp2 right after its level-1
            ' row. A level missing from a sheet leaves pRow or iRow unchanged, so that sheet's
            ' padding lands after its previous group.
            For nColv = 0 To MaxLevels
                maxp = 0 : maxi = 0
                pcode = nColv
                For oCntr = pRow + 1 To Sp1.ActiveSheet.Rows.Count - 1
                    If Sp1.ActiveSheet.Cells(oCntr, Col1).Value = pcode Then
                        maxp = maxp + 1
                        pRow = oCntr
                        If oCntr < Sp1.ActiveSheet.Rows.Count - 1 Then If Sp1.ActiveSheet.Cells(oCntr + 1, Col1).Value <> pcode Then Exit For
                    End If
                Next
                For oCntr = iRow + 1 To Sp2.ActiveSheet.Rows.Count - 1
                    If Sp2.ActiveSheet.Cells(oCntr, Col2).Value = pcode Then
                        maxi = maxi + 1
                        iRow = oCntr
                        If oCntr < Sp2.ActiveSheet.Rows.Count - 1 Then If Sp2.ActiveSheet.Cells(oCntr + 1, Col2).Value <> pcode Then Exit For
                    End If
                Next
                nVal = IIf(maxp > maxi, maxp, maxi)
                ' Inserted rows carry no level value, so the next level's scan passes over them.
                If nVal - maxp > 0 Then Sp1.ActiveSheet.AddRows(pRow + 1, nVal - maxp)
                If nVal - maxi > 0 Then Sp2.ActiveSheet.AddRows(iRow + 1, nVal - maxi)
            Next
            nColv = 0
            ' Finds the rightmost column labelled DRILLDOWN in Sp1, ignoring case, and uses that
            ' index in both sheets. A match at column 0 is treated as not found because of the
            ' check below. Empty cells in that column are set to 2.
            For iCnt = Sp1.ActiveSheet.ColumnCount - 1 To 0 Step -1
                If UCase(Sp1.ActiveSheet.Columns(iCnt).Label) = "DRILLDOWN" Then
                    nColv = iCnt
                    Exit For
                End If
            Next
            If nColv <> 0 Then
                For iCnt = 0 To Sp1.ActiveSheet.RowCount - 1
                    If Sp1.ActiveSheet.Cells(iCnt, nColv).Value Is Nothing Then Sp1.ActiveSheet.Cells(iCnt, nColv).Value = 2
                Next
                For iCnt = 0 To Sp2.ActiveSheet.RowCount - 1
                    If Sp2.ActiveSheet.Cells(iCnt, nColv).Value Is Nothing Then Sp2.ActiveSheet.Cells(iCnt, nColv).Value = 2
                Next
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Calls dsp_FAIsDeletable with the master type, the code and the current date. Any row in the
    ''' first returned table gives False, and an empty table gives True. A blank or 0 code shows a
    ''' message and returns False, and an error returns "0", which converts to False.
    ''' </summary>
    Public Shared Function IsDeletable(ByVal nMaster As FALEDGERMASTEREnum, ByVal sCode As String, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Boolean
        Try
            Dim bLS As Boolean = GetOptionParameter(9, "Live Statistics Updation In FacPack", False, False, Nothing, Nothing, Nothing)
            If bLS = False Then Return True
            If sCode = "" Or sCode = "0" Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Unable to Inactivate FA Linked Ledgers " + vbCrLf + "Valid Code Required", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Dim mp As New MyParameterCollection
            mp.Add(New MyParameter("@Mode", nMaster))
            mp.Add(New MyParameter("@Code", sCode))
            mp.Add(New MyParameter("@Date", GetDate(Nothing, Nothing, "")))
            Dim Ds As New DataSet
            Ds = GetDataSet4SP("dsp_FAIsDeletable", mp, Con, Trans)
            Dim Dt As DataTable
            Dt = Ds.Tables(0)
            If Dt.Rows.Count > 0 Then Return False
            If Dt.Rows.Count = 0 Then Return True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return "0"
        End Try
    End Function
End Class
