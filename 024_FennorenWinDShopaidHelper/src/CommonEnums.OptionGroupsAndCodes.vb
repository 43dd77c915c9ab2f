#Region "Option groups and codes"
''' <summary>
''' Option groups by subject, the first argument of GetOptionParameter. The lookup itself goes by
''' the option's key; the group numbers are those the same keys are read with elsewhere (general
''' options 1, billing 2, masters 3, accounts 4, printing 6).
''' </summary>
Public Enum TypeOfOption
    Product = 1
    PickList = 1
    Billing = 2
    Maintenance = 3
    Reports = 6
End Enum

''' <summary>Option groups of the global and the sales options.</summary>
Public Enum enuOptionParameters
    IGlobalOptions = 1
    IGlobalSalesNOptions = 2
End Enum

''' <summary>Option groups of the general options.</summary>
Public Enum OptionCategory
    General = 1
End Enum

''' <summary>Option groups of the general options.</summary>
Public Enum OptionType
    General = 1
End Enum

''' <summary>Option groups of the payment options (accounts: 4) and of the operating day (1).</summary>
Public Enum OptionKey
    USE_OPERATIONAL_DAY = 1
    PAYMENT_CANCELLATION = 4
    PAYMENT_CANCELLATION_DAYS = 4
End Enum

''' <summary>
''' Values of the option "Payment Cancellation": not allowed, allowed with remarks, allowed
''' without asking.
''' </summary>
Public Enum OptionConstant
    NO_CANCELLATION = 0
    CANCELLATION_WITH_REMARKS = 1
    COMPULSORY_CANCELLATION = 2
End Enum

''' <summary>Option groups as one set; OTHOPTIONS holds the master options (3).</summary>
Public Class DShopaidOptions
    Public Enum AllOptions
        GENERALOPTIONS = 1
        SALESOPTIONS = 2
        OTHOPTIONS = 3
    End Enum
End Class

''' <summary>
''' Packages of the program (Util.PackageId). Packages 1 and 6 are the DE editions, whose message
''' header reads "Shopaid.Net-DE".
''' </summary>
Public Enum Package
    DifferentiatedEdition = 1
    RestaurantInProduct = 6
End Enum

''' <summary>The same packages by module name.</summary>
Public Class DataInfo
    Public Enum EnumModule
        RCMS = 1
        REMS = 6
    End Enum
End Class

''' <summary>SeriesTransId of a product transaction, as in TRANSID.</summary>
Public Enum ProductTransactionTypes
    TransferOut = TRANSID.TRANSFER_OUT
    TransferIn = TRANSID.TRANSFER_IN
End Enum

''' <summary>Tax mode of a tax code: simple (tax on the price) or compound.</summary>
Public Enum enuTaxMode
    Simple = 1
    Compound = 2
End Enum

''' <summary>Status of an advance cheque issued to a supplier.</summary>
Public Enum PendingChequeStatus
    NEW_ADVANCE_CHEQUE = 1
End Enum

''' <summary>IsValid of a free scheme: an imported scheme is valid (1).</summary>
Public Enum SchemeValid
    INVALID = 0
    VALID = 1
End Enum

''' <summary>How the products of a price revision are found.</summary>
Public Enum SearchMode4PriceRevision
    ByPriceRevision = 1
End Enum
#End Region

''' <summary>SeriesTransId of the supplier notes, as in TRANSID.</summary>
Public Enum SeriesTransId
    CREDITNOTE = TRANSID.SUPPLIER_CREDIT_NOTE
    DEBITNOTE = TRANSID.SUPPLIER_DEBIT_NOTE
End Enum

''' <summary>How a payment was made; 3 is a cheque (the mode that issues an advance cheque).</summary>
Public Enum PaymentMode
    CHEQUE = 3
End Enum
