''' <summary>
''' These enums start at 1, so a default of 0 matches no member.
''' </summary>
Public Enum ErrorMsgFormat
    WebPageFormat = 1
    WindowFormat = 2
End Enum

Public Enum SortOrder
    Ascending = 1
    Descending = 2
End Enum

''' <summary>
''' Casting an integer outside 1 to 17 to AdjType still succeeds but names no member.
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


Public Enum DBConnectionType
    MSSQL = 1
    MYSQL = 2
    ODBC = 3
    OLEDB = 4
    ORACLE = 5
End Enum

Public Enum DBRowLockType
    UpdateLock = 1
    NoLock = 2
    XLock = 3
End Enum
