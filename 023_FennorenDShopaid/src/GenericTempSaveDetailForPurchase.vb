Imports Fennoren
Imports System.Data
''' <summary>
''' One row of TempSaveDetailForPurchase held in memory. Values live in the m_ members. Reads return
''' them directly. Writes go through the properties so that DirtyFields and AssignmentParams, both
''' in the base class, record which columns were set and with what value. The class is MustInherit,
''' so only subclasses are built, and only through the protected constructors below.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTempSaveDetailForPurchase
Inherits GenericWrapper
#Region " Constructor Region "
    ''' <summary>
    ''' Builds the record on the given connection without reading any row. When Transaction is left
    ''' out, Nothing is passed on to the base class.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' This overload reads no row, so every m_ member starts at its type's default: 0 for
        ' Integer, Byte, Single and Double, False for Boolean, Nothing for String and #1/1/0001#
        ' for Date. These defaults are also what a getter returns until a column is loaded or a
        ' setter runs, as long as IsAffected in the base class is False. If IsAffected is True,
        ' the getter throws instead of returning them.
        MyBase.New(Connection, Transaction)
        ' This runs only after MyBase.New has returned, so code inside the base constructor sees
        ' Table before this value is in place.
        Me.Table = "TempSaveDetailForPurchase"
    End Sub
    ''' <summary>
    ''' Condition, Connection, Transaction and IsLockRequired go to the base constructor unchanged.
    ''' IsLockRequired is False unless the caller sets it. How the condition is applied and what
    ''' gets locked is decided in the base class.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is passed on as a String with no check here, so Nothing or an empty string
        ' reaches the base constructor as given. Whether a row is then loaded is decided by the
        ' base class. Within this class, SetFieldValuesToFieldMembers and the setters are the only
        ' code that writes the m_ members. Because that method is Protected Overridable, a
        ' subclass override takes its place for any caller that invokes it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' This must be the same string as in the other constructor, or the two ways of building
        ' the record would name different tables.
        Me.Table = "TempSaveDetailForPurchase"
    End Sub
#End Region

#Region " SetFieldValuesToFieldMembers Function"
    ''' <summary>
    ''' Copies the reader's current row into the m_ members. The reader must already sit on a row.
    ''' Every column named below must exist in the result set, because IDataReader.GetOrdinal throws
    ''' IndexOutOfRangeException for an unknown name. A NULL column leaves its member as it was: a
    ''' fresh object keeps 0, False, Nothing or #1/1/0001#, and a reused one keeps the earlier row's
    ''' value. Members are written directly, so nothing is added to DirtyFields or AssignmentParams,
    ''' and neither IsAffected nor ExpressionParams is checked.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read top to bottom, and the first failing conversion stops the fill. Members
        ' before it hold the new row's values, and members after it keep their old ones.
        Try
            ' Integer columns go through CType(Object, Integer). A fractional value is rounded to
            ' even, so 12.5 becomes 12 and 13.5 becomes 14. A value outside Integer range throws
            ' OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Integer)
            ' A NULL date leaves m_Grndate unchanged, so on a new object the getter returns
            ' #1/1/0001#, not Nothing. Date is a value type and cannot hold Nothing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), Date)
            ' Each column is found by name through GetOrdinal, and every line looks the name up
            ' twice. The order of columns in the result set therefore does not matter, but every
            ' name here must be found. Batchcode follows the Integer rounding rule noted above. A
            ' stored 7.5 becomes 8 and a stored 6.5 becomes 6, because both round to the even
            ' neighbour.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Integer)
            ' If this column held text, CType(Object, Integer) would parse it, so "42" becomes 42.
            ' Text that is not a number, such as "A1", throws InvalidCastException and stops the
            ' fill at this line. The exception leaves Grnnumber, Grndate and Batchcode holding the
            ' new row's values, while Productcode and every member after it keep their earlier
            ' ones.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
            ' Double columns accept integer, decimal and floating sources. A Decimal beyond about
            ' 15 significant digits loses its last digits on the way in.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stockreceived")) Then m_Stockreceived = CType(Reader.GetValue(Reader.GetOrdinal("Stockreceived")), Double)
            ' Purchaseunit is read here, but OriginalPurchaseUnit is read near the end of the
            ' method. On a reused object, an exception between the two leaves the current unit
            ' from the new row beside the original unit from the old row. A caller that catches
            ' the exception cannot assume the pair belongs to the same row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), Double)
            ' A Single source column widens to Double without an exception, but it carries the
            ' Single's binary value. A stored Single of 0.1 therefore arrives as
            ' 0.100000001490116, not 0.1. A Decimal or Double source gives the nearest Double
            ' instead.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseprice")) Then m_Purchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseprice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), Double)
            ' On a reused object, a NULL Saleprice keeps the previous row's price. A caller cannot
            ' tell from the value alone whether this row held a price. For example, loading a row
            ' with 80 and then a row with NULL leaves the member at 80. On a fresh object the same
            ' NULL leaves 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleprice")) Then m_Saleprice = CType(Reader.GetValue(Reader.GetOrdinal("Saleprice")), Double)
            ' The totals are taken as stored. Nothing in this method checks them against the
            ' quantities, prices or taxes read around them.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalamount")) Then m_Totalamount = CType(Reader.GetValue(Reader.GetOrdinal("Totalamount")), Double)
            ' Totaltax sits between Totalamount and Batchdescription in the read order. If
            ' Batchdescription or a later column fails to convert, both totals already hold the
            ' new row's values, while the tax codes and Taxamount further down still hold the old
            ' row's.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totaltax")) Then m_Totaltax = CType(Reader.GetValue(Reader.GetOrdinal("Totaltax")), Double)
            ' CType(Object, String) gives a string for non-string sources too, so an integer
            ' column here would arrive as its text, for example "12". A NULL leaves
            ' m_Batchdescription as Nothing on a new object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
            ' The tax codes are read as Integers with the same conversion as the other code
            ' columns. A stored decimal 3.5 would round to 4, and stored text that is not a number
            ' would throw InvalidCastException. Such an exception leaves this code and everything
            ' below unchanged from the earlier row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode")) Then m_Purchasetaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), Integer)
            ' Schedulecode gives 0 on a fresh object both for NULL and for a stored 0. A caller
            ' therefore cannot use the member to tell whether the row had a schedule code. Only
            ' the column in the table holds that distinction.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Integer)
            ' Taxid is read as an Integer like the codes above, and this method does not link the
            ' two. Either column can be NULL while the other is set. A NULL in one leaves only its
            ' own member unchanged, and the other still loads its new value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then m_Taxid = CType(Reader.GetValue(Reader.GetOrdinal("Taxid")), Integer)
            ' Same NULL rule as the other dates. An expiry that is NULL in the row reads back as
            ' #1/1/0001# on a fresh object, and callers comparing dates see that value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), Date)
            ' Itemcost is read here, but AdditionalCost and OriginalItemCost come near the end of
            ' the list. On a reused object, an exception between them leaves Itemcost from the new
            ' row beside the older AdditionalCost and OriginalItemCost. Those three then do not
            ' describe the same row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), Double)
            ' MRP is read as a Double like the prices before it. A stored decimal such as 99.99
            ' becomes the nearest binary Double. That value prints as 99.99 but is not exactly
            ' that decimal, so equality tests against another computed price can fail by a tiny
            ' margin.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then m_Surchargebeforetax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")), Double)
            ' The two surcharges are separate columns read into separate members, before tax first
            ' and after tax second. This method does not add either one into Totalamount, Totaltax
            ' or TotalNet, which are taken as stored.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then m_Surchargeaftertax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then m_MarginOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then m_MarginOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")), Double)
            ' DueQty is a Double, so a fractional quantity such as 2.5 keeps its fraction. Had it
            ' been declared Integer like the code columns, the same 2.5 would have rounded to 2.
            ' Changing the member type means changing this CType, the field and the property
            ' together.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueQty")) Then m_DueQty = CType(Reader.GetValue(Reader.GetOrdinal("DueQty")), Double)
            ' DiscountAmount is an amount read as a Double. The percentage columns
            ' ProductDiscPercent and TradeDiscPercent are read much later into their own members.
            ' Nothing here derives the amount from either percentage or checks the one against the
            ' other.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then m_DiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")), Double)
            ' The column is looked up under the spelling ExiseDuty. Renaming the m_ member or the
            ' property does not change this string. A table column spelled any other way would
            ' make GetOrdinal throw IndexOutOfRangeException and stop the fill here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) Then m_ExiseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExiseDuty")), Double)
            ' Lastreceiveddate follows the Date NULL rule. On a fresh object, a NULL leaves
            ' #1/1/0001#, which sorts before any real date. A caller that picks the latest date
            ' with a plain comparison treats that row as the oldest, not as missing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastreceiveddate")) Then m_Lastreceiveddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastreceiveddate")), Date)
            ' LastGRNNo is an Integer kept apart from m_Grnnumber, which is read at the top of the
            ' method. The two are not compared here, so a row may hold any pair of values and both
            ' are loaded as stored.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNNo")) Then m_LastGRNNo = CType(Reader.GetValue(Reader.GetOrdinal("LastGRNNo")), Integer)
            ' Locationid is read as an Integer here, while SubLocation is read later as a String.
            ' Neither is checked against the other. A conversion failure between them can leave
            ' one from the new row and one from the old.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            ' Invstatus is copied as text without trimming, so any padding in the stored value
            ' stays in the member. A caller comparing it with a short status string may need to
            ' trim first. A NULL leaves Nothing on a fresh object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invstatus")) Then m_Invstatus = CType(Reader.GetValue(Reader.GetOrdinal("Invstatus")), String)
            ' This is the only Single member. Single keeps about seven significant digits, so a
            ' stored 1234567.89 comes back as 1234567.875.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cstamount")) Then m_Cstamount = CType(Reader.GetValue(Reader.GetOrdinal("Cstamount")), Single)
            ' TaxonMRP is read right after Cstamount but is a Double. A stored 1234567.89
            ' therefore stays 1234567.89 here, while the same value in Cstamount becomes
            ' 1234567.875. The two members can differ even when the columns hold the same number.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) Then m_TaxonMRP = CType(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) Then m_Tngstamount = CType(Reader.GetValue(Reader.GetOrdinal("Tngstamount")), Double)
            ' SconST is read as stored. Nothing in this method relates it to Salestaxcode,
            ' Totaltax or either surcharge, and a NULL leaves it unchanged like the other Double
            ' columns.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) Then m_SconST = CType(Reader.GetValue(Reader.GetOrdinal("SconST")), Double)
            ' This is copied like every other column. Nothing in this class raises ModifyNumber on
            ' its own.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) Then m_ModifyNumber = CType(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")), Integer)
            ' Averagediscount is a Double taken as stored. The method does not compute it from
            ' DiscountAmount or from the discount percentages, so it can disagree with them if the
            ' row was saved that way.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Averagediscount")) Then m_Averagediscount = CType(Reader.GetValue(Reader.GetOrdinal("Averagediscount")), Double)
            ' POId is read here, but POBased is not read until much later. On a reused object, a
            ' conversion failure between them leaves a new POId beside the previous row's POBased
            ' flag.
            If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then m_POId = CType(Reader.GetValue(Reader.GetOrdinal("POId")), Integer)
            ' Taken as stored. Zero or NULL is not rejected here, and NULL leaves the member at 0
            ' on a fresh object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), Double)
            ' FreeQty is read right after ConvFactor, and both are Doubles. A fractional free
            ' quantity such as 0.5 is kept as 0.5. Nothing here converts it through ConvFactor or
            ' adds it to Stockreceived.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then m_RetailPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailPrice")), Double)
            ' An empty string in the row is not NULL. It replaces the member with "" instead of
            ' leaving the earlier value, so after loading, ConsumerOffer can be "" or Nothing, and
            ' the two mean different things in the table.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")), String)
            ' SubLocation is read as text. A NULL keeps Nothing on a fresh object, so code that
            ' calls a String method on the result, such as Trim, must test for Nothing first or
            ' get a NullReferenceException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)
            ' FSF is read into a Double like the amounts around it. GetOrdinal must find the name
            ' exactly as written here. A NULL leaves the member at 0 on a fresh object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
            ' MfrDate is read long after Expirydate. If the source were text instead of a date
            ' type, CType(Object, Date) would parse it by the current culture's rules, so the
            ' order of day and month would depend on the machine running the code.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MfrDate")) Then m_MfrDate = CType(Reader.GetValue(Reader.GetOrdinal("MfrDate")), Date)
            ' Byte columns must fit 0 to 255. A stored 300 or -1 throws OverflowException and
            ' stops the fill at this column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then m_ReturnType = CType(Reader.GetValue(Reader.GetOrdinal("ReturnType")), Byte)
            ' MainProductCode, FreeProductCode and SchemeGroupId are read one after another as
            ' Integers. A NULL in any one of them leaves only that member unchanged, while the
            ' other two still take the new row's values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) Then m_MainProductCode = CType(Reader.GetValue(Reader.GetOrdinal("MainProductCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeGroupId")) Then m_SchemeGroupId = CType(Reader.GetValue(Reader.GetOrdinal("SchemeGroupId")), Integer)
            ' ReferenceNumber and ReferenceDate are read next to each other, but each checks its
            ' own NULL. A row with a number and a NULL date gives the new number beside #1/1/0001#
            ' on a fresh object, or beside the old date on a reused one.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            ' SeriesTransID is a Byte and uses the same rounding as the Integer columns. A stored
            ' 2.5 becomes 2 and 3.5 becomes 4. A value above 255 throws OverflowException, as
            ' noted for ReturnType.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            ' TempSaveTag is read as a Byte, not a Boolean. Every value from 0 to 255 keeps its
            ' number, so 2 stays 2. DcSaveTag, read next, is a Boolean and keeps only True or
            ' False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then m_TempSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")), Byte)
            ' CType(Object, Boolean) turns a bit column into True or False. A numeric source gives
            ' True for any nonzero value, for example 2.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then m_DcSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then m_BulkQty = CType(Reader.GetValue(Reader.GetOrdinal("BulkQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then m_LooseQty = CType(Reader.GetValue(Reader.GetOrdinal("LooseQty")), Double)
            ' Rate1 and Rate2 are two Doubles read in that order. Neither is checked against
            ' Purchaseprice, Saleprice or RetailPrice here, and a NULL in one leaves only that
            ' member unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), Double)
            ' UserName is read as text like any other column. It is not compared with any user of
            ' the connection, so the member holds whatever was saved with the row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
            ' TransItSaveTag is a Boolean like DcSaveTag. A text source of "True" or "False" would
            ' also convert, but text that is neither and is not numeric throws
            ' InvalidCastException and stops the fill here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) Then m_TransItSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TransItSaveTag")), Boolean)
            ' TransNo is a String even though it sits among numeric columns. A stored value such
            ' as "00012" keeps its leading zeros, and it would lose them if the member were an
            ' Integer.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            ' FreeTag and SchemeTag are Integers, not Booleans. If either column were a bit, True
            ' would arrive as -1, because VB converts True to Integer as -1. Code testing for 1
            ' would then miss it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeTag")) Then m_SchemeTag = CType(Reader.GetValue(Reader.GetOrdinal("SchemeTag")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId")) Then m_FreeProductGroupId = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId")), Integer)
            ' FreeVat is a Double read as stored. This method does not add it into Totaltax,
            ' Taxamount or TotalNet.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVat")) Then m_FreeVat = CType(Reader.GetValue(Reader.GetOrdinal("FreeVat")), Double)
            ' TotalNet is read just before Id. On a reused object, a conversion failure on
            ' TotalNet or anything above it leaves m_Id from the earlier row. After such an
            ' exception, Id can disagree with the members that were already loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
            ' Id is read like any other column. Nothing in this method treats it as a key or
            ' requires it to be non-NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            ' RackCode is an Integer kept apart from Locationid and SubLocation. A NULL leaves 0
            ' on a fresh object, the same as a stored 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeCode")) Then m_FreeSchemeCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeSchemeCode")), Integer)
            ' ProductDiscPercent is stored as read. The method does not check that it lies between
            ' 0 and 100, so values such as 150 or -5 pass into the member unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscPercent")) Then m_ProductDiscPercent = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscPercent")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then m_OrderQuantity = CType(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")), Double)
            ' SplitLevel is a Byte. A negative stored value such as -1 throws OverflowException
            ' here and stops the fill, leaving POBased and every later member from the earlier
            ' row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitLevel")) Then m_SplitLevel = CType(Reader.GetValue(Reader.GetOrdinal("SplitLevel")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("POBased")) Then m_POBased = CType(Reader.GetValue(Reader.GetOrdinal("POBased")), Boolean)
            ' TransactionValidity is loaded like the other flags. Nothing in this class acts on
            ' its value, so a row with False loads, reads and sets exactly like a row with True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) Then m_BatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("BatchLocked")), Byte)
            ' BatchReleasedDate and BatchReleasedUser are read next to each other but
            ' independently. A row with a user and a NULL date leaves the date at #1/1/0001# on a
            ' fresh object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockInSchemes")) Then m_FreeStockInSchemes = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockInSchemes")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockInSchemes")) Then m_DiscountStockInSchemes = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockInSchemes")), Double)
            ' CESSAmount is a Double read as stored. It is not added to Totaltax or TotalNet here,
            ' so those keep whatever the row holds.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CESSAmount")) Then m_CESSAmount = CType(Reader.GetValue(Reader.GetOrdinal("CESSAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TradeDiscPercent")) Then m_TradeDiscPercent = CType(Reader.GetValue(Reader.GetOrdinal("TradeDiscPercent")), Double)
            ' GiftVoucherRange is kept as one string, and GiftCardRange is read the same way
            ' further down. This method does not split or parse the ranges either column may hold.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GiftVoucherRange")) Then m_GiftVoucherRange = CType(Reader.GetValue(Reader.GetOrdinal("GiftVoucherRange")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpectedOutputQuantity")) Then m_ExpectedOutputQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ExpectedOutputQuantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingQuantity")) Then m_PendingQuantity = CType(Reader.GetValue(Reader.GetOrdinal("PendingQuantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("WastageQuantity")) Then m_WastageQuantity = CType(Reader.GetValue(Reader.GetOrdinal("WastageQuantity")), Double)
            ' BarcodePrinted is a Byte rather than a Boolean, so a stored 2 stays 2 instead of
            ' becoming True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BarcodePrinted")) Then m_BarcodePrinted = CType(Reader.GetValue(Reader.GetOrdinal("BarcodePrinted")), Byte)
            ' OriginalPurchaseUnit and OriginalSaleUnit are read here, long after Purchaseunit and
            ' Saleunit. A NULL in either leaves its member unchanged even when the current unit
            ' above was just loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalPurchaseUnit")) Then m_OriginalPurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("OriginalPurchaseUnit")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalSaleUnit")) Then m_OriginalSaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("OriginalSaleUnit")), Double)
            ' UniqueRefNumber is read as text. Nothing here checks that it is unique or non-empty,
            ' so "" and Nothing are both possible results.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UniqueRefNumber")) Then m_UniqueRefNumber = CType(Reader.GetValue(Reader.GetOrdinal("UniqueRefNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("UniqueRefDate")) Then m_UniqueRefDate = CType(Reader.GetValue(Reader.GetOrdinal("UniqueRefDate")), Date)
            ' AdjustedTempStock is a Double and may be negative. No sign check is made while
            ' loading, so a stored -3 arrives as -3.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedTempStock")) Then m_AdjustedTempStock = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedTempStock")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GiftCardRange")) Then m_GiftCardRange = CType(Reader.GetValue(Reader.GetOrdinal("GiftCardRange")), String)
            ' BatchSerialNumbers is one string for the whole row. It is not split into separate
            ' serial numbers or counted against Stockreceived here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchSerialNumbers")) Then m_BatchSerialNumbers = CType(Reader.GetValue(Reader.GetOrdinal("BatchSerialNumbers")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdditionalCost")) Then m_AdditionalCost = CType(Reader.GetValue(Reader.GetOrdinal("AdditionalCost")), Double)
            ' OriginalItemCost is read after AdditionalCost. On a reused object, a failure on
            ' OriginalItemCost or NewProductGroupId leaves the earlier row's original cost beside
            ' the new row's Itemcost and AdditionalCost.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalItemCost")) Then m_OriginalItemCost = CType(Reader.GetValue(Reader.GetOrdinal("OriginalItemCost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("NewProductGroupId")) Then m_NewProductGroupId = CType(Reader.GetValue(Reader.GetOrdinal("NewProductGroupId")), Integer)
            ' ProductName comes from this table's own column and is not looked up by Productcode.
            ' The member shows whatever name was saved with the row, even if the product's name
            ' has changed elsewhere.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductName")) Then m_ProductName = CType(Reader.GetValue(Reader.GetOrdinal("ProductName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryCode")) Then m_CategoryCode = CType(Reader.GetValue(Reader.GetOrdinal("CategoryCode")), String)
            ' CategoryCode and SubCategoryCode are read as Strings, so a code such as "A07" keeps
            ' its letters and zeros. A NULL in either leaves Nothing on a fresh object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubCategoryCode")) Then m_SubCategoryCode = CType(Reader.GetValue(Reader.GetOrdinal("SubCategoryCode")), String)
            ' This is the last column read. Adding a column to the table needs a line here, a
            ' member and a property, or the value is never loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubClassCode")) Then m_SubClassCode = CType(Reader.GetValue(Reader.GetOrdinal("SubClassCode")), String)
        Catch ex As Exception
            ' The exception leaves without undoing anything. Members assigned above keep their new
            ' values, and the reader is neither closed nor moved.
            Throw ex
        End Try
    End Sub
#End Region

#Region " Properties Section "

    ''' <summary>
    ''' Each column follows the same pattern: an m_ member written by SetFieldValuesToFieldMembers
    ''' and by its own setter, and a property guarded by IsAffected. The member type has to match
    ''' the CType used when reading.
    ''' </summary>
    Dim m_Grnnumber As Integer
    Public Property Grnnumber() As Integer
        Get
            ' While IsAffected is True the member is not returned, though it still holds whatever
            ' was last loaded or set.
            If Not IsAffected Then
                Return m_Grnnumber
            Else
                ' Reading is refused here instead of handing back a possibly unrelated value. The
                ' same exception is thrown from every getter in the class.
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is checked first. With no current row, the caller gets
            ' NoCurrentTempSaveDetailForPurchaseException even when an expression is also
            ' registered for the column.
            If Not IsAffected Then
                ' The key is "@param_" plus the column name. It must match, letter for letter, the
                ' key written to AssignmentParams below, or the guard and the saved value would
                ' refer to different parameters.
                If ExpressionParams.ContainsKey("@param_Grnnumber") = True Then
                    ' A column bound to an expression cannot also take a plain value. The member,
                    ' DirtyFields and AssignmentParams are all left as they were.
                    Throw New ExpressionFoundException("Grnnumber")
                Else
                    ' The new value is not compared with the current one. Assigning the same
                    ' number again still marks the column dirty.
                    m_Grnnumber = Value
                    ' The key and the value are both the column name. The same key is written on
                    ' every set of this property.
                    DirtyFields("Grnnumber") = "Grnnumber"
                    ' The parameter holds the last assigned value. Renaming the property means
                    ' changing this key, the ExpressionParams key and the DirtyFields key
                    ' together.
                    AssignmentParams("@param_Grnnumber") = Value
                End If
            Else
                ' This is the same exception as the getter's, so a caller cannot tell from it
                ' whether a read or a write was refused.
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date member starts at #1/1/0001# and stays there until a non-NULL column or the setter
    ''' writes it.
    ''' </summary>
    Dim m_Grndate As Date
    ''' <summary>
    ''' Date values are stored exactly as given. Nothing here strips the time part or checks the
    ''' range.
    ''' </summary>
    Public Property Grndate() As Date
        Get
            If Not IsAffected Then
                Return m_Grndate
            Else
                ' A missing current row and a loaded NULL look different to a caller. The first
                ' throws NoCurrentTempSaveDetailForPurchaseException, and the second returns
                ' #1/1/0001# on a fresh object.
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                ' The key checked here is "@param_Grndate". The check runs on every assignment, so
                ' an expression registered under this key blocks each later plain assignment to
                ' Grndate for as long as ExpressionParams holds the key.
                If ExpressionParams.ContainsKey("@param_Grndate") = True Then
                    Throw New ExpressionFoundException("Grndate")
                Else
                    ' Date is a value type, so the setter can never receive Nothing. Assigning
                    ' Nothing from VB gives #1/1/0001#, and that value is recorded as dirty.
                    m_Grndate = Value
                    DirtyFields("Grndate") = "Grndate"
                    AssignmentParams("@param_Grndate") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The member starts at 0 on a fresh object, and 0 is also what a NULL Batchcode leaves. A
    ''' caller cannot tell an unloaded batch from batch 0 by this member alone.
    ''' </summary>
    Dim m_Batchcode As Integer
    ''' <summary>
    ''' Batchcode is an Integer, while Batchdescription is a separate String. Setting one leaves the
    ''' other as it was, so a new code can sit beside an old description until both are set.
    ''' </summary>
    Public Property Batchcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Batchcode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchcode") = True Then
                    Throw New ExpressionFoundException("Batchcode")
                Else
                    m_Batchcode = Value
                    DirtyFields("Batchcode") = "Batchcode"
                    AssignmentParams("@param_Batchcode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The member is filled either by the Integer read of the Productcode column or by the
    ''' Productcode setter. Whichever of the two runs last decides the value the getter returns.
    ''' </summary>
    Dim m_Productcode As Integer
    ''' <summary>
    ''' Nothing in this class checks Productcode against MainProductCode or FreeProductCode. Each is
    ''' set and saved on its own.
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            ' A read is refused whenever IsAffected is True, even if a row was loaded into the
            ' member just before. Callers read Productcode only while the base class reports
            ' IsAffected as False.
            If Not IsAffected Then
                Return m_Productcode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productcode") = True Then
                    Throw New ExpressionFoundException("Productcode")
                Else
                    m_Productcode = Value
                    DirtyFields("Productcode") = "Productcode"
                    AssignmentParams("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative or zero quantities are accepted. No setter in this class checks sign or range.
    ''' </summary>
    Dim m_Stockreceived As Double
    ''' <summary>
    ''' The getter returns m_Stockreceived without conversion, so reading right after a set gives
    ''' back the value just set. Setting 12.5 reads back 12.5, and setting -4 reads back -4.
    ''' </summary>
    Public Property Stockreceived() As Double
        Get
            If Not IsAffected Then
                Return m_Stockreceived
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Stockreceived") = True Then
                    Throw New ExpressionFoundException("Stockreceived")
                Else
                    m_Stockreceived = Value
                    DirtyFields("Stockreceived") = "Stockreceived"
                    AssignmentParams("@param_Stockreceived") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The member is written only by the Purchaseunit column read and by this property's setter.
    ''' OriginalPurchaseUnit has its own member further down and is not touched by either.
    ''' </summary>
    Dim m_Purchaseunit As Double
    ''' <summary>
    ''' Setting Purchaseunit does not change OriginalPurchaseUnit, and setting Saleunit does not
    ''' change OriginalSaleUnit. Callers keep each pair in step themselves.
    ''' </summary>
    Public Property Purchaseunit() As Double
        Get
            If Not IsAffected Then
                Return m_Purchaseunit
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchaseunit") = True Then
                    Throw New ExpressionFoundException("Purchaseunit")
                Else
                    m_Purchaseunit = Value
                    DirtyFields("Purchaseunit") = "Purchaseunit"
                    AssignmentParams("@param_Purchaseunit") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The member starts at 0.0. A NULL Purchaseprice column on a fresh object also leaves 0.0, and
    ''' the getter returns that as an ordinary price with no way to mark it as missing.
    ''' </summary>
    Dim m_Purchaseprice As Double
    ''' <summary>
    ''' Setting a price recomputes nothing here. Totalamount, Totaltax, Taxamount and TotalNet keep
    ''' their old values until set separately.
    ''' </summary>
    Public Property Purchaseprice() As Double
        Get
            If Not IsAffected Then
                Return m_Purchaseprice
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchaseprice") = True Then
                    Throw New ExpressionFoundException("Purchaseprice")
                Else
                    m_Purchaseprice = Value
                    DirtyFields("Purchaseprice") = "Purchaseprice"
                    AssignmentParams("@param_Purchaseprice") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Saleunit As Double
    ''' <summary>
    ''' Saleunit has no link to Purchaseunit or ConvFactor in this class. Setting Saleunit to 12
    ''' leaves Purchaseunit and ConvFactor exactly as they were.
    ''' </summary>
    Public Property Saleunit() As Double
        Get
            If Not IsAffected Then
                Return m_Saleunit
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Saleunit") = True Then
                    Throw New ExpressionFoundException("Saleunit")
                Else
                    m_Saleunit = Value
                    DirtyFields("Saleunit") = "Saleunit"
                    AssignmentParams("@param_Saleunit") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Saleprice As Double
    ''' <summary>
    ''' Saleprice is not checked against MRP or RetailPrice. A sale price above MRP is stored and
    ''' marked dirty like any other value.
    ''' </summary>
    Public Property Saleprice() As Double
        Get
            If Not IsAffected Then
                Return m_Saleprice
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Saleprice") = True Then
                    Throw New ExpressionFoundException("Saleprice")
                Else
                    m_Saleprice = Value
                    DirtyFields("Saleprice") = "Saleprice"
                    AssignmentParams("@param_Saleprice") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the column read and the setter below write this member. No other member or method in
    ''' the class changes it.
    ''' </summary>
    Dim m_Totalamount As Double
    ''' <summary>
    ''' This is stored as given. No code in this class derives it from quantity, price, discount or
    ''' tax.
    ''' </summary>
    Public Property Totalamount() As Double
        Get
            If Not IsAffected Then
                Return m_Totalamount
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalamount") = True Then
                    Throw New ExpressionFoundException("Totalamount")
                Else
                    m_Totalamount = Value
                    DirtyFields("Totalamount") = "Totalamount"
                    AssignmentParams("@param_Totalamount") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Totaltax As Double
    ''' <summary>
    ''' Same as the totals: a changed tax code or price does not update this member.
    ''' </summary>
    Public Property Totaltax() As Double
        Get
            If Not IsAffected Then
                Return m_Totaltax
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totaltax") = True Then
                    Throw New ExpressionFoundException("Totaltax")
                Else
                    m_Totaltax = Value
                    DirtyFields("Totaltax") = "Totaltax"
                    AssignmentParams("@param_Totaltax") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String columns start as Nothing on a new object, which differs from an empty string for any
    ''' caller that tests with Is Nothing.
    ''' </summary>
    Dim m_Batchdescription As String
    ''' <summary>
    ''' The getter returns the stored String reference unchanged. After a NULL column on a fresh
    ''' object, a caller receives Nothing, not "".
    ''' </summary>
    Public Property Batchdescription() As String
        Get
            If Not IsAffected Then
                Return m_Batchdescription
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchdescription") = True Then
                    Throw New ExpressionFoundException("Batchdescription")
                Else
                    ' Nothing is accepted here and recorded in AssignmentParams as Nothing. No
                    ' length limit or trimming is applied before saving.
                    m_Batchdescription = Value
                    DirtyFields("Batchdescription") = "Batchdescription"
                    AssignmentParams("@param_Batchdescription") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Purchasetaxcode As Integer
    ''' <summary>
    ''' Purchasetaxcode, Salestaxcode and Taxid are independent members. Changing one leaves the
    ''' others and the tax amounts as they were.
    ''' </summary>
    Public Property Purchasetaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Purchasetaxcode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasetaxcode") = True Then
                    Throw New ExpressionFoundException("Purchasetaxcode")
                Else
                    m_Purchasetaxcode = Value
                    DirtyFields("Purchasetaxcode") = "Purchasetaxcode"
                    AssignmentParams("@param_Purchasetaxcode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Salestaxcode As Integer
    ''' <summary>
    ''' Salestaxcode has the same guards as Purchasetaxcode but its own ExpressionParams key. An
    ''' expression registered for one of the two columns does not block plain assignments to the
    ''' other.
    ''' </summary>
    Public Property Salestaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Salestaxcode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salestaxcode") = True Then
                    Throw New ExpressionFoundException("Salestaxcode")
                Else
                    m_Salestaxcode = Value
                    DirtyFields("Salestaxcode") = "Salestaxcode"
                    AssignmentParams("@param_Salestaxcode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Schedulecode As Integer
    Public Property Schedulecode() As Integer
        Get
            If Not IsAffected Then
                Return m_Schedulecode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Schedulecode") = True Then
                    Throw New ExpressionFoundException("Schedulecode")
                Else
                    m_Schedulecode = Value
                    DirtyFields("Schedulecode") = "Schedulecode"
                    AssignmentParams("@param_Schedulecode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Taxid As Integer
    ''' <summary>
    ''' Taxid accepts any Integer, including 0 or a negative number. No lookup against
    ''' Purchasetaxcode or Salestaxcode is made before storing it.
    ''' </summary>
    Public Property Taxid() As Integer
        Get
            If Not IsAffected Then
                Return m_Taxid
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxid") = True Then
                    Throw New ExpressionFoundException("Taxid")
                Else
                    m_Taxid = Value
                    DirtyFields("Taxid") = "Taxid"
                    AssignmentParams("@param_Taxid") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Expirydate As Date
    ''' <summary>
    ''' Expirydate and MfrDate are not checked against each other. A manufacture date later than the
    ''' expiry is stored as given.
    ''' </summary>
    Public Property Expirydate() As Date
        Get
            If Not IsAffected Then
                Return m_Expirydate
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Expirydate") = True Then
                    Throw New ExpressionFoundException("Expirydate")
                Else
                    ' Assigning #1/1/0001# is recorded in DirtyFields and AssignmentParams like
                    ' any other date. Resetting the expiry this way still marks the column as
                    ' changed.
                    m_Expirydate = Value
                    DirtyFields("Expirydate") = "Expirydate"
                    AssignmentParams("@param_Expirydate") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Itemcost As Double
    ''' <summary>
    ''' Itemcost is not derived from Purchaseprice, AdditionalCost or OriginalItemCost in this
    ''' class. Setting it leaves OriginalItemCost untouched.
    ''' </summary>
    Public Property Itemcost() As Double
        Get
            If Not IsAffected Then
                Return m_Itemcost
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Itemcost") = True Then
                    Throw New ExpressionFoundException("Itemcost")
                Else
                    m_Itemcost = Value
                    DirtyFields("Itemcost") = "Itemcost"
                    AssignmentParams("@param_Itemcost") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Taxamount As Double
    ''' <summary>
    ''' Taxamount is separate from Totaltax and TaxonMRP. Setting it to 18 leaves both of those
    ''' unchanged.
    ''' </summary>
    Public Property Taxamount() As Double
        Get
            If Not IsAffected Then
                Return m_Taxamount
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxamount") = True Then
                    Throw New ExpressionFoundException("Taxamount")
                Else
                    m_Taxamount = Value
                    DirtyFields("Taxamount") = "Taxamount"
                    AssignmentParams("@param_Taxamount") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_MRP As Double
    ''' <summary>
    ''' MRP is a Double with no range check. Setting 0 or a negative value is stored and marked
    ''' dirty like any other number.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") = True Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Surchargebeforetax As Double
    ''' <summary>
    ''' Each surcharge has its own setter, key and DirtyFields entry. Changing one surcharge records
    ''' only that column's parameter, and the other surcharge stays out of AssignmentParams unless
    ''' it is set too.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
        Get
            If Not IsAffected Then
                Return m_Surchargebeforetax
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargebeforetax") = True Then
                    Throw New ExpressionFoundException("Surchargebeforetax")
                Else
                    m_Surchargebeforetax = Value
                    DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
                    AssignmentParams("@param_Surchargebeforetax") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Surchargeaftertax As Double
    Public Property Surchargeaftertax() As Double
        Get
            If Not IsAffected Then
                Return m_Surchargeaftertax
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargeaftertax") = True Then
                    Throw New ExpressionFoundException("Surchargeaftertax")
                Else
                    m_Surchargeaftertax = Value
                    DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
                    AssignmentParams("@param_Surchargeaftertax") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Margin As Double
    ''' <summary>
    ''' Margin, MarginOnCost and MarginOnSale are three separate stored values. None is computed
    ''' from the others or from the prices here.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Not IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") = True Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    m_Margin = Value
                    DirtyFields("Margin") = "Margin"
                    AssignmentParams("@param_Margin") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_MarginOnCost As Double
    Public Property MarginOnCost() As Double
        Get
            If Not IsAffected Then
                Return m_MarginOnCost
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnCost") = True Then
                    Throw New ExpressionFoundException("MarginOnCost")
                Else
                    m_MarginOnCost = Value
                    DirtyFields("MarginOnCost") = "MarginOnCost"
                    AssignmentParams("@param_MarginOnCost") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_MarginOnSale As Double
    Public Property MarginOnSale() As Double
        Get
            If Not IsAffected Then
                Return m_MarginOnSale
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnSale") = True Then
                    Throw New ExpressionFoundException("MarginOnSale")
                Else
                    m_MarginOnSale = Value
                    DirtyFields("MarginOnSale") = "MarginOnSale"
                    AssignmentParams("@param_MarginOnSale") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_DueQty As Double
    ''' <summary>
    ''' DueQty is not tied to OrderQuantity or PendingQuantity in this class. Setting it changes
    ''' only m_DueQty and its two dictionary entries.
    ''' </summary>
    Public Property DueQty() As Double
        Get
            If Not IsAffected Then
                Return m_DueQty
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DueQty") = True Then
                    Throw New ExpressionFoundException("DueQty")
                Else
                    m_DueQty = Value
                    DirtyFields("DueQty") = "DueQty"
                    AssignmentParams("@param_DueQty") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_DiscountAmount As Double
    ''' <summary>
    ''' DiscountAmount is stored as given. Changing ProductDiscPercent or TradeDiscPercent does not
    ''' recompute it, so the amount and the percentages can disagree until each is set.
    ''' </summary>
    Public Property DiscountAmount() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountAmount
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountAmount") = True Then
                    Throw New ExpressionFoundException("DiscountAmount")
                Else
                    m_DiscountAmount = Value
                    DirtyFields("DiscountAmount") = "DiscountAmount"
                    AssignmentParams("@param_DiscountAmount") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_ExiseDuty As Double
    ''' <summary>
    ''' The property name, the DirtyFields key and the parameter key all use the spelling ExiseDuty,
    ''' as does the GetOrdinal name in SetFieldValuesToFieldMembers. Changing any one of these alone
    ''' would break the match between the read, the dirty entry and the parameter.
    ''' </summary>
    Public Property ExiseDuty() As Double
        Get
            If Not IsAffected Then
                Return m_ExiseDuty
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExiseDuty") = True Then
                    Throw New ExpressionFoundException("ExiseDuty")
                Else
                    m_ExiseDuty = Value
                    DirtyFields("ExiseDuty") = "ExiseDuty"
                    AssignmentParams("@param_ExiseDuty") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Lastreceiveddate As Date
    ''' <summary>
    ''' Lastreceiveddate and LastGRNNo are set independently. Updating one leaves the other holding
    ''' whatever was loaded or set before.
    ''' </summary>
    Public Property Lastreceiveddate() As Date
        Get
            If Not IsAffected Then
                Return m_Lastreceiveddate
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastreceiveddate") = True Then
                    Throw New ExpressionFoundException("Lastreceiveddate")
                Else
                    m_Lastreceiveddate = Value
                    DirtyFields("Lastreceiveddate") = "Lastreceiveddate"
                    AssignmentParams("@param_Lastreceiveddate") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_LastGRNNo As Integer
    Public Property LastGRNNo() As Integer
        Get
            If Not IsAffected Then
                Return m_LastGRNNo
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastGRNNo") = True Then
                    Throw New ExpressionFoundException("LastGRNNo")
                Else
                    m_LastGRNNo = Value
                    DirtyFields("LastGRNNo") = "LastGRNNo"
                    AssignmentParams("@param_LastGRNNo") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Locationid As Integer
    ''' <summary>
    ''' Locationid is a plain Integer. Zero is not distinguished from a NULL column, since both
    ''' leave 0 on a fresh object.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") = True Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    m_Locationid = Value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Invstatus As String
    ''' <summary>
    ''' Invstatus takes any string, including Nothing and "". No list of allowed status values is
    ''' checked before the member and both dictionaries are written.
    ''' </summary>
    Public Property Invstatus() As String
        Get
            If Not IsAffected Then
                Return m_Invstatus
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invstatus") = True Then
                    Throw New ExpressionFoundException("Invstatus")
                Else
                    m_Invstatus = Value
                    DirtyFields("Invstatus") = "Invstatus"
                    AssignmentParams("@param_Invstatus") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes a Single, so a Double from the caller must narrow first. For example,
    ''' 1234567.89 is saved as 1234567.875.
    ''' </summary>
    Dim m_Cstamount As Single
    Public Property Cstamount() As Single
        Get
            If Not IsAffected Then
                Return m_Cstamount
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cstamount") = True Then
                    Throw New ExpressionFoundException("Cstamount")
                Else
                    ' AssignmentParams receives a boxed Single, not a Double, for this column.
                    m_Cstamount = Value
                    DirtyFields("Cstamount") = "Cstamount"
                    AssignmentParams("@param_Cstamount") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_TaxonMRP As Double
    ''' <summary>
    ''' TaxonMRP is a Double and is not recomputed from MRP or the tax codes when those properties
    ''' change.
    ''' </summary>
    Public Property TaxonMRP() As Double
        Get
            If Not IsAffected Then
                Return m_TaxonMRP
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxonMRP") = True Then
                    Throw New ExpressionFoundException("TaxonMRP")
                Else
                    m_TaxonMRP = Value
                    DirtyFields("TaxonMRP") = "TaxonMRP"
                    AssignmentParams("@param_TaxonMRP") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Tngstamount As Double
    ''' <summary>
    ''' Tngstamount is a Double, while Cstamount is a Single. The same amount set into both is held
    ''' with different precision, so comparing the two members directly can show a difference.
    ''' </summary>
    Public Property Tngstamount() As Double
        Get
            If Not IsAffected Then
                Return m_Tngstamount
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tngstamount") = True Then
                    Throw New ExpressionFoundException("Tngstamount")
                Else
                    m_Tngstamount = Value
                    DirtyFields("Tngstamount") = "Tngstamount"
                    AssignmentParams("@param_Tngstamount") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_SconST As Double
    Public Property SconST() As Double
        Get
            If Not IsAffected Then
                Return m_SconST
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SconST") = True Then
                    Throw New ExpressionFoundException("SconST")
                Else
                    m_SconST = Value
                    DirtyFields("SconST") = "SconST"
                    AssignmentParams("@param_SconST") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter is the only place in this class that changes ModifyNumber. A save does not raise
    ''' it on its own.
    ''' </summary>
    Dim m_ModifyNumber As Integer
    Public Property ModifyNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ModifyNumber
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifyNumber") = True Then
                    Throw New ExpressionFoundException("ModifyNumber")
                Else
                    ' Any Integer is accepted, including one lower than the current value. The
                    ' setter does not require ModifyNumber to increase.
                    m_ModifyNumber = Value
                    DirtyFields("ModifyNumber") = "ModifyNumber"
                    AssignmentParams("@param_ModifyNumber") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Averagediscount As Double
    Public Property Averagediscount() As Double
        Get
            If Not IsAffected Then
                Return m_Averagediscount
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Averagediscount") = True Then
                    Throw New ExpressionFoundException("Averagediscount")
                Else
                    m_Averagediscount = Value
                    DirtyFields("Averagediscount") = "Averagediscount"
                    AssignmentParams("@param_Averagediscount") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_POId As Integer
    ''' <summary>
    ''' POId is kept apart from POBased. Setting one does not set or clear the other.
    ''' </summary>
    Public Property POId() As Integer
        Get
            If Not IsAffected Then
                Return m_POId
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POId") = True Then
                    Throw New ExpressionFoundException("POId")
                Else
                    m_POId = Value
                    DirtyFields("POId") = "POId"
                    AssignmentParams("@param_POId") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_ConvFactor As Double
    ''' <summary>
    ''' Zero is accepted. Any code that divides by ConvFactor must check it, since this setter does
    ''' not.
    ''' </summary>
    Public Property ConvFactor() As Double
        Get
            If Not IsAffected Then
                Return m_ConvFactor
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConvFactor") = True Then
                    Throw New ExpressionFoundException("ConvFactor")
                Else
                    ' Assigning 0 succeeds, and 0 is recorded as the parameter. The value is not
                    ' replaced with 1 or any other default.
                    m_ConvFactor = Value
                    DirtyFields("ConvFactor") = "ConvFactor"
                    AssignmentParams("@param_ConvFactor") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_FreeQty As Double
    ''' <summary>
    ''' FreeQty is not added to Stockreceived here. The two quantities are set and recorded
    ''' separately.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") = True Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    m_FreeQty = Value
                    DirtyFields("FreeQty") = "FreeQty"
                    AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_RetailPrice As Double
    ''' <summary>
    ''' RetailPrice, Saleprice and MRP are three separate Doubles. No ordering among them is
    ''' enforced by their setters.
    ''' </summary>
    Public Property RetailPrice() As Double
        Get
            If Not IsAffected Then
                Return m_RetailPrice
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailPrice") = True Then
                    Throw New ExpressionFoundException("RetailPrice")
                Else
                    m_RetailPrice = Value
                    DirtyFields("RetailPrice") = "RetailPrice"
                    AssignmentParams("@param_RetailPrice") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_ConsumerOffer As String
    ''' <summary>
    ''' ConsumerOffer is free text. The setter stores "" and Nothing as two different values, and
    ''' each is marked dirty when assigned.
    ''' </summary>
    Public Property ConsumerOffer() As String
        Get
            If Not IsAffected Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConsumerOffer") = True Then
                    Throw New ExpressionFoundException("ConsumerOffer")
                Else
                    m_ConsumerOffer = Value
                    DirtyFields("ConsumerOffer") = "ConsumerOffer"
                    AssignmentParams("@param_ConsumerOffer") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_SubLocation As String
    Public Property SubLocation() As String
        Get
            If Not IsAffected Then
                Return m_SubLocation
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubLocation") = True Then
                    Throw New ExpressionFoundException("SubLocation")
                Else
                    m_SubLocation = Value
                    DirtyFields("SubLocation") = "SubLocation"
                    AssignmentParams("@param_SubLocation") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_FSF As Double
    Public Property FSF() As Double
        Get
            If Not IsAffected Then
                Return m_FSF
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") = True Then
                    Throw New ExpressionFoundException("FSF")
                Else
                    m_FSF = Value
                    DirtyFields("FSF") = "FSF"
                    AssignmentParams("@param_FSF") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_MfrDate As Date
    ''' <summary>
    ''' MfrDate can be set before or after Expirydate. The order of the two setters does not matter,
    ''' since neither reads the other.
    ''' </summary>
    Public Property MfrDate() As Date
        Get
            If Not IsAffected Then
                Return m_MfrDate
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MfrDate") = True Then
                    Throw New ExpressionFoundException("MfrDate")
                Else
                    m_MfrDate = Value
                    DirtyFields("MfrDate") = "MfrDate"
                    AssignmentParams("@param_MfrDate") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_ReturnType As Byte
    ''' <summary>
    ''' Byte setters can only receive 0 to 255. A wider value fails in the caller's conversion,
    ''' before this setter runs.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If Not IsAffected Then
                Return m_ReturnType
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnType") = True Then
                    Throw New ExpressionFoundException("ReturnType")
                Else
                    ' The Byte value is boxed as Byte in AssignmentParams.
                    m_ReturnType = Value
                    DirtyFields("ReturnType") = "ReturnType"
                    AssignmentParams("@param_ReturnType") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_MainProductCode As Integer
    ''' <summary>
    ''' MainProductCode and FreeProductCode can be set to the same value. Nothing here stops the two
    ''' codes from matching.
    ''' </summary>
    Public Property MainProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_MainProductCode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MainProductCode") = True Then
                    Throw New ExpressionFoundException("MainProductCode")
                Else
                    m_MainProductCode = Value
                    DirtyFields("MainProductCode") = "MainProductCode"
                    AssignmentParams("@param_MainProductCode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_FreeProductCode As Integer
    Public Property FreeProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeProductCode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductCode") = True Then
                    Throw New ExpressionFoundException("FreeProductCode")
                Else
                    m_FreeProductCode = Value
                    DirtyFields("FreeProductCode") = "FreeProductCode"
                    AssignmentParams("@param_FreeProductCode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_SchemeGroupId As Integer
    ''' <summary>
    ''' SchemeGroupId, FreeProductGroupId and NewProductGroupId are separate Integers. Setting one
    ''' group id leaves the other two unchanged.
    ''' </summary>
    Public Property SchemeGroupId() As Integer
        Get
            If Not IsAffected Then
                Return m_SchemeGroupId
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SchemeGroupId") = True Then
                    Throw New ExpressionFoundException("SchemeGroupId")
                Else
                    m_SchemeGroupId = Value
                    DirtyFields("SchemeGroupId") = "SchemeGroupId"
                    AssignmentParams("@param_SchemeGroupId") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_ReferenceNumber As String
    ''' <summary>
    ''' ReferenceNumber and UniqueRefNumber are separate strings. This class does not copy one into
    ''' the other.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") = True Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_ReferenceDate As Date
    Public Property ReferenceDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") = True Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    DirtyFields("ReferenceDate") = "ReferenceDate"
                    AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_SeriesTransID As Byte
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") = True Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_TempSaveTag As Byte
    ''' <summary>
    ''' Setting TempSaveTag does not touch DcSaveTag or TransItSaveTag. The three are separate
    ''' members with separate keys.
    ''' </summary>
    Public Property TempSaveTag() As Byte
        Get
            If Not IsAffected Then
                Return m_TempSaveTag
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempSaveTag") = True Then
                    Throw New ExpressionFoundException("TempSaveTag")
                Else
                    m_TempSaveTag = Value
                    DirtyFields("TempSaveTag") = "TempSaveTag"
                    AssignmentParams("@param_TempSaveTag") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_DcSaveTag As Boolean
    ''' <summary>
    ''' Boolean columns have no third state here. A NULL in the row and False both read back as
    ''' False on a fresh object.
    ''' </summary>
    Public Property DcSaveTag() As Boolean
        Get
            If Not IsAffected Then
                Return m_DcSaveTag
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DcSaveTag") = True Then
                    Throw New ExpressionFoundException("DcSaveTag")
                Else
                    m_DcSaveTag = Value
                    DirtyFields("DcSaveTag") = "DcSaveTag"
                    AssignmentParams("@param_DcSaveTag") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_BulkQty As Double
    ''' <summary>
    ''' BulkQty and LooseQty are stored apart. Nothing here combines them through ConvFactor into
    ''' Stockreceived.
    ''' </summary>
    Public Property BulkQty() As Double
        Get
            If Not IsAffected Then
                Return m_BulkQty
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkQty") = True Then
                    Throw New ExpressionFoundException("BulkQty")
                Else
                    m_BulkQty = Value
                    DirtyFields("BulkQty") = "BulkQty"
                    AssignmentParams("@param_BulkQty") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_LooseQty As Double
    Public Property LooseQty() As Double
        Get
            If Not IsAffected Then
                Return m_LooseQty
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LooseQty") = True Then
                    Throw New ExpressionFoundException("LooseQty")
                Else
                    m_LooseQty = Value
                    DirtyFields("LooseQty") = "LooseQty"
                    AssignmentParams("@param_LooseQty") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Rate1 As Double
    ''' <summary>
    ''' Rate1 and Rate2 are stored apart. Setting Rate1 to 10 leaves Rate2 at whatever was loaded or
    ''' set before.
    ''' </summary>
    Public Property Rate1() As Double
        Get
            If Not IsAffected Then
                Return m_Rate1
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate1") = True Then
                    Throw New ExpressionFoundException("Rate1")
                Else
                    m_Rate1 = Value
                    DirtyFields("Rate1") = "Rate1"
                    AssignmentParams("@param_Rate1") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Rate2 As Double
    Public Property Rate2() As Double
        Get
            If Not IsAffected Then
                Return m_Rate2
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate2") = True Then
                    Throw New ExpressionFoundException("Rate2")
                Else
                    m_Rate2 = Value
                    DirtyFields("Rate2") = "Rate2"
                    AssignmentParams("@param_Rate2") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_UserName As String
    ''' <summary>
    ''' UserName is whatever the caller assigns. The setter does not fill it from the connection or
    ''' from any login.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") = True Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_InvoiceSeries As String
    ''' <summary>
    ''' InvoiceSeries is a String, while SeriesTransID is a Byte. Nothing here keeps the two
    ''' consistent with each other.
    ''' </summary>
    Public Property InvoiceSeries() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") = True Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                Else
                    m_InvoiceSeries = Value
                    DirtyFields("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams("@param_InvoiceSeries") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_TransItSaveTag As Boolean
    Public Property TransItSaveTag() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransItSaveTag
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransItSaveTag") = True Then
                    Throw New ExpressionFoundException("TransItSaveTag")
                Else
                    m_TransItSaveTag = Value
                    DirtyFields("TransItSaveTag") = "TransItSaveTag"
                    AssignmentParams("@param_TransItSaveTag") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_TransNo As String
    ''' <summary>
    ''' TransNo is text, so setting "12" and setting "012" give two different stored values.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") = True Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    DirtyFields("TransNo") = "TransNo"
                    AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_FreeTag As Integer
    ''' <summary>
    ''' FreeTag is an Integer. Values such as 2 or -1 are stored as given, with no check that the
    ''' value is 0 or 1.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeTag
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeTag") = True Then
                    Throw New ExpressionFoundException("FreeTag")
                Else
                    m_FreeTag = Value
                    DirtyFields("FreeTag") = "FreeTag"
                    AssignmentParams("@param_FreeTag") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_SchemeTag As Integer
    Public Property SchemeTag() As Integer
        Get
            If Not IsAffected Then
                Return m_SchemeTag
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SchemeTag") = True Then
                    Throw New ExpressionFoundException("SchemeTag")
                Else
                    m_SchemeTag = Value
                    DirtyFields("SchemeTag") = "SchemeTag"
                    AssignmentParams("@param_SchemeTag") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_FreeProductGroupId As Integer
    Public Property FreeProductGroupId() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeProductGroupId
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductGroupId") = True Then
                    Throw New ExpressionFoundException("FreeProductGroupId")
                Else
                    m_FreeProductGroupId = Value
                    DirtyFields("FreeProductGroupId") = "FreeProductGroupId"
                    AssignmentParams("@param_FreeProductGroupId") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_FreeVat As Double
    ''' <summary>
    ''' FreeVat is stored as given. This class does not include it in Totaltax or Taxamount.
    ''' </summary>
    Public Property FreeVat() As Double
        Get
            If Not IsAffected Then
                Return m_FreeVat
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeVat") = True Then
                    Throw New ExpressionFoundException("FreeVat")
                Else
                    m_FreeVat = Value
                    DirtyFields("FreeVat") = "FreeVat"
                    AssignmentParams("@param_FreeVat") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_TotalNet As Double
    ''' <summary>
    ''' TotalNet is stored as given, like the other totals. Changing discounts, CESSAmount or
    ''' surcharges does not update it.
    ''' </summary>
    Public Property TotalNet() As Double
        Get
            If Not IsAffected Then
                Return m_TotalNet
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalNet") = True Then
                    Throw New ExpressionFoundException("TotalNet")
                Else
                    m_TotalNet = Value
                    DirtyFields("TotalNet") = "TotalNet"
                    AssignmentParams("@param_TotalNet") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_Id As Integer
    ''' <summary>
    ''' Id has the same setter as every other column. It can be changed and is marked dirty, and
    ''' nothing here keeps it fixed after loading.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If Not IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Id") = True Then
                    Throw New ExpressionFoundException("Id")
                Else
                    ' This assignment touches only m_Id and the two dictionary entries. Anything
                    ' the base class keeps about the row it loaded is not updated here.
                    m_Id = Value
                    DirtyFields("Id") = "Id"
                    AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_RackCode As Integer
    ''' <summary>
    ''' RackCode is an Integer kept apart from SubLocation and Locationid. Setting it changes no
    ''' other member.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RackCode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RackCode") = True Then
                    Throw New ExpressionFoundException("RackCode")
                Else
                    m_RackCode = Value
                    DirtyFields("RackCode") = "RackCode"
                    AssignmentParams("@param_RackCode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_FreeSchemeCode As Integer
    ''' <summary>
    ''' FreeSchemeCode is separate from SchemeGroupId and SchemeTag. Each setter marks only its own
    ''' column dirty.
    ''' </summary>
    Public Property FreeSchemeCode() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeSchemeCode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeSchemeCode") = True Then
                    Throw New ExpressionFoundException("FreeSchemeCode")
                Else
                    m_FreeSchemeCode = Value
                    DirtyFields("FreeSchemeCode") = "FreeSchemeCode"
                    AssignmentParams("@param_FreeSchemeCode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_ProductDiscPercent As Double
    ''' <summary>
    ''' A percentage outside 0 to 100, such as 120, is accepted and recorded. The setter does not
    ''' clamp it.
    ''' </summary>
    Public Property ProductDiscPercent() As Double
        Get
            If Not IsAffected Then
                Return m_ProductDiscPercent
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscPercent") = True Then
                    Throw New ExpressionFoundException("ProductDiscPercent")
                Else
                    m_ProductDiscPercent = Value
                    DirtyFields("ProductDiscPercent") = "ProductDiscPercent"
                    AssignmentParams("@param_ProductDiscPercent") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_OrderQuantity As Double
    Public Property OrderQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_OrderQuantity
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderQuantity") = True Then
                    Throw New ExpressionFoundException("OrderQuantity")
                Else
                    m_OrderQuantity = Value
                    DirtyFields("OrderQuantity") = "OrderQuantity"
                    AssignmentParams("@param_OrderQuantity") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_SplitLevel As Byte
    Public Property SplitLevel() As Byte
        Get
            If Not IsAffected Then
                Return m_SplitLevel
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitLevel") = True Then
                    Throw New ExpressionFoundException("SplitLevel")
                Else
                    m_SplitLevel = Value
                    DirtyFields("SplitLevel") = "SplitLevel"
                    AssignmentParams("@param_SplitLevel") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_POBased As Boolean
    Public Property POBased() As Boolean
        Get
            If Not IsAffected Then
                Return m_POBased
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POBased") = True Then
                    Throw New ExpressionFoundException("POBased")
                Else
                    m_POBased = Value
                    DirtyFields("POBased") = "POBased"
                    AssignmentParams("@param_POBased") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_TransactionValidity As Boolean
    ''' <summary>
    ''' Setting TransactionValidity to False is stored like any other value. The getters and setters
    ''' check only IsAffected, so reads and writes of other columns continue as before.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") = True Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_BatchLocked As Byte
    ''' <summary>
    ''' BatchLocked is a Byte, not a Boolean, so values other than 0 and 1 are stored as given.
    ''' </summary>
    Public Property BatchLocked() As Byte
        Get
            If Not IsAffected Then
                Return m_BatchLocked
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLocked") = True Then
                    Throw New ExpressionFoundException("BatchLocked")
                Else
                    m_BatchLocked = Value
                    DirtyFields("BatchLocked") = "BatchLocked"
                    AssignmentParams("@param_BatchLocked") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_BatchReleasedDate As Date
    ''' <summary>
    ''' Setting BatchReleasedDate does not set BatchReleasedUser, or the other way round.
    ''' </summary>
    Public Property BatchReleasedDate() As Date
        Get
            If Not IsAffected Then
                Return m_BatchReleasedDate
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") = True Then
                    Throw New ExpressionFoundException("BatchReleasedDate")
                Else
                    m_BatchReleasedDate = Value
                    DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
                    AssignmentParams("@param_BatchReleasedDate") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_BatchReleasedUser As String
    ''' <summary>
    ''' BatchReleasedUser accepts any string, including Nothing. The setter does not require
    ''' BatchLocked or BatchReleasedDate to be set first.
    ''' </summary>
    Public Property BatchReleasedUser() As String
        Get
            If Not IsAffected Then
                Return m_BatchReleasedUser
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") = True Then
                    Throw New ExpressionFoundException("BatchReleasedUser")
                Else
                    m_BatchReleasedUser = Value
                    DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
                    AssignmentParams("@param_BatchReleasedUser") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_FreeStockInSchemes As Double
    ''' <summary>
    ''' FreeStockInSchemes and DiscountStockInSchemes are plain stored values. FreeQty is not
    ''' derived from them here.
    ''' </summary>
    Public Property FreeStockInSchemes() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStockInSchemes
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockInSchemes") = True Then
                    Throw New ExpressionFoundException("FreeStockInSchemes")
                Else
                    m_FreeStockInSchemes = Value
                    DirtyFields("FreeStockInSchemes") = "FreeStockInSchemes"
                    AssignmentParams("@param_FreeStockInSchemes") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_DiscountStockInSchemes As Double
    Public Property DiscountStockInSchemes() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountStockInSchemes
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountStockInSchemes") = True Then
                    Throw New ExpressionFoundException("DiscountStockInSchemes")
                Else
                    m_DiscountStockInSchemes = Value
                    DirtyFields("DiscountStockInSchemes") = "DiscountStockInSchemes"
                    AssignmentParams("@param_DiscountStockInSchemes") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_CESSAmount As Double
    Public Property CESSAmount() As Double
        Get
            If Not IsAffected Then
                Return m_CESSAmount
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CESSAmount") = True Then
                    Throw New ExpressionFoundException("CESSAmount")
                Else
                    m_CESSAmount = Value
                    DirtyFields("CESSAmount") = "CESSAmount"
                    AssignmentParams("@param_CESSAmount") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_TradeDiscPercent As Double
    Public Property TradeDiscPercent() As Double
        Get
            If Not IsAffected Then
                Return m_TradeDiscPercent
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TradeDiscPercent") = True Then
                    Throw New ExpressionFoundException("TradeDiscPercent")
                Else
                    m_TradeDiscPercent = Value
                    DirtyFields("TradeDiscPercent") = "TradeDiscPercent"
                    AssignmentParams("@param_TradeDiscPercent") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_GiftVoucherRange As String
    ''' <summary>
    ''' The setter stores the range as one string and does not parse it. Any text, empty or not, is
    ''' recorded as given.
    ''' </summary>
    Public Property GiftVoucherRange() As String
        Get
            If Not IsAffected Then
                Return m_GiftVoucherRange
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GiftVoucherRange") = True Then
                    Throw New ExpressionFoundException("GiftVoucherRange")
                Else
                    m_GiftVoucherRange = Value
                    DirtyFields("GiftVoucherRange") = "GiftVoucherRange"
                    AssignmentParams("@param_GiftVoucherRange") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_ExpectedOutputQuantity As Double
    Public Property ExpectedOutputQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_ExpectedOutputQuantity
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpectedOutputQuantity") = True Then
                    Throw New ExpressionFoundException("ExpectedOutputQuantity")
                Else
                    m_ExpectedOutputQuantity = Value
                    DirtyFields("ExpectedOutputQuantity") = "ExpectedOutputQuantity"
                    AssignmentParams("@param_ExpectedOutputQuantity") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_PendingQuantity As Double
    ''' <summary>
    ''' PendingQuantity is not computed from OrderQuantity, Stockreceived or WastageQuantity. Each
    ''' is set on its own.
    ''' </summary>
    Public Property PendingQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_PendingQuantity
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingQuantity") = True Then
                    Throw New ExpressionFoundException("PendingQuantity")
                Else
                    m_PendingQuantity = Value
                    DirtyFields("PendingQuantity") = "PendingQuantity"
                    AssignmentParams("@param_PendingQuantity") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_WastageQuantity As Double
    Public Property WastageQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_WastageQuantity
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_WastageQuantity") = True Then
                    Throw New ExpressionFoundException("WastageQuantity")
                Else
                    m_WastageQuantity = Value
                    DirtyFields("WastageQuantity") = "WastageQuantity"
                    AssignmentParams("@param_WastageQuantity") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_BarcodePrinted As Byte
    Public Property BarcodePrinted() As Byte
        Get
            If Not IsAffected Then
                Return m_BarcodePrinted
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BarcodePrinted") = True Then
                    Throw New ExpressionFoundException("BarcodePrinted")
                Else
                    m_BarcodePrinted = Value
                    DirtyFields("BarcodePrinted") = "BarcodePrinted"
                    AssignmentParams("@param_BarcodePrinted") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_OriginalPurchaseUnit As Double
    ''' <summary>
    ''' This keeps its own value. Changing Purchaseunit later does not copy into it, and it does not
    ''' restore Purchaseunit.
    ''' </summary>
    Public Property OriginalPurchaseUnit() As Double
        Get
            If Not IsAffected Then
                Return m_OriginalPurchaseUnit
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OriginalPurchaseUnit") = True Then
                    Throw New ExpressionFoundException("OriginalPurchaseUnit")
                Else
                    m_OriginalPurchaseUnit = Value
                    DirtyFields("OriginalPurchaseUnit") = "OriginalPurchaseUnit"
                    AssignmentParams("@param_OriginalPurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_OriginalSaleUnit As Double
    Public Property OriginalSaleUnit() As Double
        Get
            If Not IsAffected Then
                Return m_OriginalSaleUnit
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OriginalSaleUnit") = True Then
                    Throw New ExpressionFoundException("OriginalSaleUnit")
                Else
                    m_OriginalSaleUnit = Value
                    DirtyFields("OriginalSaleUnit") = "OriginalSaleUnit"
                    AssignmentParams("@param_OriginalSaleUnit") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_UniqueRefNumber As String
    ''' <summary>
    ''' UniqueRefNumber is not checked for uniqueness here. Two objects can be given the same value,
    ''' and each marks it dirty.
    ''' </summary>
    Public Property UniqueRefNumber() As String
        Get
            If Not IsAffected Then
                Return m_UniqueRefNumber
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UniqueRefNumber") = True Then
                    Throw New ExpressionFoundException("UniqueRefNumber")
                Else
                    m_UniqueRefNumber = Value
                    DirtyFields("UniqueRefNumber") = "UniqueRefNumber"
                    AssignmentParams("@param_UniqueRefNumber") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_UniqueRefDate As Date
    ''' <summary>
    ''' UniqueRefDate is set independently of UniqueRefNumber. A number with no date keeps
    ''' #1/1/0001# on a fresh object.
    ''' </summary>
    Public Property UniqueRefDate() As Date
        Get
            If Not IsAffected Then
                Return m_UniqueRefDate
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UniqueRefDate") = True Then
                    Throw New ExpressionFoundException("UniqueRefDate")
                Else
                    m_UniqueRefDate = Value
                    DirtyFields("UniqueRefDate") = "UniqueRefDate"
                    AssignmentParams("@param_UniqueRefDate") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_AdjustedTempStock As Double
    Public Property AdjustedTempStock() As Double
        Get
            If Not IsAffected Then
                Return m_AdjustedTempStock
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustedTempStock") = True Then
                    Throw New ExpressionFoundException("AdjustedTempStock")
                Else
                    m_AdjustedTempStock = Value
                    DirtyFields("AdjustedTempStock") = "AdjustedTempStock"
                    AssignmentParams("@param_AdjustedTempStock") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_GiftCardRange As String
    Public Property GiftCardRange() As String
        Get
            If Not IsAffected Then
                Return m_GiftCardRange
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GiftCardRange") = True Then
                    Throw New ExpressionFoundException("GiftCardRange")
                Else
                    m_GiftCardRange = Value
                    DirtyFields("GiftCardRange") = "GiftCardRange"
                    AssignmentParams("@param_GiftCardRange") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_BatchSerialNumbers As String
    ''' <summary>
    ''' The setter replaces the whole string. Assigning a new list of serial numbers discards the
    ''' previous string instead of adding to it.
    ''' </summary>
    Public Property BatchSerialNumbers() As String
        Get
            If Not IsAffected Then
                Return m_BatchSerialNumbers
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchSerialNumbers") = True Then
                    Throw New ExpressionFoundException("BatchSerialNumbers")
                Else
                    m_BatchSerialNumbers = Value
                    DirtyFields("BatchSerialNumbers") = "BatchSerialNumbers"
                    AssignmentParams("@param_BatchSerialNumbers") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_AdditionalCost As Double
    ''' <summary>
    ''' AdditionalCost is stored as given and does not update Itemcost. A caller that adds 5 to the
    ''' cost sets both properties itself.
    ''' </summary>
    Public Property AdditionalCost() As Double
        Get
            If Not IsAffected Then
                Return m_AdditionalCost
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdditionalCost") = True Then
                    Throw New ExpressionFoundException("AdditionalCost")
                Else
                    m_AdditionalCost = Value
                    DirtyFields("AdditionalCost") = "AdditionalCost"
                    AssignmentParams("@param_AdditionalCost") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_OriginalItemCost As Double
    ''' <summary>
    ''' OriginalItemCost keeps its own value and is not refreshed when Itemcost or AdditionalCost
    ''' changes.
    ''' </summary>
    Public Property OriginalItemCost() As Double
        Get
            If Not IsAffected Then
                Return m_OriginalItemCost
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OriginalItemCost") = True Then
                    Throw New ExpressionFoundException("OriginalItemCost")
                Else
                    m_OriginalItemCost = Value
                    DirtyFields("OriginalItemCost") = "OriginalItemCost"
                    AssignmentParams("@param_OriginalItemCost") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_NewProductGroupId As Integer
    Public Property NewProductGroupId() As Integer
        Get
            If Not IsAffected Then
                Return m_NewProductGroupId
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NewProductGroupId") = True Then
                    Throw New ExpressionFoundException("NewProductGroupId")
                Else
                    m_NewProductGroupId = Value
                    DirtyFields("NewProductGroupId") = "NewProductGroupId"
                    AssignmentParams("@param_NewProductGroupId") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_ProductName As String
    ''' <summary>
    ''' ProductName, CategoryCode, SubCategoryCode and SubClassCode are stored as given. Nothing
    ''' here checks them against Productcode.
    ''' </summary>
    Public Property ProductName() As String
        Get
            If Not IsAffected Then
                Return m_ProductName
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductName") = True Then
                    Throw New ExpressionFoundException("ProductName")
                Else
                    m_ProductName = Value
                    DirtyFields("ProductName") = "ProductName"
                    AssignmentParams("@param_ProductName") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_CategoryCode As String
    ''' <summary>
    ''' CategoryCode is a String, so "07" and "7" are different values to this class.
    ''' </summary>
    Public Property CategoryCode() As String
        Get
            If Not IsAffected Then
                Return m_CategoryCode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CategoryCode") = True Then
                    Throw New ExpressionFoundException("CategoryCode")
                Else
                    m_CategoryCode = Value
                    DirtyFields("CategoryCode") = "CategoryCode"
                    AssignmentParams("@param_CategoryCode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    Dim m_SubCategoryCode As String
    Public Property SubCategoryCode() As String
        Get
            If Not IsAffected Then
                Return m_SubCategoryCode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubCategoryCode") = True Then
                    Throw New ExpressionFoundException("SubCategoryCode")
                Else
                    m_SubCategoryCode = Value
                    DirtyFields("SubCategoryCode") = "SubCategoryCode"
                    AssignmentParams("@param_SubCategoryCode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SubClassCode is the last column read in SetFieldValuesToFieldMembers. On a reused object it
    ''' therefore keeps the earlier row's value whenever any column before it fails to convert.
    ''' </summary>
    Dim m_SubClassCode As String
    ''' <summary>
    ''' This is the last property. Every column read in SetFieldValuesToFieldMembers has a matching
    ''' property above, each with the same IsAffected and expression guards.
    ''' </summary>
    Public Property SubClassCode() As String
        Get
            If Not IsAffected Then
                Return m_SubClassCode
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubClassCode") = True Then
                    Throw New ExpressionFoundException("SubClassCode")
                Else
                    m_SubClassCode = Value
                    DirtyFields("SubClassCode") = "SubClassCode"
                    AssignmentParams("@param_SubClassCode") = Value
                End If
            Else
                Throw New NoCurrentTempSaveDetailForPurchaseException
            End If
        End Set
    End Property

#End Region

End Class
