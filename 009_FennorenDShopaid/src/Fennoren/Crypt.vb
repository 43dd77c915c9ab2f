Imports Fennoren.DShopaid
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Global.Fennoren
''' <summary>
''' Crypt combines several jobs. It reads a machine identity: the first IDE disk serial through
''' SMART ioctls, or else the first NetBIOS adapter address. It also holds reversible
''' character-substitution schemes built from the key and alphabet constants below, digit-arithmetic
''' encoders for codes and names, a license-key encoder that runs through WholeSaleScramble, and a
''' SQL routine that rewrites one row in two tables. The class has no fields besides constants, so
''' its methods need no set-up call or call order.
''' </summary>
Public Class Crypt
    ''' <summary>
    ''' Per-position key for SCRAMBLEONE, SCRAMBLETWO and their inverses. Within each 16-character
    ''' block, the I-th character here sets the shift: a digit adds its value and the letter A
    ''' subtracts one. Its 16 entries match the block length, so every block position has a key
    ''' entry.
    ''' </summary>
    Private Const S1 = "02A110220A100211"
    ''' <summary>
    ''' Source alphabet: a plaintext character's 1-based position here, plus the key shift, picks
    ''' the output from S3 or S4. A character absent from this string gives InStr 0, so the shifted
    ''' position can drop below 1, where Mid raises an ArgumentException. A position past the end of
    ''' the target gives an empty string, and that character vanishes from the output.
    ''' </summary>
    Private Const S2 = "q1Zs2pcY3XAz9wdBgl8Ct7We4Vko5U6TmfaDjSxEnRFuQGiPHbINrOJhMvKLy ,@~`_=%*#^?/():0-&!{}|.+;$[]'<>" & "\"
    ''' <summary>
    ''' Target alphabet for SCRAMBLEONE; UNSCRAMBLEONE finds each scrambled character's first
    ''' position here and subtracts the same shift.
    ''' </summary>
    Private Const S3 = "6GblEXr2cAmFsN3YdBaWk7ePCjR9iMuDtZ1QvHf8yqgL4xIwUh5JTpVnSKzoO?%,@~`_=*#^/()&0:;.|!{}" & "\+$[]<>'"

    ''' <summary>
    ''' Target alphabet for SCRAMBLETWO, searched by UNSCRAMBLETWO; the two schemes share S1 and S2
    ''' and differ only in this table.
    ''' </summary>
    Private Const S4 = "6bGlXEr2dYaBkW7ePCjRcmAsFN39iuMDtZ1vQfH8ygqL4xwIUh5TJpVnKSzoO?%," & "@~`_=*#^/()&0:;.|!{}+$[]'<>\"

    ''' <summary>
    ''' LS1 to LS4 play the roles of S1 to S4 for LICSCRAMBLE and LICUNSCRAMBLE, with the same
    ''' 16-position block rule.
    ''' </summary>
    Private Const LS1 = "02A110220A100211"
    Private Const LS2 = "q1ZLS2pcY." & "3XAz9wdBgl8Ct7We4Vko5U6TmfaDjSxEnRFuQGiPHbINrOJhMvKLy0?-%*"
    Private Const LS3 = "6GblEXr2." & "cAmFsN3YdBaWk7ePCjR9iMuDtZ1QvHf8yqgL4xIwUh5JTpVnSKzoO0?-%*"
    Private Const LS4 = "6bGlXEr2d." & "YaBkW7ePCjRcmAsFN39iuMDtZ1vQfH8ygqL4xwIUh5TJpVnKSzoO0?-%*"

    ''' <summary>
    ''' Per-position key for the WholeSale and HD schemes, indexed by the overall character position
    ''' rather than per block: A means no shift and a digit d shifts by d + 1. Beyond the 16th
    ''' character Mid returns an empty string, which is not A and has Val 0, so each later character
    ''' shifts by exactly 1.
    ''' </summary>
    Private Const WS1 = "2A0201102A21A001"
    ''' <summary>
    ''' Plaintext alphabet shared by WholeSaleScramble and HDScramble, and the output alphabet of
    ''' both inverses.
    ''' </summary>
    Private Const WS2 = "q1Zs2pcY3XAz9wdBgl8Ct7We4Vk5U6TmfaDjSxEnRFuQGiPHbINrJhMvKLy0"
    ''' <summary>
    ''' Output alphabet for HDScramble, searched by HDUnScramble.
    ''' </summary>
    Private Const WS3 = "XsFPnItRrAJSuEmNqWUGpMYDLQ873216594HvKBzVwCyZTdicljaxhebgfk0O&%*?o"
    ''' <summary>
    ''' Output alphabet for WholeSaleScramble, searched by WholeSaleUnScramble.
    ''' </summary>
    Private Const RS3vb = "6GblEXr2cAmFsN3YdBaWk7ePCjR9iMuDtZ1QvHf8yqgL4xIwUh5JTpVnSKzoO?%*&0"
    ''' <summary>
    ''' NetBIOS control block passed by reference to Netbios. fGetMacAddress sets only the command,
    ''' call name, LANA number, length and buffer pointer, and the pointer is held as a 32-bit
    ''' Integer.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Structure NET_CONTROL_BLOCK
        Public ncb_command As Byte
        Public ncb_retcode As Byte
        Public ncb_lsn As Byte
        Public ncb_num As Byte
        Public ncb_buffer As Integer
        Public ncb_length As Short
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> <VBFixedString(NCBNAMSZ)> Public ncb_callname() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> <VBFixedString(NCBNAMSZ)> Public ncb_name() As Char
        Public ncb_rto As Byte
        Public ncb_sto As Byte
        Public ncb_post As Integer
        Public ncb_lana_num As Byte
        Public ncb_cmd_cplt As Byte
        <VBFixedArray(9)> Public ncb_reserve() As Byte
        Public ncb_event As Integer


        ''' <summary>
        ''' VBFixedArray only describes the size, so Initialize must run to give ncb_reserve its ten
        ''' slots; the other Initialize methods here do the same for their arrays.
        ''' </summary>
        Public Sub Initialize()
            ReDim ncb_reserve(9)
        End Sub
    End Structure

    Private Const NCBENUM As Integer = &H37 '/* NCB ENUMERATE LANA NUMBERS */
    Private Const NCBRESET As Integer = &H32 '/* NCB RESET */
    Private Const NCBASTAT As Integer = &H33 '/* NCB ADAPTER STATUS */
    Private Const NCBNAMSZ As Integer = 16 '/* absolute length of a net name */

    ''' <summary>
    ''' Adapter status written by the NCBASTAT command; fGetMacAddress reads only the six
    ''' adapter_address bytes at its start.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure ADAPTER_STATUS
        ' /* nodestat */
        <VBFixedArray(6 - 1)> Public adapter_address() As Byte ' * 6 - The local adapter's address

        Public rev_major As Byte ' /* 1     Adapter major version */
        Public reserved0 As Byte ' /* 1     Reserved */
        Public adapter_type As Byte ' /* 1     Adapter type */
        Public rev_minor As Byte ' /* 1     Adapter revision minor */
        Public duration As Short ' /* 2     Duration of reported information, */
        Public frmr_recv As Short ' /* 2     Number of Frame Reject Received */
        Public frmr_xmit As Short ' /* 2     Number of Frame Reject Transmitted */
        Public iframe_recv_err As Short ' /* 2     Number of Information Frames Received */
        Public xmit_aborts As Short ' /* 2     Number of Aborted Transmissions */
        Public xmit_success As Integer ' /* 4     Number of Successful Transmissions */
        Public recv_success As Integer ' /* 4     Number of Successful Receptions */
        Public iframe_xmit_err As Short ' /* 2     Number of Information Frames Not Transmitted */
        Public recv_buff_unavail As Short ' /* 2     Number of times application wasn't available to receive an incoming frame */
        Public t1_timeouts As Short ' /* 2     Number of T1 timer reloads */
        Public ti_timeouts As Short ' /* 2     Number of Tl timer reloads */
        Public Reserved1 As Integer ' /* 4     Reserved for product specific information */

        Public free_ncbs As Short ' /* 2     Number of available NCBs */
        Public max_cfg_ncbs As Short ' /* 2     Peak number of NCBs in use */
        Public max_ncbs As Short ' /* 2     Peak number of NCBs used concurrently */
        Public xmit_buf_unavail As Short ' /* 2     Number of times NetBIOS couldn't get a buffer to transmit a frame */
        Public max_dgram_size As Short ' /* 2     Largest datagram */
        Public pending_sess As Short ' /* 2     Current number of open sessions */
        Public max_cfg_sess As Short ' /* 2     Peak number of open sessions */
        Public max_sess As Short ' /* 2     Maximum number of sessions supported */
        Public max_sess_pkt_size As Short ' /* 2     Largest session packet size */
        Public name_count As Short ' /* 2     Number of names in local name table */

        Public Sub Initialize()
            ReDim adapter_address(5)
        End Sub
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Private Structure NAME_BUFFER
        '/* name_buffer */
        <VBFixedArray(NCBNAMSZ - 1)> Public name_() As Byte
        Public name_num As Byte '/* Number of the name */
        Public name_flags As Byte '/* Status of the name */

        Public Sub Initialize()
            ReDim name_(NCBNAMSZ - 1)
        End Sub
    End Structure
    ''' <summary>
    ''' Reply layout for NCBASTAT: the adapter status followed by 30 name-table entries. Len of this
    ''' structure sizes the heap buffer that Netbios writes into.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure ASTAT
        '/* astat */
        Public adapt As ADAPTER_STATUS
        <VBFixedArray(29)> Public NameBuff() As NAME_BUFFER

        Public Sub Initialize()
            adapt.Initialize()
            ReDim NameBuff(29)
        End Sub
    End Structure

    ''' <summary>
    ''' Passed together to HeapAlloc in fGetMacAddress, so the buffer starts zero-filled and an
    ''' allocation failure raises a structured exception.
    ''' </summary>
    Private Const HEAP_ZERO_MEMORY As Integer = &H8
    Private Const HEAP_GENERATE_EXCEPTIONS As Integer = &H4

    ' Windows API Declarations
    Private Declare Function Netbios Lib "netapi32" (ByRef pncb As NET_CONTROL_BLOCK) As Byte

    Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvDest As Object, ByVal hpvSource As Integer, ByVal cbCopy As Integer)

    Private Declare Function GetProcessHeap Lib "kernel32" () As Integer

    Private Declare Function HeapAlloc Lib "kernel32" (ByVal hHeap As Integer, ByVal dwFlags As Integer, ByVal dwBytes As Integer) As Integer

    Private Declare Function HeapFree Lib "kernel32" (ByVal hHeap As Integer, ByVal dwFlags As Integer, ByRef lpMem As Object) As Integer

    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As Object, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer

    Private Const GENERIC_READ As Integer = &H80000000
    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const FILE_SHARE_READ As Short = &H1
    Private Const FILE_SHARE_WRITE As Short = &H2
    Private Const OPEN_EXISTING As Short = &H3
    Private Const CREATE_NEW As Short = &H1

    ''' <summary>
    ''' Compared against Integer handles from CreateFile; the Short -1 widens to Integer -1, the
    ''' value CreateFile returns on failure.
    ''' </summary>
    Private Const INVALID_HANDLE_VALUE As Short = -1


    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    Private Declare Function DeviceIoControl Lib "kernel32" (ByVal hDevice As Integer, ByVal dwIoControlCode As Integer, ByRef lpInBuffer As Object, ByVal nInBufferSize As Integer, ByRef lpOutBuffer As Object, ByVal nOutBufferSize As Integer, ByRef lpBytesReturned As Integer, ByRef lpOverlapped As Object) As Integer

    ' Constants for CreateFile() and DeviceIoControl()
    Private Const VER_PLATFORM_WIN32_NT As Short = 2

    ''' <summary>
    ''' One 512-byte ATA sector, the IDENTIFY reply size requested through
    ''' SENDCMDINPARAMS.cBufferSize.
    ''' </summary>
    Private Const IDENTIFY_BUFFER_SIZE As Short = 512
    ''' <summary>
    ''' 528 is the 16-byte SENDCMDOUTPARAMS header (4-byte cBufferSize plus 12-byte DRIVERSTATUS)
    ''' plus the 512-byte sector. IdentifyDrive sizes its receive buffer with it and skips the
    ''' header when copying.
    ''' </summary>
    Private Const OUTPUT_DATA_SIZE As Integer = 528

    ''' <summary>
    ''' ATA register values: the IDENTIFY DEVICE command, plus the SMART command code and the
    ''' cylinder bytes that SmartCheckEnabled loads.
    ''' </summary>
    Private Const IDE_ID_FUNCTION As Short = &HEC
    Private Const IDE_EXECUTE_SMART_FUNCTION As Short = &HB0
    Private Const SMART_CYL_LOW As Short = &H4F
    Private Const SMART_CYL_HI As Short = &HC2


    ''' <summary>
    ''' Feature-register value that selects SMART ENABLE OPERATIONS.
    ''' </summary>
    Private Const SMART_ENABLE_SMART_OPERATIONS As Short = &HD8

    ''' <summary>
    ''' ioctl codes for DeviceIoControl: version query, SMART command without data, and command
    ''' returning data.
    ''' </summary>
    Private Const DFP_GET_VERSION As Integer = &H74080
    Private Const DFP_SEND_DRIVE_COMMAND As Integer = &H7C084
    Private Const DFP_RECEIVE_DRIVE_DATA As Integer = &H7C088


    ''' <summary>
    ''' Filled by GetVersionExA, which requires OSVSize to be set to Len(OSV) first, as IsWinNT4Plus
    ''' does.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Structure OSVERSIONINFO
        Public OSVSize As Integer '/* size, in bytes, of this data structure */

        Public dwVerMajor As Integer '/* ordinal number of the operating */
        '/* system's current major version */

        Public dwVerMinor As Integer '/* ordinal number of the operating */
        '/* system's current minor version */

        Public dwBuildNumber As Integer '/* operating system's build number */
        Public PlatformID As Integer '/* operating system platform */
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> <VBFixedString(128)> Public szCSDVersion() As Char
        '/* pointer to null-terminated string */
    End Structure


    Private Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByRef LpVersionInformation As OSVERSIONINFO) As Integer


    ''' <summary>
    ''' The eight ATA task-file register bytes sent with each drive command. The drive/head byte is
    ''' &amp;HA0, with bit 4 choosing the slave unit.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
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

    <StructLayout(LayoutKind.Sequential)>
    Private Structure GETVERSIONOUTPARAMS
        Public bVersion As Byte
        ' * Binary driver version.
        '/ UCHAR  bVersion;

        Public bRevision As Byte
        '/* Binary driver revision.
        '/ UCHAR  bRevision;

        Public bReserved As Byte
        '/* Not used.
        '/ UCHAR  bReserved;

        Public bIDEDeviceMap As Byte '/* Bit map of IDE devices.
        '/ UCHAR  bIDEDeviceMap;

        Public fCapabilities As Integer
        '/ ULONG  fCapabilities; '/* Bit mask of driver capabilities.

        <VBFixedArray(4 - 1)> Public dwReserved() As Integer '/* For future use.

        Public Sub Initialize()
            ReDim dwReserved(3)
        End Sub
    End Structure
    <StructLayout(LayoutKind.Sequential)>
    Private Structure SENDCMDINPARAMS
        Public cBufferSize As Integer
        '/* Buffer size in bytes
        '/ ULONG     cBufferSize;
        '/* Structure with drive register values.

        Public irDriveRegs As IDEREGS
        '/ IDEREGS   irDriveRegs;

        Public bDriveNumber As Byte
        '/* Physical drive number to send
        '/ UCHAR     bDriveNumber;

        <VBFixedArray(3 - 1)> Public bReserved() As Byte
        '/ UCHAR     bReserved[3];
        <VBFixedArray(4 - 1)> Public dwReserved() As Integer
        '/ ULONG     dwReserved[4];
        Public bBuffer() As Byte
        'VB6 Buffer of arbitrary length in which to store the data read from the
        '/ drive.
        '/ UCHAR     bBuffer[1];

        Public Sub Initialize()
            ReDim bReserved(2)
            ReDim dwReserved(3)
        End Sub
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Private Structure DRIVERSTATUS
        Public bDriverError As Byte
        '/ UCHAR   bDriverError;
        Public bIDEStatus As Byte
        '/ UCHAR   bIDEStatus;
        <VBFixedArray(2 - 1)> Public bReserved() As Byte
        '/ UCHAR   bReserved[2];
        <VBFixedArray(2 - 1)> Public dwReserved() As Integer
        '/ ULONG   dwReserved[2];


        Public Sub Initialize()
            ReDim bReserved(1)
            ReDim dwReserved(1)
        End Sub
    End Structure
    '*** IDENTIFY_DATA_STRUCTURE ***'

    '/* See the "Hard Disk Controller Interface Standard for Microcomputer Systems" */
    '/* American National Standards Institute, Inc.  Document #ANSI X3.221-1989 */


    <StructLayout(LayoutKind.Sequential)>
    Private Structure IDSECTOR
        ''' <summary>
        ''' The 512-byte IDENTIFY DEVICE sector as copied out of the receive buffer. ATA stores
        ''' sSerialNumber (20 bytes), sFirmwareRev and sModelNumber (40 bytes) with the two bytes of
        ''' each 16-bit word swapped, which SwapBytes reverses.
        ''' </summary>
        Public wGenConfig As Short
        Public wNumCyls As Short
        Public wReserved As Short
        Public wNumHeads As Short
        Public wBytesPerTrack As Short
        Public wBytesPerSector As Short
        Public wSectorsPerTrack As Short
        <VBFixedArray(3 - 1)> Public wVendorUnique() As Short
        <VBFixedArray((20) - 1)> Public sSerialNumber() As Byte
        Public wBufferType As Short
        Public wBufferSize As Short
        Public wECCSize As Short
        <VBFixedArray(8 - 1)> Public sFirmwareRev() As Byte
        <VBFixedArray(40 - 1)> Public sModelNumber() As Byte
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
        <VBFixedArray(128 - 1)> Public bReserved() As Byte

        Public Sub Initialize()
            ReDim wVendorUnique(2)
            ReDim sSerialNumber(19)
            ReDim sFirmwareRev(7)
            ReDim sModelNumber(39)
            ReDim bReserved(127)
        End Sub
    End Structure
    <StructLayout(LayoutKind.Sequential)>
    Private Structure SENDCMDOUTPARAMS
        Public cBufferSize As Integer
        '/ ULONG            cBufferSize;

        Public DRIVERSTATUS As DRIVERSTATUS '/* Structure with drive register values. */
        '/ DRIVERSTATUS  DRIVERSTATUS;

        Public bBuffer() As Byte
        '/* Buffer of arbitrary length in which to store the data read from the drive. */
        '/ UCHAR            bBuffer[1];

        Public Sub Initialize()
            DRIVERSTATUS.Initialize()
        End Sub
    End Structure
    ''' <summary>
    ''' Values 0 to 7 number the drives. SmartOpen appends the number to the PhysicalDrive path, and
    ''' on pre-NT systems bit 0 picks slave (odd) or master (even) in the head register.
    ''' </summary>
    Private Enum IDE_DRIVE_NUMBER
        PRIMARY_MASTER
        PRIMARY_SLAVE
        SECONDARY_MASTER
        SECONDARY_SLAVE
        TERTIARY_MASTER
        TERTIARY_SLAVE
        QUARTIARY_MASTER
        QUARTIARY_SLAVE
    End Enum
    '**** SMART FUNCTION ***'
    Public Enum STATUS_FLAGS
        ''' <summary>
        ''' Bit flags, so one attribute can combine several values, e.g. &amp;H1 Or &amp;H2 = 3.
        ''' </summary>
        PRE_FAILURE_WARRANTY = &H1
        ON_LINE_COLLECTION = &H2
        PERFORMANCE_ATTRIBUTE = &H4
        ERROR_RATE_ATTRIBUTE = &H8
        EVENT_COUNT_ATTRIBUTE = &H10
        SELF_PRESERVING_ATTRIBUTE = &H20
    End Enum
    ''Drive info 
    Private Structure ATTR_DATA
        Public AttrID As Byte
        Public AttrName As String
        Public AttrValue As Byte
        Public ThresholdValue As Byte
        Public WorstValue As Byte
        Public StatusFlags As STATUS_FLAGS
    End Structure

    ''' <summary>
    ''' Result of GetDriveInfo; the shown methods set only bDriveType, NumAttributes, Attributes,
    ''' Model and SerialNumber.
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
    ''' Short-date LCType and the broadcast message and target used by UpdateRegionalSetting.
    ''' </summary>
    Private Const LOCALE_SSHORTDATE As Short = &H1F
    Private Const WM_SETTINGCHANGE As Short = &H1A
    Private Const HWND_BROADCAST As Integer = &HFFFF
    Private Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String) As Boolean

    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer

    ''' <summary>
    ''' Returns the primary master disk serial with spaces trimmed. When the drive cannot be
    ''' queried, GetDriveInfo returns a default structure whose Nothing serial trims to "". The
    ''' 12-hex-digit NetBIOS adapter address is then returned instead, or "" if that also fails.
    ''' </summary>
    Public Function GetHardDiskNumber() As String
        Dim DInfo As DRIVE_INFO
        Dim HDInfo As String
        DInfo = GetDriveInfo(IDE_DRIVE_NUMBER.PRIMARY_MASTER)
        HDInfo = Trim(DInfo.SerialNumber)
        If HDInfo = "" Then
            HDInfo = fGetMacAddress()

        End If
        Return HDInfo
    End Function

    ''' <summary>
    ''' Chains the SMART calls in this order: open, version query, enable, identify. A failure at
    ''' any step skips the rest and leaves the default DRIVE_INFO, whose strings are all Nothing.
    ''' </summary>
    Private Function GetDriveInfo(ByRef drvNumber As IDE_DRIVE_NUMBER) As DRIVE_INFO

        Dim DInfo As DRIVE_INFO
        Dim g_hSmart As Integer

        g_hSmart = SmartOpen(drvNumber)

        ' AndAlso keeps the version ioctl from running on an invalid handle.
        If g_hSmart <> INVALID_HANDLE_VALUE AndAlso SmartGetVersion(g_hSmart) Then


            DInfo.bDriveType = 0
            DInfo.NumAttributes = 0
            ' Attributes gets one slot and the type is set to 1 before identify; no attribute data
            ' is read here.
            ReDim DInfo.Attributes(0)
            'Set Index
            DInfo.bDriveType = 1
            If SmartCheckEnabled(g_hSmart, drvNumber) Then
                If IdentifyDrive(g_hSmart, IDE_ID_FUNCTION, drvNumber, DInfo) Then
                    ' Assigned only when IdentifyDrive succeeded; every other path returns the
                    ' function's default value.
                    GetDriveInfo = DInfo
                End If
            End If

        End If

        ' Runs on every path, including when SmartOpen returned -1.
        Call CloseHandle(g_hSmart)

    End Function
    ''' <summary>
    ''' Sends the command in IDCmd through DFP_RECEIVE_DRIVE_DATA, receives header plus sector into
    ''' a 528-byte array, and fills Di.Model and Di.SerialNumber. It returns True only when
    ''' DeviceIoControl reports success; otherwise Di is left as it was.
    ''' </summary>
    Private Function IdentifyDrive(ByVal hDrive As Integer, ByVal IDCmd As Byte, ByVal drvNumber As IDE_DRIVE_NUMBER, ByRef Di As DRIVE_INFO) As Boolean

        Dim Buffer(OUTPUT_DATA_SIZE - 1) As Byte
        Dim bytesRet As Integer
        Dim Identify As IDSECTOR
        Dim SCIP As SENDCMDINPARAMS
        SCIP.cBufferSize = IDENTIFY_BUFFER_SIZE
        SCIP.bDriveNumber = drvNumber

        SCIP.irDriveRegs.bFeaturesReg = 0
        ' A sector count and sector number of 1 with zero cylinder bytes form the register set for
        ' a one-sector IDENTIFY reply.
        SCIP.irDriveRegs.bSectorCountReg = 1
        SCIP.irDriveRegs.bSectorNumberReg = 1
        SCIP.irDriveRegs.bCylLowReg = 0
        SCIP.irDriveRegs.bCylHighReg = 0
        SCIP.irDriveRegs.bDriveHeadReg = &HA0

        If Not IsWinNT4Plus() Then
            ' Pre-NT drivers take the unit in bit 4 of the head register. PRIMARY_SLAVE (1) gives
            ' &HA0 Or &H10 = &HB0, while SECONDARY_MASTER (2) has bit 0 clear and keeps &HA0.
            SCIP.irDriveRegs.bDriveHeadReg = SCIP.irDriveRegs.bDriveHeadReg Or ((drvNumber And 1) * &H10)
        End If
        SCIP.irDriveRegs.bCommandReg = IDCmd

        ' The output argument is Buffer(0), so the driver writes header and sector straight into
        ' the managed array.
        If CBool(DeviceIoControl(hDrive, DFP_RECEIVE_DRIVE_DATA, SCIP, Len(SCIP) - 4, Buffer(0), OUTPUT_DATA_SIZE, bytesRet, 0)) Then

            ' NCBNAMSZ is 16, which equals the SENDCMDOUTPARAMS header size, so the copy begins at
            ' the first byte of the IDENTIFY sector.
            Call CopyMemory(Identify, Buffer(NCBNAMSZ), Len(Identify))

            ' Encoding.Unicode reads every two bytes as one UTF-16 unit, so the 40 swapped model
            ' bytes become 20 characters and the 20 serial bytes become 10.
            Di.Model = Encoding.Unicode.GetString(SwapBytes(Identify.sModelNumber))

            Di.SerialNumber = Encoding.Unicode.GetString(SwapBytes(Identify.sSerialNumber))

            ' Integer 1 converts to True for the Boolean result.
            IdentifyDrive = 1

        End If

    End Function
    ''' <summary>
    ''' True only when GetVersionExA returns 1 and reports the NT platform with major version 4 or
    ''' higher; a failed call leaves the default False.
    ''' </summary>
    Private Function IsWinNT4Plus() As Boolean

        Dim OSV As OSVERSIONINFO
        OSV.OSVSize = Len(OSV)

        If GetVersionEx(OSV) = 1 Then

            IsWinNT4Plus = (OSV.PlatformID = VER_PLATFORM_WIN32_NT And OSV.dwVerMajor >= 4)

        End If

    End Function

    ''' <summary>
    ''' Issues SMART ENABLE OPERATIONS (feature &amp;HD8, cylinder bytes &amp;H4F/&amp;HC2, command
    ''' &amp;HB0) through DFP_SEND_DRIVE_COMMAND with no data buffer. A nonzero ioctl result
    ''' converts to True and zero to False.
    ''' </summary>
    Private Function SmartCheckEnabled(ByVal hDrive As Integer, ByRef drvNumber As IDE_DRIVE_NUMBER) As Boolean

        Dim bytesRet As Integer
        Dim scip As SENDCMDINPARAMS
        Dim scop As SENDCMDOUTPARAMS

        scip.cBufferSize = 0 'VB6 0=Nothing
        scip.irDriveRegs.bFeaturesReg = SMART_ENABLE_SMART_OPERATIONS
        scip.irDriveRegs.bSectorCountReg = 1
        scip.irDriveRegs.bSectorNumberReg = 1
        scip.irDriveRegs.bCylLowReg = SMART_CYL_LOW
        scip.irDriveRegs.bCylHighReg = SMART_CYL_HI

        scip.irDriveRegs.bDriveHeadReg = &HA0

        If Not IsWinNT4Plus() Then
            scip.irDriveRegs.bDriveHeadReg = scip.irDriveRegs.bDriveHeadReg Or ((drvNumber And 1) * &H10)
        End If
        scip.irDriveRegs.bCommandReg = IDE_EXECUTE_SMART_FUNCTION
        scip.bDriveNumber = drvNumber

        SmartCheckEnabled = DeviceIoControl(hDrive, DFP_SEND_DRIVE_COMMAND, scip, Len(scip) - 4, scop, Len(scop) - 4, bytesRet, 0)

    End Function
    ''' <summary>
    ''' Queries the driver version with DFP_GET_VERSION; only the success of the call is used, and
    ''' the returned fields are discarded.
    ''' </summary>
    Private Function SmartGetVersion(ByVal hDrive As Integer) As Boolean

        Dim bytesRet As Integer

        Dim vpOutParams As GETVERSIONOUTPARAMS

        SmartGetVersion = DeviceIoControl(hDrive, DFP_GET_VERSION, 0, 0, vpOutParams, Len(vpOutParams), bytesRet, 0)

    End Function

    ''' <summary>
    ''' On NT 4 or later, opens \\.\PhysicalDriveN for read/write with shared access, where N is the
    ''' enum's numeric value: PRIMARY_MASTER gives PhysicalDrive0, SECONDARY_MASTER gives
    ''' PhysicalDrive2. Older systems open the SMARTVSD device instead. Returns the raw handle, or
    ''' -1 on failure.
    ''' </summary>
    Private Function SmartOpen(ByRef drvNumber As IDE_DRIVE_NUMBER) As Integer

        Dim hDrive As Integer

        If IsWinNT4Plus() = True Then

            hDrive = CreateFile("\\.\PhysicalDrive" & drvNumber, GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, 0, OPEN_EXISTING, 0, 0)

        Else
            hDrive = CreateFile("\\.\SMARTVSD", 0, 0, 0, CREATE_NEW, 0, 0)

        End If

        SmartOpen = hDrive

    End Function
    ''' <summary>
    ''' Swaps each adjacent pair in place, so bytes 1,2,3,4 become 2,1,4,3, then returns a copy. The
    ''' caller's array is changed as well. With an odd length, the last b(i + 1) lies past the end
    ''' and raises IndexOutOfRangeException.
    ''' </summary>
    Private Function SwapBytes(ByRef b() As Byte) As Byte()
        Dim i As Integer
        Dim c As Byte

        For i = LBound(b) To UBound(b) Step 2
            c = b(i)
            b(i) = b(i + 1)
            b(i + 1) = c
        Next

        SwapBytes = b.Clone
    End Function

    Public Function SCRAMBLEONE(ByRef Hardiskinfo As String) As String
        Dim Result As String

        Dim Hdinfo As String
        Dim Ch As String
        Dim I As Integer
        Dim J As Integer
        Dim j1 As Integer
        Dim Ch1 As String


        Hdinfo = Hardiskinfo

        SCRAMBLEONE = ""
        Ch1 = ""
        For J = 1 To Len(Hdinfo) Step 16
            Ch1 = Mid(Hdinfo, J, 16)
            For I = 1 To Len(Ch1)
                Ch = Mid(Ch1, I, 1)
                ' IIf returns an Object, either -1 or a one-character digit string; VB late
                ' binding turns the digit string into its number when adding it to InStr's
                ' Integer.
                j1 = InStr(S2, Ch) + IIf(Mid(S1, I, 1) = "A", -1, Mid(S1, I, 1))
                SCRAMBLEONE = SCRAMBLEONE & Mid(S3, j1, 1)

            Next
        Next


        Result = SCRAMBLEONE
        Return Result

    End Function

    ''' <summary>
    ''' Inverts SCRAMBLEONE with the same block and key positions: position in S3 minus the shift,
    ''' read from S2. Under key A, subtracting -1 adds one back, so S3 position 9 returns S2
    ''' position 10. An empty input leaves the result Nothing rather than "".
    ''' </summary>
    Public Function UNSCRAMBLEONE(ByRef Hardiskinfo As String) As String

        Dim I As Integer
        Dim J As Integer
        Dim j1 As Integer
        Dim Ch As String

        Dim Hdinfo As String
        Dim Result As String


        Hdinfo = Hardiskinfo

        UNSCRAMBLEONE = Nothing
        Ch = Nothing
        For J = 1 To Len(Hdinfo) Step 16
            Ch = Mid(Hdinfo, J, 16)
            For I = 1 To Len(Ch)
                j1 = InStr(S3, Mid(Ch, I, 1)) - IIf(Mid(S1, I, 1) = "A", -1, Mid(S1, I, 1))
                UNSCRAMBLEONE = UNSCRAMBLEONE & Mid(S2, j1, 1)
            Next
        Next

        Result = UNSCRAMBLEONE
        Return Result

    End Function

    ''' <summary>
    ''' Same block and shift rule as SCRAMBLEONE but outputs from S4, so the same input gives a
    ''' different result, and each scheme needs its own inverse.
    ''' </summary>
    Public Function SCRAMBLETWO(ByRef Hardiskinfo As String) As String
        Dim Result As String

        Dim Hdinfo As String
        Dim Ch As String
        Dim I As Integer
        Dim J As Integer
        Dim j1 As Integer
        Dim Ch1 As String

        Hdinfo = Hardiskinfo

        SCRAMBLETWO = ""
        Ch1 = ""
        For J = 1 To Len(Hdinfo) Step 16
            Ch1 = Mid(Hdinfo, J, 16)
            For I = 1 To Len(Ch1)
                Ch = Mid(Ch1, I, 1)
                j1 = InStr(S2, Ch) + IIf(Mid(S1, I, 1) = "A", -1, Mid(S1, I, 1))
                SCRAMBLETWO = SCRAMBLETWO & Mid(S4, j1, 1)

            Next
        Next


        Result = SCRAMBLETWO
        Return Result

    End Function

    ''' <summary>
    ''' Inverse of SCRAMBLETWO: searches S4, subtracts the S1 shift, reads S2; an empty input
    ''' returns Nothing.
    ''' </summary>
    Public Function UNSCRAMBLETWO(ByRef Hardiskinfo As String) As String

        Dim I As Integer
        Dim J As Integer
        Dim j1 As Integer
        Dim Ch As String

        Dim Hdinfo As String
        Dim Result As String


        Hdinfo = Hardiskinfo

        UNSCRAMBLETWO = Nothing
        Ch = Nothing
        For J = 1 To Len(Hdinfo) Step 16
            Ch = Mid(Hdinfo, J, 16)
            For I = 1 To Len(Ch)
                j1 = InStr(S4, Mid(Ch, I, 1)) - IIf(Mid(S1, I, 1) = "A", -1, Mid(S1, I, 1))
                UNSCRAMBLETWO = UNSCRAMBLETWO & Mid(S2, j1, 1)
            Next
        Next

        Result = UNSCRAMBLETWO
        Return Result
    End Function

    ''' <summary>
    ''' Reads Prod's first six characters as three two-digit groups and subtracts the matching
    ''' single digit of Grn from each, adding 100 when the result is negative. With Prod "050312"
    ''' and Grn "749": 5-7 wraps to 98, 3-4 wraps to 99, and 12-9 = 3, giving "989903" and 989903.
    ''' Missing or non-digit characters read as 0 through Val.
    ''' </summary>
    Public Function PNETDecryptCode(ByRef Prod As String, ByRef Grn As String) As Double
        Dim Buffer As String
        Dim Result As Double
        If Val(Mid(Prod, 1, 2)) - Val(Mid(Grn, 1, 1)) < 0 Then
            Buffer = Format$(Val(Mid(Prod, 1, 2)) + 100 - Val(Mid(Grn, 1, 1)), "00")
        Else
            Buffer = Format$(Val(Mid(Prod, 1, 2)) - Val(Mid(Grn, 1, 1)), "00")
        End If

        If Val(Mid(Prod, 3, 2)) - Val(Mid(Grn, 2, 1)) < 0 Then
            Buffer = Buffer & Format$(Val(Mid(Prod, 3, 2)) + 100 - Val(Mid(Grn, 2, 1)), "00")
        Else
            Buffer = Buffer & Format$(Val(Mid(Prod, 3, 2)) - Val(Mid(Grn, 2, 1)), "00")
        End If

        If Val(Mid(Prod, 5, 2)) - Val(Mid(Grn, 3, 1)) < 0 Then
            Buffer = Buffer & Format$(Val(Mid(Prod, 5, 2)) + 100 - Val(Mid(Grn, 3, 1)), "00")
        Else
            Buffer = Buffer & Format$(Val(Mid(Prod, 5, 2)) - Val(Mid(Grn, 3, 1)), "00")
        End If

        ' Converting to Double drops leading zeros, so a Buffer of "050312" comes back as 50312.
        Result = Val(Buffer)
        PNETDecryptCode = Result
    End Function

    ''' <summary>
    ''' Subtracts cycling Grn digits from two-digit groups, then turns the digits into text three at
    ''' a time. Prod ends in a style group: its last two digits when its length is even, its last
    ''' three when odd, so the remainder always has even length. Any runtime error jumps to the
    ''' handler, which returns Nothing.
    ''' </summary>
    Public Function PNETDecryptName(ByRef Prod As String, ByRef Grn As String) As String
        On Error GoTo ErrorHandler
        Dim Result As String
        Dim TmpStr As String
        Dim Buffer As String
        Dim TmpStyle As Object
        Dim I As Short
        Dim j As Short
        TmpStr = Prod
        If Len(TmpStr) Mod 2 = 0 Then
            TmpStyle = Right(TmpStr, 2)
            TmpStr = Left(TmpStr, Len(TmpStr) - 2)
        Else
            TmpStyle = Right(TmpStr, 3)
            TmpStr = Left(TmpStr, Len(TmpStr) - 3)
        End If

        Buffer = ""
        j = 0
        ' j walks the key digits cyclically: with a three-digit Grn the groups use digits 1, 2, 3,
        ' 1, 2 and so on, and the cycle continues after the loop for the style group.
        For I = 1 To Len(TmpStr) - 1 Step 2
            If j >= Len(Grn) Then
                j = 1
            Else
                j = j + 1
            End If

            ' The difference is formatted (-2 becomes "-02") and read back so the sign survives;
            ' negative groups wrap by adding 100.
            If Val(Format$(Val(Mid(TmpStr, I, 2)) - Val(Mid(Grn, j, 1)), "00")) < 0 Then
                Buffer = Buffer & Format$(Val(Mid(TmpStr, I, 2)) + 100 - Val(Mid(Grn, j, 1)), "00")
            Else
                Buffer = Buffer & Format$(Val(Mid(TmpStr, I, 2)) - Val(Mid(Grn, j, 1)), "00")
            End If
        Next I

        If j >= Len(Grn) Then
            j = 1
        Else
            j = j + 1
        End If

        ' A two-digit style subtracts the next cycled key digit. A three-digit style subtracts the
        ' whole of Grn reversed and read as a number, so Grn "749" subtracts 947.
        If Len(TmpStyle) = 2 Then
            Buffer = Buffer + Format$(Val(TmpStyle) - Val(Mid(Grn, j, 1)), "00")
        ElseIf Len(TmpStyle) = 3 Then
            Buffer = Buffer + Format$(Val(TmpStyle) - Val(StrReverse(Grn)), "000")
        End If


        ' Every three digits give one character code, so "065066" yields Chr(65) and Chr(66); a
        ' leftover of one or two digits is ignored.
        For I = 1 To Len(Buffer) - 2 Step 3
            Result = Result & Chr(Val(Mid(Buffer, I, 3)))
        Next I

        PNETDecryptName = Result
        Exit Function
ErrorHandler:
        Exit Function
    End Function


    'Regional Setting
    Public Function UpdateRegionalSetting() As Object
        ' Sets the short-date pattern of the system default locale to dd/MM/yy and broadcasts
        ' WM_SETTINGCHANGE so running windows re-read it. A failed SetLocaleInfoA call only shows
        ' a message. The function never assigns its result, so it returns Nothing.
        Dim DLoc As Integer

        DLoc = GetSystemDefaultLCID()

        If SetLocaleInfo(DLoc, LOCALE_SSHORTDATE, "dd/MM/yy") = 0 Then

            MsgBox("Failed")

        Else

            Call PostMessage(HWND_BROADCAST, WM_SETTINGCHANGE, 0, 0)
        End If

    End Function


    '**************ENCRYPT DECRYPT CODESS*************


    '-----------------------------------------------------------------------
    '----------------------ENCRYPTION------------------------------------
    '-----------------------------------------------------------------------
    Public Function PNETEncryptCode(ByRef Prod As String, ByRef Grn As String) As Double
        ' Mirror of PNETDecryptCode: adds Grn's first three digits to Prod's three two-digit
        ' groups, subtracting 100 above 99. With Prod "989903" and Grn "749": 98+7 gives 5, 99+4
        ' gives 3, and 3+9 = 12, giving "050312", returned as 50312 without the leading zero.
        Dim Buffer As String
        Dim Result As Double
        Dim TmpStr As String = Prod

        If Val(Mid(Prod, 1, 2)) + Val(Mid(Grn, 1, 1)) > 99 Then

            Buffer = Format$(Val(Mid(Prod, 1, 2)) - 100 + Val(Mid(Grn, 1, 1)), "00")
        Else

            Buffer = Format$(Val(Mid(Prod, 1, 2)) + Val(Mid(Grn, 1, 1)), "00")
        End If

        If Val(Mid(Prod, 3, 2)) + Val(Mid(Grn, 2, 1)) > 99 Then
            Buffer = Buffer & Format$(Val(Mid(Prod, 3, 2)) - 100 + Val(Mid(Grn, 2, 1)), "00")
        Else
            Buffer = Buffer & Format$(Val(Mid(Prod, 3, 2)) + Val(Mid(Grn, 2, 1)), "00")
        End If

        If Val(Mid(Prod, 5, 2)) + Val(Mid(Grn, 3, 1)) > 99 Then
            Buffer = Buffer & Format$(Val(Mid(Prod, 5, 2)) - 100 + Val(Mid(Grn, 3, 1)), "00")
        Else
            Buffer = Buffer & Format$(Val(Mid(Prod, 5, 2)) + Val(Mid(Grn, 3, 1)), "00")
        End If

        Result = Val(Buffer)
        PNETEncryptCode = Result
    End Function

    ''' <summary>
    ''' Turns Prod into a digit string of three decimal digits per character code ("AB" becomes
    ''' "065066"). It then adds cycling Grn digits to each two-digit group, wrapping above 99: with
    ''' Grn "749", groups 06, 50 and 66 become 13, 54 and 75. With an odd number of characters the
    ''' last group has one digit, which is still written as two. Runtime errors return Nothing.
    ''' </summary>
    Public Function PNETEncryptName(ByRef Prod As String, ByRef Grn As String) As String
        On Error GoTo ErrorHandler
        Dim Prvalue As String
        Dim TmpStr As String
        Dim Buffer As String


        Dim I As Short
        Dim j As Short
        TmpStr = Prod

        For I = 1 To Len(Prod)
            ' A code that does not fit in three digits shows a message box but is still appended,
            ' which lengthens the digit string.
            If Len(Format(Asc(Mid(TmpStr, I, 1)), "000")) > 3 Then
                MsgBox("Stop")
            End If
            Prvalue = Prvalue & Format(Asc(Mid(TmpStr, I, 1)), "000")
        Next

        TmpStr = Prvalue

        j = 0

        For I = 1 To Len(TmpStr) Step 2
            If j >= Len(Grn) Then
                j = 1
            Else
                j = j + 1
            End If

            ' The formatted sum is a String; VB converts it back to a number for the comparison
            ' with 99.
            If Format$(Val(Mid(TmpStr, I, 2)) + Val(Mid(Grn, j, 1)), "00") > 99 Then
                Buffer = Buffer & Format$(Val(Mid(TmpStr, I, 2)) - 100 + Val(Mid(Grn, j, 1)), "00")
            Else
                Buffer = Buffer & Format$(Val(Mid(TmpStr, I, 2)) + Val(Mid(Grn, j, 1)), "00")
            End If
        Next I

        PNETEncryptName = Buffer
        Exit Function
ErrorHandler:
        Exit Function
    End Function

    ''' <summary>
    ''' Same 16-character block substitution as SCRAMBLEONE, with LS1 as key, LS2 as source and LS3
    ''' as target.
    ''' </summary>
    Private Function LICSCRAMBLE(ByRef Str As String) As String
        Dim Result As String

        Dim Licinfo As String
        Dim Ch As String
        Dim I As Integer
        Dim J As Integer
        Dim j1 As Integer
        Dim Ch1 As String


        Licinfo = Str

        LICSCRAMBLE = ""
        Ch1 = ""
        For J = 1 To Len(Licinfo) Step 16
            Ch1 = Mid(Licinfo, J, 16)
            For I = 1 To Len(Ch1)
                Ch = Mid(Ch1, I, 1)
                j1 = InStr(LS2, Ch) + IIf(Mid(LS1, I, 1) = "A", -1, Mid(LS1, I, 1))
                LICSCRAMBLE = LICSCRAMBLE & Mid(LS3, j1, 1)

            Next
        Next


        Result = LICSCRAMBLE
        Return Result

    End Function

    ''' <summary>
    ''' Inverse of LICSCRAMBLE: position in LS3 minus the LS1 shift, read from LS2; an empty input
    ''' returns Nothing.
    ''' </summary>
    Private Function LICUNSCRAMBLE(ByRef Str As String) As String

        Dim I As Integer
        Dim J As Integer
        Dim j1 As Integer
        Dim Ch As String

        Dim Licinfo As String
        Dim Result As String


        Licinfo = Str

        LICUNSCRAMBLE = Nothing
        Ch = Nothing
        For J = 1 To Len(Licinfo) Step 16
            Ch = Mid(Licinfo, J, 16)
            For I = 1 To Len(Ch)
                j1 = InStr(LS3, Mid(Ch, I, 1)) - IIf(Mid(LS1, I, 1) = "A", -1, Mid(LS1, I, 1))
                LICUNSCRAMBLE = LICUNSCRAMBLE & Mid(LS2, j1, 1)
            Next
        Next

        Result = LICUNSCRAMBLE
        Return Result

    End Function

    ''' <summary>
    ''' Rewrites one entry in BufferObj and one in TypesTemp in a single batch on TempCon, which
    ''' must be an open connection that is a SqlConnection. Row and Value are split on Chr(27):
    ''' Row's first field is the target row, Value's first field is the BufferObj text and its
    ''' second the TypesTemp text. Value therefore needs at least two fields. Exceptions are
    ''' rethrown after the command is disposed; True means the batch ran.
    ''' </summary>
    Public Function UpdateLicenseInfo(ByRef Table As String, ByRef Row As String, ByRef Value As String, ByVal TempCon As IDbConnection) As Boolean
        Dim cmd As SqlCommand
        Dim qry As String
        Dim Col As Object
        Dim VAL1 As Object
        Dim sqlerr As Exception
        Try
            cmd = New SqlCommand

            cmd.Connection = TempCon
            cmd.CommandType = CommandType.Text
            ' Zero removes the command timeout, so the batch may run as long as the row copies
            ' take.
            cmd.CommandTimeout = 0
            Col = Split(Row, Chr(27))
            VAL1 = Split(Value, Chr(27))
            cmd.Parameters.AddWithValue("@RowNo", Col(0))
            cmd.Parameters.AddWithValue("@BufferValue", VAL1(0))
            cmd.Parameters.AddWithValue("@TypesValue", VAL1(1))
            qry = " Declare @TempTable Table(Info Varchar(500)) " & vbCrLf
            qry = qry & " declare @Info Varchar(500)" & vbCrLf
            qry = qry & " declare @Id int,@CheckId int" & vbCrLf
            qry = qry & " Declare @Rowcount as int" & vbCrLf
            qry = qry & " set @CheckId=@RowNo" & vbCrLf
            qry = qry & " insert into @TempTable" & vbCrLf
            ' Each table is copied into the table variable, truncated and refilled row by row
            ' through a cursor. The parameter value is inserted when the running counter @Id
            ' reaches @CheckId, and all other rows are reinserted unchanged.
            qry = qry & " select * from BufferObj" & vbCrLf
            qry = qry & " truncate Table BufferObj" & vbCrLf
            qry = qry & " Declare Cur Cursor for" & vbCrLf
            qry = qry & " select Info from @TempTable" & vbCrLf
            qry = qry & " set @Id=0" & vbCrLf
            qry = qry & " open Cur " & vbCrLf
            qry = qry & " Fetch Next from Cur into @Info" & vbCrLf
            qry = qry & " while @@Fetch_Status<>-1" & vbCrLf
            qry = qry & " begin" & vbCrLf
            qry = qry & " set @Id=@Id+1" & vbCrLf
            qry = qry & " if @Id= @CheckId" & vbCrLf
            qry = qry & " begin" & vbCrLf
            qry = qry & " insert into BufferObj values(@BufferValue)" & vbCrLf
            qry = qry & " End" & vbCrLf
            qry = qry & " Else" & vbCrLf
            qry = qry & " begin" & vbCrLf
            qry = qry & " insert into BufferObj values(@Info)" & vbCrLf
            qry = qry & " End" & vbCrLf
            qry = qry & " Fetch Next from Cur into @Info" & vbTab & vbCrLf
            qry = qry & " End" & vbCrLf
            qry = qry & " Close Cur " & vbCrLf
            ' The first cursor is deallocated so the second DECLARE can reuse the name Cur.
            qry = qry & " Deallocate cur" & vbCrLf
            qry = qry & " set @Rowcount = (select count(*) from TypesTemp)" & vbCrLf
            ' TypesTemp is counted from the end: with 5 rows and @RowNo 2, @CheckId becomes 5 - (2
            ' - 1) = 4, so the fourth fetched row is replaced.
            qry = qry & " set @CheckId= @Rowcount -  (@CheckId-1)" & vbCrLf
            qry = qry & " print @CheckId" & vbCrLf
            qry = qry & " delete From @TempTable" & vbCrLf
            qry = qry & " insert into @TempTable" & vbCrLf
            qry = qry & " select * from TypesTemp" & vbCrLf
            qry = qry & " truncate Table TypesTemp" & vbCrLf
            qry = qry & " Declare Cur Cursor for" & vbCrLf
            qry = qry & " select Info from @TempTable" & vbCrLf
            qry = qry & " set @Id=0" & vbCrLf
            qry = qry & " open Cur " & vbCrLf
            qry = qry & " Fetch Next from Cur into @Info" & vbCrLf
            qry = qry & " while @@Fetch_Status<>-1" & vbCrLf
            qry = qry & " begin" & vbCrLf
            qry = qry & " set @Id=@Id+1" & vbCrLf
            qry = qry & " if @Id=@CheckId" & vbCrLf
            qry = qry & " begin" & vbCrLf
            qry = qry & " insert into TypesTemp values(@TypesValue)" & vbCrLf
            qry = qry & " End" & vbCrLf
            qry = qry & " Else" & vbCrLf
            qry = qry & " begin" & vbCrLf
            qry = qry & " insert into TypesTemp values(@Info)" & vbCrLf
            qry = qry & " End" & vbCrLf
            qry = qry & " Fetch Next from Cur into @Info " & vbCrLf
            qry = qry & " End" & vbCrLf
            qry = qry & " Close Cur" & vbCrLf
            qry = qry & " Deallocate cur" & vbCrLf
            cmd.CommandText = qry
            cmd.ExecuteNonQuery()

        Catch sqlerr

            Throw sqlerr

        Finally
            cmd.Dispose()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing unless Signature matches the literal key, ignoring case. Otherwise it
    ''' substitutes each character using its absolute index J for the key: position in WS2 plus the
    ''' WS1 shift, read from RS3vb. For example, WS2 position 7 under key digit 2 moves 2 + 1 = 3
    ''' places to RS3vb position 10; under A it stays at 7.
    ''' </summary>
    Public Function WholeSaleScramble(ByRef Hardiskinfo As String, ByRef Signature As String) As String
        Dim Result As String

        Dim Hdinfo As String
        Dim Ch As String
        Dim J As Integer
        Dim j1 As Integer

        If UCase(Signature) <> "ABCD9876" Then Exit Function
        Hdinfo = Hardiskinfo

        WholeSaleScramble = ""
        For J = 1 To Len(Hdinfo)
            Ch = Mid(Hdinfo, J, 1)
            j1 = Val(InStr(WS2, Ch)) + IIf(Mid(WS1, J, 1) = "A", 0, Val(Mid(WS1, J, 1)) + 1)
            WholeSaleScramble = WholeSaleScramble & Mid(RS3vb, j1, 1)

        Next J

        Result = WholeSaleScramble
        Return Result
    End Function

    ''' <summary>
    ''' Inverse of WholeSaleScramble: position in RS3vb minus the same shift, read from WS2. Both
    ''' directions must see each character at the same absolute index, so text split before
    ''' scrambling must be split the same way before unscrambling.
    ''' </summary>
    Public Function WholeSaleUnScramble(ByRef Hardiskinfo As String, ByRef Signature As String) As String
        Dim Result As String

        Dim Hdinfo As String
        Dim Ch As String
        Dim J As Integer
        Dim j1 As Integer

        If UCase(Signature) <> "ABCD9876" Then Exit Function
        Hdinfo = Hardiskinfo
        WholeSaleUnScramble = ""
        For J = 1 To Len(Hdinfo)

            Ch = Mid(Hdinfo, J, 1)
            j1 = Val(InStr(RS3vb, Ch)) - IIf(Mid(WS1, J, 1) = "A", 0, Val(Mid(WS1, J, 1)) + 1)
            WholeSaleUnScramble = WholeSaleUnScramble & Mid(WS2, j1, 1)
        Next J

        Result = WholeSaleUnScramble
        Return Result
    End Function

    ''' <summary>
    ''' Same signature check and per-character rule as WholeSaleScramble, with WS3 as output
    ''' alphabet instead of RS3vb.
    ''' </summary>
    Public Function HDScramble(ByRef Hardiskinfo As String, ByRef Signature As String) As String
        Dim Result As String

        Dim Hdinfo As String
        Dim Ch As String
        Dim J As Integer
        Dim j1 As Integer

        If UCase(Signature) <> "ABCD9876" Then Exit Function
        Hdinfo = Hardiskinfo

        HDScramble = ""
        For J = 1 To Len(Hdinfo)
            Ch = Mid(Hdinfo, J, 1)
            j1 = Val(InStr(WS2, Ch)) + IIf(Mid(WS1, J, 1) = "A", 0, Val(Mid(WS1, J, 1)) + 1)
            HDScramble = HDScramble & Mid(WS3, j1, 1)

        Next J

        Result = HDScramble
        Return Result
    End Function

    ''' <summary>
    ''' Inverse of HDScramble: searches WS3, subtracts the WS1 shift, reads WS2.
    ''' </summary>
    Public Function HDUnScramble(ByRef Hardiskinfo As String, ByRef Signature As String) As String
        Dim Result As String

        Dim Hdinfo As String
        Dim Ch As String
        Dim J As Integer
        Dim j1 As Integer

        If UCase(Signature) <> "ABCD9876" Then Exit Function
        Hdinfo = Hardiskinfo
        HDUnScramble = ""
        For J = 1 To Len(Hdinfo)

            Ch = Mid(Hdinfo, J, 1)
            j1 = Val(InStr(WS3, Ch)) - IIf(Mid(WS1, J, 1) = "A", 0, Val(Mid(WS1, J, 1)) + 1)
            HDUnScramble = HDUnScramble & Mid(WS2, j1, 1)
        Next J

        Result = HDUnScramble
        Return Result
    End Function

    ' LICENSE NUMBER ENCRYPT/DECRYPT

    Private Function EncrypytLic(ByRef Sysdate As Date, ByRef LicenseNumber As String, ByRef Extenddate As Date) As String
        ' Builds a 16-digit key and scrambles each 8-character half with WholeSaleScramble. aArray
        ' holds the extend date twice as yyyyMMdd digits. BArray holds Sysdate as ddMMyyyy, then
        ' "000", then LicenseNumber from its fifth character, with non-digits counting as 0.
        ' BArray stops at index 16, so LicenseNumber may have at most 9 characters.
        Dim Licinfo As String
        Dim aArray(16) As Short
        Dim BArray(16) As Short
        Dim CArray(16) As Short
        Dim Buffer As String
        Dim I As Short

        Dim J As Short
        Licinfo = Format$(Extenddate, "yyyyMMddyyyyMMdd")
        For I = 1 To Len(Licinfo)
            aArray(I) = CShort(Val(Mid$(Licinfo, I, 1)))
        Next I


        Buffer = Format$(Sysdate, "ddMMyyyy")
        Buffer = Buffer & "000" & Mid(LicenseNumber, 5, Len(LicenseNumber))
        For I = 1 To Len(Trim(Buffer))
            BArray(I) = CShort(Val(Mid$(Buffer, I, 1)))
        Next I

        ' Adds digit pairs from right to left with a carry: a = 7 and b = 5 give 12, so the entry
        ' is 2 plus the incoming carry and 1 carries left. The carry out of position 1 is dropped.
        ' A units digit of 9 plus a carry makes the entry 10, which CStr writes as two characters.
        For I = 16 To 1 Step -1
            CArray(I) = CShort(Val(Right(Format$(aArray(I) + BArray(I), "00"), 1)) + J)
            J = Left(Format$(aArray(I) + BArray(I), "00"), 1)
        Next I

        For I = 1 To 16
            EncrypytLic = EncrypytLic & CStr(CArray(I))
        Next I


        ' Each half starts WholeSaleScramble's key at position 1, and DecrypytLic splits the key
        ' the same way when unscrambling.
        EncrypytLic = Me.WholeSaleScramble(Left(EncrypytLic, 8), "ABCD9876") & Me.WholeSaleScramble(Right(EncrypytLic, 8), "ABCD9876")

    End Function

    ''' <summary>
    ''' Reverses EncrypytLic for a given Sysdate and license number. Key is ByRef and is overwritten
    ''' with the unscrambled digits, so the caller's variable changes. The rebuilt 16-digit string
    ''' must hold the same date in both yyyyMMdd halves; otherwise a message is shown and "" is
    ''' returned. On success it returns Sysdate, LicenseNumber and the extend date joined by
    ''' Chr(27), the separator UpdateLicenseInfo splits on.
    ''' </summary>
    Public Function DecrypytLic(ByRef Key As String, ByRef Sysdate As Date, ByRef LicenseNumber As String) As String
        Dim aArray(20) As Short
        Dim BArray(20) As Short
        Dim CArray(20) As Short
        Dim Buffer As String
        Dim DateBuffer As String
        Dim I As Short
        Dim J As Short
        Key = Me.WholeSaleUnScramble(Left(Key, 8), "ABCD9876") & Me.WholeSaleUnScramble(Right(Key, 8), "ABCD9876")

        For I = 1 To Len(Trim(Key))
            aArray(I) = CShort(Val(Mid$(Key, I, 1)))
        Next I

        Buffer = Format$(Sysdate, "ddMMyyyy")
        Buffer = Buffer & "000" & Mid(LicenseNumber, 5, Len(LicenseNumber))
        For I = 1 To Len(Trim(Buffer))
            BArray(I) = CShort(Val(Mid$(Buffer, I, 1)))
        Next I

        ' Subtracts digit by digit from the right, with borrowing. When a digit is smaller than
        ' its BArray digit, one is taken from the nearest nonzero digit to its left and 10 is
        ' added here, so 2 - 5 with a 1 to the left becomes 12 - 5 = 7. Position 1 never borrows.
        For I = Len(Key) To 1 Step -1
            If aArray(I) < BArray(I) And I > 1 Then
                For J = I - 1 To 1 Step -1
                    If aArray(J) > 0 Then
                        aArray(I) = aArray(I) + 10
                        aArray(J) = aArray(J) - 1
                        Exit For
                    End If
                Next J
            End If
            ' Right(..., 1) keeps the last character; a negative difference that found nothing to
            ' borrow, such as -3 formatted "-03", leaves 3.
            CArray(I) = CShort(Val(Right(Format$(aArray(I) - BArray(I), "00"), 1)))
        Next I

        For I = 1 To 16
            DateBuffer = DateBuffer & CStr(CArray(I))
        Next I

        ' CDate parses the day/month/year text with the current culture's rules; text that forms
        ' no valid date raises an exception that this method does not catch.
        If CDate(Mid(DateBuffer, 7, 2) & "/" & Mid(DateBuffer, 5, 2) & "/" & Mid(DateBuffer, 1, 4)) <> CDate(Mid(DateBuffer, 15, 2) & "/" & Mid(DateBuffer, 13, 2) & "/" & Mid(DateBuffer, 9, 4)) Then
            MsgBox("Invalid Date")
            DecrypytLic = ""
            Exit Function
        Else
            Dim extenddate As String = Mid(DateBuffer, 7, 2) & "/" & Mid(DateBuffer, 5, 2) & "/" & Mid(DateBuffer, 1, 4)
            ' current date, license number and extend date together
            Dim constantdate As String = Mid(Buffer, 1, 2) & "/" & Mid(Buffer, 3, 2) & "/" & Mid(Buffer, 5, 4)
            Dim buff As String = constantdate
            buff = buff & Chr(27) & LicenseNumber
            buff = buff & Chr(27) & extenddate
            DecrypytLic = buff
        End If

    End Function

    ''' <summary>
    ''' Reads the six-byte address of NetBIOS adapter LANA 0. It resets, queries adapter status with
    ''' call name "*" into a zero-filled heap buffer, copies the reply into ASTAT and formats the
    ''' address as 12 uppercase hex digits. Errors, and a zero HeapAlloc result that falls through
    ''' to the handler label, show a message box and return "".
    ''' </summary>
    Public Function fGetMacAddress() As String
        On Error GoTo Err_Handler

        Dim sReturn As String
        Dim ptrBuff As Integer
        Dim uASTAT As ASTAT
        Dim uNCB As NET_CONTROL_BLOCK

        sReturn = ""

        uNCB.ncb_command = NCBRESET
        ' The reset's return code is not read; the adapter-status command then reuses the same
        ' block.
        Call Netbios(uNCB)

        ' The call name is padded with spaces to the 16-character NCBNAMSZ width.
        uNCB.ncb_callname = "*               "

        uNCB.ncb_command = NCBASTAT
        uNCB.ncb_lana_num = 0
        uNCB.ncb_length = Len(uASTAT)
        ptrBuff = HeapAlloc(GetProcessHeap(), HEAP_ZERO_MEMORY Or HEAP_GENERATE_EXCEPTIONS, uNCB.ncb_length)

        If ptrBuff Then
            uNCB.ncb_buffer = ptrBuff
            Call Netbios(uNCB)
            CopyMemory(uASTAT, uNCB.ncb_buffer, Len(uASTAT))
            ' Each byte becomes two hex digits with a leading zero, so bytes 10 and 5 give "0A05".
            sReturn = Right("00" & Hex$(uASTAT.adapt.adapter_address(0)), 2) & Right("00" & Hex$(uASTAT.adapt.adapter_address(1)), 2) & Right("00" & Hex$(uASTAT.adapt.adapter_address(2)), 2) & Right("00" & Hex$(uASTAT.adapt.adapter_address(3)), 2) & Right("00" & Hex$(uASTAT.adapt.adapter_address(4)), 2) & Right("00" & Hex$(uASTAT.adapt.adapter_address(5)), 2)
            ' Releases the heap buffer before returning; the handler path does not reach this
            ' line.
            Call HeapFree(GetProcessHeap(), 0, ptrBuff)
            fGetMacAddress = sReturn
            Exit Function
        End If

Err_Handler:
        MsgBox(Err.Description, vbCritical, "Error")
        fGetMacAddress = ""
    End Function

End Class
End Namespace
