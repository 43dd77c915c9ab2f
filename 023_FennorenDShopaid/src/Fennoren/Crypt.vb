Imports Fennoren.DShopaid
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Management
Imports System.Data.SqlClient

Namespace Global.Fennoren
''' <summary>
''' Identifies the machine and encodes license data. GetHardDiskNumber asks the primary IDE disk for
''' its serial through a SMART sequence of open, version, enable and identify, where each step gates
''' the next, and falls back to part of the network adapter address when that yields nothing. The
''' scramble pairs are position-keyed character substitutions between two alphabets, and each
''' decoder only inverts the encoder that used the same alphabets and offset pattern. The license
''' routines combine an issue date, the tail of a license number and an expiry date by digit-pair
''' arithmetic modulo 100, then scramble the sixteen resulting digits in two halves of eight. No
''' instance state is kept, so the methods share only the constants and native declarations.
''' Separate helpers rewrite one row in two buffer tables and change the system short-date format.
''' </summary>
Public Class Crypt
    ''' <summary>
    ''' S1 to S4 repeat the offset pattern and the alphabets that the SCRAMBLEONE and SCRAMBLETWO
    ''' pairs spell out as literals, so editing these constants does not change those methods.
    ''' </summary>
    Private Const S1 As String = "02A110220A100211"
    Private Const S2 As String = "q1Zs2pcY3XAz9wdBgl8Ct7We4Vko5U6TmfaDjSxEnRFuQGiPHbINrOJhMvKLy ,@~`_=%*#^?/():0-&!{}|.+;$[]'<>\"
    Private Const S3 As String = "6GblEXr2cAmFsN3YdBaWk7ePCjR9iMuDtZ1QvHf8yqgL4xIwUh5JTpVnSKzoO?%,@~`_=*#^/()&0:;.|!{}\+$[]<>'"
    Private Const S4 As String = "6bGlXEr2dYaBkW7ePCjRcmAsFN39iuMDtZ1vQfH8ygqL4xwIUh5TJpVnKSzoO?%,@~`_=*#^/()&0:;.|!{}+$[]'<>\"
    ''' <summary>
    ''' LS2 and LS3 are the source and target alphabets of LICSCRAMBLE and LICUNSCRAMBLE; LS1 has
    ''' the same text as the offset pattern those methods read inline.
    ''' </summary>
    Private Const LS1 As String = "02A110220A100211"
    Private Const LS2 As String = "q1ZLS2pcY.3XAz9wdBgl8Ct7We4Vko5U6TmfaDjSxEnRFuQGiPHbINrOJhMvKLy0?-%*"
    Private Const LS3 As String = "6GblEXr2.cAmFsN3YdBaWk7ePCjR9iMuDtZ1QvHf8yqgL4xIwUh5JTpVnSKzoO0?-%*"
    Private Const LS4 As String = "6bGlXEr2d.YaBkW7ePCjRcmAsFN39iuMDtZ1vQfH8ygqL4xwIUh5TJpVnKSzoO0?-%*"
    ''' <summary>
    ''' WS1 is the per-position offset pattern of the wholesale and HD scramblers, where a digit d
    ''' shifts by d + 1 and A shifts by zero; WS2 is their shared source alphabet, WS3 the HD target
    ''' and RS3vb the wholesale target.
    ''' </summary>
    Private Const WS1 As String = "2A0201102A21A001"
    Private Const WS2 As String = "q1Zs2pcY3XAz9wdBgl8Ct7We4Vk5U6TmfaDjSxEnRFuQGiPHbINrJhMvKLy0Oo"
    Private Const WS3 As String = "XsFPnItRrAJSuEmNqWUGpMYDLQ873216594HvKBzVwCyZTdicljaxhebgfk0O&%*?o"
    Private Const RS3vb As String = "6GblEXr2cAmFsN3YdBaWk7ePCjR9iMuDtZ1QvHf8yqgL4xIwUh5JTpVnSKzoO?%*&0"
    ''' <summary>
    ''' PS1 has the same text as WS1, and WholeSaleUnScramble reads PS1 while WholeSaleScramble
    ''' reads WS1, so the pair stays inverse only while both strings match; PS2 and PS3 serve the
    ''' Print scramblers.
    ''' </summary>
    Private Const PS1 As String = "2A0201102A21A001"
    Private Const PS2 As String = "q1Zs2pcY3XAz9wdBgl8Ct7We4Vko5U6TmfaDjSxEnRFuQGiPHbINrOJhMvKLy ,@~`_=%*#^?/():0-&!{}|.+;$[]'<>\"
    Private Const PS3 As String = "6GblEXr2cAmFsN3YdBaWk7ePCjR9iMuDtZ1QvHf8yqgL4xIwUh5JTpVnSKzoO?%,@~`_=*#^/()&0:;.|!{}\+$[]<>'"
    Private Const PS4 As String = "6bGlXEr2dYaBkW7ePCjRcmAsFN39iuMDtZ1vQfH8ygqL4xwIUh5TJpVnKSzoO?%,@~`_=*#^/()&0:;.|!{}+$[]'<>\"

    ''' <summary>
    ''' Runs one NetBIOS command described by the control block and returns its status byte;
    ''' fGetMacAddress calls it once to reset and once to read adapter status.
    ''' </summary>
    Private Declare Function Netbios Lib "netapi32" _
               (ByRef pncb As NET_CONTROL_BLOCK) As Byte

    ''' <summary>
    ''' Maps RtlMoveMemory, which fGetMacAddress and IdentifyDrive use to copy raw native bytes into
    ''' managed structures.
    ''' </summary>
    Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" _
               (ByRef hpvDest As Object, ByVal hpvSource As Integer, ByVal cbCopy As Integer)

    Private Declare Function GetProcessHeap Lib "kernel32" () As Integer

    ''' <summary>
    ''' The heap calls hand back and take raw 32-bit addresses as Integer, matching the Integer
    ''' buffer field of NET_CONTROL_BLOCK.
    ''' </summary>
    Private Declare Function HeapAlloc Lib "kernel32" (ByVal hHeap As Integer, _
                                                       ByVal dwFlags As Integer, _
                                                       ByVal dwBytes As Integer) _
               As Integer

    Private Declare Function HeapFree Lib "kernel32" (ByVal hHeap As Integer, _
                                                      ByVal dwFlags As Integer, _
                                                      ByRef lpMem As Object) As Integer

    ''' <summary>
    ''' Returns a device handle, or -1 on failure, which GetDriveInfo tests before issuing any drive
    ''' command.
    ''' </summary>
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, _
                                                                            ByVal dwDesiredAccess As Integer, _
                                                                            ByVal dwShareMode As Integer, _
                                                                            ByRef lpSecurityAttributes As Object, _
                                                                            ByVal dwCreationDisposition As Integer, _
                                                                            ByVal dwFlagsAndAttributes As Integer, _
                                                                            ByVal hTemplateFile As Integer) As Integer

    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' Carries the three SMART requests; a nonzero return means the driver accepted the request.
    ''' </summary>
    Private Declare Function DeviceIoControl Lib "kernel32" (ByVal hDevice As Integer, _
                                                             ByVal dwIoControlCode As Integer, _
                                                             ByRef lpInBuffer As Object, _
                                                             ByVal nInBufferSize As Integer, _
                                                             ByRef lpOutBuffer As Object, _
                                                             ByVal nOutBufferSize As Integer, _
                                                             ByRef lpBytesReturned As Integer, _
                                                             ByRef lpOverlapped As Object) As Integer

    ''' <summary>
    ''' Fills OSVERSIONINFO, whose size field must be set before the call.
    ''' </summary>
    Private Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByRef LpVersionInformation As OSVERSIONINFO) As Integer

    ''' <summary>
    ''' Changes a locale setting system-wide; only UpdateRegionalSetting calls it.
    ''' </summary>
    Private Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String) As Boolean

    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer

    ' Constants
    Private Const NCBNAMSZ As Integer = 16
    ''' <summary>
    ''' NetBIOS command codes: 50 resets a LAN adapter and 51 asks for adapter status. NCBNAMSZ,
    ''' sixteen, is also reused below as the scrambler block length, the license digit count, the
    ''' drive-select bit and the output header size.
    ''' </summary>
    Private Const NCBENUM As Integer = 55
    Private Const NCBRESET As Integer = 50
    Private Const NCBASTAT As Integer = 51
    ''' <summary>
    ''' Zero-filled allocation, so the status buffer holds no stale bytes where NetBIOS writes less
    ''' than its full size.
    ''' </summary>
    Private Const HEAP_ZERO_MEMORY As Integer = &H8
    Private Const HEAP_GENERATE_EXCEPTIONS As Integer = &H4

    Private Const GENERIC_READ As Integer = &H80000000
    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const FILE_SHARE_READ As Short = &H1S
    Private Const FILE_SHARE_WRITE As Short = &H2S
    Private Const OPEN_EXISTING As Short = 3
    Private Const CREATE_NEW As Short = 1
    Private Const INVALID_HANDLE_VALUE As Short = -1
    Private Const VER_PLATFORM_WIN32_NT As Short = 2
    ''' <summary>
    ''' One 512-byte identify sector plus a 16-byte header of buffer size and driver status makes
    ''' the 528-byte output buffer that IdentifyDrive passes.
    ''' </summary>
    Private Const IDENTIFY_BUFFER_SIZE As Short = 512
    Private Const OUTPUT_DATA_SIZE As Integer = 528
    ''' <summary>
    ''' ATA commands: &amp;HEC is IDENTIFY DEVICE and &amp;HB0 is SMART, which the drive accepts
    ''' only with &amp;H4F and &amp;HC2 in the cylinder registers; &amp;HD8 is the SMART feature
    ''' that enables operations.
    ''' </summary>
    Private Const IDE_ID_FUNCTION As Short = &HECS
    Private Const IDE_EXECUTE_SMART_FUNCTION As Short = &HB0S
    Private Const SMART_CYL_LOW As Short = &H4FS
    Private Const SMART_CYL_HI As Short = &HC2S
    Private Const SMART_ENABLE_SMART_OPERATIONS As Short = &HD8S
    ''' <summary>
    ''' Device I/O control codes for reading the SMART version, sending a drive command and
    ''' receiving drive data.
    ''' </summary>
    Private Const DFP_GET_VERSION As Integer = &H74080
    Private Const DFP_SEND_DRIVE_COMMAND As Integer = &H7C084
    Private Const DFP_RECEIVE_DRIVE_DATA As Integer = &H7C088
    ''' <summary>
    ''' Locale field for the short date pattern, plus the message and broadcast handle PostMessage
    ''' uses to tell top-level windows that settings changed.
    ''' </summary>
    Private Const LOCALE_SSHORTDATE As Short = &H1FS
    Private Const WM_SETTINGCHANGE As Short = &H1AS
    Private Const HWND_BROADCAST As Integer = &HFFFF

#Region "NicMacCode"
    ''' <summary>
    ''' Layout of the NetBIOS adapter status reply; its first six bytes are the adapter's hardware
    ''' address, which fGetMacAddress formats.
    ''' </summary>
    Private Structure ADAPTER_STATUS
        <VBFixedArray(5)> Public adapter_address() As Byte
        Public rev_major As Byte
        Public reserved0 As Byte
        Public adapter_type As Byte
        Public rev_minor As Byte
        Public duration As Short
        Public frmr_recv As Short
        Public frmr_xmit As Short
        Public iframe_recv_err As Short
        Public xmit_aborts As Short
        Public xmit_success As Integer
        Public recv_success As Integer
        Public iframe_xmit_err As Short
        Public recv_buff_unavail As Short
        Public t1_timeouts As Short
        Public ti_timeouts As Short
        Public Reserved1 As Integer
        Public free_ncbs As Short
        Public max_cfg_ncbs As Short
        Public max_ncbs As Short
        Public xmit_buf_unavail As Short
        Public max_dgram_size As Short
        Public pending_sess As Short
        Public max_cfg_sess As Short
        Public max_sess As Short
        Public max_sess_pkt_size As Short
        Public name_count As Short
        Public Sub Initialize()
            ReDim adapter_address(5)
        End Sub
    End Structure

    ''' <summary>
    ''' One NetBIOS name entry: sixteen name bytes plus a number and flags.
    ''' </summary>
    Private Structure NAME_BUFFER
        <VBFixedArray(NCBNAMSZ - 1)> Public name_() As Byte
        Public name_num As Byte
        Public name_flags As Byte
        Public Sub Initialize()
            ReDim name_(NCBNAMSZ - 1)
        End Sub
    End Structure

    ''' <summary>
    ''' Adapter status followed by room for thirty name entries; its Len gives the byte count
    ''' fGetMacAddress allocates and copies.
    ''' </summary>
    Private Structure ASTAT
        Public adapt As ADAPTER_STATUS
        <VBFixedArray(29)> Public NameBuff() As NAME_BUFFER
        Public Sub Initialize()
            adapt.Initialize()
            ReDim NameBuff(29)
        End Sub
    End Structure

    ''' <summary>
    ''' NetBIOS control block; ncb_buffer holds a raw heap address as Integer and ncb_length its
    ''' size, while the two name fields are marshalled as fixed sixteen-character arrays.
    ''' </summary>
    Private Structure NET_CONTROL_BLOCK
        Public ncb_command As Byte
        Public ncb_retcode As Byte
        Public ncb_lsn As Byte
        Public ncb_num As Byte
        Public ncb_buffer As Integer
        Public ncb_length As Short
        <VBFixedString(NCBNAMSZ), System.Runtime.InteropServices.MarshalAs(UnmanagedType.ByValArray, SizeConst:=NCBNAMSZ)> Public ncb_callname() As Char
        <VBFixedString(NCBNAMSZ), System.Runtime.InteropServices.MarshalAs(UnmanagedType.ByValArray, SizeConst:=NCBNAMSZ)> Public ncb_name() As Char
        Public ncb_rto As Byte
        Public ncb_sto As Byte
        Public ncb_post As Integer
        Public ncb_lana_num As Byte
        Public ncb_cmd_cplt As Byte
        <VBFixedArray(9)> Public ncb_reserve() As Byte
        Public ncb_event As Integer
        Public Sub Initialize()
            ReDim ncb_reserve(9)
        End Sub
    End Structure

#End Region

    ''' <summary>
    ''' Returns the trimmed serial of the primary master disk, or the last eight hex digits of an
    ''' IP-enabled adapter's address when the disk path gives nothing. Any exception from the disk
    ''' path is swallowed, and a default DRIVE_INFO has a Nothing serial that Trim turns into an
    ''' empty string, so both kinds of failure reach the fallback. The result can still be Nothing
    ''' when no adapter qualifies.
    ''' </summary>
    Public Function GetHardDiskNumber() As String
        Dim retstr As String
        Try

            Dim DI As DRIVE_INFO
            DI = GetDriveInfo(IDE_DRIVE_NUMBER.PRIMARY_MASTER)
            retstr = Trim(DI.SerialNumber)
        Catch ex As Exception
            'Hard disk number is not available
        End Try

        ' VB string comparison treats Nothing as equal to "", so an unset retstr also triggers the
        ' fallback.
        If retstr = "" Then 'No access to the physical disk number
            retstr = GetMACAddress()
        End If

        Return retstr

    End Function

    ''' <summary>
    ''' Opens the drive, then asks for the SMART version, enables SMART and sends IDENTIFY, with
    ''' each step running only if the one before succeeded. On any failure the function value is
    ''' never assigned and the caller gets a default DRIVE_INFO. The handle is closed after the
    ''' checks on every path.
    ''' </summary>
    Private Function GetDriveInfo(ByRef drvNumber As IDE_DRIVE_NUMBER) As DRIVE_INFO
        Dim hDrive As Integer = SmartOpen(drvNumber)
        If Not hDrive = -1 Then
            If SmartGetVersion(hDrive) Then
                Dim DI As DRIVE_INFO

                DI.bDriveType = 0
                DI.NumAttributes = 0
                ReDim DI.Attributes(0)

                DI.bDriveType = 1

                If SmartCheckEnabled(hDrive, drvNumber) Then
                    If IdentifyDrive(hDrive, IDE_ID_FUNCTION, drvNumber, DI) Then
                        GetDriveInfo = DI
                    End If
                End If
            End If
        End If
        CloseHandle(hDrive)
    End Function

    ''' <summary>
    ''' Sends IDENTIFY through the receive-data control code as a one-sector request with
    ''' drive-select register &amp;HA0, receives the 528-byte reply into b, and fills Model and
    ''' SerialNumber from offset sixteen of b. Returns False and leaves DI untouched when the call
    ''' fails.
    ''' </summary>
    Private Function IdentifyDrive(ByVal hDrive As Integer, ByVal IDCmd As Byte, ByVal drvNumber As IDE_DRIVE_NUMBER, ByRef DI As DRIVE_INFO) As Boolean
        Dim b(OUTPUT_DATA_SIZE - 1) As Byte
        Dim dwBytesReturned As Integer
        Dim Result As Boolean
        Dim IDE_ID As IDSECTOR

        Dim InParam As SENDCMDINPARAMS

        InParam.cBufferSize = IDENTIFY_BUFFER_SIZE
        InParam.bDriveNumber = drvNumber
        InParam.irDriveRegs.bFeaturesReg = 0
        InParam.irDriveRegs.bSectorCountReg = 1
        InParam.irDriveRegs.bSectorNumberReg = 1
        InParam.irDriveRegs.bCylLowReg = 0
        InParam.irDriveRegs.bCylHighReg = 0
        InParam.irDriveRegs.bDriveHeadReg = &HA0

        ' Before NT the slave bit is set by hand: an odd drive number ORs 1 × 16 into &HA0, giving
        ' &HB0, while an even one leaves &HA0.
        If Not IsWinNT4Plus() Then
            InParam.irDriveRegs.bDriveHeadReg = InParam.irDriveRegs.bDriveHeadReg Or CShort(drvNumber And 1) * NCBNAMSZ
        End If

        InParam.irDriveRegs.bCommandReg = IDCmd

        If DeviceIoControl(hDrive, DFP_RECEIVE_DRIVE_DATA, InParam, Len(InParam) - 4, b(0), OUTPUT_DATA_SIZE, dwBytesReturned, 0) Then
            CopyMemory(IDE_ID, b(NCBNAMSZ), Len(IDE_ID))
            ' IDENTIFY strings store each pair of characters with the two bytes swapped, so
            ' SwapBytes restores byte order before the array is decoded as UTF-16.
            DI.Model = Encoding.Unicode.GetString(SwapBytes(IDE_ID.sModelNumber))
            DI.SerialNumber = Encoding.Unicode.GetString(SwapBytes(IDE_ID.sSerialNumber))
            Result = True
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Reports True only for the NT platform at major version 4 or later. When GetVersionEx fails
    ''' the function value stays at its default, False, which sends callers down the older-driver
    ''' branches.
    ''' </summary>
    Private Function IsWinNT4Plus() As Boolean
        Dim OSV As OSVERSIONINFO

        OSV.OSVSize = Len(OSV)
        Dim rc As Integer = GetVersionEx(OSV)
        If rc = 1 Then
            IsWinNT4Plus = ((OSV.PlatformID = VER_PLATFORM_WIN32_NT) And (OSV.dwVerMajor >= 4))
        End If
    End Function

    ''' <summary>
    ''' Sends SMART ENABLE OPERATIONS with the required cylinder signature. Success is judged solely
    ''' by DeviceIoControl returning nonzero, and the drive status written into OP is not inspected.
    ''' </summary>
    Private Function SmartCheckEnabled(ByVal hDrive As Integer, ByRef drvNumber As IDE_DRIVE_NUMBER) As Boolean
        Dim InParam As SENDCMDINPARAMS
        InParam.cBufferSize = 0
        InParam.irDriveRegs.bFeaturesReg = SMART_ENABLE_SMART_OPERATIONS
        InParam.irDriveRegs.bSectorCountReg = 1
        InParam.irDriveRegs.bSectorNumberReg = 1
        InParam.irDriveRegs.bCylLowReg = SMART_CYL_LOW
        InParam.irDriveRegs.bCylHighReg = SMART_CYL_HI
        InParam.irDriveRegs.bDriveHeadReg = &HA0

        If Not IsWinNT4Plus() Then
            InParam.irDriveRegs.bDriveHeadReg = InParam.irDriveRegs.bDriveHeadReg Or CShort(drvNumber And 1) * NCBNAMSZ
        End If

        InParam.irDriveRegs.bCommandReg = IDE_EXECUTE_SMART_FUNCTION
        InParam.bDriveNumber = drvNumber
        Dim rc As Integer

        Dim OP As SENDCMDOUTPARAMS
        Dim brc As Boolean = (DeviceIoControl(hDrive, DFP_SEND_DRIVE_COMMAND, InParam, Len(InParam) - 4, OP, Len(OP) - 4, rc, 0) <> 0)

        SmartCheckEnabled = brc

    End Function

    ''' <summary>
    ''' Asks the driver for its SMART version; only the success of the call matters and the returned
    ''' version block is discarded.
    ''' </summary>
    Private Function SmartGetVersion(ByVal hDrive As Integer) As Boolean
        Dim Ret As Integer
        Dim VersionParams As GETVERSIONOUTPARAMS

        SmartGetVersion = (DeviceIoControl(hDrive, DFP_GET_VERSION, 0, 0, VersionParams, Len(VersionParams), Ret, 0) <> 0)

    End Function

    ''' <summary>
    ''' On NT-family systems opens \\.\PhysicalDriveN, where N is the enum value, for read and write
    ''' with share mode 3 (read plus write sharing); older systems open the SMARTVSD driver instead.
    ''' The raw handle, -1 on failure, goes back to GetDriveInfo unchanged.
    ''' </summary>
    Private Function SmartOpen(ByRef drvNumber As IDE_DRIVE_NUMBER) As Integer
        Dim hDevice As Integer

        If (IsWinNT4Plus()) Then
            hDevice = CreateFile("\\.\PhysicalDrive" & CStr(drvNumber), GENERIC_READ Or GENERIC_WRITE, 3 Or 0, 0, OPEN_EXISTING, 0, 0)
        Else
            hDevice = CreateFile("\\.\SMARTVSD", 0, 0, 0, CREATE_NEW, 0, 0)
        End If

        SmartOpen = hDevice

    End Function

    ''' <summary>
    ''' Swaps each adjacent byte pair in place and returns a copy, so the caller's array changes
    ''' too; for example {1, 2, 3, 4} becomes {2, 1, 4, 3}. An odd-length array makes the last step
    ''' index past the end and throw.
    ''' </summary>
    Private Function SwapBytes(ByRef b() As Byte) As Byte()
        Dim c As Byte
        For n As Integer = LBound(b) To UBound(b) Step 2
            c = b(n)
            b(n) = b(n + 1)
            b(n + 1) = c
        Next

        Return DirectCast(b.Clone(), Byte())
    End Function


    ''' <summary>
    ''' Walks the input in sixteen-character blocks. The character at position j of a block is found
    ''' in the source alphabet, its 1-based position is shifted by the jth pattern character (a
    ''' digit d adds d, A subtracts one), and the target character at that position is appended. The
    ''' pattern restarts every block, so characters 1 and 17 get the same shift. A character missing
    ''' from the source gives InStr 0; a resulting position below 1 makes Mid throw, and one past
    ''' the target's end appends nothing.
    ''' </summary>
    Public Function SCRAMBLEONE(ByRef Hardiskinfo As String) As String
        Dim retSerialNoStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        Dim SearchChar As String
        retSerialNoStr = Hardiskinfo
        tmp2 = ""
        For i = 1 To Len(retSerialNoStr) Step NCBNAMSZ
            tmp = Mid(retSerialNoStr, i, NCBNAMSZ)
            For j = 1 To Len(tmp)
                SearchChar = Mid(tmp, j, 1)
                Searchpos = InStr("q1Zs2pcY3XAz9wdBgl8Ct7We4Vko5U6TmfaDjSxEnRFuQGiPHbINrOJhMvKLy ,@~`_=%*#^?/():0-&!{}|.+;$[]'<>\", SearchChar) + IIf(Mid("02A110220A100211", j, 1) = "A", -1, Mid("02A110220A100211", j, 1))
                tmp2 = tmp2 & Mid("6GblEXr2cAmFsN3YdBaWk7ePCjR9iMuDtZ1QvHf8yqgL4xIwUh5JTpVnSKzoO?%,@~`_=*#^/()&0:;.|!{}\+$[]<>'", Searchpos, 1)
            Next
        Next i
        SCRAMBLEONE = tmp2
    End Function
    ''' <summary>
    ''' Inverts SCRAMBLEONE by locating each character in the target alphabet and subtracting the
    ''' same per-position shift before reading the source alphabet. tmp2 starts as Nothing, so an
    ''' empty input returns Nothing rather than "". The round trip holds only for characters whose
    ''' shifted position stayed inside both alphabets.
    ''' </summary>
    Public Function UNSCRAMBLEONE(ByRef Hardiskinfo As String) As String
        Dim retSerialNoStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        retSerialNoStr = Hardiskinfo
        For i = 1 To Len(retSerialNoStr) Step NCBNAMSZ
            tmp = Mid(retSerialNoStr, i, NCBNAMSZ)
            For j = 1 To Len(tmp)
                Searchpos = InStr("6GblEXr2cAmFsN3YdBaWk7ePCjR9iMuDtZ1QvHf8yqgL4xIwUh5JTpVnSKzoO?%,@~`_=*#^/()&0:;.|!{}\+$[]<>'", Mid(tmp, j, 1)) - IIf(Mid("02A110220A100211", j, 1) = "A", -1, Mid("02A110220A100211", j, 1))
                tmp2 = tmp2 & Mid("q1Zs2pcY3XAz9wdBgl8Ct7We4Vko5U6TmfaDjSxEnRFuQGiPHbINrOJhMvKLy ,@~`_=%*#^?/():0-&!{}|.+;$[]'<>\", Searchpos, 1)
            Next
        Next i
        UNSCRAMBLEONE = tmp2
    End Function

    ''' <summary>
    ''' Same block scheme and offset pattern as SCRAMBLEONE but with a different target alphabet, so
    ''' text from one scrambler can only be recovered by its own unscrambler.
    ''' </summary>
    Public Function SCRAMBLETWO(ByRef Hardiskinfo As String) As String
        Dim retSerialNoStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        Dim SearchChar As String
        retSerialNoStr = Hardiskinfo
        tmp2 = ""
        For i = 1 To Len(retSerialNoStr) Step NCBNAMSZ
            tmp = Mid(retSerialNoStr, i, NCBNAMSZ)
            For j = 1 To Len(tmp)
                SearchChar = Mid(tmp, j, 1)
                Searchpos = InStr("q1Zs2pcY3XAz9wdBgl8Ct7We4Vko5U6TmfaDjSxEnRFuQGiPHbINrOJhMvKLy ,@~`_=%*#^?/():0-&!{}|.+;$[]'<>\", SearchChar) + IIf(Mid("02A110220A100211", j, 1) = "A", -1, Mid("02A110220A100211", j, 1))
                tmp2 = tmp2 & Mid("6bGlXEr2dYaBkW7ePCjRcmAsFN39iuMDtZ1vQfH8ygqL4xwIUh5TJpVnKSzoO?%,@~`_=*#^/()&0:;.|!{}+$[]'<>\", Searchpos, 1)
            Next
        Next i
        SCRAMBLETWO = tmp2
    End Function
    ''' <summary>
    ''' Inverse of SCRAMBLETWO, with the same Nothing result for an empty input.
    ''' </summary>
    Public Function UNSCRAMBLETWO(ByRef Hardiskinfo As String) As String
        Dim retSerialNoStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        retSerialNoStr = Hardiskinfo
        For i = 1 To Len(retSerialNoStr) Step NCBNAMSZ
            tmp = Mid(retSerialNoStr, i, NCBNAMSZ)
            For j = 1 To Len(tmp)
                Searchpos = InStr("6bGlXEr2dYaBkW7ePCjRcmAsFN39iuMDtZ1vQfH8ygqL4xwIUh5TJpVnKSzoO?%,@~`_=*#^/()&0:;.|!{}+$[]'<>\", Mid(tmp, j, 1)) - IIf(Mid("02A110220A100211", j, 1) = "A", -1, Mid("02A110220A100211", j, 1))
                tmp2 = tmp2 & Mid("q1Zs2pcY3XAz9wdBgl8Ct7We4Vko5U6TmfaDjSxEnRFuQGiPHbINrOJhMvKLy ,@~`_=%*#^?/():0-&!{}|.+;$[]'<>\", Searchpos, 1)
            Next
        Next i
        UNSCRAMBLETWO = tmp2
    End Function



    ''' <summary>
    ''' Treats the first six characters of Prod as three two-digit numbers and subtracts the first
    ''' three digits of Grn from them one for one, borrowing 100 when a difference goes negative,
    ''' then joins the results and returns them as a number. For Prod "051299" and Grn "369":
    ''' 05−3=02, 12−6=06 and 99−9=90 give "020690", returned as 20690, so a leading zero group
    ''' vanishes. It undoes PNETEncryptCode, where 98 plus 3 wraps to 01 and 01 minus 3 borrows back
    ''' to 98.
    ''' </summary>
    Public Function PNETDecryptCode(ByRef Prod As String, ByRef Grn As String) As Double
        Dim Tmpstr As String

        If Val(Mid(Prod, 1, 2)) - Val(Mid(Grn, 1, 1)) < 0 Then
            Tmpstr = Format(Val(Mid(Prod, 1, 2)) + 100 - Val(Mid(Grn, 1, 1)), "00")
        Else
            Tmpstr = Format(Val(Mid(Prod, 1, 2)) - Val(Mid(Grn, 1, 1)), "00")
        End If

        If Val(Mid(Prod, 3, 2)) - Val(Mid(Grn, 2, 1)) < 0 Then
            Tmpstr = Tmpstr & Format(Val(Mid(Prod, 3, 2)) + 100 - Val(Mid(Grn, 2, 1)), "00")
        Else
            Tmpstr = Tmpstr & Format(Val(Mid(Prod, 3, 2)) - Val(Mid(Grn, 2, 1)), "00")
        End If

        If Val(Mid(Prod, 5, 2)) - Val(Mid(Grn, 3, 1)) < 0 Then
            Tmpstr = Tmpstr & Format(Val(Mid(Prod, 5, 2)) + 100 - Val(Mid(Grn, 3, 1)), "00")
        Else
            Tmpstr = Tmpstr & Format(Val(Mid(Prod, 5, 2)) - Val(Mid(Grn, 3, 1)), "00")
        End If
        PNETDecryptCode = Val(Tmpstr)

    End Function

    ''' <summary>
    ''' Reverses the pair arithmetic of PNETEncryptName. The last two characters, or three when the
    ''' length is odd, are set aside, and the rest is read in two-digit pairs, each reduced by the
    ''' next key digit with a borrow of 100. The set-aside part is reduced by the next key digit
    ''' when it has two characters, or by the whole reversed Grn read as a number when it has three.
    ''' The digit string is then read in three-digit groups, each turned into a character by Chr.
    ''' Any runtime error ends the function with Nothing.
    ''' </summary>
    Public Function PNETDecryptName(ByRef Prod As String, ByRef Grn As String) As String

        On Error GoTo Tmp
        Dim i As Short
        Dim J As Short
        Dim tmp As Object
        Dim ProductName As String
        Dim R As String
        ProductName = Prod
        If Len(ProductName) Mod 2 = 0 Then
            tmp = Right(ProductName, 2)
            ProductName = Left(ProductName, Len(ProductName) - 2)
        Else
            tmp = Right(ProductName, 3)
            ProductName = Left(ProductName, Len(ProductName) - 3)
        End If

        R = ""
        J = 0
        For i = 1 To Len(ProductName) - 1 Step 2
            ' J starts at 0 and climbs to Len(Grn) before wrapping to 1, so for Grn "37" the
            ' digits used are 3, 7, 3, 7. With an empty Grn, J stays 1 and Mid returns "", so
            ' nothing is subtracted.
            If J >= Len(Grn) Then
                J = 1
            Else
                J = J + 1
            End If
            ' The Format result is a string compared with 0 by late binding as a number, so the
            ' borrow branch runs when the pair is smaller than its key digit.
            If Format(Val(Mid(ProductName, i, 2)) - Val(Mid(Grn, J, 1)), "00") < 0 Then
                R = R & Format(Val(Mid(ProductName, i, 2)) + 100 - Val(Mid(Grn, J, 1)), "00")
            Else
                R = R & Format(Val(Mid(ProductName, i, 2)) - Val(Mid(Grn, J, 1)), "00")
            End If
        Next i
        If J >= Len(Grn) Then
            J = 1
        Else
            J = J + 1
        End If
        If Len(tmp) = 2 Then
            R = R & Format(Val(tmp) - Val(Mid(Grn, J, 1)), "00")
        ElseIf Len(tmp) = 3 Then
            R = R & Format(Val(tmp) - Val(StrReverse(Grn)), "000")
        End If

        Dim S As String
        ' Groups of three digits hold character codes; a trailing remainder shorter than three
        ' digits is not read.
        For i = 1 To Len(R) - 2 Step 3

            S = S & Chr(Val(Mid(R, i, 3)))
        Next

        PNETDecryptName = S
        Exit Function
Tmp:

    End Function


    ''' <summary>
    ''' Sets the system default locale's short date pattern to day/month/two-digit year and, on
    ''' success, posts WM_SETTINGCHANGE to every top-level window so running programs reload it; on
    ''' failure it shows a message box instead. PostMessage does not wait for the notice to be
    ''' handled, and the function returns no value.
    ''' </summary>
    Public Function UpdateRegionalSetting()
        Dim LocaleNum As Integer
        LocaleNum = GetSystemDefaultLCID()
        If SetLocaleInfo(LocaleNum, LOCALE_SSHORTDATE, "dd/MM/yy") = False Then
            MsgBox("Failed")
        Else
            'Broadcast the change to all running processes
            PostMessage(HWND_BROADCAST, WM_SETTINGCHANGE, 0, 0)
        End If
    End Function
    ''' <summary>
    ''' Adds the first three digits of Grn to the three leading two-digit groups of Prod, wrapping
    ''' sums above 99 by subtracting 100, and returns the six joined digits as a number. For
    ''' "020690" with "369": 02+3=05, 06+6=12 and 90+9=99 give 51299, while a group of 98 with key
    ''' digit 3 gives 101, stored as 01. Non-numeric characters count as 0 through Val.
    ''' </summary>
    Public Function PNETEncryptCode(ByRef Prod As String, ByRef Grn As String) As Double
        Dim Tmpstr As String
        Dim tmp As String
        tmp = Prod
        If Val(Mid(Prod, 1, 2)) + Val(Mid(Grn, 1, 1)) > 99 Then
            Tmpstr = Format(Val(Mid(Prod, 1, 2)) - 100 + Val(Mid(Grn, 1, 1)), "00")
        Else
            Tmpstr = Format(Val(Mid(Prod, 1, 2)) + Val(Mid(Grn, 1, 1)), "00")
        End If

        If Val(Mid(Prod, 3, 2)) + Val(Mid(Grn, 2, 1)) > 99 Then
            Tmpstr = Tmpstr & Format(Val(Mid(Prod, 3, 2)) - 100 + Val(Mid(Grn, 2, 1)), "00")
        Else
            Tmpstr = Tmpstr & Format(Val(Mid(Prod, 3, 2)) + Val(Mid(Grn, 2, 1)), "00")
        End If

        If Val(Mid(Prod, 5, 2)) + Val(Mid(Grn, 3, 1)) > 99 Then
            Tmpstr = Tmpstr & Format(Val(Mid(Prod, 5, 2)) - 100 + Val(Mid(Grn, 3, 1)), "00")
        Else
            Tmpstr = Tmpstr & Format(Val(Mid(Prod, 5, 2)) + Val(Mid(Grn, 3, 1)), "00")
        End If
        PNETEncryptCode = Val(Tmpstr)
    End Function
    ''' <summary>
    ''' Turns each character of Prod into its three-digit character code, joins them, then adds the
    ''' cycling Grn digits to each two-digit pair with a wrap at 100. For "AB" the codes give
    ''' "065066", and with Grn "1" the pairs 06, 50 and 66 become 07, 51 and 67, so the result is
    ''' "075167". A final single digit is treated as a whole pair, so "A" with Grn "3" gives "0908".
    ''' Any runtime error returns Nothing.
    ''' </summary>
    Public Function PNETEncryptName(ByRef Prod As String, ByRef Grn As String) As String
        On Error GoTo Chk
        Dim i As Short
        Dim J As Short
        Dim ProductName As String
        Dim Tmp As String
        Dim R As String
        ProductName = Prod
        For i = 1 To Len(Prod)
            ' A code needing more than three digits only raises a Stop message; it is still
            ' appended, which shifts every later pair.
            If Len(Format(Asc(Mid(ProductName, i, 1)), "000")) > 3 Then
                MsgBox("Stop")
            End If
            Tmp = Tmp & Format(Asc(Mid(ProductName, i, 1)), "000")
        Next
        R = ""
        J = 0
        For i = 1 To Len(Tmp) Step 2
            If J >= Len(Grn) Then
                J = 1
            Else
                J = J + 1
            End If
            ' As in the decoder, the formatted string is compared with 99 numerically, so a sum of
            ' 100 or more wraps: 98 plus key digit 5 gives 03.
            If Format(Val(Mid(Tmp, i, 2)) + Val(Mid(Grn, J, 1)), "00") > 99 Then
                R = R & Format(Val(Mid(Tmp, i, 2)) - 100 + Val(Mid(Grn, J, 1)), "00")
            Else
                R = R & Format(Val(Mid(Tmp, i, 2)) + Val(Mid(Grn, J, 1)), "00")
            End If
        Next i
        PNETEncryptName = R
        Exit Function
Chk:

    End Function

    ''' <summary>
    ''' Same sixteen-character block substitution as SCRAMBLEONE, using the LS2 and LS3 alphabets
    ''' with the inline offset pattern; the same rules hold for missing characters and out-of-range
    ''' positions.
    ''' </summary>
    Private Function LICSCRAMBLE(ByRef Str_Renamed As String) As String
        Dim RetStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        RetStr = Str_Renamed
        tmp2 = ""
        For i = 1 To Len(RetStr) Step NCBNAMSZ
            tmp = Mid(RetStr, i, NCBNAMSZ)
            For j = 1 To Len(tmp)
                Searchpos = InStr(LS2, Mid(tmp, j, 1)) + IIf(Mid("02A110220A100211", j, 1) = "A", -1, Mid("02A110220A100211", j, 1))
                tmp2 = tmp2 & Mid(LS3, Searchpos, 1)
            Next
        Next i
        LICSCRAMBLE = tmp2
    End Function
    ''' <summary>
    ''' Inverse of LICSCRAMBLE; an empty input returns Nothing because tmp2 is never initialized.
    ''' </summary>
    Private Function LICUNSCRAMBLE(ByRef Str_Renamed As String) As String
        Dim RetStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer

        RetStr = Str_Renamed
        For i = 1 To Len(RetStr) Step NCBNAMSZ
            tmp = Mid(RetStr, i, NCBNAMSZ)
            For j = 1 To Len(tmp)
                Searchpos = InStr(LS3, Mid(tmp, j, 1)) - IIf(Mid("02A110220A100211", j, 1) = "A", -1, Mid("02A110220A100211", j, 1))
                tmp2 = tmp2 & Mid(LS2, Searchpos, 1)
            Next
        Next i
        LICUNSCRAMBLE = tmp2
    End Function
    ''' <summary>
    ''' Row and Value are split on character 27 (ESC). Row's first element is the 1-based position
    ''' to replace, Value's first element replaces that row in BufferObj and its second replaces a
    ''' row in TypesTemp. The batch copies each table into a table variable, truncates the table and
    ''' reinserts the rows through a cursor, substituting the new value at the matching counter. The
    ''' position is passed as a parameter and assigned to an int variable, so it must convert to an
    ''' integer. TempCon must be an open SqlConnection, and errors are rethrown, so True means the
    ''' batch ran.
    ''' </summary>
    Public Function UpdateLicenseInfo(ByRef Table As String, ByRef Row As String, ByRef Value As String, ByVal TempCon As IDbConnection) As Boolean
        Dim Comnd As System.Data.SqlClient.SqlCommand
        Dim Sql As String
        Try
            Comnd = New System.Data.SqlClient.SqlCommand

            Comnd.Connection = TempCon
            Comnd.CommandType = CommandType.Text
            ' A timeout of 0 lets the batch run without a time limit.
            Comnd.CommandTimeout = 0
            Dim RowInfo As Object
            Dim ValInfo As Object
            RowInfo = Split(Row, Chr(27))
            ' Value needs at least two ESC-separated parts, since ValInfo(1) is read below; a
            ' shorter value throws, and the exception is rethrown.
            ValInfo = Split(Value, Chr(27))

            Sql = " Declare @TempTable Table(Info Varchar(500)) " & vbNewLine
            Sql = Sql & " declare @Info Varchar(500)" & vbNewLine
            Sql = Sql & " declare @Id int,@CheckId int" & vbNewLine
            Sql = Sql & " Declare @Rowcount as int" & vbNewLine
            Sql = Sql & " set @CheckId=@RowValue" & vbNewLine
            Comnd.Parameters.AddWithValue("@RowValue", RowInfo(0))
            Sql = Sql & " insert into @TempTable" & vbNewLine
            ' Rows are numbered in the order the cursor returns them from the table variable; its
            ' select has no ORDER BY.
            Sql = Sql & " select * from BufferObj" & vbNewLine
            Sql = Sql & " truncate Table BufferObj" & vbNewLine
            Sql = Sql & " Declare Cur Cursor for" & vbNewLine
            Sql = Sql & " select Info from @TempTable" & vbNewLine
            Sql = Sql & " set @Id=0" & vbNewLine
            Sql = Sql & " open Cur " & vbNewLine
            Sql = Sql & " Fetch Next from Cur into @Info" & vbNewLine
            Sql = Sql & " while @@Fetch_Status<>-1" & vbNewLine
            Sql = Sql & " begin" & vbNewLine
            Sql = Sql & " set @Id=@Id+1" & vbNewLine
            Sql = Sql & " if @Id= @CheckId" & vbNewLine
            Sql = Sql & " begin" & vbNewLine
            Sql = Sql & " insert into BufferObj values(@BufferValue)" & vbNewLine
            Comnd.Parameters.AddWithValue("@BufferValue", ValInfo(0))
            Sql = Sql & " End" & vbNewLine
            Sql = Sql & " Else" & vbNewLine
            Sql = Sql & " begin" & vbNewLine
            Sql = Sql & " insert into BufferObj values(@Info)" & vbNewLine
            Sql = Sql & " End" & vbNewLine
            Sql = Sql & " Fetch Next from Cur into @Info" & vbTab & vbNewLine
            Sql = Sql & " End" & vbNewLine
            Sql = Sql & " Close Cur " & vbNewLine
            Sql = Sql & " Deallocate cur" & vbNewLine
            ' TypesTemp is counted from the other end: with 10 rows and a position of 3, @CheckId
            ' becomes 10 − (3 − 1) = 8, so the third row from the end is replaced. The count is
            ' taken before TypesTemp is truncated.
            Sql = Sql & " set @Rowcount = (select count(*) from TypesTemp)" & vbNewLine
            Sql = Sql & " set @CheckId= @Rowcount -  (@CheckId-1)" & vbNewLine
            Sql = Sql & " print @CheckId" & vbNewLine
            Sql = Sql & " delete From @TempTable" & vbNewLine
            Sql = Sql & " insert into @TempTable" & vbNewLine
            Sql = Sql & " select * from TypesTemp" & vbNewLine
            Sql = Sql & " truncate Table TypesTemp" & vbNewLine
            Sql = Sql & " Declare Cur Cursor for" & vbNewLine
            Sql = Sql & " select Info from @TempTable" & vbNewLine
            Sql = Sql & " set @Id=0" & vbNewLine
            Sql = Sql & " open Cur " & vbNewLine
            Sql = Sql & " Fetch Next from Cur into @Info" & vbNewLine
            Sql = Sql & " while @@Fetch_Status<>-1" & vbNewLine
            Sql = Sql & " begin" & vbNewLine
            Sql = Sql & " set @Id=@Id+1" & vbNewLine
            Sql = Sql & " if @Id=@CheckId" & vbNewLine
            Sql = Sql & " begin" & vbNewLine
            Sql = Sql & " insert into TypesTemp values(@TypesValue)" & vbNewLine
            Comnd.Parameters.AddWithValue("@TypesValue", ValInfo(1))
            Sql = Sql & " End" & vbNewLine
            Sql = Sql & " Else" & vbNewLine
            Sql = Sql & " begin" & vbNewLine
            Sql = Sql & " insert into TypesTemp values(@Info)" & vbNewLine
            Sql = Sql & " End" & vbNewLine
            Sql = Sql & " Fetch Next from Cur into @Info " & vbNewLine
            Sql = Sql & " End" & vbNewLine
            Sql = Sql & " Close Cur" & vbNewLine
            Sql = Sql & " Deallocate cur" & vbNewLine
            Comnd.CommandText = Sql
            Comnd.ExecuteNonQuery()
        Catch ex As System.Exception
            Throw ex
        Finally
            Comnd.Dispose()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Encodes one character at a time from WS2 to RS3vb without blocks, shifting by the WS1
    ''' character at the same position: A adds 0 and a digit d adds d + 1, so a 2 shifts by 3. Past
    ''' the sixteenth character Mid returns "", which is not A and gives Val 0 + 1, a shift of 1.
    ''' When Signature differs from the fixed value, ignoring case, the function returns Nothing.
    ''' </summary>
    Public Function WholeSaleScramble(ByRef Hardiskinfo As String, ByRef Signature As String) As String
        Dim retSerialNoStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        If UCase(Signature) <> "ABCD9876" Then
        Else
            retSerialNoStr = Hardiskinfo
            tmp2 = ""
            For i = 1 To Len(retSerialNoStr)
                tmp = Mid(retSerialNoStr, i, 1)

                Searchpos = Val(CStr(InStr(WS2, tmp))) + IIf(Mid(WS1, i, 1) = "A", 0, Val(Mid(WS1, i, 1)) + 1)
                tmp2 = tmp2 & Mid(RS3vb, Searchpos, 1)
            Next i
            Return tmp2
        End If
    End Function

    ''' <summary>
    ''' Inverse of WholeSaleScramble, reading RS3vb back to WS2 with the PS1 pattern; the same
    ''' signature gate returns Nothing on a mismatch.
    ''' </summary>
    Public Function WholeSaleUnScramble(ByRef Hardiskinfo As String, ByRef Signature As String) As String
        Dim RetSerialNoStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        If UCase(Signature) <> "ABCD9876" Then
        Else
            RetSerialNoStr = Hardiskinfo
            tmp2 = ""
            For i = 1 To Len(RetSerialNoStr)
                tmp = Mid(RetSerialNoStr, i, 1)

                Searchpos = Val(CStr(InStr(RS3vb, tmp))) - IIf(Mid(PS1, i, 1) = "A", 0, Val(Mid(PS1, i, 1)) + 1)
                tmp2 = tmp2 & Mid(WS2, Searchpos, 1)
            Next i
            Return tmp2

        End If

    End Function
    ' To Print Old Card
    Public Function PrintDecrypytLic(ByRef Key As String, ByRef Sysdate As Date, ByRef LicenseNumber As String) As Boolean
        ' Decodes a 16-character key made by PrintEncrypytLic. Each half of eight is unscrambled
        ' on its own, the sixteen digits are paired, and the matching pair of the issue-date
        ' string is subtracted from each pair modulo 100; the sixteen result digits should be an
        ' expiry date written twice as yyyyMMdd. Returns False when the two copies name different
        ' dates and True when anything inside the Try throws.
        Dim MTemp(20) As Short
        Dim DoubleMTemp(20) As Short
        Dim R As Integer
        Dim TmpR As String
        Dim i As Short
        Dim J As Short
        Dim SYS As String
        Dim LdDate As String
        Dim KY(20) As Short
        Dim Expiredate As String
        ' Key is ByRef, so the caller's variable is replaced by the unscrambled digits. The halves
        ' are scrambled separately, so the position-based shifts restart at character 9.
        Key = PrintUnScramble(Left(Key, 8), "ABCD9876") & PrintUnScramble(Right(Key, 8), "ABCD9876")
        For i = 1 To Len(Trim(Key))
            ' Digits are stored from index 1; Val turns a non-digit into 0, and index 0 stays
            ' unused.
            KY(i) = Val(Mid(Key, i, 1))
        Next
        LdDate = Format(Sysdate, "ddMMyyyy")
        ' The issue-date string is ddMMyyyy, then 000, then LicenseNumber from its fifth
        ' character. A nine-character license number makes it exactly sixteen digits, a shorter
        ' one leaves the tail pairs subtracting zeros, and more than twenty digits would overrun
        ' the 0-to-20 array.
        LdDate = LdDate & "000" & Mid(LicenseNumber, 5, Len(LicenseNumber))

        For i = 1 To Len(Trim(LdDate))
            DoubleMTemp(i) = Val(Mid(LdDate, i, 1))
        Next i
        i = 1
        ' The loop visits i = 1, 3, …, 15, eight pairs, and the inner If repeats the loop
        ' condition, so it is always true. For example key pair 45 minus date pair 17 gives 28,
        ' and 03 minus 17 gives −14, wrapped to 86.
        Do While i < NCBNAMSZ
            If i < NCBNAMSZ Then
                R = (CInt(Val(CStr(KY(i)) & CStr(KY(i + 1))) - Val(CStr(DoubleMTemp(i)) & CStr(DoubleMTemp(i + 1)))))
                If R < 0 Then
                    R = R + 100
                End If
            End If
            ' Len of an Integer variable is its size, 4, not its digit count, so the loop runs to
            ' J = 4 and Mid adds nothing past the second digit. A value below 10 gets a leading
            ' zero and exits after one digit, so 7 becomes "07" and 28 stays "28"; each pair
            ' therefore adds exactly two characters.
            For J = 1 To Len(R)
                If R < 10 Then
                    TmpR = TmpR & "0"
                End If
                TmpR = TmpR & Mid(CStr(R), J, 1)
                If R < 10 Then
                    Exit For
                End If
            Next J

            i = i + 2
        Loop
        Try

            ' CDate parses the dd/MM/yyyy text with the current culture's date order; the check
            ' compares digits 1 to 8 with digits 9 to 16 as dates.
            If (CDate(Mid(TmpR, 7, 2) & "/" & Mid(TmpR, 5, 2) & "/" & Mid(TmpR, 1, 4)) = CDate(Mid(TmpR, 15, 2) & "/" & Mid(TmpR, 13, 2) & "/" & Mid(TmpR, 9, 4))) = False Then
                Return False
            End If
            SYS = Mid(TmpR, 7, 2) & "/" & Mid(TmpR, 5, 2) & "/" & Mid(TmpR, 1, 4)
            ' The text joins issue date, license number and expiry with character 27, the same
            ' separator UpdateLicenseInfo splits on.
            Return Mid(LdDate, 1, 2) & "/" & Mid(LdDate, 3, 2) & "/" & Mid(LdDate, 5, 4) & Chr(27) & LicenseNumber & Chr(27) & SYS

        Catch
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Builds a key that expires one month after Sysdate. The expiry is written twice as yyyyMMdd
    ''' to make sixteen digits, each pair is added to the matching pair of the issue-date string
    ''' with a wrap at 100, and the two eight-digit halves are scrambled separately with
    ''' PrintScramble. PrintDecrypytLic reverses these steps for the same Sysdate and license
    ''' number.
    ''' </summary>
    Public Function PrintEncrypytLic(ByRef Sysdate As Date, ByRef LicenseNumber As String) As String
        Dim MTemp(16) As Short
        Dim DoubleMTemp(16) As Short
        Dim R As Integer
        Dim TmpR As String
        Dim i As Short
        Dim J As Short
        Dim KY(16) As Short
        Dim LdDate As String
        Dim Expiredate As String
        Expiredate = Format(Sysdate.AddMonths(1), "yyyyMMddyyyyMMdd")
        For i = 1 To Len(Trim(Expiredate))
            KY(i) = Val(Mid(Expiredate, i, 1))
        Next
        LdDate = Format(Sysdate, "ddMMyyyy")
        ' The digit arrays here end at index 16, so a license number longer than nine characters
        ' makes this string overrun them and throw.
        LdDate = LdDate & "000" & Mid(LicenseNumber, 5, Len(LicenseNumber))
        For i = 1 To Len(Trim(LdDate))
            DoubleMTemp(i) = Val(Mid(LdDate, i, 1))
        Next i
        i = 1
        Do While i < NCBNAMSZ
            If i < NCBNAMSZ Then
                ' Pair example: 20 plus 17 gives 37, and 92 plus 17 gives 109, wrapped to 09.
                R = CInt((Val(CStr(KY(i)) & CStr(KY(i + 1))) + Val(CStr(DoubleMTemp(i)) & CStr(DoubleMTemp(i + 1)))))
                If R >= 100 Then
                    R = R - 100
                End If
            End If
            For J = 1 To Len(R)
                If R < 10 Then
                    TmpR = TmpR & "0"
                End If
                TmpR = TmpR & Mid(CStr(R), J, 1)
                If R < 10 Then
                    Exit For
                End If
            Next J
            i = i + 2
        Loop
        PrintEncrypytLic = PrintScramble(Left(TmpR, 8), "ABCD9876") & PrintScramble(Right(TmpR, 8), "ABCD9876")
    End Function

    ''' <summary>
    ''' Per-character substitution from the PS2 alphabet (written inline) to PS3, shifted by PS1 at
    ''' the same position exactly as in WholeSaleScramble, including the shift of 1 beyond the
    ''' sixteenth character. Returns Nothing when the signature does not match.
    ''' </summary>
    Public Function PrintScramble(ByRef Hardiskinfo As String, ByRef Signature As String) As String
        Dim retSerialNoStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        If UCase(Signature) <> "ABCD9876" Then
        Else
            retSerialNoStr = Hardiskinfo
            tmp2 = ""
            For i = 1 To Len(retSerialNoStr)
                tmp = Mid(retSerialNoStr, i, 1)

                Searchpos = Val(CStr(InStr("q1Zs2pcY3XAz9wdBgl8Ct7We4Vko5U6TmfaDjSxEnRFuQGiPHbINrOJhMvKLy ,@~`_=%*#^?/():0-&!{}|.+;$[]'<>\", tmp))) + IIf(Mid(PS1, i, 1) = "A", 0, Val(Mid(PS1, i, 1)) + 1)

                tmp2 = tmp2 & Mid(PS3, Searchpos, 1)
            Next i
            PrintScramble = tmp2
        End If
    End Function
    ''' <summary>
    ''' Inverse of PrintScramble, reading the PS3 alphabet inline and writing from PS2.
    ''' </summary>
    Public Function PrintUnScramble(ByRef Hardiskinfo As String, ByRef Signature As String) As String
        Dim RetSerialNoStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        If UCase(Signature) <> "ABCD9876" Then
        Else
            RetSerialNoStr = Hardiskinfo
            tmp2 = ""
            For i = 1 To Len(RetSerialNoStr)
                tmp = Mid(RetSerialNoStr, i, 1)

                Searchpos = Val(CStr(InStr("6GblEXr2cAmFsN3YdBaWk7ePCjR9iMuDtZ1QvHf8yqgL4xIwUh5JTpVnSKzoO?%,@~`_=*#^/()&0:;.|!{}\+$[]<>'", tmp))) - IIf(Mid(PS1, i, 1) = "A", 0, Val(Mid(PS1, i, 1)) + 1)

                tmp2 = tmp2 & Mid(PS2, Searchpos, 1)
            Next i
            Return tmp2
        End If

    End Function
    ''' <summary>
    ''' Same per-character scheme as WholeSaleScramble but targets WS3. WS2 holds only letters and
    ''' digits, so any other character is not found and gets just the offset as its position.
    ''' </summary>
    Public Function HDScramble(ByRef Hardiskinfo As String, ByRef Signature As String) As String
        Dim retSerialNoStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        If UCase(Signature) <> "ABCD9876" Then
        Else
            retSerialNoStr = Hardiskinfo
            tmp2 = ""
            For i = 1 To Len(retSerialNoStr)
                tmp = Mid(retSerialNoStr, i, 1)

                Searchpos = Val(CStr(InStr(WS2, tmp))) + IIf(Mid(WS1, i, 1) = "A", 0, Val(Mid(WS1, i, 1)) + 1)

                tmp2 = tmp2 & Mid(WS3, Searchpos, 1)
            Next i
            HDScramble = tmp2
        End If
    End Function
    ''' <summary>
    ''' Inverse of HDScramble, from WS3 back to WS2 with the same WS1 shifts.
    ''' </summary>
    Public Function HDUnScramble(ByRef Hardiskinfo As String, ByRef Signature As String) As String
        Dim RetSerialNoStr As String
        Dim tmp As String
        Dim tmp2 As String
        Dim i As Integer
        Dim Searchpos As Integer
        Dim j As Integer
        If UCase(Signature) <> "ABCD9876" Then
        Else
            RetSerialNoStr = Hardiskinfo
            tmp2 = ""
            For i = 1 To Len(RetSerialNoStr)
                tmp = Mid(RetSerialNoStr, i, 1)

                Searchpos = Val(CStr(InStr(WS3, tmp))) - IIf(Mid(WS1, i, 1) = "A", 0, Val(Mid(WS1, i, 1)) + 1)

                tmp2 = tmp2 & Mid(WS2, Searchpos, 1)
            Next i
            HDUnScramble = tmp2
        End If
    End Function

    ''' <summary>
    ''' Same construction as PrintEncrypytLic, but the expiry date is passed in and the halves are
    ''' scrambled with WholeSaleScramble, so DecrypytLic, not PrintDecrypytLic, reads its keys.
    ''' </summary>
    Private Function EncrypytLic(ByRef Sysdate As Date, ByRef LicenseNumber As String, ByRef Extenddate As Date) As String
        Dim MTemp(16) As Short
        Dim DoubleMTemp(16) As Short
        Dim R As Integer
        Dim TmpR As String
        Dim i As Short
        Dim J As Short
        Dim KY(16) As Short
        Dim LdDate As String
        Dim Expiredate As String
        Expiredate = Format(Extenddate, "yyyyMMddyyyyMMdd")
        For i = 1 To Len(Trim(Expiredate))
            KY(i) = Val(Mid(Expiredate, i, 1))
        Next
        LdDate = Format(Sysdate, "ddMMyyyy")
        LdDate = LdDate & "000" & Mid(LicenseNumber, 5, Len(LicenseNumber))
        For i = 1 To Len(Trim(LdDate))
            DoubleMTemp(i) = Val(Mid(LdDate, i, 1))
        Next i
        i = 1
        Do While i < NCBNAMSZ
            If i < NCBNAMSZ Then
                R = CInt((Val(CStr(KY(i)) & CStr(KY(i + 1))) + Val(CStr(DoubleMTemp(i)) & CStr(DoubleMTemp(i + 1)))))
                If R >= 100 Then
                    R = R - 100
                End If
            End If
            For J = 1 To Len(R)
                If R < 10 Then
                    TmpR = TmpR & "0"
                End If
                TmpR = TmpR & Mid(CStr(R), J, 1)
                If R < 10 Then
                    Exit For
                End If
            Next J
            i = i + 2
        Loop
        EncrypytLic = WholeSaleScramble(Left(TmpR, 8), "ABCD9876") & WholeSaleScramble(Right(TmpR, 8), "ABCD9876")
    End Function


    ''' <summary>
    ''' Reverses EncrypytLic for the same Sysdate and license number. Returns issue date, license
    ''' number and expiry joined by character 27, or "" after a message box when the two decoded
    ''' dates differ or the date text cannot be parsed. As in PrintDecrypytLic, Key is replaced by
    ''' its unscrambled digits.
    ''' </summary>
    Public Function DecrypytLic(ByRef Key As String, ByRef Sysdate As Date, ByRef LicenseNumber As String) As String
        Dim MTemp(20) As Short
        Dim DoubleMTemp(20) As Short
        Dim R As Integer
        Dim TmpR As String
        Dim i As Short
        Dim J As Short
        Dim SYS As String
        Dim LdDate As String
        Dim KY(20) As Short
        Dim Expiredate As String
        Key = WholeSaleUnScramble(Left(Key, 8), "ABCD9876") & WholeSaleUnScramble(Right(Key, 8), "ABCD9876")
        For i = 1 To Len(Trim(Key))
            KY(i) = Val(Mid(Key, i, 1))
        Next
        LdDate = Format(Sysdate, "ddMMyyyy")
        LdDate = LdDate & "000" & Mid(LicenseNumber, 5, Len(LicenseNumber))

        For i = 1 To Len(Trim(LdDate))
            DoubleMTemp(i) = Val(Mid(LdDate, i, 1))
        Next i
        i = 1
        Do While i < NCBNAMSZ
            If i < NCBNAMSZ Then
                ' Pairs are reduced modulo 100 exactly as in PrintDecrypytLic, and each adds two
                ' digits to TmpR.
                R = (CInt(Val(CStr(KY(i)) & CStr(KY(i + 1))) - Val(CStr(DoubleMTemp(i)) & CStr(DoubleMTemp(i + 1)))))
                If R < 0 Then
                    R = R + 100
                End If
            End If
            For J = 1 To Len(R)
                If R < 10 Then
                    TmpR = TmpR & "0"
                End If
                TmpR = TmpR & Mid(CStr(R), J, 1)
                If R < 10 Then
                    Exit For
                End If
            Next J

            i = i + 2
        Loop
        Try
            If (CDate(Mid(TmpR, 7, 2) & "/" & Mid(TmpR, 5, 2) & "/" & Mid(TmpR, 1, 4)) = CDate(Mid(TmpR, 15, 2) & "/" & Mid(TmpR, 13, 2) & "/" & Mid(TmpR, 9, 4))) = False Then
                MsgBox("Invalid Date")
                Return ""
            End If
            SYS = Mid(TmpR, 7, 2) & "/" & Mid(TmpR, 5, 2) & "/" & Mid(TmpR, 1, 4)
            Return Mid(LdDate, 1, 2) & "/" & Mid(LdDate, 3, 2) & "/" & Mid(LdDate, 5, 4) & Chr(27) & LicenseNumber & Chr(27) & SYS

        Catch ex As Exception
            MsgBox("Check License Number and Server Date ", MsgBoxStyle.Information)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Queries WMI for Win32_NetworkAdapterConfiguration and, for each IP-enabled adapter, keeps
    ''' its address with colons removed and cut to the last eight hex digits, so the first two of
    ''' six bytes are dropped. When several adapters qualify the last one visited wins, and with
    ''' none the result is Nothing.
    ''' </summary>
    Public Function GetMACAddress() As String
        Dim searcher As New ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim queryCollection As ManagementObjectCollection = searcher.GetInstances()
        Dim retmacaddr As String

        Dim m As ManagementObject
        Dim caption As String
        For Each m In queryCollection
            If m("IPEnabled") = True Then

                caption = m("Caption").ToString.Substring(11)

                retmacaddr = Replace((m("MacAddress").ToString), ":", "")
                retmacaddr = Right(retmacaddr, 8)
            End If

        Next

        Return retmacaddr
    End Function

    ''' <summary>
    ''' Reads the hardware address of LAN adapter 0 through NetBIOS: a reset, then an adapter-status
    ''' request whose reply lands in a zeroed heap block that is copied into ASTAT and freed. The
    ''' six address bytes become twelve hex digits, each padded to two, so 10 becomes 0A. An error
    ''' shows a message box and returns twelve spaces; a failed allocation returns Nothing.
    ''' </summary>
    Public Function fGetMacAddress() As String

        Dim adapterStatus As ASTAT
        Dim ncb As NET_CONTROL_BLOCK
        Dim ret As Integer = 0
        On Error GoTo Local_Error
        Dim retstr As String = ""

        'make sure the adapter is reset
        ncb.ncb_command = NCBRESET
        Netbios(ncb)
        'modify the control block to hold the
        'information for the card at index 0
        ncb.ncb_callname = New Char() {"*" & _
          vbNullChar, vbNullChar, vbNullChar, vbNullChar, _
          vbNullChar, vbNullChar, vbNullChar, vbNullChar, _
          vbNullChar, vbNullChar, vbNullChar, vbNullChar, _
          vbNullChar, vbNullChar, vbNullChar}
        ' A call name beginning with * asks for the local adapter's own status rather than a
        ' remote name.
        ncb.ncb_command = NCBASTAT
        ncb.ncb_lana_num = 0
        ' The reply size is the whole ASTAT, adapter status plus thirty name entries, and the heap
        ' block allocated next has this same size.
        ncb.ncb_length = Len(adapterStatus)

        'Allocate heap memory

        ret = HeapAlloc(GetProcessHeap, HEAP_ZERO_MEMORY, ncb.ncb_length)


        If ret <> 0 Then
            'Set address to allocated heap memory
            ncb.ncb_buffer = ret

            Netbios(ncb)

            'Get status info
            CopyMemory(adapterStatus, ncb.ncb_buffer, Len(adapterStatus))

            ' Create formatted MAC address string
            retstr = Right("00" & Hex(adapterStatus.adapt.adapter_address(0)), 2) & _
                Right("00" & Hex(adapterStatus.adapt.adapter_address(1)), 2) & _
                Right("00" & Hex(adapterStatus.adapt.adapter_address(2)), 2) & _
                Right("00" & Hex(adapterStatus.adapt.adapter_address(3)), 2) & _
                Right("00" & Hex(adapterStatus.adapt.adapter_address(4)), 2) & _
                Right("00" & Hex(adapterStatus.adapt.adapter_address(5)), 2)

            fGetMacAddress = retstr

            'Free the allocated heap memory

            HeapFree(GetProcessHeap, 0, ret)

        End If

        Exit Function

Local_Error:

        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error")
        fGetMacAddress = Space(12)

        Exit Function
    End Function

    ''' <summary>
    ''' Reply to the SMART version request; SmartGetVersion discards it.
    ''' </summary>
    Private Structure GETVERSIONOUTPARAMS
        Public bVersion As Byte
        Public bRevision As Byte
        Public bReserved As Byte
        Public bIDEDeviceMap As Byte
        Public fCapabilities As Integer
        <VBFixedArray(3)> Public dwReserved() As Integer
        Public Sub Initialize()
            ReDim dwReserved(3)
        End Sub
    End Structure

    ''' <summary>
    ''' Input block for drive commands: requested buffer size, the eight IDE registers and the drive
    ''' number; callers pass Len minus 4 as its size.
    ''' </summary>
    Private Structure SENDCMDINPARAMS
        Public cBufferSize As Integer
        Public irDriveRegs As IDEREGS
        Public bDriveNumber As Byte
        <VBFixedArray(2)> Public bReserved() As Byte
        <VBFixedArray(3)> Public dwReserved() As Integer
        Public bBuffer() As Byte
        Public Sub Initialize()
            ReDim bReserved(2)
            ReDim dwReserved(3)
        End Sub
    End Structure

    ''' <summary>
    ''' Driver error and IDE status bytes returned after a drive command.
    ''' </summary>
    Private Structure DRIVERSTATUS
        Public bDriverError As Byte
        Public bIDEStatus As Byte
        <VBFixedArray(1)> Public bReserved() As Byte
        <VBFixedArray(1)> Public dwReserved() As Integer
        Public Sub Initialize()
            ReDim bReserved(1)
            ReDim dwReserved(1)
        End Sub
    End Structure

    ''' <summary>
    ''' Layout of the 512-byte IDENTIFY sector; the serial number (20 bytes), firmware (8) and model
    ''' (40) are byte-swapped text, which IdentifyDrive undoes.
    ''' </summary>
    Private Structure IDSECTOR
        Public wGenConfig As Short
        Public wNumCyls As Short
        Public wReserved As Short
        Public wNumHeads As Short
        Public wBytesPerTrack As Short
        Public wBytesPerSector As Short
        Public wSectorsPerTrack As Short
        <VBFixedArray(2)> Public wVendorUnique() As Short
        <VBFixedArray(19)> Public sSerialNumber() As Byte
        Public wBufferType As Short
        Public wBufferSize As Short
        Public wECCSize As Short
        <VBFixedArray(7)> Public sFirmwareRev() As Byte
        <VBFixedArray(39)> Public sModelNumber() As Byte
        Public wMoreVendorUnique As Short
        Public wDoubleWordIO As Short
        Public wCapabilities As Short
        Public wReserved1 As Short
        Public wPIOTiming As Short
        Public wDMATiming As Short
        Public wBS As Short
        Public wNumCurrentCyls As Short
        Public wNumCurrentHeads As Short
        Public wNumCurrentSectorsPerTrack As Short
        Public ulCurrentSectorCapacity As Integer
        Public wMultSectorStuff As Short
        Public ulTotalAddressableSectors As Integer
        Public wSingleWordDMA As Short
        Public wMultiWordDMA As Short
        <VBFixedArray(127)> Public bReserved() As Byte
        Public Sub Initialize()
            ReDim wVendorUnique(2)
            ReDim sSerialNumber(19)
            ReDim sFirmwareRev(7)
            ReDim sModelNumber(39)
            ReDim bReserved(127)
        End Sub
    End Structure

    ''' <summary>
    ''' Output header of a drive command, buffer size plus driver status, sixteen bytes ahead of the
    ''' returned data.
    ''' </summary>
    Private Structure SENDCMDOUTPARAMS
        Public cBufferSize As Integer
        Public DRIVERSTATUS As DRIVERSTATUS
        Public bBuffer() As Byte
        Public Sub Initialize()
            DRIVERSTATUS.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' One SMART attribute entry; StatusFlags combines STATUS_FLAGS bits.
    ''' </summary>
    Private Structure ATTR_DATA
        Public AttrID As Byte
        Public AttrName As String
        Public AttrValue As Byte
        Public ThresholdValue As Byte
        Public WorstValue As Byte
        Public StatusFlags As STATUS_FLAGS
    End Structure

    ''' <summary>
    ''' Drive details returned by GetDriveInfo; IdentifyDrive fills only Model and SerialNumber.
    ''' </summary>
    Private Structure DRIVE_INFO
        Public bDriveType As Byte
        Public SerialNumber As String
        Public Model As String
        Public FirmWare As String
        Public Cilinders As Integer
        Public Heads As Integer
        Public SecPerTrack As Integer
        Public BytesPerSector As Integer
        Public BytesperTrack As Integer
        Public NumAttributes As Byte
        Public Attributes() As ATTR_DATA
    End Structure

    ''' <summary>
    ''' The eight task-file register bytes sent with each IDE command.
    ''' </summary>
    Private Structure IDEREGS
        Public bFeaturesReg As Byte
        Public bSectorCountReg As Byte
        Public bSectorNumberReg As Byte
        Public bCylLowReg As Byte
        Public bCylHighReg As Byte
        Public bDriveHeadReg As Byte
        Public bCommandReg As Byte
        Public bReserved As Byte
    End Structure

    ''' <summary>
    ''' The value is both the N in \\.\PhysicalDriveN and, through its lowest bit, the master or
    ''' slave choice on older systems.
    ''' </summary>
    Private Enum IDE_DRIVE_NUMBER As Integer
        PRIMARY_MASTER = 0
        PRIMARY_SLAVE = 1
        SECONDARY_MASTER = 2
        SECONDARY_SLAVE = 3
        TERTIARY_MASTER = 4
        TERTIARY_SLAVE = 5
        QUARTIARY_MASTER = 6
        QUARTIARY_SLAVE = 7
    End Enum

    ''' <summary>
    ''' Version record; OSVSize must hold its size before GetVersionEx, and the 128-character
    ''' service-pack field is marshalled inline.
    ''' </summary>
    Private Structure OSVERSIONINFO
        Public OSVSize As Integer
        Public dwVerMajor As Integer
        Public dwVerMinor As Integer
        Public dwBuildNumber As Integer
        Public PlatformID As Integer
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char
    End Structure

    ''' <summary>
    ''' Bit values that can be combined with Or in ATTR_DATA.StatusFlags.
    ''' </summary>
    Public Enum STATUS_FLAGS As Integer
        PRE_FAILURE_WARRANTY = &H1
        ON_LINE_COLLECTION = &H2
        PERFORMANCE_ATTRIBUTE = &H4
        ERROR_RATE_ATTRIBUTE = &H8
        EVENT_COUNT_ATTRIBUTE = &H10
        SELF_PRESERVING_ATTRIBUTE = &H20
    End Enum

End Class
End Namespace
