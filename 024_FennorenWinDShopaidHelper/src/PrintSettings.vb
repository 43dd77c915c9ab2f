Namespace Global.Fennoren.Win.DShopaid.PrintSettings
    ''' <summary>
    ''' The sort orders a bill's lines can be printed in (OrderBy of the bill settings); PageBreak
    ''' marks a page break instead of a column.
    ''' </summary>
    Public Enum PRINTORDER
        EanCode = 1
        ProductName = 2
        CatalogueCode = 3
        DivisionCode = 4
        DivAbbreviation = 5
        RackNo = 6
        LocationId = 7
        Discount = 8
        AuditGroup = 9
        AuditType = 10
        SubClass = 11
        PageBreak = 12
    End Enum

    ''' <summary>The printing helper of the shop program; Util only keeps an instance of it.</summary>
    Public Class PrintUtility
    End Class
End Namespace
