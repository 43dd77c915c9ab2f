' Shared helpers for a Windows Forms front end built on DevExpress editors and FarPoint spreads.
' Two methods swap a 15-byte run at offset 4 of a file through raw Win32 file calls. Two others
' read rows from a Jet (Access) file over OLE DB and write a DataSet into a SQL Server table with
' generated commands. Two loaders read master-settings or statistics XML from MasterForm and
' spread its fields over one to three FpSpread grids. The message helpers read the shared
' `msgheader` and `DevExMessageBox` fields, and the settings loader reads `MinLength`.
Option Strict Off
Option Explicit On
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.Shopaid4Sql
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports MSXML2

Partial Public Class FormUtil


    Public Shared customercst As Integer = 1
    ''' <summary>
    ''' Caption for this class's message boxes. It is "Shopaid.Net-DE" when `PackageId` is RCMS or
    ''' REMS, and "Shopaid.Net-RE" for any other package. It is fixed once, when the class is first
    ''' used.
    ''' </summary>
    Public Shared msgheader As String = IIf(Util.PackageId = DataInfo.EnumModule.RCMS Or Util.PackageId = DataInfo.EnumModule.REMS, "Shopaid.Net-DE", "Shopaid.Net-RE")

    ''' <summary>
    ''' The two Load methods declare locals with these same names, so they never read or write these
    ''' shared fields.
    ''' </summary>
    Private Shared Node As IXMLDOMElement
    Private Shared Nodes As IXMLDOMNodeList
    Private Shared MstrForm As MasterForm
    Private Shared MS As MasterSetting
    Private Shared MSCol As MasterSettingCollection
    Private Shared Tbox As TextEdit
    Private Shared Cbox As ComboBoxEdit
    Private Shared LBox As ListBoxControl
    Private Shared CkBox As CheckEdit
    Private Shared CkLstBox As CheckedListBoxControl
    Private Shared Cklstcnt As Long
    Private Shared CklstStr As String
    Private Shared Selitem As NameValuePair
    Public Shared ReportMode As Short
    Private Shared CntRows As Short


    Public Shared KeyCheck As Boolean
    Public Shared KeyCheckDate As Boolean
    Public Shared KeyCheckMove As Boolean
    Public Shared KeyCheckMovePN As Boolean


    Private Const FILE_SHARE_READ As Short = 1
    Private Const FILE_SHARE_WRITE As Short = 2
    Private Const FILE_BEGIN As Short = 0
    ''' <summary>
    ''' Mirrors the Win32 SECURITY_ATTRIBUTES layout of three 32-bit fields. Callers zero the
    ''' descriptor and inherit fields, so the handle is not inheritable and gets default security.
    ''' </summary>
    Private Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure

    ''' <summary>
    ''' Ansi Declare statements, so strings are marshalled one byte per character. That is why a
    ''' 15-character string is written with a byte count of 15.
    ''' </summary>
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    Private Declare Function SetFilePointer Lib "kernel32" (ByVal hFile As Integer, ByVal lDistanceToMove As Integer, ByRef lpDistanceToMoveHigh As Integer, ByVal dwMoveMethod As Integer) As Integer
    Private Declare Function WriteFile Lib "kernel32" (ByVal hFile As Integer, ByVal lpBuffer As String, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' `&amp;H80000000` does not fit a positive Integer, so GENERIC_READ holds a negative value.
    ''' Or-ing it with GENERIC_WRITE still gives the intended access bits.
    ''' </summary>
    Private Const GENERIC_READ As Integer = &H80000000
    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const OPEN_EXISTING As Short = 3

    Private Shared m_CurDir As String
    Public Shared Database As String
    Public Shared ServerIP As String
    Public Shared LoginName As String
    Public Shared RoleID As Integer
    Public Shared UserCon As SqlConnection
    Public Shared DevExMessageBox As XtraMessageBox


    ''' <summary>
    ''' Writes the text "Standard Jet DB" into bytes 4 to 18 of the file at szPath, leaving every
    ''' other byte alone. LockDatabase writes "000000000000000" into the same 15 bytes, so each of
    ''' the two reverses the other. No return value is assigned, so the caller always gets Nothing.
    ''' </summary>
    Public Shared Function UnLockDatabase(ByRef szPath As String)
        On Error GoTo Err_
        Dim SECURITY As SECURITY_ATTRIBUTES
        Dim hFile As Integer
        Dim wb As Integer
        Dim c As Integer

        SECURITY.bInheritHandle = FILE_BEGIN
        SECURITY.lpSecurityDescriptor = FILE_BEGIN
        ' `Len` of the structure gives 12, three 4-byte Integers, which is the size the API
        ' expects in nLength.
        SECURITY.nLength = Len(SECURITY)
        hFile = CreateFile(szPath, GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, SECURITY, OPEN_EXISTING, FILE_BEGIN, FILE_BEGIN)
        ' On failure CreateFile returns INVALID_HANDLE_VALUE (-1), so a negative handle means the
        ' file is missing, locked exclusively or denied. OPEN_EXISTING keeps a missing file from
        ' being created.
        If hFile < 0 Then ' Can't open the file.
            DevExMessageBox.Show("Unable to unlock database.", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End If
        ' Moves to absolute offset 4, with FILE_BEGIN as the move method and 0 for the high part.
        ' The write that follows therefore overwrites exactly bytes 4 to 18.
        c = SetFilePointer(hFile, 4, FILE_BEGIN, FILE_BEGIN)
        wb = WriteFile(hFile, "Standard Jet DB", 15, 0, FILE_BEGIN)
        c = CloseHandle(hFile)
        Exit Function

Err_:
        DevExMessageBox.Show(Err.Description(), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Function

    ''' <summary>
    ''' Write-side twin of UnLockDatabase. It uses the same open flags and offset but writes fifteen
    ''' '0' characters instead of the text.
    ''' </summary>
    Public Shared Function LockDatabase(ByRef szPath As String)
        On Error GoTo Err_
        Dim SECURITY As SECURITY_ATTRIBUTES
        Dim hFile As Integer
        Dim c As Integer

        SECURITY.bInheritHandle = FILE_BEGIN
        SECURITY.lpSecurityDescriptor = FILE_BEGIN
        SECURITY.nLength = Len(SECURITY)
        hFile = CreateFile(szPath, GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, SECURITY, OPEN_EXISTING, FILE_BEGIN, FILE_BEGIN)
        If hFile < 0 Then ' Can't open the file.
            DevExMessageBox.Show("Unable to lock database.", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Function
        End If

        c = SetFilePointer(hFile, 4, FILE_BEGIN, FILE_BEGIN)
        c = WriteFile(hFile, "000000000000000", 15, 0, FILE_BEGIN)
        c = CloseHandle(hFile)
        Exit Function

Err_:
        DevExMessageBox.Show(Err.Description(), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Function

    ''' <summary>
    ''' Fill opens and closes the OLE DB connection itself, so no explicit Open or Close is needed.
    ''' The rows land in a table named "Table" inside the new DataSet. On any error the message is
    ''' shown and the function falls through, returning Nothing, so callers must check for Nothing.
    ''' </summary>
    Public Shared Function GetDataSet4Access(ByVal Query As String, ByVal Path As String) As DataSet
        Try
            Dim ds4acc As DataSet
            Dim Con As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & Path)
            Dim DA4acc As OleDb.OleDbDataAdapter
            ds4acc = New DataSet
            DA4acc = New OleDb.OleDbDataAdapter(Query, Con)
            DA4acc.Fill(ds4acc)
            Return ds4acc
        Catch ex As Exception
            DevExMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed))
        End Try
    End Function

    ''' <summary>
    ''' Empties TableName if it exists, then lets a SqlCommandBuilder push Ds to it. Only rows whose
    ''' RowState is Added become INSERTs; Unchanged rows are not sent. Any failure shows a generic
    ''' message and is rethrown, so a caller-supplied transaction can be rolled back by the caller.
    ''' </summary>
    Public Shared Sub InsertDataFromAccess(ByVal Ds As DataSet, ByVal TableName As String, ByVal SourceTable As String, ByVal TempCon As SqlConnection, Optional ByVal TempTrans As SqlTransaction = Nothing)
        Dim SCom4AccTrans As SqlCommand
        Dim ad4acc As SqlDataAdapter
        Dim cb4acc As SqlCommandBuilder
        Dim sqlins4acc As String
        Dim i As Integer
        Dim ColList As String

        Try
            SCom4AccTrans = New SqlCommand
            SCom4AccTrans.Connection = TempCon
            If Not TempTrans Is Nothing Then
                SCom4AccTrans.Transaction = TempTrans
            End If
            ' Zero means no command timeout, so a large delete or update waits as long as the
            ' server needs.
            SCom4AccTrans.CommandTimeout = 0
            SCom4AccTrans.CommandType = CommandType.Text


            ' The sysobjects check makes the delete a no-op when the user table is absent. A
            ' missing table therefore does not fail here, though the SELECT below would then fail.
            SCom4AccTrans.CommandText = "if exists(Select * from sysobjects where type='U' and id=object_id('" & TableName & "')) Delete From " & TableName
            SCom4AccTrans.ExecuteNonQuery()

            ' `where 1=2` returns no rows, only the column schema. The adapter thus learns the
            ' target columns and key for the command builder without reading existing data.
            SCom4AccTrans.CommandText = "Select * from " & TableName & " where 1=2"
            ad4acc = New SqlDataAdapter
            ad4acc.SelectCommand = SCom4AccTrans
            ad4acc.Fill(Ds)
            cb4acc = New SqlCommandBuilder(ad4acc)
            ad4acc.Update(Ds)
        Catch ex As Exception
            DevExMessageBox.Show("Error in importing File ", "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills SpCtrl1, and optionally spctrl2, with the visible module-0 fields of master form
    ''' FormId. Each field is handed to LoadSpreadSettings, which also receives HMod. Afterwards
    ''' columns 1 and 3 are made unfocusable, column 0 is right-aligned, and the caret starts at row
    ''' 0, column 2. Exceptions are rethrown unchanged.
    ''' </summary>
    Public Shared Sub LoadMasterSettings(ByRef TempCon As Data.IDbConnection, ByVal FormId As Integer, ByRef HMod As Hashtable, ByRef SpCtrl1 As FpSpread, Optional ByRef spctrl2 As FpSpread = Nothing, Optional ByVal MaxRowsinFirstSpread As Integer = Nothing)
        Dim gLn As New GridLine(GridLineType.Flat, Color.FromArgb(224, 224, 224), Color.FromKnownColor(KnownColor.ControlLightLight), Color.FromKnownColor(KnownColor.ControlDark), -1)
        Dim MstForm As MasterForm
        Dim Node As IXMLDOMElement
        Dim Nodes As IXMLDOMNodeList
        Dim TotalNodes As Short
        Dim celType As FarPoint.Win.Spread.CellType.TextCellType
        Dim blflag As Boolean

        Try
            MstForm = New MasterForm("Formid=" & FormId, TempCon, Nothing)
            Dim MasSetXMLStr As String = MstForm.GetMasterSettingsXMLIsland
            Dim DOC As New DOMDocument
            DOC.loadXML(MasSetXMLStr)
            Nodes = DOC.selectNodes("//MasterXMLIsland/MasterField[@IsVisible='-1' and @ModuleId='0']")
            SpCtrl1.ActiveSheet.HorizontalGridLine = gLn
            SpCtrl1.ActiveSheet.VerticalGridLine = gLn

            ' TotalNodes is the split point between the two grids. Form 172, or 12 or fewer
            ' fields, keeps everything in the first grid; otherwise the fields are halved. The
            ' halving converts a Double to Short with banker's rounding: 13 fields give 6.5, then
            ' 6; 15 fields give 7.5, then 8.
            If FormId = 172 Then
                TotalNodes = Nodes.length
            ElseIf Nodes.length <= 12 Then
                TotalNodes = Nodes.length
            Else
                TotalNodes = Nodes.length / 2
                ' When the caller passes a positive cap and the MasterSettingsOrder option is
                ' true, the first grid's share is cut down to that cap. With 30 fields and a cap
                ' of 10, TotalNodes goes from 15 to 10.
                If MaxRowsinFirstSpread > 0 Then
                    If CBool(Util.GetOptionParameter(1, "MasterSettingsOrder", False, False, Nothing, Nothing, Nothing)) And TotalNodes > MaxRowsinFirstSpread Then
                        TotalNodes = MaxRowsinFirstSpread
                    End If
                End If
            End If
            For Each Node In Nodes
                ' The row count is tested before the field is added. Fields keep going to SpCtrl1
                ' until its rows exceed TotalNodes, and every later field goes to spctrl2. If
                ' spctrl2 is Nothing, those fields are silently dropped.
                If SpCtrl1.ActiveSheet.RowCount <= TotalNodes Then
                    FormUtil.LoadSpreadSettings(SpCtrl1, Node, HMod)
                    ' If the TypeofCharCaseUsedinMasters option is non-zero, the newest row's
                    ' column-2 cell gets an upper-casing text type limited to MinLength. For form
                    ' 9 this happens when the grid reaches 4 rows; for every other form, at 3
                    ' rows.
                    If FormId = 9 Then
                        If SpCtrl1.ActiveSheet.RowCount = 4 Then
                            blflag = (Val(Util.GetOptionParameter(1, "TypeofCharCaseUsedinMasters", True, False, Nothing, Nothing, Nothing)) <> 0)
                            If blflag = True Then
                                celType = New FarPoint.Win.Spread.CellType.TextCellType
                                celType.CharacterCasing = CharacterCasing.Upper
                                celType.MaxLength = MinLength
                                SpCtrl1.ActiveSheet.Cells(SpCtrl1.ActiveSheet.RowCount - 1, 2).CellType = celType
                            End If
                        End If
                    Else
                        If SpCtrl1.ActiveSheet.RowCount = 3 Then
                            blflag = (Val(Util.GetOptionParameter(1, "TypeofCharCaseUsedinMasters", True, False, Nothing, Nothing, Nothing)) <> 0)
                            If blflag = True Then
                                celType = New FarPoint.Win.Spread.CellType.TextCellType
                                celType.CharacterCasing = CharacterCasing.Upper
                                celType.MaxLength = MinLength
                                SpCtrl1.ActiveSheet.Cells(SpCtrl1.ActiveSheet.RowCount - 1, 2).CellType = celType
                            End If
                        End If
                    End If
                Else
                    If Not spctrl2 Is Nothing Then
                        spctrl2.Visible = True
                        FormUtil.LoadSpreadSettings(spctrl2, Node, HMod)
                    End If
                End If
            Next

            ' The second grid is only styled when there are more than 12 fields and it was made
            ' visible by receiving at least one field.
            If Not spctrl2 Is Nothing And Nodes.length > 12 Then
                spctrl2.ActiveSheet.HorizontalGridLine = gLn
                spctrl2.ActiveSheet.VerticalGridLine = gLn
                If spctrl2.Visible Then
                    spctrl2.ActiveSheet.Cells(0, 1, spctrl2.ActiveSheet.RowCount - 1, 1).CanFocus = False
                    spctrl2.ActiveSheet.Cells(0, 3, spctrl2.ActiveSheet.RowCount - 1, 3).CanFocus = False
                    spctrl2.ActiveSheet.Columns(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    spctrl2.EditModePermanent = False
                    spctrl2.EditModeReplace = True
                End If
            End If

            If SpCtrl1.ActiveSheet.RowCount > 0 Then
                SpCtrl1.ActiveSheet.Columns(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                SpCtrl1.ActiveSheet.Cells(0, 1, SpCtrl1.ActiveSheet.RowCount - 1, 1).CanFocus = False
                SpCtrl1.ActiveSheet.Cells(0, 3, SpCtrl1.ActiveSheet.RowCount - 1, 3).CanFocus = False
                SpCtrl1.Focus()
                SpCtrl1.ActiveSheet.SetActiveCell(0, 2)
                SpCtrl1.EditModePermanent = False
                SpCtrl1.EditModeReplace = True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the statistics grids for FormId from MasterForm.GetMasterStatisticInfo. It clears the
    ''' row counts of the first three grids, applies the shared grid line, and centres column
    ''' headers 0 and 1. Exceptions are rethrown unchanged.
    ''' </summary>
    Public Shared Sub LoadMasterStatistic(ByRef TempCon As Data.IDbConnection, ByVal FormId As Integer, ByRef HSt As Hashtable, ByRef SpCtrl1 As FpSpread, Optional ByRef spctrl2 As FpSpread = Nothing, Optional ByRef spctrl3 As FpSpread = Nothing, Optional ByRef spctrl4 As FpSpread = Nothing)
        Dim MstForm As MasterForm
        Dim Node As IXMLDOMElement
        Dim Nodes As IXMLDOMNodeList
        Dim i As Integer
        Dim TotalNodes As Short
        Dim gLn As New GridLine(GridLineType.Flat, Color.FromArgb(224, 224, 224), Color.FromKnownColor(KnownColor.ControlLightLight), Color.FromKnownColor(KnownColor.ControlDark), -1)
        Try
            MstForm = New MasterForm(TempCon, Nothing)
            Dim MasStatXMLStr As String = MstForm.GetMasterStatisticInfo(FormId)
            Dim DOC As New DOMDocument
            DOC.loadXML(MasStatXMLStr)
            SpCtrl1.ActiveSheet.RowCount = 0
            If Not spctrl2 Is Nothing Then
                spctrl2.ActiveSheet.RowCount = 0
            End If
            If Not spctrl3 Is Nothing Then
                spctrl3.ActiveSheet.RowCount = 0
            End If
            SpCtrl1.ActiveSheet.HorizontalGridLine = gLn
            SpCtrl1.ActiveSheet.VerticalGridLine = gLn

            ' Forms 1, 2 and 8 place fields by their Type attribute: type 1 goes to SpCtrl1, type
            ' 2 to spctrl2, type 3 to spctrl3. For these forms spctrl2 and spctrl3 must not be
            ' Nothing. On form 1 only, type-3 fields use LoadStatisticSettings with a running
            ' index instead of LoadStatSpreadSettings.
            If FormId = 1 Or FormId = 2 Or FormId = 8 Then
                'SpCtrl1
                Nodes = DOC.selectNodes("//MasterStatisticXML/MasterField[@Type=1 and @ModuleId=0]")
                i = 0
                For Each Node In Nodes
                    FormUtil.LoadStatisticSettings(SpCtrl1, Node, HSt, 0, i, 0)
                    i = i + 1
                Next


                'spctrl2
                Nodes = DOC.selectNodes("//MasterStatisticXML/MasterField[@Type=2 and @ModuleId=0]")
                i = 0
                If FormId = 1 Then
                    For Each Node In Nodes
                        FormUtil.LoadStatSpreadSettings(spctrl2, Node, HSt)
                    Next
                Else
                    For Each Node In Nodes
                        FormUtil.LoadStatSpreadSettings(spctrl2, Node, HSt)
                    Next
                End If

                'spctrl3
                Nodes = DOC.selectNodes("//MasterStatisticXML/MasterField[@Type=3 and @ModuleId=0]")
                i = 0
                If FormId = 1 Then
                    spctrl3.ActiveSheet.HorizontalGridLine = gLn
                    spctrl3.ActiveSheet.VerticalGridLine = gLn
                    For Each Node In Nodes
                        FormUtil.LoadStatisticSettings(spctrl3, Node, HSt, 0, i, 0)
                        i = i + 1
                    Next
                Else
                    For Each Node In Nodes
                        FormUtil.LoadStatSpreadSettings(spctrl3, Node, HSt)
                    Next
                End If


            Else
                ' TotalNodes stays 0 unless there are more than 15 fields. With 0, the `TotalNodes
                ' < 9` test sends every field to SpCtrl1, and i counts on without ever resetting.
                Nodes = DOC.selectNodes("//MasterStatisticXML/MasterField[@ModuleId=0]")
                If Nodes.length > 15 Then
                    TotalNodes = Nodes.length / 2
                End If
                i = 0
                For Each Node In Nodes
                    ' The split only happens when TotalNodes is at least 9, which needs 18 or more
                    ' fields. With 20 fields TotalNodes is 10: the first 10 go to SpCtrl1 with i
                    ' from 0 to 9, i resets, and the rest go to spctrl2 starting again at i = 0.
                    ' With 16 or 17 fields TotalNodes is 8, so all fields stay in SpCtrl1 but i
                    ' still wraps every 8.
                    If SpCtrl1.ActiveSheet.RowCount < TotalNodes Or TotalNodes < 9 Then
                        FormUtil.LoadStatisticSettings(SpCtrl1, Node, HSt, 0, i, 0)
                        i = i + 1
                    Else
                        spctrl2.Visible = True
                        FormUtil.LoadStatisticSettings(spctrl2, Node, HSt, 0, i, 0)
                        i = i + 1
                    End If
                    If i = TotalNodes Then i = 0
                Next
            End If

            SpCtrl1.ActiveSheet.ColumnHeader.Columns(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            SpCtrl1.ActiveSheet.ColumnHeader.Columns(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            SpCtrl1.ActiveSheet.HorizontalGridLine = gLn
            SpCtrl1.ActiveSheet.VerticalGridLine = gLn
            If Not spctrl2 Is Nothing Then
                spctrl2.ActiveSheet.ColumnHeader.Columns(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                spctrl2.ActiveSheet.ColumnHeader.Columns(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                spctrl2.ActiveSheet.HorizontalGridLine = gLn
                spctrl2.ActiveSheet.VerticalGridLine = gLn
            End If
            If Not spctrl3 Is Nothing Then
                spctrl3.ActiveSheet.ColumnHeader.Columns(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                spctrl3.ActiveSheet.ColumnHeader.Columns(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Resolves Systemname through DNS and returns the text of the last address in the list. An
    ''' empty address list gives "". On failure it returns the exception message instead of an
    ''' address, so the result can be non-IP text.
    ''' </summary>
    Public Shared Function GetAllIP(ByVal Systemname As String) As String
        Dim ip As String = ""
        Dim s As Object
        Dim i As New String(CType("", Char()))
        i = Systemname

        Try
            Dim host As System.Net.IPHostEntry
            Dim Ips() As Net.IPAddress
            host = Net.Dns.GetHostByName(i)
            Ips = host.AddressList
            For Each s In Ips
                ip = s.ToString
            Next
        Catch ex As Exception
            Return ex.Message
        End Try
        Return ip
    End Function

    ''' <summary>
    ''' Sends one ICMP echo through the VB My.Computer.Network helper and returns whether a reply
    ''' came back. There is no error handling here, so exceptions from the ping reach the caller.
    ''' </summary>
    Public Shared Function IsConnected(ByVal ip As String) As Boolean
        Return My.Computer.Network.Ping(ip)
    End Function

    ''' <summary>
    ''' Used by LoadMasterSettings as the MaxLength of the upper-cased text cells. It is 0 until
    ''' some caller assigns it.
    ''' </summary>
    Public Shared MinLength As Integer

    Public Shared ITtime As Date
End Class
