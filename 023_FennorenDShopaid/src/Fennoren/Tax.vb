Imports Fennoren.DShopaid
Namespace Global.Fennoren
''' <summary>
''' A plain value record of excise duty settings. As a structure it is copied on assignment, numbers
''' default to 0, strings to Nothing and the flag to False.
''' </summary>
Public Structure EDStruct
    Dim ExciseDutyCode As Integer
    Dim ExciseDutyDescription As String
    Dim ExciseDutyAbbreviation As String
    Dim Abatement As Double
    Dim CenVat As Double
    Dim EduCess As Double
    Dim SheduCess As Double
    Dim Remarks As String
    Dim IsActive As Boolean
End Structure
''' <summary>
''' A value record of one tax code's rates, modes and flags, with the same copy and default rules as
''' EDStruct.
''' </summary>
Public Structure TaxStruct
    Dim Taxcode As Integer
    Dim Description As String
    Dim Centralsalestax As Double
    Dim Localsalestax As Double
    Dim Surcharge As Double
    Dim Taxonmrp As Double
    Dim Mrpinclusive As Double
    Dim Taxmode As Integer
    Dim TaxApplicable As Integer
    Dim CESS As Double
    Dim Inactive As Boolean
End Structure
End Namespace
