Imports Fennoren
Imports Fennoren.ShopaidException
''' <summary>
''' Base record for one MPurchaseTrans row. It is MustInherit and its constructors are Protected,
''' so only a derived class can create it. Every property below follows one rule: a read or a
''' write throws NoCurrentMPurchaseTransException once IsAffected is True. A write is also refused
''' with ExpressionFoundException when ExpressionParams already holds a key for that field.
''' Serializable covers every private field here, so any field added must be of a serializable
''' type. GenericWrapper must be serializable as well for the attribute to work.
''' </summary>
<System.Serializable()>
Public MustInherit Class GenericMPurchaseTrans
  Inherits Fennoren.GenericWrapper

#Region "Field Member Declarations"
  ''' <summary>
  ''' Fields are written only by the property setters and by SetFieldValuesToFieldMembers. Until
  ''' one of those runs, numbers are 0, Booleans are False, dates are DateTime.MinValue and
  ''' strings are Nothing. A 0 here can therefore mean a stored zero or a value never loaded.
  ''' </summary>
  Private m_Grnnumber As Integer
  ''' <summary>
  ''' A DateTime member cannot hold Nothing. After a NULL Grndate column on a fresh object, it still
  ''' reads DateTime.MinValue, exactly as if the record had never been loaded.
  ''' </summary>
  Private m_Grndate As DateTime
  ''' <summary>
  ''' Batchcode is held as an Integer, as Productcode is. A fractional column value is rounded by
  ''' CInt in the loader before it lands here, so 41.5 becomes 42 and 40.5 becomes 40.
  ''' </summary>
  Private m_Batchcode As Integer
  Private m_Productcode As Integer
  ''' <summary>
  ''' Double keeps fractions in binary. A received quantity of 0.1 added ten times gives
  ''' 0.9999999999999999 rather than 1. Comparisons on this member and the other Double members
  ''' should allow for that.
  ''' </summary>
  Private m_Stockreceived As Double
  Private m_Purchaseunit As Double
  ''' <summary>
  ''' Purchaseprice shares the Double type with Saleprice, MRP and RetailPrice. No member in this
  ''' list stores an amount as Decimal; the one narrower amount is the Single below.
  ''' </summary>
  Private m_Purchaseprice As Double
  Private m_Saleunit As Double
  Private m_Saleprice As Double
  Private m_Totalamount As Double
  Private m_Totaltax As Double
  ''' <summary>
  ''' String members start as Nothing rather than as an empty string. Batchdescription, Invstatus
  ''' and the other text members return Nothing until a non-NULL column or a setter fills them.
  ''' </summary>
  Private m_Batchdescription As String
  Private m_Purchasetaxcode As Integer
  Private m_Salestaxcode As Integer
  Private m_Schedulecode As Integer
  Private m_Taxid As Integer
  ''' <summary>
  ''' Expirydate, Grndate, MfrDate and the other DateTime members hold a date and a time together.
  ''' The loader keeps any time part a column carries, so two values on the same day can still
  ''' compare unequal.
  ''' </summary>
  Private m_Expirydate As DateTime
  Private m_Itemcost As Double
  Private m_Taxamount As Double
  Private m_MRP As Double
  Private m_Surchargebeforetax As Double
  Private m_Surchargeaftertax As Double
  Private m_Margin As Double
  Private m_MarginOnCost As Double
  Private m_MarginOnSale As Double
  Private m_DueQty As Double
  Private m_DiscountAmount As Double
  Private m_ExiseDuty As Double
  ''' <summary>
  ''' Lastreceiveddate and LastGRNNo sit beside the current Grndate and Grnnumber as separate
  ''' members. Loading or setting one pair never copies anything into the other.
  ''' </summary>
  Private m_Lastreceiveddate As DateTime
  Private m_LastGRNNo As Integer
  Private m_Locationid As Integer
  ''' <summary>
  ''' m_Invstatus is text. An empty string and Nothing are different values here, and both survive a
  ''' round trip through the setter unchanged.
  ''' </summary>
  Private m_Invstatus As String
  ''' <summary>
  ''' This amount is a Single, unlike the Double amounts around it, so it keeps about 7
  ''' significant digits. For example, 1234567.89 is held as 1234567.875.
  ''' </summary>
  Private m_Cstamount As Single
  Private m_TaxonMRP As Double
  Private m_Tngstamount As Double
  Private m_SconST As Double
  ''' <summary>
  ''' m_ModifyNumber is an Integer, so it ranges from -2,147,483,648 to 2,147,483,647. A column
  ''' value outside that range makes the loader throw before this member changes.
  ''' </summary>
  Private m_ModifyNumber As Integer
  Private m_Averagediscount As Double
  Private m_POId As Integer
  ''' <summary>
  ''' m_ConvFactor is a Double. A column value of 12 is held as 12.0 exactly, while a value such as
  ''' 0.3 is held as the nearest binary fraction.
  ''' </summary>
  Private m_ConvFactor As Double
  Private m_FreeQty As Double
  Private m_RetailPrice As Double
  Private m_ConsumerOffer As String
  Private m_SubLocation As String
  Private m_FSF As Double
  Private m_MfrDate As DateTime
  ''' <summary>
  ''' Byte members hold 0 to 255 only. The loader's CByte throws OverflowException for a column
  ''' value such as 256 or -1.
  ''' </summary>
  Private m_ReturnType As Byte
  ''' <summary>
  ''' m_MainProductCode and m_FreeProductCode are Integer codes, each filled from its own column.
  ''' The loader does not compare either one with m_Productcode.
  ''' </summary>
  Private m_MainProductCode As Integer
  Private m_FreeProductCode As Integer
  Private m_SchemeGroupId As Integer
  Private m_ReferenceNumber As String
  Private m_ReferenceDate As DateTime
  ''' <summary>
  ''' m_SeriesTransID is a Byte, like m_ReturnType. A column value of 300 throws OverflowException
  ''' in the loader, and a column value of 12.5 is rounded to 12.
  ''' </summary>
  Private m_SeriesTransID As Byte
  Private m_TempSaveTag As Byte
  ''' <summary>
  ''' m_DcSaveTag is one of the Boolean members. The loader turns a numeric column into True for any
  ''' nonzero value, so 2 and -1 both load as True and the original number is not kept.
  ''' </summary>
  Private m_DcSaveTag As Boolean
  Private m_BulkQty As Double
  Private m_LooseQty As Double
  Private m_Rate1 As Double
  Private m_Rate2 As Double
  Private m_UserName As String
  Private m_InvoiceSeries As String
  Private m_TransItSaveTag As Boolean
  Private m_TransNo As String
  ''' <summary>
  ''' m_FreeTag and m_SchemeTag are Integers, not Booleans, so any Int32 value can be stored in
  ''' them, and the loader reads them with CInt.
  ''' </summary>
  Private m_FreeTag As Integer
  Private m_SchemeTag As Integer
  Private m_FreeProductGroupId As Integer
  Private m_FreeVat As Double
  Private m_TotalNet As Double
  ''' <summary>
  ''' m_Id is an ordinary Integer member. A new object holds 0 in it until a load or a write
  ''' supplies another value.
  ''' </summary>
  Private m_Id As Integer
  Private m_RackCode As Integer
  Private m_FreeSchemeCode As Integer
  Private m_ProductDiscPercent As Double
  Private m_OrderQuantity As Double
  Private m_SplitLevel As Byte
  Private m_POBased As Boolean
  Private m_TransactionValidity As Boolean
  ''' <summary>
  ''' m_BatchLocked and m_BarcodePrinted are Bytes, while m_POBased and m_TransactionValidity near
  ''' them are Booleans. The loader uses CByte for the first pair and CBool for the second.
  ''' </summary>
  Private m_BatchLocked As Byte
  ''' <summary>
  ''' m_BatchReleasedDate and m_BatchReleasedUser are separate members. Setting the date leaves the
  ''' user name as it was, Nothing on a fresh object, unless that is set too.
  ''' </summary>
  Private m_BatchReleasedDate As DateTime
  Private m_BatchReleasedUser As String
  Private m_FreeStockInSchemes As Double
  Private m_DiscountStockInSchemes As Double
  Private m_CESSAount As Double
  Private m_TradeDiscPercent As Double
  Private m_Referencetype As String
  Private m_GiftVoucherRange As String
  ''' <summary>
  ''' ExpectedOutputQuantity, PendingQuantity and WastageQuantity are three independent Doubles.
  ''' Nothing in this class adds, subtracts or compares them.
  ''' </summary>
  Private m_ExpectedOutputQuantity As Double
  Private m_PendingQuantity As Double
  Private m_WastageQuantity As Double
  Private m_BarcodePrinted As Byte
  Private m_OriginalPurchaseUnit As Double
  Private m_OriginalSaleUnit As Double
  Private m_UniqueRefNumber As String
  Private m_UniqueRefDate As DateTime
  ''' <summary>
  ''' m_AdjustedTempStock is a Double with no sign check anywhere in this class, so a negative
  ''' adjustment such as -4 is stored and loaded as given.
  ''' </summary>
  Private m_AdjustedTempStock As Double
  Private m_GiftCardRange As String
  Private m_BatchSerialGroupId As Integer
  Private m_AdditionalCost As Double
  Private m_OriginalItemCost As Double
  ''' <summary>
  ''' m_NewProductGroupId is the last member declared. Being a private Integer field of a
  ''' Serializable class, it is serialized with all the members above it.
  ''' </summary>
  Private m_NewProductGroupId As Integer
#End Region

#Region "Field Properties With Validation"
  Public Property Grnnumber() As Integer
    Get
      ' Reads are refused as well as writes after the record is affected, so even a value just
      ' assigned cannot be read back then.
      If Not IsAffected Then
        ' The Integer is returned by value, so changing the number the caller receives does not
        ' change m_Grnnumber.
        Return m_Grnnumber
      Else
        ' NoCurrentMPurchaseTransException is created with no arguments, unlike
        ' ExpressionFoundException. The caller therefore cannot learn from this exception which
        ' property was touched.
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      ' IsAffected is tested before anything else. Once the record is affected, a write
      ' therefore changes neither the field, DirtyFields nor AssignmentParams.
      If Not IsAffected Then
        ' The expression check comes before the assignment, so a refused write leaves the field,
        ' DirtyFields and AssignmentParams exactly as they were. This key must be spelled the
        ' same as the AssignmentParams key two lines below.
        If ExpressionParams.ContainsKey("@param_Grnnumber") Then
          ' ExpressionFoundException receives the property name without the @param_ prefix, so the
          ' key @param_Grnnumber is reported as Grnnumber.
          Throw New ExpressionFoundException("Grnnumber")
        Else
          ' Example: after Grnnumber = 7 and then Grnnumber = 9, m_Grnnumber is 9, DirtyFields has
          ' a single Grnnumber entry and AssignmentParams("@param_Grnnumber") holds 9.
          m_Grnnumber = Value
          ' DirtyFields is indexed by the field name, so setting the property twice leaves one
          ' entry, not two. Assigning the same value again still marks the field dirty, because
          ' no comparison with the old value is made.
          DirtyFields("Grnnumber") = "Grnnumber"
          ' Only the latest value is kept under this key. An earlier assignment is overwritten,
          ' not queued.
          AssignmentParams("@param_Grnnumber") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' A Grndate never set, or loaded from a NULL column, reads back as DateTime.MinValue. That is
  ''' earlier than some database date types accept.
  ''' </summary>
  Public Property Grndate() As DateTime
    Get
      ' IsAffected is read again on every access. A Grndate read that succeeded earlier can throw
      ' later, once IsAffected has turned True.
      If Not IsAffected Then
        ' DateTime is a value type, so the caller gets a copy. Adding days to that copy leaves
        ' m_Grndate unchanged.
        Return m_Grndate
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not IsAffected Then
        ' A Grndate write is refused while @param_Grndate is in ExpressionParams, even when the
        ' new value equals the current one.
        If ExpressionParams.ContainsKey("@param_Grndate") Then
          Throw New ExpressionFoundException("Grndate")
        Else
          ' Example: a Grndate carrying a time of 14:30 is stored with that time. Nothing here
          ' truncates the value to midnight.
          m_Grndate = Value
          DirtyFields("Grndate") = "Grndate"
          ' The DateTime goes under @param_Grndate exactly as passed, including DateTime.MinValue
          ' if the caller passes it.
          AssignmentParams("@param_Grndate") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Batchcode is an Integer. The loader's CInt throws OverflowException for a column value above
  ''' 2,147,483,647.
  ''' </summary>
  Public Property Batchcode() As Integer
    Get
      If Not IsAffected Then
        Return m_Batchcode
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Batchcode") Then
          ' The name passed to the exception matches the property name and the DirtyFields name,
          ' which keeps a refused Batchcode write recognizable by field.
          Throw New ExpressionFoundException("Batchcode")
        Else
          ' Example: Batchcode = -5 is accepted and stored as -5, because the setter makes no sign
          ' or range check.
          m_Batchcode = Value
          DirtyFields("Batchcode") = "Batchcode"
          AssignmentParams("@param_Batchcode") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Productcode, MainProductCode and FreeProductCode are separate Integer fields. Setting one
  ''' never changes the others.
  ''' </summary>
  Public Property Productcode() As Integer
    Get
      If Not IsAffected Then
        Return m_Productcode
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        ' This check looks only at @param_Productcode. An expression pending on
        ' @param_MainProductCode or @param_FreeProductCode does not block a Productcode write.
        If ExpressionParams.ContainsKey("@param_Productcode") Then
          Throw New ExpressionFoundException("Productcode")
        Else
          m_Productcode = Value
          DirtyFields("Productcode") = "Productcode"
          ' The Integer goes under @param_Productcode with no lookup against any product list, so
          ' a code that matches no product is stored all the same.
          AssignmentParams("@param_Productcode") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Stockreceived accepts any Double on write, including negative values, NaN and infinity. No
  ''' range check is made.
  ''' </summary>
  Public Property Stockreceived() As Double
    Get
      If Not IsAffected Then
        Return m_Stockreceived
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Stockreceived") Then
          Throw New ExpressionFoundException("Stockreceived")
        Else
          ' Example: Stockreceived = 12.5 stores 12.5 exactly, since 12.5 is 8 + 4 + 0.5.
          ' Stockreceived = 12.1 stores the nearest binary value instead.
          m_Stockreceived = Value
          DirtyFields("Stockreceived") = "Stockreceived"
          AssignmentParams("@param_Stockreceived") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Purchaseunit and OriginalPurchaseUnit are stored separately. Writing one leaves the other
  ''' untouched.
  ''' </summary>
  Public Property Purchaseunit() As Double
    Get
      If Not IsAffected Then
        Return m_Purchaseunit
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Purchaseunit") Then
          Throw New ExpressionFoundException("Purchaseunit")
        Else
          ' The new unit is stored alone. Purchaseprice, Itemcost and the other amounts keep their
          ' values when Purchaseunit changes.
          m_Purchaseunit = Value
          DirtyFields("Purchaseunit") = "Purchaseunit"
          AssignmentParams("@param_Purchaseunit") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' A write of 0 is recorded as a change like any other value, so a 0 here can be deliberate.
  ''' </summary>
  Public Property Purchaseprice() As Double
    Get
      If Not IsAffected Then
        Return m_Purchaseprice
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Purchaseprice") Then
          Throw New ExpressionFoundException("Purchaseprice")
        Else
          ' Example: Purchaseprice = 49.5 stores 49.5, marks Purchaseprice dirty and puts 49.5
          ' under @param_Purchaseprice, whatever Stockreceived holds.
          m_Purchaseprice = Value
          DirtyFields("Purchaseprice") = "Purchaseprice"
          AssignmentParams("@param_Purchaseprice") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Saleunit is not tied to OriginalSaleUnit or ConvFactor by any code in this class.
  ''' </summary>
  Public Property Saleunit() As Double
    Get
      If Not IsAffected Then
        Return m_Saleunit
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Saleunit") Then
          Throw New ExpressionFoundException("Saleunit")
        Else
          ' Example: Saleunit = 6 with ConvFactor 12 stores 6 and leaves ConvFactor at 12. No unit
          ' conversion is applied in the setter.
          m_Saleunit = Value
          DirtyFields("Saleunit") = "Saleunit"
          AssignmentParams("@param_Saleunit") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Saleprice, RetailPrice, MRP, Rate1 and Rate2 are independent Doubles. None of them is
  ''' derived from another here.
  ''' </summary>
  Public Property Saleprice() As Double
    Get
      If Not IsAffected Then
        Return m_Saleprice
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Saleprice") Then
          Throw New ExpressionFoundException("Saleprice")
        Else
          ' A Saleprice lower than Purchaseprice is accepted. The two are never compared in this
          ' class.
          m_Saleprice = Value
          DirtyFields("Saleprice") = "Saleprice"
          AssignmentParams("@param_Saleprice") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Totalamount is stored as given. Changing Stockreceived, Purchaseprice or any tax or discount
  ''' property does not recompute it.
  ''' </summary>
  Public Property Totalamount() As Double
    Get
      If Not IsAffected Then
        Return m_Totalamount
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        ' Example: with Stockreceived 10 and Purchaseprice 5 already set, Totalamount still reads
        ' its old value, say 0, until Totalamount itself is assigned 50.
        If ExpressionParams.ContainsKey("@param_Totalamount") Then
          Throw New ExpressionFoundException("Totalamount")
        Else
          m_Totalamount = Value
          DirtyFields("Totalamount") = "Totalamount"
          AssignmentParams("@param_Totalamount") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Totaltax is not recomputed from Taxamount, Surchargebeforetax, Surchargeaftertax or any
  ''' other tax field. It holds only what was last set or loaded.
  ''' </summary>
  Public Property Totaltax() As Double
    Get
      If Not IsAffected Then
        Return m_Totaltax
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Totaltax") Then
          Throw New ExpressionFoundException("Totaltax")
        Else
          ' Totaltax stores the caller's number as given, so a Totaltax of 18 may sit beside a
          ' Taxamount of 20 without complaint.
          m_Totaltax = Value
          DirtyFields("Totaltax") = "Totaltax"
          AssignmentParams("@param_Totaltax") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' A Nothing value is accepted, stored, and placed in AssignmentParams as Nothing. An empty
  ''' string is a different value and is kept as such.
  ''' </summary>
  Public Property Batchdescription() As String
    Get
      If Not IsAffected Then
        ' The stored reference is returned. Since strings cannot be changed in place, a caller
        ' cannot alter m_Batchdescription through the returned value.
        Return m_Batchdescription
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Batchdescription") Then
          Throw New ExpressionFoundException("Batchdescription")
        Else
          ' Holding the caller's string reference is enough. Nothing the caller does afterward can
          ' change the stored text, because String is immutable.
          m_Batchdescription = Value
          DirtyFields("Batchdescription") = "Batchdescription"
          AssignmentParams("@param_Batchdescription") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Purchasetaxcode, Salestaxcode and Taxid are separate Integers. No code here checks that they
  ''' agree with each other.
  ''' </summary>
  Public Property Purchasetaxcode() As Integer
    Get
      If Not IsAffected Then
        Return m_Purchasetaxcode
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Purchasetaxcode") Then
          Throw New ExpressionFoundException("Purchasetaxcode")
        Else
          ' Example: Purchasetaxcode = 3 with Salestaxcode 5 stores both values as they are. No
          ' check links a purchase code to a sales code.
          m_Purchasetaxcode = Value
          DirtyFields("Purchasetaxcode") = "Purchasetaxcode"
          AssignmentParams("@param_Purchasetaxcode") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property Salestaxcode() As Integer
    Get
      If Not IsAffected Then
        Return m_Salestaxcode
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Salestaxcode") Then
          Throw New ExpressionFoundException("Salestaxcode")
        Else
          m_Salestaxcode = Value
          DirtyFields("Salestaxcode") = "Salestaxcode"
          AssignmentParams("@param_Salestaxcode") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' 0 is both the default and a storable value, so reading 0 does not show whether the column
  ''' was NULL.
  ''' </summary>
  Public Property Schedulecode() As Integer
    Get
      If Not IsAffected Then
        Return m_Schedulecode
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Schedulecode") Then
          Throw New ExpressionFoundException("Schedulecode")
        Else
          ' Example: Schedulecode = 0 is stored, marked dirty and placed under
          ' @param_Schedulecode, just like any nonzero code.
          m_Schedulecode = Value
          DirtyFields("Schedulecode") = "Schedulecode"
          AssignmentParams("@param_Schedulecode") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Taxid is stored beside the two tax codes above. The setter accepts any Int32, including 0 and
  ''' negative numbers.
  ''' </summary>
  Public Property Taxid() As Integer
    Get
      If Not IsAffected Then
        Return m_Taxid
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Taxid") Then
          Throw New ExpressionFoundException("Taxid")
        Else
          m_Taxid = Value
          DirtyFields("Taxid") = "Taxid"
          AssignmentParams("@param_Taxid") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Expirydate is not compared with MfrDate or Grndate. Any DateTime is accepted, even one
  ''' before the manufacture date.
  ''' </summary>
  Public Property Expirydate() As DateTime
    Get
      If Not IsAffected Then
        Return m_Expirydate
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Expirydate") Then
          Throw New ExpressionFoundException("Expirydate")
        Else
          ' Example: an Expirydate equal to DateTime.MinValue is accepted and recorded under
          ' @param_Expirydate like any other date.
          m_Expirydate = Value
          DirtyFields("Expirydate") = "Expirydate"
          AssignmentParams("@param_Expirydate") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Itemcost, OriginalItemCost and AdditionalCost are stored independently. Itemcost is never
  ''' recomputed from the other two.
  ''' </summary>
  Public Property Itemcost() As Double
    Get
      If Not IsAffected Then
        Return m_Itemcost
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Itemcost") Then
          Throw New ExpressionFoundException("Itemcost")
        Else
          ' Example: Itemcost = 100 and AdditionalCost = 15 leave Itemcost at 100. No sum of 115
          ' is made here.
          m_Itemcost = Value
          DirtyFields("Itemcost") = "Itemcost"
          AssignmentParams("@param_Itemcost") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Taxamount is not summed into Totaltax by this class.
  ''' </summary>
  Public Property Taxamount() As Double
    Get
      If Not IsAffected Then
        Return m_Taxamount
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Taxamount") Then
          Throw New ExpressionFoundException("Taxamount")
        Else
          ' Example: Taxamount = 12.5 with Totaltax 0 leaves Totaltax at 0. Only this member, this
          ' dirty entry and @param_Taxamount change.
          m_Taxamount = Value
          DirtyFields("Taxamount") = "Taxamount"
          AssignmentParams("@param_Taxamount") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' MRP and TaxonMRP are independent. Setting MRP does not update TaxonMRP.
  ''' </summary>
  Public Property MRP() As Double
    Get
      If Not IsAffected Then
        Return m_MRP
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MRP") Then
          Throw New ExpressionFoundException("MRP")
        Else
          ' Example: MRP = 100 with TaxonMRP 12 leaves TaxonMRP at 12. The setter touches only
          ' m_MRP and its two keyed entries.
          m_MRP = Value
          DirtyFields("MRP") = "MRP"
          AssignmentParams("@param_MRP") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Surchargebeforetax and Surchargeaftertax are plain stored amounts. No ordering of tax and
  ''' surcharge is applied here.
  ''' </summary>
  Public Property Surchargebeforetax() As Double
    Get
      If Not IsAffected Then
        Return m_Surchargebeforetax
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
          Throw New ExpressionFoundException("Surchargebeforetax")
        Else
          ' A negative surcharge such as -2 is accepted, because no sign check is made on either
          ' surcharge member.
          m_Surchargebeforetax = Value
          DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
          AssignmentParams("@param_Surchargebeforetax") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property Surchargeaftertax() As Double
    Get
      If Not IsAffected Then
        Return m_Surchargeaftertax
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
          Throw New ExpressionFoundException("Surchargeaftertax")
        Else
          m_Surchargeaftertax = Value
          DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
          AssignmentParams("@param_Surchargeaftertax") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Margin, MarginOnCost and MarginOnSale are three independent fields. None is derived from the
  ''' others or from the prices.
  ''' </summary>
  Public Property Margin() As Double
    Get
      If Not IsAffected Then
        Return m_Margin
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Margin") Then
          Throw New ExpressionFoundException("Margin")
        Else
          ' Example: Purchaseprice 80 and Saleprice 100 do not make Margin 20. Margin keeps its
          ' last set or loaded value until it is written directly.
          m_Margin = Value
          DirtyFields("Margin") = "Margin"
          AssignmentParams("@param_Margin") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' MarginOnCost accepts any Double. No relation to Purchaseprice, Itemcost or Margin is checked
  ''' on write.
  ''' </summary>
  Public Property MarginOnCost() As Double
    Get
      If Not IsAffected Then
        Return m_MarginOnCost
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
          Throw New ExpressionFoundException("MarginOnCost")
        Else
          m_MarginOnCost = Value
          DirtyFields("MarginOnCost") = "MarginOnCost"
          AssignmentParams("@param_MarginOnCost") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property MarginOnSale() As Double
    Get
      If Not IsAffected Then
        Return m_MarginOnSale
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
          Throw New ExpressionFoundException("MarginOnSale")
        Else
          ' Example: MarginOnSale = 25 and MarginOnCost = 30 are both stored as given, with no
          ' check that they agree with each other.
          m_MarginOnSale = Value
          DirtyFields("MarginOnSale") = "MarginOnSale"
          AssignmentParams("@param_MarginOnSale") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' DueQty, PendingQuantity and OrderQuantity are kept separately. No balance between these
  ''' quantities is enforced.
  ''' </summary>
  Public Property DueQty() As Double
    Get
      If Not IsAffected Then
        Return m_DueQty
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_DueQty") Then
          Throw New ExpressionFoundException("DueQty")
        Else
          ' Example: DueQty = 4 with OrderQuantity 10 and PendingQuantity 6 is stored as 4. No sum
          ' such as 10 - 6 is checked or applied.
          m_DueQty = Value
          DirtyFields("DueQty") = "DueQty"
          AssignmentParams("@param_DueQty") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' DiscountAmount is not derived from ProductDiscPercent, TradeDiscPercent or Averagediscount.
  ''' </summary>
  Public Property DiscountAmount() As Double
    Get
      If Not IsAffected Then
        Return m_DiscountAmount
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_DiscountAmount") Then
          Throw New ExpressionFoundException("DiscountAmount")
        Else
          ' Example: ProductDiscPercent 10 on a Purchaseprice of 200 leaves DiscountAmount
          ' unchanged rather than making it 20. Only a direct write changes it.
          m_DiscountAmount = Value
          DirtyFields("DiscountAmount") = "DiscountAmount"
          AssignmentParams("@param_DiscountAmount") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' The ExiseDuty spelling is used for the member, the parameter key and the column name. All
  ''' three must change together.
  ''' </summary>
  Public Property ExiseDuty() As Double
    Get
      If Not IsAffected Then
        Return m_ExiseDuty
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ExiseDuty") Then
          Throw New ExpressionFoundException("ExiseDuty")
        Else
          ' Example: ExiseDuty = 7.5 stores 7.5 and records @param_ExiseDuty. Totaltax and
          ' Totalamount keep their values.
          m_ExiseDuty = Value
          DirtyFields("ExiseDuty") = "ExiseDuty"
          AssignmentParams("@param_ExiseDuty") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Lastreceiveddate and LastGRNNo are independent. Setting one does not update the other.
  ''' </summary>
  Public Property Lastreceiveddate() As DateTime
    Get
      If Not IsAffected Then
        Return m_Lastreceiveddate
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Lastreceiveddate") Then
          Throw New ExpressionFoundException("Lastreceiveddate")
        Else
          ' A Lastreceiveddate later than Grndate, or earlier, is accepted. No date ordering is
          ' checked.
          m_Lastreceiveddate = Value
          DirtyFields("Lastreceiveddate") = "Lastreceiveddate"
          AssignmentParams("@param_Lastreceiveddate") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property LastGRNNo() As Integer
    Get
      If Not IsAffected Then
        Return m_LastGRNNo
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_LastGRNNo") Then
          Throw New ExpressionFoundException("LastGRNNo")
        Else
          m_LastGRNNo = Value
          DirtyFields("LastGRNNo") = "LastGRNNo"
          AssignmentParams("@param_LastGRNNo") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Locationid is an Integer and SubLocation is a String. The two are not linked in this class.
  ''' </summary>
  Public Property Locationid() As Integer
    Get
      If Not IsAffected Then
        Return m_Locationid
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Locationid") Then
          Throw New ExpressionFoundException("Locationid")
        Else
          ' Example: Locationid = 0 is stored and marked dirty. Reading 0 later cannot show
          ' whether it was set to 0 or never set.
          m_Locationid = Value
          DirtyFields("Locationid") = "Locationid"
          AssignmentParams("@param_Locationid") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Invstatus is free text. No set of allowed values is checked on write.
  ''' </summary>
  Public Property Invstatus() As String
    Get
      If Not IsAffected Then
        Return m_Invstatus
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Invstatus") Then
          Throw New ExpressionFoundException("Invstatus")
        Else
          ' Example: "A" and "a" are stored as two different values. The setter does no trimming
          ' or case folding.
          m_Invstatus = Value
          DirtyFields("Invstatus") = "Invstatus"
          AssignmentParams("@param_Invstatus") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' This property is a Single, not a Double. The value placed in AssignmentParams is that
  ''' Single, already limited to about 7 significant digits.
  ''' </summary>
  Public Property Cstamount() As Single
    Get
      If Not IsAffected Then
        ' The Single is returned as held. A caller widening it to Double sees the narrowed value,
        ' for example 1234567.875 rather than 1234567.89.
        Return m_Cstamount
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Single)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Cstamount") Then
          Throw New ExpressionFoundException("Cstamount")
        Else
          m_Cstamount = Value
          DirtyFields("Cstamount") = "Cstamount"
          AssignmentParams("@param_Cstamount") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' TaxonMRP is a Double, unlike the Single Cstamount above it, so it keeps about 15 to 17
  ''' significant digits.
  ''' </summary>
  Public Property TaxonMRP() As Double
    Get
      If Not IsAffected Then
        Return m_TaxonMRP
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TaxonMRP") Then
          Throw New ExpressionFoundException("TaxonMRP")
        Else
          m_TaxonMRP = Value
          DirtyFields("TaxonMRP") = "TaxonMRP"
          AssignmentParams("@param_TaxonMRP") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property Tngstamount() As Double
    Get
      If Not IsAffected Then
        Return m_Tngstamount
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Tngstamount") Then
          Throw New ExpressionFoundException("Tngstamount")
        Else
          ' Example: Tngstamount = 3.25 stores 3.25 exactly and records it under
          ' @param_Tngstamount. Other tax members are untouched.
          m_Tngstamount = Value
          DirtyFields("Tngstamount") = "Tngstamount"
          AssignmentParams("@param_Tngstamount") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property SconST() As Double
    Get
      If Not IsAffected Then
        Return m_SconST
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SconST") Then
          Throw New ExpressionFoundException("SconST")
        Else
          m_SconST = Value
          DirtyFields("SconST") = "SconST"
          AssignmentParams("@param_SconST") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' ModifyNumber is assigned like any other field. Nothing here increments it.
  ''' </summary>
  Public Property ModifyNumber() As Integer
    Get
      If Not IsAffected Then
        Return m_ModifyNumber
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ModifyNumber") Then
          Throw New ExpressionFoundException("ModifyNumber")
        Else
          ' Example: writing ModifyNumber = 3 twice leaves 3. The second write adds nothing, and
          ' ModifyNumber stays dirty with 3 under @param_ModifyNumber.
          m_ModifyNumber = Value
          DirtyFields("ModifyNumber") = "ModifyNumber"
          AssignmentParams("@param_ModifyNumber") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Averagediscount is a plain stored Double. No averaging is done in this setter or in the
  ''' loader.
  ''' </summary>
  Public Property Averagediscount() As Double
    Get
      If Not IsAffected Then
        Return m_Averagediscount
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Averagediscount") Then
          Throw New ExpressionFoundException("Averagediscount")
        Else
          m_Averagediscount = Value
          DirtyFields("Averagediscount") = "Averagediscount"
          AssignmentParams("@param_Averagediscount") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' POId and POBased are not checked against each other. A nonzero POId can coexist with POBased
  ''' False.
  ''' </summary>
  Public Property POId() As Integer
    Get
      If Not IsAffected Then
        Return m_POId
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_POId") Then
          Throw New ExpressionFoundException("POId")
        Else
          ' Example: POId = 15 with POBased False stores 15 and leaves POBased False. Neither
          ' setter reads the other member.
          m_POId = Value
          DirtyFields("POId") = "POId"
          AssignmentParams("@param_POId") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' ConvFactor may be set to 0. No code in this class divides by it, so such a write raises no
  ''' error here.
  ''' </summary>
  Public Property ConvFactor() As Double
    Get
      If Not IsAffected Then
        Return m_ConvFactor
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ConvFactor") Then
          Throw New ExpressionFoundException("ConvFactor")
        Else
          ' Example: ConvFactor = 12 with Purchaseunit 1 and Saleunit 1 leaves both units at 1.
          ' Only m_ConvFactor and its keyed entries change.
          m_ConvFactor = Value
          DirtyFields("ConvFactor") = "ConvFactor"
          AssignmentParams("@param_ConvFactor") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' FreeQty is independent of Stockreceived and FreeStockInSchemes.
  ''' </summary>
  Public Property FreeQty() As Double
    Get
      If Not IsAffected Then
        Return m_FreeQty
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_FreeQty") Then
          Throw New ExpressionFoundException("FreeQty")
        Else
          ' Example: FreeQty = 2 with Stockreceived 10 leaves Stockreceived at 10. The free
          ' quantity is not added to it.
          m_FreeQty = Value
          DirtyFields("FreeQty") = "FreeQty"
          AssignmentParams("@param_FreeQty") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' RetailPrice is independent of Saleprice and MRP, so setting it to a value above MRP raises no
  ''' error here.
  ''' </summary>
  Public Property RetailPrice() As Double
    Get
      If Not IsAffected Then
        Return m_RetailPrice
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_RetailPrice") Then
          Throw New ExpressionFoundException("RetailPrice")
        Else
          m_RetailPrice = Value
          DirtyFields("RetailPrice") = "RetailPrice"
          AssignmentParams("@param_RetailPrice") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property ConsumerOffer() As String
    Get
      If Not IsAffected Then
        Return m_ConsumerOffer
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
          Throw New ExpressionFoundException("ConsumerOffer")
        Else
          ' ConsumerOffer is stored as text without parsing, so any string, including Nothing, is
          ' kept as passed.
          m_ConsumerOffer = Value
          DirtyFields("ConsumerOffer") = "ConsumerOffer"
          AssignmentParams("@param_ConsumerOffer") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property SubLocation() As String
    Get
      If Not IsAffected Then
        Return m_SubLocation
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SubLocation") Then
          Throw New ExpressionFoundException("SubLocation")
        Else
          ' SubLocation is kept as free text with no length or format check before it goes under
          ' @param_SubLocation.
          m_SubLocation = Value
          DirtyFields("SubLocation") = "SubLocation"
          AssignmentParams("@param_SubLocation") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property FSF() As Double
    Get
      If Not IsAffected Then
        Return m_FSF
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_FSF") Then
          Throw New ExpressionFoundException("FSF")
        Else
          m_FSF = Value
          DirtyFields("FSF") = "FSF"
          AssignmentParams("@param_FSF") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' MfrDate defaults to DateTime.MinValue, like every other date field here.
  ''' </summary>
  Public Property MfrDate() As DateTime
    Get
      If Not IsAffected Then
        Return m_MfrDate
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MfrDate") Then
          Throw New ExpressionFoundException("MfrDate")
        Else
          ' Example: MfrDate = DateTime.MinValue is accepted and recorded under @param_MfrDate.
          ' The setter does not treat it as empty.
          m_MfrDate = Value
          DirtyFields("MfrDate") = "MfrDate"
          AssignmentParams("@param_MfrDate") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' ReturnType is a Byte, so a value above 255 cannot be assigned. The loader throws
  ''' OverflowException for such a column value.
  ''' </summary>
  Public Property ReturnType() As Byte
    Get
      If Not IsAffected Then
        Return m_ReturnType
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Byte)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ReturnType") Then
          Throw New ExpressionFoundException("ReturnType")
        Else
          ' An Integer argument must be narrowed to Byte before this setter runs. A value of 300
          ' never reaches it, so IsAffected and ExpressionParams are not consulted for it.
          m_ReturnType = Value
          DirtyFields("ReturnType") = "ReturnType"
          AssignmentParams("@param_ReturnType") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property MainProductCode() As Integer
    Get
      If Not IsAffected Then
        Return m_MainProductCode
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MainProductCode") Then
          Throw New ExpressionFoundException("MainProductCode")
        Else
          ' Example: MainProductCode = 500 with Productcode 501 stores both values. This setter
          ' does not read or write m_Productcode.
          m_MainProductCode = Value
          DirtyFields("MainProductCode") = "MainProductCode"
          AssignmentParams("@param_MainProductCode") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property FreeProductCode() As Integer
    Get
      If Not IsAffected Then
        Return m_FreeProductCode
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
          Throw New ExpressionFoundException("FreeProductCode")
        Else
          ' FreeProductCode is stored without reference to FreeQty or FreeTag, so a code can be
          ' set while FreeQty stays 0.
          m_FreeProductCode = Value
          DirtyFields("FreeProductCode") = "FreeProductCode"
          AssignmentParams("@param_FreeProductCode") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property SchemeGroupId() As Integer
    Get
      If Not IsAffected Then
        Return m_SchemeGroupId
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SchemeGroupId") Then
          Throw New ExpressionFoundException("SchemeGroupId")
        Else
          ' SchemeGroupId, FreeProductGroupId and NewProductGroupId are three separate Integers,
          ' each with its own @param_ key.
          m_SchemeGroupId = Value
          DirtyFields("SchemeGroupId") = "SchemeGroupId"
          AssignmentParams("@param_SchemeGroupId") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' ReferenceNumber and UniqueRefNumber are separate strings. No uniqueness check is made here.
  ''' </summary>
  Public Property ReferenceNumber() As String
    Get
      If Not IsAffected Then
        Return m_ReferenceNumber
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
          Throw New ExpressionFoundException("ReferenceNumber")
        Else
          ' ReferenceNumber accepts duplicates and Nothing alike. The value goes under
          ' @param_ReferenceNumber as passed.
          m_ReferenceNumber = Value
          DirtyFields("ReferenceNumber") = "ReferenceNumber"
          AssignmentParams("@param_ReferenceNumber") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property ReferenceDate() As DateTime
    Get
      If Not IsAffected Then
        Return m_ReferenceDate
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
          Throw New ExpressionFoundException("ReferenceDate")
        Else
          ' ReferenceDate is a separate DateTime from UniqueRefDate and Grndate. Setting it
          ' changes neither of them.
          m_ReferenceDate = Value
          DirtyFields("ReferenceDate") = "ReferenceDate"
          AssignmentParams("@param_ReferenceDate") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' SeriesTransID is a Byte, so only 256 distinct values fit.
  ''' </summary>
  Public Property SeriesTransID() As Byte
    Get
      If Not IsAffected Then
        Return m_SeriesTransID
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Byte)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
          Throw New ExpressionFoundException("SeriesTransID")
        Else
          ' Example: SeriesTransID = 255 is accepted as the largest Byte. A caller cannot pass 256
          ' through the Byte parameter.
          m_SeriesTransID = Value
          DirtyFields("SeriesTransID") = "SeriesTransID"
          AssignmentParams("@param_SeriesTransID") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' TempSaveTag is a Byte, so values 0 through 255 are accepted. No narrower set, such as 0 and 1,
  ''' is enforced.
  ''' </summary>
  Public Property TempSaveTag() As Byte
    Get
      If Not IsAffected Then
        Return m_TempSaveTag
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Byte)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TempSaveTag") Then
          Throw New ExpressionFoundException("TempSaveTag")
        Else
          m_TempSaveTag = Value
          DirtyFields("TempSaveTag") = "TempSaveTag"
          AssignmentParams("@param_TempSaveTag") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' DcSaveTag is a Boolean while TempSaveTag is a Byte. The loader uses CBool for one and CByte
  ''' for the other.
  ''' </summary>
  Public Property DcSaveTag() As Boolean
    Get
      If Not IsAffected Then
        Return m_DcSaveTag
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_DcSaveTag") Then
          Throw New ExpressionFoundException("DcSaveTag")
        Else
          ' Example: DcSaveTag = True stores True and puts True under @param_DcSaveTag.
          ' TempSaveTag and TransItSaveTag keep their own values.
          m_DcSaveTag = Value
          DirtyFields("DcSaveTag") = "DcSaveTag"
          AssignmentParams("@param_DcSaveTag") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' BulkQty and LooseQty are not combined into Stockreceived by this class.
  ''' </summary>
  Public Property BulkQty() As Double
    Get
      If Not IsAffected Then
        Return m_BulkQty
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_BulkQty") Then
          Throw New ExpressionFoundException("BulkQty")
        Else
          ' Example: BulkQty = 2 and LooseQty = 5 leave Stockreceived where it was. Neither setter
          ' combines the quantities.
          m_BulkQty = Value
          DirtyFields("BulkQty") = "BulkQty"
          AssignmentParams("@param_BulkQty") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' LooseQty accepts fractional and negative Doubles, such as 0.25 or -1, with no rounding and no
  ''' sign check.
  ''' </summary>
  Public Property LooseQty() As Double
    Get
      If Not IsAffected Then
        Return m_LooseQty
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_LooseQty") Then
          Throw New ExpressionFoundException("LooseQty")
        Else
          m_LooseQty = Value
          DirtyFields("LooseQty") = "LooseQty"
          AssignmentParams("@param_LooseQty") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Rate1 and Rate2 are independent of each other and of Saleprice. No setter here copies one rate
  ''' into another.
  ''' </summary>
  Public Property Rate1() As Double
    Get
      If Not IsAffected Then
        Return m_Rate1
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Rate1") Then
          Throw New ExpressionFoundException("Rate1")
        Else
          m_Rate1 = Value
          DirtyFields("Rate1") = "Rate1"
          AssignmentParams("@param_Rate1") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property Rate2() As Double
    Get
      If Not IsAffected Then
        Return m_Rate2
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Rate2") Then
          Throw New ExpressionFoundException("Rate2")
        Else
          m_Rate2 = Value
          DirtyFields("Rate2") = "Rate2"
          AssignmentParams("@param_Rate2") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' UserName is stored as given. Its length is not checked before it reaches AssignmentParams.
  ''' </summary>
  Public Property UserName() As String
    Get
      If Not IsAffected Then
        Return m_UserName
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_UserName") Then
          Throw New ExpressionFoundException("UserName")
        Else
          ' Example: a UserName of Nothing is stored as Nothing and placed under @param_UserName
          ' as Nothing, not as an empty string.
          m_UserName = Value
          DirtyFields("UserName") = "UserName"
          AssignmentParams("@param_UserName") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' InvoiceSeries is stored as free text. It is not checked against SeriesTransID or TransNo.
  ''' </summary>
  Public Property InvoiceSeries() As String
    Get
      If Not IsAffected Then
        Return m_InvoiceSeries
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
          Throw New ExpressionFoundException("InvoiceSeries")
        Else
          m_InvoiceSeries = Value
          DirtyFields("InvoiceSeries") = "InvoiceSeries"
          AssignmentParams("@param_InvoiceSeries") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' TransItSaveTag is a Boolean, like DcSaveTag, and the loader reads it with CBool.
  ''' </summary>
  Public Property TransItSaveTag() As Boolean
    Get
      If Not IsAffected Then
        Return m_TransItSaveTag
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TransItSaveTag") Then
          Throw New ExpressionFoundException("TransItSaveTag")
        Else
          m_TransItSaveTag = Value
          DirtyFields("TransItSaveTag") = "TransItSaveTag"
          AssignmentParams("@param_TransItSaveTag") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property TransNo() As String
    Get
      If Not IsAffected Then
        Return m_TransNo
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TransNo") Then
          Throw New ExpressionFoundException("TransNo")
        Else
          ' TransNo is a String while Grnnumber is an Integer. Leading zeros, as in "007", survive
          ' here but could not survive in an Integer.
          m_TransNo = Value
          DirtyFields("TransNo") = "TransNo"
          AssignmentParams("@param_TransNo") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' FreeTag is an Integer. Values other than 0 and 1 are stored as given.
  ''' </summary>
  Public Property FreeTag() As Integer
    Get
      If Not IsAffected Then
        Return m_FreeTag
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_FreeTag") Then
          Throw New ExpressionFoundException("FreeTag")
        Else
          m_FreeTag = Value
          DirtyFields("FreeTag") = "FreeTag"
          AssignmentParams("@param_FreeTag") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' SchemeTag is stored without reference to SchemeGroupId or FreeSchemeCode. Setting one of them
  ''' leaves the others as they were.
  ''' </summary>
  Public Property SchemeTag() As Integer
    Get
      If Not IsAffected Then
        Return m_SchemeTag
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SchemeTag") Then
          Throw New ExpressionFoundException("SchemeTag")
        Else
          m_SchemeTag = Value
          DirtyFields("SchemeTag") = "SchemeTag"
          AssignmentParams("@param_SchemeTag") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property FreeProductGroupId() As Integer
    Get
      If Not IsAffected Then
        Return m_FreeProductGroupId
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_FreeProductGroupId") Then
          Throw New ExpressionFoundException("FreeProductGroupId")
        Else
          m_FreeProductGroupId = Value
          DirtyFields("FreeProductGroupId") = "FreeProductGroupId"
          AssignmentParams("@param_FreeProductGroupId") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' FreeVat is a separate Double. It is not added into Totaltax or Taxamount.
  ''' </summary>
  Public Property FreeVat() As Double
    Get
      If Not IsAffected Then
        Return m_FreeVat
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_FreeVat") Then
          Throw New ExpressionFoundException("FreeVat")
        Else
          m_FreeVat = Value
          DirtyFields("FreeVat") = "FreeVat"
          AssignmentParams("@param_FreeVat") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Example: TotalNet = 950 with Totalamount 1000 and DiscountAmount 50 stores 950 as given.
  ''' Nothing here computes or checks that difference.
  ''' </summary>
  Public Property TotalNet() As Double
    Get
      If Not IsAffected Then
        Return m_TotalNet
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TotalNet") Then
          Throw New ExpressionFoundException("TotalNet")
        Else
          m_TotalNet = Value
          DirtyFields("TotalNet") = "TotalNet"
          AssignmentParams("@param_TotalNet") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Id can be assigned and is then marked dirty, exactly like any data field.
  ''' </summary>
  Public Property Id() As Integer
    Get
      If Not IsAffected Then
        Return m_Id
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Id") Then
          Throw New ExpressionFoundException("Id")
        Else
          ' Example: Id = 42 on a loaded record stores 42 and puts 42 under @param_Id, beside any
          ' other pending assignments.
          m_Id = Value
          DirtyFields("Id") = "Id"
          AssignmentParams("@param_Id") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' RackCode is an Integer stored without reference to Locationid or SubLocation.
  ''' </summary>
  Public Property RackCode() As Integer
    Get
      If Not IsAffected Then
        Return m_RackCode
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_RackCode") Then
          Throw New ExpressionFoundException("RackCode")
        Else
          m_RackCode = Value
          DirtyFields("RackCode") = "RackCode"
          AssignmentParams("@param_RackCode") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property FreeSchemeCode() As Integer
    Get
      If Not IsAffected Then
        Return m_FreeSchemeCode
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_FreeSchemeCode") Then
          Throw New ExpressionFoundException("FreeSchemeCode")
        Else
          m_FreeSchemeCode = Value
          DirtyFields("FreeSchemeCode") = "FreeSchemeCode"
          AssignmentParams("@param_FreeSchemeCode") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property ProductDiscPercent() As Double
    Get
      If Not IsAffected Then
        Return m_ProductDiscPercent
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ProductDiscPercent") Then
          Throw New ExpressionFoundException("ProductDiscPercent")
        Else
          ' Example: 10 and 0.10 are stored as different values. The setter does no scaling, so
          ' the caller decides which form is used.
          m_ProductDiscPercent = Value
          DirtyFields("ProductDiscPercent") = "ProductDiscPercent"
          AssignmentParams("@param_ProductDiscPercent") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' OrderQuantity is independent of DueQty and PendingQuantity. Changing it does not adjust either
  ''' one.
  ''' </summary>
  Public Property OrderQuantity() As Double
    Get
      If Not IsAffected Then
        Return m_OrderQuantity
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_OrderQuantity") Then
          Throw New ExpressionFoundException("OrderQuantity")
        Else
          m_OrderQuantity = Value
          DirtyFields("OrderQuantity") = "OrderQuantity"
          AssignmentParams("@param_OrderQuantity") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' SplitLevel is a Byte, so the loader throws OverflowException for a column value outside 0 to
  ''' 255.
  ''' </summary>
  Public Property SplitLevel() As Byte
    Get
      If Not IsAffected Then
        Return m_SplitLevel
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Byte)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SplitLevel") Then
          Throw New ExpressionFoundException("SplitLevel")
        Else
          ' Example: SplitLevel = 3 stores 3. A caller holding an Integer 256 cannot pass it
          ' through the Byte parameter.
          m_SplitLevel = Value
          DirtyFields("SplitLevel") = "SplitLevel"
          AssignmentParams("@param_SplitLevel") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' POBased is a Boolean read by the loader with CBool, so a numeric column of 0 loads as False
  ''' and any other number as True.
  ''' </summary>
  Public Property POBased() As Boolean
    Get
      If Not IsAffected Then
        Return m_POBased
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_POBased") Then
          Throw New ExpressionFoundException("POBased")
        Else
          m_POBased = Value
          DirtyFields("POBased") = "POBased"
          AssignmentParams("@param_POBased") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' A loaded False and an unloaded default both read as False.
  ''' </summary>
  Public Property TransactionValidity() As Boolean
    Get
      If Not IsAffected Then
        Return m_TransactionValidity
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
          Throw New ExpressionFoundException("TransactionValidity")
        Else
          ' Example: TransactionValidity = False is recorded as dirty with False under its key,
          ' just as True would be.
          m_TransactionValidity = Value
          DirtyFields("TransactionValidity") = "TransactionValidity"
          AssignmentParams("@param_TransactionValidity") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' BatchLocked is a Byte, not a Boolean. Values other than 0 and 1 are accepted.
  ''' </summary>
  Public Property BatchLocked() As Byte
    Get
      If Not IsAffected Then
        Return m_BatchLocked
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Byte)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_BatchLocked") Then
          Throw New ExpressionFoundException("BatchLocked")
        Else
          ' Example: BatchLocked = 2 is stored as 2. Nothing maps it to 1 or treats it as a
          ' Boolean.
          m_BatchLocked = Value
          DirtyFields("BatchLocked") = "BatchLocked"
          AssignmentParams("@param_BatchLocked") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' BatchReleasedDate reads DateTime.MinValue when it was never set or the column was NULL.
  ''' </summary>
  Public Property BatchReleasedDate() As DateTime
    Get
      If Not IsAffected Then
        Return m_BatchReleasedDate
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
          Throw New ExpressionFoundException("BatchReleasedDate")
        Else
          ' BatchReleasedDate is stored without reference to BatchLocked, so a release date can be
          ' set while BatchLocked is still nonzero.
          m_BatchReleasedDate = Value
          DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
          AssignmentParams("@param_BatchReleasedDate") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' BatchReleasedUser is free text. Nothing in this setter checks it against UserName.
  ''' </summary>
  Public Property BatchReleasedUser() As String
    Get
      If Not IsAffected Then
        Return m_BatchReleasedUser
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
          Throw New ExpressionFoundException("BatchReleasedUser")
        Else
          m_BatchReleasedUser = Value
          DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
          AssignmentParams("@param_BatchReleasedUser") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' FreeStockInSchemes is a separate Double from FreeQty, and neither setter reads the other
  ''' member.
  ''' </summary>
  Public Property FreeStockInSchemes() As Double
    Get
      If Not IsAffected Then
        Return m_FreeStockInSchemes
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_FreeStockInSchemes") Then
          Throw New ExpressionFoundException("FreeStockInSchemes")
        Else
          m_FreeStockInSchemes = Value
          DirtyFields("FreeStockInSchemes") = "FreeStockInSchemes"
          AssignmentParams("@param_FreeStockInSchemes") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' DiscountStockInSchemes is stored as given and is not tied to DiscountAmount or any percentage
  ''' member.
  ''' </summary>
  Public Property DiscountStockInSchemes() As Double
    Get
      If Not IsAffected Then
        Return m_DiscountStockInSchemes
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_DiscountStockInSchemes") Then
          Throw New ExpressionFoundException("DiscountStockInSchemes")
        Else
          m_DiscountStockInSchemes = Value
          DirtyFields("DiscountStockInSchemes") = "DiscountStockInSchemes"
          AssignmentParams("@param_DiscountStockInSchemes") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' The CESSAount spelling is used for the member, the parameter key and the column name. All
  ''' three must change together.
  ''' </summary>
  Public Property CESSAount() As Double
    Get
      If Not IsAffected Then
        Return m_CESSAount
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_CESSAount") Then
          Throw New ExpressionFoundException("CESSAount")
        Else
          ' Example: CESSAount = 1.5 stores 1.5 and records @param_CESSAount. Totaltax keeps its
          ' own value.
          m_CESSAount = Value
          DirtyFields("CESSAount") = "CESSAount"
          AssignmentParams("@param_CESSAount") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' TradeDiscPercent is independent of ProductDiscPercent. Setting both to 10 does not combine
  ''' them into 20 or any other figure.
  ''' </summary>
  Public Property TradeDiscPercent() As Double
    Get
      If Not IsAffected Then
        Return m_TradeDiscPercent
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TradeDiscPercent") Then
          Throw New ExpressionFoundException("TradeDiscPercent")
        Else
          m_TradeDiscPercent = Value
          DirtyFields("TradeDiscPercent") = "TradeDiscPercent"
          AssignmentParams("@param_TradeDiscPercent") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' Referencetype is free text stored beside ReferenceNumber and ReferenceDate, with no check that
  ''' the three agree.
  ''' </summary>
  Public Property Referencetype() As String
    Get
      If Not IsAffected Then
        Return m_Referencetype
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Referencetype") Then
          Throw New ExpressionFoundException("Referencetype")
        Else
          m_Referencetype = Value
          DirtyFields("Referencetype") = "Referencetype"
          AssignmentParams("@param_Referencetype") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property GiftVoucherRange() As String
    Get
      If Not IsAffected Then
        Return m_GiftVoucherRange
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_GiftVoucherRange") Then
          Throw New ExpressionFoundException("GiftVoucherRange")
        Else
          ' GiftVoucherRange is kept as one string. It is not split, parsed or checked for a valid
          ' range.
          m_GiftVoucherRange = Value
          DirtyFields("GiftVoucherRange") = "GiftVoucherRange"
          AssignmentParams("@param_GiftVoucherRange") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' ExpectedOutputQuantity accepts any Double, including 0 and negative values.
  ''' </summary>
  Public Property ExpectedOutputQuantity() As Double
    Get
      If Not IsAffected Then
        Return m_ExpectedOutputQuantity
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ExpectedOutputQuantity") Then
          Throw New ExpressionFoundException("ExpectedOutputQuantity")
        Else
          m_ExpectedOutputQuantity = Value
          DirtyFields("ExpectedOutputQuantity") = "ExpectedOutputQuantity"
          AssignmentParams("@param_ExpectedOutputQuantity") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' PendingQuantity is stored as given. No code here reduces it when DueQty or Stockreceived
  ''' changes.
  ''' </summary>
  Public Property PendingQuantity() As Double
    Get
      If Not IsAffected Then
        Return m_PendingQuantity
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_PendingQuantity") Then
          Throw New ExpressionFoundException("PendingQuantity")
        Else
          m_PendingQuantity = Value
          DirtyFields("PendingQuantity") = "PendingQuantity"
          AssignmentParams("@param_PendingQuantity") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' WastageQuantity is not subtracted from any other quantity in this class.
  ''' </summary>
  Public Property WastageQuantity() As Double
    Get
      If Not IsAffected Then
        Return m_WastageQuantity
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_WastageQuantity") Then
          Throw New ExpressionFoundException("WastageQuantity")
        Else
          m_WastageQuantity = Value
          DirtyFields("WastageQuantity") = "WastageQuantity"
          AssignmentParams("@param_WastageQuantity") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' BarcodePrinted is a Byte, so any value from 0 to 255 is accepted on write.
  ''' </summary>
  Public Property BarcodePrinted() As Byte
    Get
      If Not IsAffected Then
        Return m_BarcodePrinted
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Byte)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_BarcodePrinted") Then
          Throw New ExpressionFoundException("BarcodePrinted")
        Else
          ' Example: BarcodePrinted = 5 stores 5. The value is not limited to 0 and 1.
          m_BarcodePrinted = Value
          DirtyFields("BarcodePrinted") = "BarcodePrinted"
          AssignmentParams("@param_BarcodePrinted") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' OriginalPurchaseUnit keeps whatever was last set or loaded, even after Purchaseunit has
  ''' changed.
  ''' </summary>
  Public Property OriginalPurchaseUnit() As Double
    Get
      If Not IsAffected Then
        Return m_OriginalPurchaseUnit
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_OriginalPurchaseUnit") Then
          Throw New ExpressionFoundException("OriginalPurchaseUnit")
        Else
          m_OriginalPurchaseUnit = Value
          DirtyFields("OriginalPurchaseUnit") = "OriginalPurchaseUnit"
          AssignmentParams("@param_OriginalPurchaseUnit") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' OriginalSaleUnit is independent of Saleunit, so the two can hold different numbers at the same
  ''' time.
  ''' </summary>
  Public Property OriginalSaleUnit() As Double
    Get
      If Not IsAffected Then
        Return m_OriginalSaleUnit
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_OriginalSaleUnit") Then
          Throw New ExpressionFoundException("OriginalSaleUnit")
        Else
          m_OriginalSaleUnit = Value
          DirtyFields("OriginalSaleUnit") = "OriginalSaleUnit"
          AssignmentParams("@param_OriginalSaleUnit") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' UniqueRefNumber is free text, and the setter does not check it against any other record.
  ''' </summary>
  Public Property UniqueRefNumber() As String
    Get
      If Not IsAffected Then
        Return m_UniqueRefNumber
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_UniqueRefNumber") Then
          Throw New ExpressionFoundException("UniqueRefNumber")
        Else
          m_UniqueRefNumber = Value
          DirtyFields("UniqueRefNumber") = "UniqueRefNumber"
          AssignmentParams("@param_UniqueRefNumber") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' UniqueRefDate is separate from ReferenceDate. Setting one leaves the other unchanged.
  ''' </summary>
  Public Property UniqueRefDate() As DateTime
    Get
      If Not IsAffected Then
        Return m_UniqueRefDate
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_UniqueRefDate") Then
          Throw New ExpressionFoundException("UniqueRefDate")
        Else
          m_UniqueRefDate = Value
          DirtyFields("UniqueRefDate") = "UniqueRefDate"
          AssignmentParams("@param_UniqueRefDate") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property AdjustedTempStock() As Double
    Get
      If Not IsAffected Then
        Return m_AdjustedTempStock
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_AdjustedTempStock") Then
          Throw New ExpressionFoundException("AdjustedTempStock")
        Else
          m_AdjustedTempStock = Value
          DirtyFields("AdjustedTempStock") = "AdjustedTempStock"
          AssignmentParams("@param_AdjustedTempStock") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  Public Property GiftCardRange() As String
    Get
      If Not IsAffected Then
        Return m_GiftCardRange
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_GiftCardRange") Then
          Throw New ExpressionFoundException("GiftCardRange")
        Else
          ' GiftCardRange, like GiftVoucherRange, is stored as a single unparsed string.
          m_GiftCardRange = Value
          DirtyFields("GiftCardRange") = "GiftCardRange"
          AssignmentParams("@param_GiftCardRange") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' BatchSerialGroupId is an Integer. A fractional column value is rounded by CInt when loaded.
  ''' </summary>
  Public Property BatchSerialGroupId() As Integer
    Get
      If Not IsAffected Then
        Return m_BatchSerialGroupId
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_BatchSerialGroupId") Then
          Throw New ExpressionFoundException("BatchSerialGroupId")
        Else
          ' Example: BatchSerialGroupId = 0 is stored and marked dirty. A later reader cannot tell
          ' it from an unset value.
          m_BatchSerialGroupId = Value
          DirtyFields("BatchSerialGroupId") = "BatchSerialGroupId"
          AssignmentParams("@param_BatchSerialGroupId") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' AdditionalCost is not added into Itemcost or OriginalItemCost by this setter or by the loader.
  ''' </summary>
  Public Property AdditionalCost() As Double
    Get
      If Not IsAffected Then
        Return m_AdditionalCost
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_AdditionalCost") Then
          Throw New ExpressionFoundException("AdditionalCost")
        Else
          m_AdditionalCost = Value
          DirtyFields("AdditionalCost") = "AdditionalCost"
          AssignmentParams("@param_AdditionalCost") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' OriginalItemCost is stored without reference to Itemcost, so the two can differ freely.
  ''' </summary>
  Public Property OriginalItemCost() As Double
    Get
      If Not IsAffected Then
        Return m_OriginalItemCost
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_OriginalItemCost") Then
          Throw New ExpressionFoundException("OriginalItemCost")
        Else
          m_OriginalItemCost = Value
          DirtyFields("OriginalItemCost") = "OriginalItemCost"
          AssignmentParams("@param_OriginalItemCost") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

  ''' <summary>
  ''' This is the last field in the member list, the property list and the loader. A new column
  ''' needs all three: a member, a property in this pattern, and a read in
  ''' SetFieldValuesToFieldMembers.
  ''' </summary>
  Public Property NewProductGroupId() As Integer
    Get
      If Not IsAffected Then
        Return m_NewProductGroupId
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_NewProductGroupId") Then
          Throw New ExpressionFoundException("NewProductGroupId")
        Else
          ' Example: NewProductGroupId = 9 stores 9, marks NewProductGroupId dirty and puts 9
          ' under @param_NewProductGroupId.
          m_NewProductGroupId = Value
          DirtyFields("NewProductGroupId") = "NewProductGroupId"
          AssignmentParams("@param_NewProductGroupId") = Value
        End If
      Else
        Throw New NoCurrentMPurchaseTransException()
      End If

    End Set
  End Property

#End Region

#Region "Constructors"
  ''' <summary>
  ''' Unlike the constructor below, this one passes no Condition to the base. Transaction may be
  ''' left as Nothing.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

    ' Connection is passed on as given. When no Transaction is supplied, the base receives Nothing
    ' for it.
    MyBase.New(Connection, Transaction) 'call base constructor with the current connection and transaction.
    ' In VB, MyBase.New must be the first statement in a constructor. The base constructor
    ' therefore runs before Table holds "MPurchaseTrans" and cannot see this assignment.
    Table = "MPurchaseTrans" 'Initialize the table name.

  End Sub
  ''' <summary>
  ''' Condition, Connection, Transaction and IsLockRequired go to the base constructor unchanged.
  ''' IsLockRequired is False unless the caller passes True.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

    ' All four arguments reach the base in the order Condition, Connection, Transaction,
    ' IsLockRequired, and no argument is checked here first.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)   'Call base constructor which fetches the record and instantiates current object.
    ' As in the constructor above, this line runs only after the base constructor has returned.
    ' Any work the base does with Condition happens before Table is set here.
    Table = "MPurchaseTrans"  ' Initialize the table name.

  End Sub
#End Region

#Region "Private Methods"
  'Read from the data to get field values and assign it to field members.
  'This is done here (not in base) so that it can be overridden in the derived class
  'Typechecking can be done here; so also can be manipulation if desired.
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    ' The reader must already be positioned on a row, because this method never calls Read.
    ' Every column named below must be in the result set. GetOrdinal throws
    ' IndexOutOfRangeException for a missing name. That stops the load partway, with the fields
    ' read before it already overwritten.
    Try
      ' A NULL column is skipped, not cleared, so the member keeps whatever it held before. On a
      ' fresh object that is the type default. On a reused object it is a value from an earlier
      ' load or setter.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then
        ' Values go straight into the m_ fields and bypass the properties. So loading never
        ' marks a field dirty, never adds to AssignmentParams, and never checks IsAffected or
        ' ExpressionParams. CInt rounds a fractional value to the nearest even integer: 2.5
        ' gives 2 and 3.5 gives 4. It throws OverflowException outside the Int32 range.
        m_Grnnumber = CInt(Reader.GetValue(Reader.GetOrdinal("Grnnumber")))
      End If
      ' Each column is found by name, not by position, so the column order in the result set does
      ' not matter. Only the names must match.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then
        ' CDate returns a DateTime column value as it is. A text column would be parsed with the
        ' current culture, so "03/04" could read as March or as April.
        m_Grndate = CDate(Reader.GetValue(Reader.GetOrdinal("Grndate")))
      End If
      ' Batchcode uses CInt, as Grnnumber does. A numeric column holding 2147483648 throws
      ' OverflowException and leaves Batchcode and every later member untouched for this row.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then
        m_Batchcode = CInt(Reader.GetValue(Reader.GetOrdinal("Batchcode")))
      End If
      ' GetOrdinal is looked up twice for each column, once for the NULL test and once for the
      ' read, and both lookups use the same literal name.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
        m_Productcode = CInt(Reader.GetValue(Reader.GetOrdinal("Productcode")))
      End If
      ' Stockreceived is the first Double column. It and the other amount and quantity columns are
      ' converted with CDbl.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Stockreceived")) Then
        ' CDbl keeps about 15 to 17 significant digits. A decimal column value such as 0.1
        ' becomes the nearest binary fraction, so sums of these fields can differ from database
        ' sums in the last digits.
        m_Stockreceived = CDbl(Reader.GetValue(Reader.GetOrdinal("Stockreceived")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then
        m_Purchaseunit = CDbl(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")))
      End If
      ' A Decimal column value of 19.99 becomes the nearest Double. It displays as 19.99 but is
      ' not exactly that value.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseprice")) Then
        m_Purchaseprice = CDbl(Reader.GetValue(Reader.GetOrdinal("Purchaseprice")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then
        m_Saleunit = CDbl(Reader.GetValue(Reader.GetOrdinal("Saleunit")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Saleprice")) Then
        m_Saleprice = CDbl(Reader.GetValue(Reader.GetOrdinal("Saleprice")))
      End If
      ' Totalamount is taken from its own column. The loader does not recompute it from quantity
      ' and price.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Totalamount")) Then
        m_Totalamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Totalamount")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Totaltax")) Then
        m_Totaltax = CDbl(Reader.GetValue(Reader.GetOrdinal("Totaltax")))
      End If
      ' Batchdescription is the first text column. It and the other text columns are converted
      ' with CStr.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then
        ' CStr keeps an empty string as empty. Only a NULL column leaves m_Batchdescription as
        ' it was.
        m_Batchdescription = CStr(Reader.GetValue(Reader.GetOrdinal("Batchdescription")))
      End If
      ' The three tax identifiers are read separately, so a NULL in one leaves only that member
      ' unchanged.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode")) Then
        m_Purchasetaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then
        m_Salestaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then
        m_Schedulecode = CInt(Reader.GetValue(Reader.GetOrdinal("Schedulecode")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then
        m_Taxid = CInt(Reader.GetValue(Reader.GetOrdinal("Taxid")))
      End If
      ' Expirydate is read with CDate, as Grndate is. A NULL leaves the member at its previous
      ' value, DateTime.MinValue on a fresh object.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then
        m_Expirydate = CDate(Reader.GetValue(Reader.GetOrdinal("Expirydate")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then
        m_Itemcost = CDbl(Reader.GetValue(Reader.GetOrdinal("Itemcost")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then
        m_Taxamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Taxamount")))
      End If
      ' MRP is read into its own member. TaxonMRP is read separately, eighteen columns further on.
      If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
        m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then
        m_Surchargebeforetax = CDbl(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then
        m_Surchargeaftertax = CDbl(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
        m_Margin = CDbl(Reader.GetValue(Reader.GetOrdinal("Margin")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then
        m_MarginOnCost = CDbl(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then
        m_MarginOnSale = CDbl(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("DueQty")) Then
        m_DueQty = CDbl(Reader.GetValue(Reader.GetOrdinal("DueQty")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then
        m_DiscountAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")))
      End If
      ' The column name passed to GetOrdinal here is ExiseDuty, spelled exactly as the member and
      ' parameter key are.
      If Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) Then
        m_ExiseDuty = CDbl(Reader.GetValue(Reader.GetOrdinal("ExiseDuty")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Lastreceiveddate")) Then
        m_Lastreceiveddate = CDate(Reader.GetValue(Reader.GetOrdinal("Lastreceiveddate")))
      End If
      ' LastGRNNo uses CInt. A column value of 12.5 loads as 12, and 13.5 loads as 14.
      If Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNNo")) Then
        m_LastGRNNo = CInt(Reader.GetValue(Reader.GetOrdinal("LastGRNNo")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
        m_Locationid = CInt(Reader.GetValue(Reader.GetOrdinal("Locationid")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Invstatus")) Then
        m_Invstatus = CStr(Reader.GetValue(Reader.GetOrdinal("Invstatus")))
      End If
      ' Cstamount is the only column read with CSng. Every other fractional column here goes
      ' through CDbl.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Cstamount")) Then
        ' CSng narrows the value to Single, which keeps about 7 significant digits. A stored
        ' 1234567.89 comes back as 1234567.875.
        m_Cstamount = CSng(Reader.GetValue(Reader.GetOrdinal("Cstamount")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) Then
        m_TaxonMRP = CDbl(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) Then
        m_Tngstamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Tngstamount")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) Then
        m_SconST = CDbl(Reader.GetValue(Reader.GetOrdinal("SconST")))
      End If
      ' ModifyNumber is read like any other Integer column. The loader does not change it after
      ' reading.
      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) Then
        m_ModifyNumber = CInt(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Averagediscount")) Then
        m_Averagediscount = CDbl(Reader.GetValue(Reader.GetOrdinal("Averagediscount")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then
        m_POId = CInt(Reader.GetValue(Reader.GetOrdinal("POId")))
      End If
      ' A ConvFactor column of 0 loads as 0.0 without error, because nothing in the loader divides
      ' by it.
      If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
        m_ConvFactor = CDbl(Reader.GetValue(Reader.GetOrdinal("ConvFactor")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
        m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then
        m_RetailPrice = CDbl(Reader.GetValue(Reader.GetOrdinal("RetailPrice")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
        m_ConsumerOffer = CStr(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
        m_SubLocation = CStr(Reader.GetValue(Reader.GetOrdinal("SubLocation")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
        m_FSF = CDbl(Reader.GetValue(Reader.GetOrdinal("FSF")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MfrDate")) Then
        m_MfrDate = CDate(Reader.GetValue(Reader.GetOrdinal("MfrDate")))
      End If
      ' ReturnType is the first of six Byte columns. SeriesTransID, TempSaveTag, SplitLevel,
      ' BatchLocked and BarcodePrinted follow the same CByte rule.
      If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then
        ' CByte rounds like CInt and throws OverflowException for any value below 0 or above
        ' 255.
        m_ReturnType = CByte(Reader.GetValue(Reader.GetOrdinal("ReturnType")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) Then
        m_MainProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("MainProductCode")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then
        m_FreeProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeGroupId")) Then
        m_SchemeGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeGroupId")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
        m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
        m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
      End If
      ' Example: a SeriesTransID column of 255.5 rounds to the even value 256 and throws
      ' OverflowException, while 254.5 rounds to 254 and loads.
      If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
        m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then
        m_TempSaveTag = CByte(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")))
      End If
      ' DcSaveTag is the first of four Boolean columns. TransItSaveTag, POBased and
      ' TransactionValidity are read the same way with CBool.
      If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then
        ' CBool gives True for any nonzero number and False for 0.
        m_DcSaveTag = CBool(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then
        m_BulkQty = CDbl(Reader.GetValue(Reader.GetOrdinal("BulkQty")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then
        m_LooseQty = CDbl(Reader.GetValue(Reader.GetOrdinal("LooseQty")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
        m_Rate1 = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate1")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
        m_Rate2 = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate2")))
      End If
      ' A text column holding a string such as "abc" converts with CStr unchanged. The same text
      ' in an Integer column would make CInt throw InvalidCastException.
      If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
        m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
        m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) Then
        m_TransItSaveTag = CBool(Reader.GetValue(Reader.GetOrdinal("TransItSaveTag")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
        m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then
        m_FreeTag = CInt(Reader.GetValue(Reader.GetOrdinal("FreeTag")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeTag")) Then
        m_SchemeTag = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeTag")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId")) Then
        m_FreeProductGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVat")) Then
        m_FreeVat = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeVat")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
        m_TotalNet = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalNet")))
      End If
      ' Id comes near the end of the read order. A failure in any column before it leaves m_Id at
      ' its earlier value.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
        ' Id is read like any other column. Nothing in this class treats it as a key.
        m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
        m_RackCode = CInt(Reader.GetValue(Reader.GetOrdinal("RackCode")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeCode")) Then
        m_FreeSchemeCode = CInt(Reader.GetValue(Reader.GetOrdinal("FreeSchemeCode")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscPercent")) Then
        m_ProductDiscPercent = CDbl(Reader.GetValue(Reader.GetOrdinal("ProductDiscPercent")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then
        m_OrderQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")))
      End If
      ' SplitLevel uses CByte, so a column value of -1 throws OverflowException and stops the load
      ' at this point.
      If Not Reader.IsDBNull(Reader.GetOrdinal("SplitLevel")) Then
        m_SplitLevel = CByte(Reader.GetValue(Reader.GetOrdinal("SplitLevel")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("POBased")) Then
        m_POBased = CBool(Reader.GetValue(Reader.GetOrdinal("POBased")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
        m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) Then
        m_BatchLocked = CByte(Reader.GetValue(Reader.GetOrdinal("BatchLocked")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then
        m_BatchReleasedDate = CDate(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then
        m_BatchReleasedUser = CStr(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockInSchemes")) Then
        m_FreeStockInSchemes = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeStockInSchemes")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockInSchemes")) Then
        m_DiscountStockInSchemes = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountStockInSchemes")))
      End If
      ' The column name here is CESSAount, spelled as the member and parameter key are. A result
      ' set that spells it otherwise fails at this GetOrdinal.
      If Not Reader.IsDBNull(Reader.GetOrdinal("CESSAount")) Then
        m_CESSAount = CDbl(Reader.GetValue(Reader.GetOrdinal("CESSAount")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("TradeDiscPercent")) Then
        m_TradeDiscPercent = CDbl(Reader.GetValue(Reader.GetOrdinal("TradeDiscPercent")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Referencetype")) Then
        m_Referencetype = CStr(Reader.GetValue(Reader.GetOrdinal("Referencetype")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("GiftVoucherRange")) Then
        m_GiftVoucherRange = CStr(Reader.GetValue(Reader.GetOrdinal("GiftVoucherRange")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ExpectedOutputQuantity")) Then
        m_ExpectedOutputQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("ExpectedOutputQuantity")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("PendingQuantity")) Then
        m_PendingQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("PendingQuantity")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("WastageQuantity")) Then
        m_WastageQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("WastageQuantity")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("BarcodePrinted")) Then
        m_BarcodePrinted = CByte(Reader.GetValue(Reader.GetOrdinal("BarcodePrinted")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalPurchaseUnit")) Then
        m_OriginalPurchaseUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("OriginalPurchaseUnit")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalSaleUnit")) Then
        m_OriginalSaleUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("OriginalSaleUnit")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("UniqueRefNumber")) Then
        m_UniqueRefNumber = CStr(Reader.GetValue(Reader.GetOrdinal("UniqueRefNumber")))
      End If
      ' UniqueRefDate is read with CDate and keeps any time part the column holds.
      If Not Reader.IsDBNull(Reader.GetOrdinal("UniqueRefDate")) Then
        m_UniqueRefDate = CDate(Reader.GetValue(Reader.GetOrdinal("UniqueRefDate")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedTempStock")) Then
        m_AdjustedTempStock = CDbl(Reader.GetValue(Reader.GetOrdinal("AdjustedTempStock")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("GiftCardRange")) Then
        m_GiftCardRange = CStr(Reader.GetValue(Reader.GetOrdinal("GiftCardRange")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("BatchSerialGroupId")) Then
        m_BatchSerialGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("BatchSerialGroupId")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("AdditionalCost")) Then
        m_AdditionalCost = CDbl(Reader.GetValue(Reader.GetOrdinal("AdditionalCost")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalItemCost")) Then
        m_OriginalItemCost = CDbl(Reader.GetValue(Reader.GetOrdinal("OriginalItemCost")))
      End If
      ' NewProductGroupId is read last. Reaching this point means every column above was found and
      ' converted without an exception.
      If Not Reader.IsDBNull(Reader.GetOrdinal("NewProductGroupId")) Then
        m_NewProductGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("NewProductGroupId")))
      End If
    Catch ex As System.Exception
      ' The Catch changes nothing about which exception escapes. An OverflowException,
      ' InvalidCastException or IndexOutOfRangeException raised above leaves this method as that
      ' same exception object.
      Throw ex
    End Try
  End Sub
#End Region

End Class
