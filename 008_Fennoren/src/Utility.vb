''' <summary>
''' Shared enumerations: error-message layouts, sort direction, stock adjustment kinds, database
''' provider kinds and row-lock hints. Every member has an explicit value, so the numbers stay fixed
''' if members are reordered.
''' </summary>
Public Enum ErrorMsgFormat
    WebPageFormat = 1
    WindowFormat = 2
    'Same values as the web helper's own enum (HTML = 1, ConsoleApp = 2)
    Html = WebPageFormat
    ''' <summary>
    ''' ConsoleApp and WindowFormat share the value 2, so they compare equal, and ToString on that
    ''' value may give either name.
    ''' </summary>
    ConsoleApp = WindowFormat
    ''' <summary>
    ''' The remaining formats are numbered one apart from 3 to 42, with no gaps.
    ''' </summary>
    BothHeaderAndMessage = 3
    BRIEF = 4
    Common = 5
    CompleteInfo = 6
    CompleteMessage = 7
    DatabaseUpdationFormat = 8
    DBError = 9
    DDOnly = 10
    Description = 11
    Detailed = 12
    DetailedMsgWithSource = 13
    Details = 14
    ErrorMessage = 15
    ErrorMsgOnly = 16
    ExceptionAndMessage = 17
    ExceptionMessage = 18
    ExtendedMessage = 19
    Full = 20
    GeneralErrorMsg = 21
    JavaScript = 22
    Length250 = 23
    Message = 24
    MessageOnly = 25
    MoreDetail = 26
    Multiline = 27
    NewLine = 28
    Normal = 29
    Script = 30
    Server = 31
    Shopaid = 32
    [Short] = 33
    SingleLine = 34
    Styled = 35
    SysMsg = 36
    Text = 37
    TextOnly = 38
    UserFormat = 39
    WithSourceLineNumber = 40
    Xml = 41
    XtraMessageBox = 42
End Enum

''' <summary>
''' Numbering starts at 1, so an unassigned variable (0) matches no member of this enum.
''' </summary>
Public Enum SortOrder
    Ascending = 1
    Descending = 2
End Enum

''' <summary>
''' Values 1 to 17 have no gaps; a new kind needs a new number so existing ones keep their values.
''' </summary>
Public Enum AdjType
    Loss = 1
    Damaged = 2
    Expired = 3
    ErrorinEntry = 4
    FreeIssue = 5
    Gift = 6
    Others = 7
    OpeningStock = 8
    NewBatch = 9
    ProductMerge = 10
    BatchToBatch = 11
    PIConfirm = 12
    SampleDelivery = 13
    SampleDeliveryReturn = 14
    RepackingIn = 15
    RepackingOut = 16
    SecondarySales = 17
End Enum


''' <summary>
''' These names the same five providers that Factory recognises; MSSQL starts at 1, so the default
''' value 0 names no provider.
''' </summary>
Public Enum DBConnectionType
    MSSQL = 1
    MYSQL = 2
    ODBC = 3
    OLEDB = 4
    ORACLE = 5
End Enum

''' <summary>
''' Starts at 1 like the other enums, so 0 is not a valid lock type.
''' </summary>
Public Enum DBRowLockType
    UpdateLock = 1
    NoLock = 2
    XLock = 3
End Enum
