''' <summary>
''' Base for one row of the ProformaProductSaleInformation table. Each m_ field mirrors a column of
''' the same name. Each setter records the change, so only assigned columns are tracked as changed.
''' The class is MustInherit, so callers use a derived type. Because of Serializable, every field
''' added here has to be a serializable type.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProformaProductSaleInformation
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Until a row is loaded or a property is set, numbers hold 0, strings Nothing, Booleans False
    ''' and dates the minimum Date value. After a load the same defaults remain wherever the column
    ''' was NULL.
    ''' </summary>
    Private m_SeriesTransID As Integer
    ''' <summary>
    ''' Integer fields such as this one take column values through a Visual Basic conversion during
    ''' the load. A stored value outside the Integer range, for example 3000000000, stops the load
    ''' with OverflowException.
    ''' </summary>
    Private m_Terminalnumber As Integer
    ''' <summary>
    ''' Holds 0 until a load or a set. Reading 0 therefore does not show whether the column was
    ''' NULL, never loaded, or really 0.
    ''' </summary>
    Private m_Productcode As Integer
    ''' <summary>
    ''' An Integer like m_Productcode, with no range check on either the load path or the set path.
    ''' </summary>
    Private m_Producttype As Integer
    Private m_Schedulecode As Integer
    ''' <summary>
    ''' Strings default to Nothing. Code that calls a method on the Productalternatecodes value must
    ''' allow for Nothing first.
    ''' </summary>
    Private m_Productalternatecodes As String
    Private m_BillNumber As Integer
    ''' <summary>
    ''' A String, separate from the Integer m_BillNumber. Nothing in this class keeps the two in
    ''' step.
    ''' </summary>
    Private m_BNumber As String
    ''' <summary>
    ''' Independent text. No lookup in this class ties it to m_SeriesTransID or to any other field.
    ''' </summary>
    Private m_SeriesName As String
    ''' <summary>
    ''' Loaded and set exactly like every other column. Nothing here treats m_ID as a key or keeps
    ''' it from being reassigned.
    ''' </summary>
    Private m_ID As Integer
    ''' <summary>
    ''' A full Date value, so any time of day in the column is kept. m_Transactiontime loads from
    ''' its own column and is never merged with this one.
    ''' </summary>
    Private m_Transactiondate As Date
    ''' <summary>
    ''' Double, so decimal fractions are held approximately: 0.1 is stored as the nearest binary
    ''' value. Nothing in this class rounds it.
    ''' </summary>
    Private m_Quantity As Double
    Private m_Batchcode As Integer
    Private m_Batchdescription As String
    ''' <summary>
    ''' Stays at the minimum Date value when the column is NULL on a first load. A comparison with
    ''' the current date therefore treats it as long past.
    ''' </summary>
    Private m_Expirydate As Date
    Private m_Schemecode As Integer
    ''' <summary>
    ''' Independent of m_Quantity. The class neither adds the two nor checks one against the other.
    ''' </summary>
    Private m_Freequantity As Double
    Private m_FreeProductCode As Integer
    Private m_FreeBatchCode As Integer
    Private m_Taxid As Integer
    ''' <summary>
    ''' The amounts in this class are Double, not Decimal. Sums of them can differ from exact
    ''' decimal totals in the last digits.
    ''' </summary>
    Private m_Discountamount As Double
    Private m_Taxamount As Double
    Private m_Transactionamount As Double
    Private m_Itemcost As Double
    ''' <summary>
    ''' An Integer, so any stored value passes. The class attaches no meaning to particular numbers.
    ''' </summary>
    Private m_Transactionvalidity As Integer
    Private m_Transactiontime As Date
    Private m_Adjustmenttype As Integer
    ''' <summary>
    ''' Free text. Its length is not limited here, so a column length limit is only met if the
    ''' caller keeps to it.
    ''' </summary>
    Private m_Remarks As String
    Private m_MRP As Double
    Private m_MRPTotal As Double
    ''' <summary>
    ''' If the column comes back as a Boolean, the load's conversion turns True into -1, not 1,
    ''' following Visual Basic rules.
    ''' </summary>
    Private m_Discounteligible As Integer
    Private m_Rate As Double
    ''' <summary>
    ''' An Integer read and written as is; nothing checks it against any list of locations.
    ''' </summary>
    Private m_Locationid As Integer
    Private m_Purchaseunit As Double
    Private m_Saleunit As Double
    ''' <summary>
    ''' Stored without trimming or a length check. Text longer than the column allows is not caught
    ''' here.
    ''' </summary>
    Private m_Dosageinfo As String
    Private m_Wastage As Double
    ''' <summary>
    ''' Double like the other quantities. A negative value is stored as given.
    ''' </summary>
    Private m_Repackqty As Double
    ''' <summary>
    ''' Single, unlike the Double amounts around it, keeps about seven significant digits.
    ''' 1234567.89 is held as 1234568.
    ''' </summary>
    Private m_Cashdiscount As Single
    ''' <summary>
    ''' One of two separate tax code columns. Setting one never changes the other, and neither is
    ''' checked against m_Taxid.
    ''' </summary>
    Private m_Salestaxcode As Integer
    ''' <summary>
    ''' Plain Integer, loaded and tracked independently of m_Salestaxcode.
    ''' </summary>
    Private m_PurchaseTaxCode As Integer
    ''' <summary>
    ''' Single like Cashdiscount, with the same limit of about seven significant digits.
    ''' </summary>
    Private m_CST As Single
    ''' <summary>
    ''' Holds whatever text is assigned or loaded. This class does not fill it from any session or
    ''' login.
    ''' </summary>
    Private m_Username As String
    Private m_Surchargebeforetax As Double
    Private m_Surchargeaftertax As Double
    ''' <summary>
    ''' Rstamt, Tngstamount and SconST keep the column spellings. Each is a plain Double, and none
    ''' is derived from another field here.
    ''' </summary>
    Private m_Rstamt As Double
    Private m_TaxonMRP As Double
    Private m_Tngstamount As Double
    Private m_SconST As Double
    ''' <summary>
    ''' An Integer level, accepted without a range check.
    ''' </summary>
    Private m_PriceLevel As Integer
    Private m_Billpromotioncode As Integer
    Private m_Otherdiscount As Double
    ''' <summary>
    ''' The Date default applies here too: a NULL column keeps the minimum Date value or the
    ''' previous row's value.
    ''' </summary>
    Private m_Lastadjustmentdate As Date
    ''' <summary>
    ''' Boolean flags default to False, so a NULL column and a stored False read the same through
    ''' the property.
    ''' </summary>
    Private m_IsTaxInclusive As Boolean
    Private m_IsTaxBeforeDiscount As Boolean
    ''' <summary>
    ''' Held as a String, not a number, so nothing here parses or checks it.
    ''' </summary>
    Private m_ConversionFactor As String
    ''' <summary>
    ''' False by default, the same as a stored False. The property alone cannot show that the column
    ''' was NULL.
    ''' </summary>
    Private m_StockNotAffected As Boolean
    ''' <summary>
    ''' Mode text that no code in this class compares or branches on.
    ''' </summary>
    Private m_AdjustmentMode As String
    Private m_ReferenceNumber As String
    ''' <summary>
    ''' A Date with the same minimum default as the other date fields.
    ''' </summary>
    Private m_ReferenceDate As Date
    Private m_IsStatisticsUpdated As Boolean
    ''' <summary>
    ''' m_BulkRate and m_BulkQuantity are separate Doubles. No total is computed from them here.
    ''' </summary>
    Private m_BulkRate As Double
    Private m_BulkQuantity As Double
    ''' <summary>
    ''' The price fields are stored independently. The class never derives one price from another.
    ''' </summary>
    Private m_PurchasePrice As Double
    Private m_RetailerPrice As Double
    Private m_UnitRate As Double
    ''' <summary>
    ''' A Date, defaulting to the minimum value like every other date field.
    ''' </summary>
    Private m_ManufacturingDate As Date
    Private m_FreeProductGroupID As Integer
    ''' <summary>
    ''' An Integer tag with no set of allowed values defined in this class.
    ''' </summary>
    Private m_FreeTag As Integer
    Private m_FreeVatAmount As Double
    Private m_SalePrice As Double
    ''' <summary>
    ''' Stored exactly as given, so 12.5 stays 12.5. Nothing here divides it by 100 or applies it to
    ''' an amount.
    ''' </summary>
    Private m_DiscountPercentage As Double
    Private m_MarginPercentage As Double
    Private m_ExciseDuty As Double
    ''' <summary>
    ''' Codes here are Strings, unlike the Integer product and batch codes above. Text such as "007"
    ''' keeps its leading zeros in the field.
    ''' </summary>
    Private m_ManufacturerCode As String
    Private m_DivisionCode As String
    ''' <summary>
    ''' Another Double quantity, independent of m_Quantity and m_Freequantity.
    ''' </summary>
    Private m_LooseQuantity As Double
    Private m_DiscountStock As Double
    ''' <summary>
    ''' Byte holds only 0 to 255. A larger column value raises OverflowException during the load.
    ''' </summary>
    Private m_AdjustmentId As Byte
    ''' <summary>
    ''' Kept apart from m_SalePrice. Setting one leaves the other as it was.
    ''' </summary>
    Private m_ReworkedSalePrice As Double
    ''' <summary>
    ''' Boolean with the usual False default.
    ''' </summary>
    Private m_IsDiscountAmount As Boolean
    ''' <summary>
    ''' m_PickListNumber, m_RackCode and m_PickListDate load from three columns with no link between
    ''' them in this class.
    ''' </summary>
    Private m_PickListNumber As Integer
    Private m_RackCode As Integer
    Private m_PickListDate As Date
    ''' <summary>
    ''' The two stock check flags default to False like every Boolean field.
    ''' </summary>
    Private m_FreeStockCheck As Boolean
    Private m_DiscountStockCheck As Boolean
    ''' <summary>
    ''' A Double amount that is never recomputed from m_Itemcost or m_Quantity.
    ''' </summary>
    Private m_CostOfSales As Double
    ''' <summary>
    ''' An Integer column separate from the Single m_CST. The two are never compared.
    ''' </summary>
    Private m_CSTCode As Integer
    Private m_GroupPLNumber As Integer
    ''' <summary>
    ''' Loaded and tracked like any other column. Nothing here clears or resets it.
    ''' </summary>
    Private m_TempID As Integer
    ''' <summary>
    ''' The last field. A new column needs a field here, a property with the same guard and both
    ''' dictionary keys, and a read in SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_FreeGroupID4Printing As Integer


    ''' <summary>
    ''' Every property below follows this pattern. Reads are refused with
    ''' NoCurrentProformaProductSaleInformationException while IsAffected is True. The field still
    ''' holds its value but cannot be reached through the property.
    ''' </summary>
    Public Property SeriesTransID() As Integer
      Get
        ' IsAffected is read again on every access, so a getter that just worked throws once
        ' IsAffected turns True. Nothing is cached at load time.
        If Not Me.IsAffected Then
' Returns the field as last loaded or set. After a first load with a NULL column this is still 0.
Return m_SeriesTransID
        Else
          ' This exception carries no column name, so a handler cannot tell from it which property
          ' was read.
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        ' The setter checks IsAffected first and ExpressionParams second. A refused set therefore
        ' changes neither the field, DirtyFields nor AssignmentParams.
        If Not Me.IsAffected Then
          ' A column that already has an expression assigned cannot also take a plain value. The
          ' key here must match the "@param_" key written below, or the guard stops working.
          If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
            ' The exception receives the bare column name, not the prefixed key, so a handler sees
            ' "SeriesTransID".
            Throw New ExpressionFoundException("SeriesTransID")
          Else
        ' The new value is not compared with the current one. Setting a property to the value just
        ' loaded still marks the column dirty.
        m_SeriesTransID = Value
        ' DirtyFields is keyed by the bare column name, and "@param_" plus that name keys
        ' AssignmentParams. Renaming a property means changing both strings and the column name
        ' read in SetFieldValuesToFieldMembers together.
        Me.DirtyFields("SeriesTransID") = "SeriesTransID"
        ' Both dictionaries are written by key, so assigning twice keeps one entry and the last
        ' value wins. Duplicates never appear.
        Me.AssignmentParams("@param_SeriesTransID") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    Public Property Terminalnumber() As Integer
      Get
        If Not Me.IsAffected Then
' Returns the stored Integer directly, with no conversion or side effect.
Return m_Terminalnumber
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          ' If ExpressionParams holds "@param_Terminalnumber", setting Terminalnumber to 4 throws
          ' here and m_Terminalnumber keeps its old value.
          If Me.ExpressionParams.ContainsKey("@param_Terminalnumber") Then
            Throw New ExpressionFoundException("Terminalnumber")
          Else
        m_Terminalnumber = Value
        ' The value stored in DirtyFields is the column name itself, the same string as the key.
        Me.DirtyFields("Terminalnumber") = "Terminalnumber"
        Me.AssignmentParams("@param_Terminalnumber") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Any Integer is accepted; the setter checks no range.
    ''' </summary>
    Public Property Productcode() As Integer
      Get
        ' Reads are refused exactly like writes. Code that only inspects Productcode must also run
        ' while IsAffected is False.
        If Not Me.IsAffected Then
Return m_Productcode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Productcode") Then
            Throw New ExpressionFoundException("Productcode")
          Else
        ' The field is written only after both checks pass, so an exception above leaves it
        ' untouched.
        m_Productcode = Value
        Me.DirtyFields("Productcode") = "Productcode"
        ' Setting Productcode to 10 and then 12 leaves m_Productcode at 12, one "Productcode"
        ' entry in DirtyFields, and 12 under "@param_Productcode".
        Me.AssignmentParams("@param_Productcode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. The Integer value is stored as given.
    ''' </summary>
    Public Property Producttype() As Integer
      Get
        ' Same per-call IsAffected test as the other getters. The getter has no other effect.
        If Not Me.IsAffected Then
Return m_Producttype
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Producttype") Then
            ' ExpressionFoundException takes "Producttype" without the prefix used in the lookup
            ' just above.
            Throw New ExpressionFoundException("Producttype")
          Else
        m_Producttype = Value
        Me.DirtyFields("Producttype") = "Producttype"
        ' The key joins "@param_" to the column name, giving "@param_Producttype". The check above
        ' uses the same literal.
        Me.AssignmentParams("@param_Producttype") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. The Integer value is stored without checks.
    ''' </summary>
    Public Property Schedulecode() As Integer
      Get
        ' No conversion happens on read. The getter returns exactly what the last load or set
        ' stored.
        If Not Me.IsAffected Then
Return m_Schedulecode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Schedulecode") Then
            Throw New ExpressionFoundException("Schedulecode")
          Else
        ' The field is assigned before the two dictionary writes. If a dictionary write threw, the
        ' field would already hold the new value.
        m_Schedulecode = Value
        Me.DirtyFields("Schedulecode") = "Schedulecode"
        Me.AssignmentParams("@param_Schedulecode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. A String property accepts Nothing and records it as a change like any
    ''' other value.
    ''' </summary>
    Public Property Productalternatecodes() As String
      Get
        If Not Me.IsAffected Then
' Returns the stored reference, which is Nothing until a non-NULL load or a set.
Return m_Productalternatecodes
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Productalternatecodes") Then
            Throw New ExpressionFoundException("Productalternatecodes")
          Else
        ' No trimming or length check runs here. The text is kept exactly as passed, including
        ' leading or trailing spaces.
        m_Productalternatecodes = Value
        Me.DirtyFields("Productalternatecodes") = "Productalternatecodes"
        Me.AssignmentParams("@param_Productalternatecodes") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property BillNumber() As Integer
      Get
        ' Getter and setter both test IsAffected, so BillNumber can be neither read nor written
        ' while it is True.
        If Not Me.IsAffected Then
Return m_BillNumber
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_BillNumber") Then
            ' Only an entry under the exact key "@param_BillNumber" blocks this setter.
            ' Expressions registered for other columns do not.
            Throw New ExpressionFoundException("BillNumber")
          Else
        m_BillNumber = Value
        Me.DirtyFields("BillNumber") = "BillNumber"
        ' SetFieldValuesToFieldMembers later rewrites m_BillNumber but not this entry. After such
        ' a load, the field and the queued value can differ.
        Me.AssignmentParams("@param_BillNumber") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. A String, so Nothing is also accepted and tracked.
    ''' </summary>
    Public Property BNumber() As String
      Get
        If Not Me.IsAffected Then
' Returns Nothing when the column was NULL on the first load.
Return m_BNumber
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_BNumber") Then
            Throw New ExpressionFoundException("BNumber")
          Else
        m_BNumber = Value
        ' BNumber and BillNumber are tracked under separate keys, so setting one never marks the
        ' other as changed.
        Me.DirtyFields("BNumber") = "BNumber"
        Me.AssignmentParams("@param_BNumber") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. String; Nothing is allowed and tracked.
    ''' </summary>
    Public Property SeriesName() As String
      Get
        If Not Me.IsAffected Then
' Guarded like every other getter. The String reference is returned as stored.
Return m_SeriesName
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
            Throw New ExpressionFoundException("SeriesName")
          Else
        ' Text is stored as passed. An empty string and Nothing are both accepted and kept
        ' distinct.
        m_SeriesName = Value
        Me.DirtyFields("SeriesName") = "SeriesName"
        Me.AssignmentParams("@param_SeriesName") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' ID goes through the same change tracking as every other column, so assigning it marks ID as
    ''' changed.
    ''' </summary>
    Public Property ID() As Integer
      Get
        ' The getter gives ID no special treatment; IsAffected guards it like any other column.
        If Not Me.IsAffected Then
Return m_ID
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_ID") Then
            ' An expression registered under "@param_ID" blocks plain assignment of ID, the same
            ' as for any other column.
            Throw New ExpressionFoundException("ID")
          Else
        m_ID = Value
        Me.DirtyFields("ID") = "ID"
        ' After ID is set to 42, AssignmentParams holds 42 under "@param_ID" alongside any other
        ' changed columns. This class does not keep key columns apart from the rest.
        Me.AssignmentParams("@param_ID") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Date is a value type, so an unset date reads as the minimum Date
    ''' rather than Nothing.
    ''' </summary>
    Public Property Transactiondate() As Date
      Get
        ' Returns the Date as stored, which is the minimum Date value when nothing was loaded or
        ' set.
        If Not Me.IsAffected Then
Return m_Transactiondate
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Transactiondate") Then
            Throw New ExpressionFoundException("Transactiondate")
          Else
        ' The full Date is stored, including its time of day. Nothing strips the time.
        m_Transactiondate = Value
        Me.DirtyFields("Transactiondate") = "Transactiondate"
        ' Passing the minimum Date value still counts as a change, because no value is compared or
        ' ignored.
        Me.AssignmentParams("@param_Transactiondate") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double; negative and fractional values pass through unchecked.
    ''' </summary>
    Public Property Quantity() As Double
      Get
        ' Reading Quantity while IsAffected is True throws rather than returning the last stored
        ' number.
        If Not Me.IsAffected Then
Return m_Quantity
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Quantity") Then
            Throw New ExpressionFoundException("Quantity")
          Else
        m_Quantity = Value
        Me.DirtyFields("Quantity") = "Quantity"
        ' Setting Quantity to 5 and then 7.5 leaves m_Quantity at 7.5 and "@param_Quantity"
        ' holding 7.5, with a single DirtyFields entry.
        Me.AssignmentParams("@param_Quantity") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property Batchcode() As Integer
      Get
        ' Returns 0 for a row whose Batchcode column was NULL on a first load.
        If Not Me.IsAffected Then
Return m_Batchcode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Batchcode") Then
            Throw New ExpressionFoundException("Batchcode")
          Else
        m_Batchcode = Value
        Me.DirtyFields("Batchcode") = "Batchcode"
        ' The queued value is the same Integer written to m_Batchcode just above.
        Me.AssignmentParams("@param_Batchcode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. String; Nothing is allowed.
    ''' </summary>
    Public Property Batchdescription() As String
      Get
        ' Returns the stored reference; Nothing until a non-NULL load or a set.
        If Not Me.IsAffected Then
Return m_Batchdescription
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Batchdescription") Then
            Throw New ExpressionFoundException("Batchdescription")
          Else
        ' Kept exactly as passed, with no trimming.
        m_Batchdescription = Value
        Me.DirtyFields("Batchdescription") = "Batchdescription"
        Me.AssignmentParams("@param_Batchdescription") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. An unset or NULL-loaded date stays at the minimum Date value.
    ''' </summary>
    Public Property Expirydate() As Date
      Get
        ' A NULL-loaded or never-set Expirydate reads as the minimum Date value, not Nothing.
        If Not Me.IsAffected Then
Return m_Expirydate
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Expirydate") Then
            Throw New ExpressionFoundException("Expirydate")
          Else
        ' A value carrying a time of day keeps it. Nothing truncates it to midnight.
        m_Expirydate = Value
        Me.DirtyFields("Expirydate") = "Expirydate"
        Me.AssignmentParams("@param_Expirydate") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property Schemecode() As Integer
      Get
        ' Guarded read of the stored Integer.
        If Not Me.IsAffected Then
Return m_Schemecode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Schemecode") Then
            Throw New ExpressionFoundException("Schemecode")
          Else
        ' Any Integer is stored; the class keeps no list of valid scheme codes.
        m_Schemecode = Value
        Me.DirtyFields("Schemecode") = "Schemecode"
        Me.AssignmentParams("@param_Schemecode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, with no check against Quantity or any other field.
    ''' </summary>
    Public Property Freequantity() As Double
      Get
        ' Returns the stored Double. This number is never added to Quantity here.
        If Not Me.IsAffected Then
Return m_Freequantity
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Freequantity") Then
            Throw New ExpressionFoundException("Freequantity")
          Else
        m_Freequantity = Value
        Me.DirtyFields("Freequantity") = "Freequantity"
        ' The queued Double is the exact value assigned, with no rounding.
        Me.AssignmentParams("@param_Freequantity") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property FreeProductCode() As Integer
      Get
        ' Guarded read; 0 when never loaded or set.
        If Not Me.IsAffected Then
Return m_FreeProductCode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_FreeProductCode") Then
            Throw New ExpressionFoundException("FreeProductCode")
          Else
        ' Setting FreeProductCode does not change Productcode or mark it as changed.
        m_FreeProductCode = Value
        Me.DirtyFields("FreeProductCode") = "FreeProductCode"
        Me.AssignmentParams("@param_FreeProductCode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property FreeBatchCode() As Integer
      Get
        ' Guarded read of the stored Integer.
        If Not Me.IsAffected Then
Return m_FreeBatchCode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_FreeBatchCode") Then
            Throw New ExpressionFoundException("FreeBatchCode")
          Else
        m_FreeBatchCode = Value
        Me.DirtyFields("FreeBatchCode") = "FreeBatchCode"
        ' Tracked under its own key, separate from "@param_Batchcode".
        Me.AssignmentParams("@param_FreeBatchCode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property Taxid() As Integer
      Get
        ' Returns 0 when the column was NULL on a first load.
        If Not Me.IsAffected Then
Return m_Taxid
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Taxid") Then
            Throw New ExpressionFoundException("Taxid")
          Else
        m_Taxid = Value
        Me.DirtyFields("Taxid") = "Taxid"
        ' The queued value is not checked against Salestaxcode, PurchaseTaxCode or CSTCode.
        Me.AssignmentParams("@param_Taxid") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double; the setter does no rounding.
    ''' </summary>
    Public Property Discountamount() As Double
      Get
        ' Returns the stored Double with no rounding.
        If Not Me.IsAffected Then
Return m_Discountamount
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Discountamount") Then
            Throw New ExpressionFoundException("Discountamount")
          Else
        ' A discount larger than Transactionamount is stored as given; the two are never compared.
        m_Discountamount = Value
        Me.DirtyFields("Discountamount") = "Discountamount"
        Me.AssignmentParams("@param_Discountamount") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double; nothing here recomputes it when other amounts change.
    ''' </summary>
    Public Property Taxamount() As Double
      Get
        ' Guarded read of the stored amount.
        If Not Me.IsAffected Then
Return m_Taxamount
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Taxamount") Then
            Throw New ExpressionFoundException("Taxamount")
          Else
        ' Setting Taxamount changes only this column's tracking entries.
        m_Taxamount = Value
        Me.DirtyFields("Taxamount") = "Taxamount"
        Me.AssignmentParams("@param_Taxamount") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double; nothing here derives it from the other amounts.
    ''' </summary>
    Public Property Transactionamount() As Double
      Get
        ' Returns the stored amount exactly as last loaded or set.
        If Not Me.IsAffected Then
Return m_Transactionamount
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Transactionamount") Then
            Throw New ExpressionFoundException("Transactionamount")
          Else
        ' Changing Discountamount or Taxamount later leaves this value as it is. Each amount is
        ' queued separately.
        m_Transactionamount = Value
        Me.DirtyFields("Transactionamount") = "Transactionamount"
        Me.AssignmentParams("@param_Transactionamount") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Itemcost() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_Itemcost
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Itemcost") Then
            Throw New ExpressionFoundException("Itemcost")
          Else
        m_Itemcost = Value
        Me.DirtyFields("Itemcost") = "Itemcost"
        ' Queued as the exact Double passed in.
        Me.AssignmentParams("@param_Itemcost") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property Transactionvalidity() As Integer
      Get
        ' Returns 0 when nothing was loaded or set.
        If Not Me.IsAffected Then
Return m_Transactionvalidity
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
            Throw New ExpressionFoundException("Transactionvalidity")
          Else
        ' Any Integer is stored; no value is mapped to a state here.
        m_Transactionvalidity = Value
        Me.DirtyFields("Transactionvalidity") = "Transactionvalidity"
        Me.AssignmentParams("@param_Transactionvalidity") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. A Date, defaulting to the minimum value when never set or loaded.
    ''' </summary>
    Public Property Transactiontime() As Date
      Get
        ' A separate column from Transactiondate, read through the same guard.
        If Not Me.IsAffected Then
Return m_Transactiontime
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Transactiontime") Then
            Throw New ExpressionFoundException("Transactiontime")
          Else
        ' The whole Date passed in is kept, date part included. Nothing reduces it to a time of
        ' day.
        m_Transactiontime = Value
        Me.DirtyFields("Transactiontime") = "Transactiontime"
        Me.AssignmentParams("@param_Transactiontime") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property Adjustmenttype() As Integer
      Get
        ' Guarded read; 0 when never loaded or set.
        If Not Me.IsAffected Then
Return m_Adjustmenttype
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Adjustmenttype") Then
            Throw New ExpressionFoundException("Adjustmenttype")
          Else
        m_Adjustmenttype = Value
        Me.DirtyFields("Adjustmenttype") = "Adjustmenttype"
        ' Queued under "@param_Adjustmenttype", a key distinct from those of AdjustmentMode and
        ' AdjustmentId.
        Me.AssignmentParams("@param_Adjustmenttype") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. String; Nothing is allowed.
    ''' </summary>
    Public Property Remarks() As String
      Get
        ' Returns Nothing when the column was NULL on a first load.
        If Not Me.IsAffected Then
Return m_Remarks
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
            Throw New ExpressionFoundException("Remarks")
          Else
        ' Text of any length is stored.
        m_Remarks = Value
        Me.DirtyFields("Remarks") = "Remarks"
        Me.AssignmentParams("@param_Remarks") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property MRP() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_MRP
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_MRP") Then
            Throw New ExpressionFoundException("MRP")
          Else
        ' Changing MRP leaves MRPTotal and TaxonMRP as they were.
        m_MRP = Value
        Me.DirtyFields("MRP") = "MRP"
        Me.AssignmentParams("@param_MRP") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double; nothing here derives it from MRP or Quantity.
    ''' </summary>
    Public Property MRPTotal() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_MRPTotal
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_MRPTotal") Then
            Throw New ExpressionFoundException("MRPTotal")
          Else
        ' Queued independently; it changes only when this setter runs or a load rewrites it.
        m_MRPTotal = Value
        Me.DirtyFields("MRPTotal") = "MRPTotal"
        Me.AssignmentParams("@param_MRPTotal") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, not Boolean, so any number is accepted.
    ''' </summary>
    Public Property Discounteligible() As Integer
      Get
        ' Returns the stored Integer, which may be -1 if the column came back as a Boolean True.
        If Not Me.IsAffected Then
Return m_Discounteligible
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Discounteligible") Then
            Throw New ExpressionFoundException("Discounteligible")
          Else
        ' Under Visual Basic conversion, a Boolean True passed by the caller reaches this setter
        ' as -1 and is stored as -1.
        m_Discounteligible = Value
        Me.DirtyFields("Discounteligible") = "Discounteligible"
        Me.AssignmentParams("@param_Discounteligible") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Rate() As Double
      Get
        ' Guarded read of the stored rate.
        If Not Me.IsAffected Then
Return m_Rate
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Rate") Then
            Throw New ExpressionFoundException("Rate")
          Else
        ' Stored with no check against MRP, SalePrice or any other price.
        m_Rate = Value
        Me.DirtyFields("Rate") = "Rate"
        Me.AssignmentParams("@param_Rate") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property Locationid() As Integer
      Get
        ' Guarded read; 0 when never loaded or set.
        If Not Me.IsAffected Then
Return m_Locationid
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Locationid") Then
            Throw New ExpressionFoundException("Locationid")
          Else
        ' Queued as the exact Integer passed in.
        m_Locationid = Value
        Me.DirtyFields("Locationid") = "Locationid"
        Me.AssignmentParams("@param_Locationid") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Purchaseunit() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_Purchaseunit
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Purchaseunit") Then
            Throw New ExpressionFoundException("Purchaseunit")
          Else
        ' Stored independently of Saleunit. No ratio between the two is kept.
        m_Purchaseunit = Value
        Me.DirtyFields("Purchaseunit") = "Purchaseunit"
        Me.AssignmentParams("@param_Purchaseunit") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Saleunit() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_Saleunit
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Saleunit") Then
            Throw New ExpressionFoundException("Saleunit")
          Else
        ' Setting Saleunit leaves Purchaseunit untouched.
        m_Saleunit = Value
        Me.DirtyFields("Saleunit") = "Saleunit"
        Me.AssignmentParams("@param_Saleunit") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. String; Nothing is allowed.
    ''' </summary>
    Public Property Dosageinfo() As String
      Get
        ' Returns the stored reference, possibly Nothing.
        If Not Me.IsAffected Then
Return m_Dosageinfo
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Dosageinfo") Then
            Throw New ExpressionFoundException("Dosageinfo")
          Else
        ' Text is kept as passed.
        m_Dosageinfo = Value
        Me.DirtyFields("Dosageinfo") = "Dosageinfo"
        Me.AssignmentParams("@param_Dosageinfo") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Wastage() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_Wastage
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Wastage") Then
            Throw New ExpressionFoundException("Wastage")
          Else
        ' Any Double, including a negative one, is stored and queued.
        m_Wastage = Value
        Me.DirtyFields("Wastage") = "Wastage"
        Me.AssignmentParams("@param_Wastage") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Repackqty() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_Repackqty
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Repackqty") Then
            Throw New ExpressionFoundException("Repackqty")
          Else
        ' Queued as passed.
        m_Repackqty = Value
        Me.DirtyFields("Repackqty") = "Repackqty"
        Me.AssignmentParams("@param_Repackqty") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. The value is a Single, so a caller's Double has to be narrowed first.
    ''' </summary>
    Public Property Cashdiscount() As Single
      Get
        ' Returns the Single as stored. Callers that widen it to Double see the narrowed value,
        ' not what was first supplied.
        If Not Me.IsAffected Then
Return m_Cashdiscount
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Single)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Cashdiscount") Then
            Throw New ExpressionFoundException("Cashdiscount")
          Else
        ' A Double argument of 0.1 arrives as the nearest Single, which reads back as about
        ' 0.10000000149 once widened to Double.
        m_Cashdiscount = Value
        Me.DirtyFields("Cashdiscount") = "Cashdiscount"
        ' AssignmentParams receives the Single value, so whatever consumes it sees the narrowed
        ' number.
        Me.AssignmentParams("@param_Cashdiscount") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property Salestaxcode() As Integer
      Get
        ' Guarded read; 0 when never loaded or set.
        If Not Me.IsAffected Then
Return m_Salestaxcode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Salestaxcode") Then
            Throw New ExpressionFoundException("Salestaxcode")
          Else
        ' Setting Salestaxcode does not touch PurchaseTaxCode.
        m_Salestaxcode = Value
        Me.DirtyFields("Salestaxcode") = "Salestaxcode"
        Me.AssignmentParams("@param_Salestaxcode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
      Get
        ' Guarded read of the stored Integer.
        If Not Me.IsAffected Then
Return m_PurchaseTaxCode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
            Throw New ExpressionFoundException("PurchaseTaxCode")
          Else
        ' Queued under its own key, separate from the sales tax code.
        m_PurchaseTaxCode = Value
        Me.DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
        Me.AssignmentParams("@param_PurchaseTaxCode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Single, like Cashdiscount.
    ''' </summary>
    Public Property CST() As Single
      Get
        ' Returns the stored Single, with the same precision limit as Cashdiscount.
        If Not Me.IsAffected Then
Return m_CST
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Single)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_CST") Then
            Throw New ExpressionFoundException("CST")
          Else
        ' A Double supplied by the caller is narrowed to Single before it is stored and queued.
        m_CST = Value
        Me.DirtyFields("CST") = "CST"
        Me.AssignmentParams("@param_CST") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. String; Nothing is allowed.
    ''' </summary>
    Public Property Username() As String
      Get
        ' Returns the stored reference, possibly Nothing.
        If Not Me.IsAffected Then
Return m_Username
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Username") Then
            Throw New ExpressionFoundException("Username")
          Else
        ' The name is stored as passed; nothing here checks it against any user list.
        m_Username = Value
        Me.DirtyFields("Username") = "Username"
        Me.AssignmentParams("@param_Username") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_Surchargebeforetax
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
            Throw New ExpressionFoundException("Surchargebeforetax")
          Else
        ' Stored with no link to Surchargeaftertax.
        m_Surchargebeforetax = Value
        Me.DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
        Me.AssignmentParams("@param_Surchargebeforetax") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Surchargeaftertax() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_Surchargeaftertax
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
            Throw New ExpressionFoundException("Surchargeaftertax")
          Else
        ' Queued as passed, independently of the before-tax surcharge.
        m_Surchargeaftertax = Value
        Me.DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
        Me.AssignmentParams("@param_Surchargeaftertax") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Rstamt() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_Rstamt
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Rstamt") Then
            Throw New ExpressionFoundException("Rstamt")
          Else
        ' Queued as passed.
        m_Rstamt = Value
        Me.DirtyFields("Rstamt") = "Rstamt"
        Me.AssignmentParams("@param_Rstamt") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property TaxonMRP() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_TaxonMRP
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_TaxonMRP") Then
            Throw New ExpressionFoundException("TaxonMRP")
          Else
        ' Not recalculated when MRP changes; each is set on its own.
        m_TaxonMRP = Value
        Me.DirtyFields("TaxonMRP") = "TaxonMRP"
        Me.AssignmentParams("@param_TaxonMRP") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Tngstamount() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_Tngstamount
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Tngstamount") Then
            Throw New ExpressionFoundException("Tngstamount")
          Else
        ' Queued under "@param_Tngstamount".
        m_Tngstamount = Value
        Me.DirtyFields("Tngstamount") = "Tngstamount"
        Me.AssignmentParams("@param_Tngstamount") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property SconST() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_SconST
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_SconST") Then
            Throw New ExpressionFoundException("SconST")
          Else
        ' Stored and queued as passed.
        m_SconST = Value
        Me.DirtyFields("SconST") = "SconST"
        Me.AssignmentParams("@param_SconST") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property PriceLevel() As Integer
      Get
        ' Guarded read; 0 when never loaded or set.
        If Not Me.IsAffected Then
Return m_PriceLevel
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_PriceLevel") Then
            Throw New ExpressionFoundException("PriceLevel")
          Else
        ' Any Integer level is stored.
        m_PriceLevel = Value
        Me.DirtyFields("PriceLevel") = "PriceLevel"
        Me.AssignmentParams("@param_PriceLevel") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property Billpromotioncode() As Integer
      Get
        ' Guarded read of the stored Integer.
        If Not Me.IsAffected Then
Return m_Billpromotioncode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Billpromotioncode") Then
            Throw New ExpressionFoundException("Billpromotioncode")
          Else
        ' Queued as passed.
        m_Billpromotioncode = Value
        Me.DirtyFields("Billpromotioncode") = "Billpromotioncode"
        Me.AssignmentParams("@param_Billpromotioncode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property Otherdiscount() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_Otherdiscount
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Otherdiscount") Then
            Throw New ExpressionFoundException("Otherdiscount")
          Else
        ' Stored independently of Discountamount and Cashdiscount.
        m_Otherdiscount = Value
        Me.DirtyFields("Otherdiscount") = "Otherdiscount"
        Me.AssignmentParams("@param_Otherdiscount") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. A Date, defaulting to the minimum value.
    ''' </summary>
    Public Property Lastadjustmentdate() As Date
      Get
        ' Returns the minimum Date value when nothing was loaded or set.
        If Not Me.IsAffected Then
Return m_Lastadjustmentdate
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_Lastadjustmentdate") Then
            Throw New ExpressionFoundException("Lastadjustmentdate")
          Else
        ' The full Date, with any time of day, is stored and queued.
        m_Lastadjustmentdate = Value
        Me.DirtyFields("Lastadjustmentdate") = "Lastadjustmentdate"
        Me.AssignmentParams("@param_Lastadjustmentdate") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Boolean; False when never set or when the column was NULL on a new
    ''' object.
    ''' </summary>
    Public Property IsTaxInclusive() As Boolean
      Get
        ' Returns False both for a stored False and for a NULL column on a new object.
        If Not Me.IsAffected Then
Return m_IsTaxInclusive
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_IsTaxInclusive") Then
            Throw New ExpressionFoundException("IsTaxInclusive")
          Else
        ' Setting False still marks the column as changed, so False is queued and not skipped.
        m_IsTaxInclusive = Value
        Me.DirtyFields("IsTaxInclusive") = "IsTaxInclusive"
        Me.AssignmentParams("@param_IsTaxInclusive") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Boolean, with the same False default.
    ''' </summary>
    Public Property IsTaxBeforeDiscount() As Boolean
      Get
        ' Guarded read of the stored flag.
        If Not Me.IsAffected Then
Return m_IsTaxBeforeDiscount
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then
            Throw New ExpressionFoundException("IsTaxBeforeDiscount")
          Else
        ' Independent of IsTaxInclusive; the two flags are never reconciled here.
        m_IsTaxBeforeDiscount = Value
        Me.DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
        Me.AssignmentParams("@param_IsTaxBeforeDiscount") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. The factor is text; no number is parsed or checked.
    ''' </summary>
    Public Property ConversionFactor() As String
      Get
        ' Returns the text as stored, possibly Nothing.
        If Not Me.IsAffected Then
Return m_ConversionFactor
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_ConversionFactor") Then
            Throw New ExpressionFoundException("ConversionFactor")
          Else
        ' A value such as "12" stays the text "12". Any arithmetic needs the caller to parse it
        ' first.
        m_ConversionFactor = Value
        Me.DirtyFields("ConversionFactor") = "ConversionFactor"
        Me.AssignmentParams("@param_ConversionFactor") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Boolean, defaulting to False.
    ''' </summary>
    Public Property StockNotAffected() As Boolean
      Get
        ' Guarded read; False by default.
        If Not Me.IsAffected Then
Return m_StockNotAffected
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_StockNotAffected") Then
            Throw New ExpressionFoundException("StockNotAffected")
          Else
        ' Queued as the Boolean passed in.
        m_StockNotAffected = Value
        Me.DirtyFields("StockNotAffected") = "StockNotAffected"
        Me.AssignmentParams("@param_StockNotAffected") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. String; Nothing is allowed.
    ''' </summary>
    Public Property AdjustmentMode() As String
      Get
        ' Returns the stored reference, possibly Nothing.
        If Not Me.IsAffected Then
Return m_AdjustmentMode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_AdjustmentMode") Then
            Throw New ExpressionFoundException("AdjustmentMode")
          Else
        ' Any text is accepted; no list of modes is checked.
        m_AdjustmentMode = Value
        Me.DirtyFields("AdjustmentMode") = "AdjustmentMode"
        Me.AssignmentParams("@param_AdjustmentMode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. String; Nothing is allowed.
    ''' </summary>
    Public Property ReferenceNumber() As String
      Get
        ' Guarded read of the stored text.
        If Not Me.IsAffected Then
Return m_ReferenceNumber
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
            Throw New ExpressionFoundException("ReferenceNumber")
          Else
        ' Stored independently of ReferenceDate.
        m_ReferenceNumber = Value
        Me.DirtyFields("ReferenceNumber") = "ReferenceNumber"
        Me.AssignmentParams("@param_ReferenceNumber") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. A Date, defaulting to the minimum value.
    ''' </summary>
    Public Property ReferenceDate() As Date
      Get
        ' Returns the minimum Date value when nothing was loaded or set.
        If Not Me.IsAffected Then
Return m_ReferenceDate
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") Then
            Throw New ExpressionFoundException("ReferenceDate")
          Else
        ' Queued with its time of day intact.
        m_ReferenceDate = Value
        Me.DirtyFields("ReferenceDate") = "ReferenceDate"
        Me.AssignmentParams("@param_ReferenceDate") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Boolean, defaulting to False.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
      Get
        ' Guarded read; False by default.
        If Not Me.IsAffected Then
Return m_IsStatisticsUpdated
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
            Throw New ExpressionFoundException("IsStatisticsUpdated")
          Else
        ' Setting this flag in code does not update any statistics here; it only queues the
        ' column.
        m_IsStatisticsUpdated = Value
        Me.DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
        Me.AssignmentParams("@param_IsStatisticsUpdated") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property BulkRate() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_BulkRate
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_BulkRate") Then
            Throw New ExpressionFoundException("BulkRate")
          Else
        ' Stored independently of BulkQuantity.
        m_BulkRate = Value
        Me.DirtyFields("BulkRate") = "BulkRate"
        Me.AssignmentParams("@param_BulkRate") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property BulkQuantity() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_BulkQuantity
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_BulkQuantity") Then
            Throw New ExpressionFoundException("BulkQuantity")
          Else
        ' Queued as passed.
        m_BulkQuantity = Value
        Me.DirtyFields("BulkQuantity") = "BulkQuantity"
        Me.AssignmentParams("@param_BulkQuantity") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property PurchasePrice() As Double
      Get
        ' Guarded read of the stored price.
        If Not Me.IsAffected Then
Return m_PurchasePrice
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_PurchasePrice") Then
            Throw New ExpressionFoundException("PurchasePrice")
          Else
        ' Not compared with SalePrice or RetailerPrice.
        m_PurchasePrice = Value
        Me.DirtyFields("PurchasePrice") = "PurchasePrice"
        Me.AssignmentParams("@param_PurchasePrice") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property RetailerPrice() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_RetailerPrice
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_RetailerPrice") Then
            Throw New ExpressionFoundException("RetailerPrice")
          Else
        ' Queued as passed.
        m_RetailerPrice = Value
        Me.DirtyFields("RetailerPrice") = "RetailerPrice"
        Me.AssignmentParams("@param_RetailerPrice") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property UnitRate() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_UnitRate
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_UnitRate") Then
            Throw New ExpressionFoundException("UnitRate")
          Else
        ' Not derived from Rate or any unit field.
        m_UnitRate = Value
        Me.DirtyFields("UnitRate") = "UnitRate"
        Me.AssignmentParams("@param_UnitRate") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. A Date, defaulting to the minimum value.
    ''' </summary>
    Public Property ManufacturingDate() As Date
      Get
        ' Returns the minimum Date value when nothing was loaded or set.
        If Not Me.IsAffected Then
Return m_ManufacturingDate
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
            Throw New ExpressionFoundException("ManufacturingDate")
          Else
        ' Not checked against Expirydate; a later manufacturing date is stored as given.
        m_ManufacturingDate = Value
        Me.DirtyFields("ManufacturingDate") = "ManufacturingDate"
        Me.AssignmentParams("@param_ManufacturingDate") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property FreeProductGroupID() As Integer
      Get
        ' Guarded read; 0 when never loaded or set.
        If Not Me.IsAffected Then
Return m_FreeProductGroupID
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_FreeProductGroupID") Then
            Throw New ExpressionFoundException("FreeProductGroupID")
          Else
        ' Queued separately from FreeGroupID4Printing.
        m_FreeProductGroupID = Value
        Me.DirtyFields("FreeProductGroupID") = "FreeProductGroupID"
        Me.AssignmentParams("@param_FreeProductGroupID") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property FreeTag() As Integer
      Get
        ' Returns the stored Integer.
        If Not Me.IsAffected Then
Return m_FreeTag
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_FreeTag") Then
            Throw New ExpressionFoundException("FreeTag")
          Else
        ' Any Integer is stored.
        m_FreeTag = Value
        Me.DirtyFields("FreeTag") = "FreeTag"
        Me.AssignmentParams("@param_FreeTag") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property FreeVatAmount() As Double
      Get
        ' Guarded read of the stored amount.
        If Not Me.IsAffected Then
Return m_FreeVatAmount
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_FreeVatAmount") Then
            Throw New ExpressionFoundException("FreeVatAmount")
          Else
        ' Queued as passed.
        m_FreeVatAmount = Value
        Me.DirtyFields("FreeVatAmount") = "FreeVatAmount"
        Me.AssignmentParams("@param_FreeVatAmount") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property SalePrice() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_SalePrice
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_SalePrice") Then
            Throw New ExpressionFoundException("SalePrice")
          Else
        ' Stored independently of ReworkedSalePrice.
        m_SalePrice = Value
        Me.DirtyFields("SalePrice") = "SalePrice"
        Me.AssignmentParams("@param_SalePrice") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double; the setter accepts any value, including ones above 100.
    ''' </summary>
    Public Property DiscountPercentage() As Double
      Get
        ' Guarded read of the stored percentage.
        If Not Me.IsAffected Then
Return m_DiscountPercentage
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_DiscountPercentage") Then
            Throw New ExpressionFoundException("DiscountPercentage")
          Else
        ' Negative percentages are accepted too; -5 is stored as -5.
        m_DiscountPercentage = Value
        Me.DirtyFields("DiscountPercentage") = "DiscountPercentage"
        Me.AssignmentParams("@param_DiscountPercentage") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, with no range check.
    ''' </summary>
    Public Property MarginPercentage() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_MarginPercentage
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_MarginPercentage") Then
            Throw New ExpressionFoundException("MarginPercentage")
          Else
        ' Queued as passed; no relation to DiscountPercentage is enforced.
        m_MarginPercentage = Value
        Me.DirtyFields("MarginPercentage") = "MarginPercentage"
        Me.AssignmentParams("@param_MarginPercentage") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property ExciseDuty() As Double
      Get
        ' Guarded read of the stored amount.
        If Not Me.IsAffected Then
Return m_ExciseDuty
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_ExciseDuty") Then
            Throw New ExpressionFoundException("ExciseDuty")
          Else
        ' Queued as passed.
        m_ExciseDuty = Value
        Me.DirtyFields("ExciseDuty") = "ExciseDuty"
        Me.AssignmentParams("@param_ExciseDuty") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. A String code, so Nothing is allowed.
    ''' </summary>
    Public Property ManufacturerCode() As String
      Get
        ' Returns the stored text, possibly Nothing.
        If Not Me.IsAffected Then
Return m_ManufacturerCode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
            Throw New ExpressionFoundException("ManufacturerCode")
          Else
        ' Kept as passed, so "007" and "7" are different values.
        m_ManufacturerCode = Value
        Me.DirtyFields("ManufacturerCode") = "ManufacturerCode"
        Me.AssignmentParams("@param_ManufacturerCode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. A String code, so Nothing is allowed.
    ''' </summary>
    Public Property DivisionCode() As String
      Get
        ' Guarded read of the stored text.
        If Not Me.IsAffected Then
Return m_DivisionCode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
            Throw New ExpressionFoundException("DivisionCode")
          Else
        ' Stored independently of ManufacturerCode.
        m_DivisionCode = Value
        Me.DirtyFields("DivisionCode") = "DivisionCode"
        Me.AssignmentParams("@param_DivisionCode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property LooseQuantity() As Double
      Get
        ' Returns the stored Double.
        If Not Me.IsAffected Then
Return m_LooseQuantity
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_LooseQuantity") Then
            Throw New ExpressionFoundException("LooseQuantity")
          Else
        ' Not combined with Quantity in this class.
        m_LooseQuantity = Value
        Me.DirtyFields("LooseQuantity") = "LooseQuantity"
        Me.AssignmentParams("@param_LooseQuantity") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property DiscountStock() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_DiscountStock
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_DiscountStock") Then
            Throw New ExpressionFoundException("DiscountStock")
          Else
        ' Queued as passed; independent of DiscountStockCheck.
        m_DiscountStock = Value
        Me.DirtyFields("DiscountStock") = "DiscountStock"
        Me.AssignmentParams("@param_DiscountStock") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. The value is a Byte, so callers must supply 0 to 255.
    ''' </summary>
    Public Property AdjustmentId() As Byte
      Get
        ' Returns the stored Byte, which is 0 to 255 by its type.
        If Not Me.IsAffected Then
Return m_AdjustmentId
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Byte)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_AdjustmentId") Then
            Throw New ExpressionFoundException("AdjustmentId")
          Else
        ' Any out-of-range argument, such as 300, fails when it is converted to Byte before this
        ' body runs, so neither dictionary is touched.
        m_AdjustmentId = Value
        Me.DirtyFields("AdjustmentId") = "AdjustmentId"
        ' The Byte itself is queued, not a wider Integer.
        Me.AssignmentParams("@param_AdjustmentId") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property ReworkedSalePrice() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_ReworkedSalePrice
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_ReworkedSalePrice") Then
            Throw New ExpressionFoundException("ReworkedSalePrice")
          Else
        ' Stored without reference to SalePrice.
        m_ReworkedSalePrice = Value
        Me.DirtyFields("ReworkedSalePrice") = "ReworkedSalePrice"
        Me.AssignmentParams("@param_ReworkedSalePrice") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Boolean, defaulting to False.
    ''' </summary>
    Public Property IsDiscountAmount() As Boolean
      Get
        ' Returns False by default.
        If Not Me.IsAffected Then
Return m_IsDiscountAmount
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_IsDiscountAmount") Then
            Throw New ExpressionFoundException("IsDiscountAmount")
          Else
        ' Queued as the Boolean passed in.
        m_IsDiscountAmount = Value
        Me.DirtyFields("IsDiscountAmount") = "IsDiscountAmount"
        Me.AssignmentParams("@param_IsDiscountAmount") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property PickListNumber() As Integer
      Get
        ' Guarded read; 0 when never loaded or set.
        If Not Me.IsAffected Then
Return m_PickListNumber
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_PickListNumber") Then
            Throw New ExpressionFoundException("PickListNumber")
          Else
        ' Stored independently of GroupPLNumber.
        m_PickListNumber = Value
        Me.DirtyFields("PickListNumber") = "PickListNumber"
        Me.AssignmentParams("@param_PickListNumber") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property RackCode() As Integer
      Get
        ' Returns the stored Integer.
        If Not Me.IsAffected Then
Return m_RackCode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_RackCode") Then
            Throw New ExpressionFoundException("RackCode")
          Else
        ' Queued as passed.
        m_RackCode = Value
        Me.DirtyFields("RackCode") = "RackCode"
        Me.AssignmentParams("@param_RackCode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. A Date, defaulting to the minimum value.
    ''' </summary>
    Public Property PickListDate() As Date
      Get
        ' Returns the minimum Date value when nothing was loaded or set.
        If Not Me.IsAffected Then
Return m_PickListDate
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_PickListDate") Then
            Throw New ExpressionFoundException("PickListDate")
          Else
        ' Stored with its time of day intact.
        m_PickListDate = Value
        Me.DirtyFields("PickListDate") = "PickListDate"
        Me.AssignmentParams("@param_PickListDate") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Boolean, defaulting to False.
    ''' </summary>
    Public Property FreeStockCheck() As Boolean
      Get
        ' Guarded read; False by default.
        If Not Me.IsAffected Then
Return m_FreeStockCheck
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_FreeStockCheck") Then
            Throw New ExpressionFoundException("FreeStockCheck")
          Else
        ' Queued as the Boolean passed in.
        m_FreeStockCheck = Value
        Me.DirtyFields("FreeStockCheck") = "FreeStockCheck"
        Me.AssignmentParams("@param_FreeStockCheck") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Boolean, defaulting to False.
    ''' </summary>
    Public Property DiscountStockCheck() As Boolean
      Get
        ' Returns False by default.
        If Not Me.IsAffected Then
Return m_DiscountStockCheck
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Boolean)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_DiscountStockCheck") Then
            Throw New ExpressionFoundException("DiscountStockCheck")
          Else
        ' Independent of FreeStockCheck.
        m_DiscountStockCheck = Value
        Me.DirtyFields("DiscountStockCheck") = "DiscountStockCheck"
        Me.AssignmentParams("@param_DiscountStockCheck") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Double, stored as given.
    ''' </summary>
    Public Property CostOfSales() As Double
      Get
        ' Guarded read of the stored Double.
        If Not Me.IsAffected Then
Return m_CostOfSales
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_CostOfSales") Then
            Throw New ExpressionFoundException("CostOfSales")
          Else
        ' Not recomputed from Itemcost; queued as passed.
        m_CostOfSales = Value
        Me.DirtyFields("CostOfSales") = "CostOfSales"
        Me.AssignmentParams("@param_CostOfSales") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property CSTCode() As Integer
      Get
        ' Returns the stored Integer.
        If Not Me.IsAffected Then
Return m_CSTCode
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_CSTCode") Then
            Throw New ExpressionFoundException("CSTCode")
          Else
        ' Queued separately from the Single CST value.
        m_CSTCode = Value
        Me.DirtyFields("CSTCode") = "CSTCode"
        Me.AssignmentParams("@param_CSTCode") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property GroupPLNumber() As Integer
      Get
        ' Guarded read; 0 when never loaded or set.
        If Not Me.IsAffected Then
Return m_GroupPLNumber
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_GroupPLNumber") Then
            Throw New ExpressionFoundException("GroupPLNumber")
          Else
        ' Queued as passed.
        m_GroupPLNumber = Value
        Me.DirtyFields("GroupPLNumber") = "GroupPLNumber"
        Me.AssignmentParams("@param_GroupPLNumber") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, stored as given.
    ''' </summary>
    Public Property TempID() As Integer
      Get
        ' Returns the stored Integer.
        If Not Me.IsAffected Then
Return m_TempID
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_TempID") Then
            Throw New ExpressionFoundException("TempID")
          Else
        ' Treated like any other column; assigning it queues it for the same handling.
        m_TempID = Value
        Me.DirtyFields("TempID") = "TempID"
        Me.AssignmentParams("@param_TempID") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern. Integer, and the last column read on load.
    ''' </summary>
    Public Property FreeGroupID4Printing() As Integer
      Get
        ' Guarded read of the stored Integer.
        If Not Me.IsAffected Then
Return m_FreeGroupID4Printing
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not Me.IsAffected Then
          If Me.ExpressionParams.ContainsKey("@param_FreeGroupID4Printing") Then
            Throw New ExpressionFoundException("FreeGroupID4Printing")
          Else
        ' Queued under "@param_FreeGroupID4Printing", the last key this class writes.
        m_FreeGroupID4Printing = Value
        Me.DirtyFields("FreeGroupID4Printing") = "FreeGroupID4Printing"
        Me.AssignmentParams("@param_FreeGroupID4Printing") = Value
          End If
        Else
          Throw New NoCurrentProformaProductSaleInformationException()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Creates an object with no row loaded, on the given connection and optional transaction.
    ''' Table is given its name only after MyBase.New returns, so code that runs inside the base
    ''' constructor sees Table before this assignment.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
      ' The connection and transaction go to the base constructor unchanged, so a Transaction left
      ' as Nothing stays Nothing.
      MyBase.New(Connection, Transaction)
      ' This name has to match the table whose columns SetFieldValuesToFieldMembers reads.
      Table = "ProformaProductSaleInformation"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go straight to the base constructor. As in the other
    ''' constructor, Table is set only after the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
      ' Condition and IsLockRequired are handed on as given. Any filtering or locking they drive
      ' happens in the base class, not here.
      MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      ' The same table name as in the other constructor; the two must stay equal.
      Table = "ProformaProductSaleInformation"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the fields. It writes straight to the m_ fields and bypasses the
    ''' property setters. So a load skips the IsAffected and ExpressionParams checks and adds
    ''' nothing to DirtyFields or AssignmentParams, and a freshly loaded object shows no pending
    ''' changes. The reader must already be on a row. Every column named below must be in its result
    ''' set, because GetOrdinal throws for a name it cannot find. The method is Overridable; an
    ''' override that does not call this one leaves all of these fields unloaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
      ' The method never calls Read; it copies whatever row the reader is on. Each column is
      ' looked up by name twice, once for the NULL test and once for the read, and the two name
      ' strings must match exactly.
      Try
        ' A NULL column is skipped, so the field keeps what it held before. On a new object that
        ' is the type default; when an object is loaded a second time it is the earlier row's
        ' value. A NULL never clears a value that is already there.
        If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
          ' GetValue returns Object, and the assignment converts it to the field's type. The
          ' column must hold something that converts. A Decimal 2.5 stored into an Integer field
          ' becomes 2 and 3.5 becomes 4, because the conversion rounds halves to the even number.
          ' Text that is not numeric raises InvalidCastException.
          m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
        End If
        ' Every read has the same test-then-read shape. A column that is present but NULL costs a
        ' GetOrdinal call and changes nothing.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then
          m_Terminalnumber = Reader.GetValue(Reader.GetOrdinal("Terminalnumber"))
        End If
        ' A 64-bit column value outside the Integer range raises OverflowException here, and the
        ' rest of the load is abandoned.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
          m_Productcode = Reader.GetValue(Reader.GetOrdinal("Productcode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) Then
          m_Producttype = Reader.GetValue(Reader.GetOrdinal("Producttype"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then
          m_Schedulecode = Reader.GetValue(Reader.GetOrdinal("Schedulecode"))
        End If
        ' The assignment converts whatever the column returns to String. A numeric column would
        ' arrive as its text form.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Productalternatecodes")) Then
          m_Productalternatecodes = Reader.GetValue(Reader.GetOrdinal("Productalternatecodes"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
          m_BillNumber = Reader.GetValue(Reader.GetOrdinal("BillNumber"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
          m_BNumber = Reader.GetValue(Reader.GetOrdinal("BNumber"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
          m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
        End If
        ' ID loads with no special handling, in the same order as its field declaration.
        If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
          m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) Then
          ' Transactiondate and Transactiontime are separate columns and load independently; a
          ' NULL in one does not affect the other.
          m_Transactiondate = Reader.GetValue(Reader.GetOrdinal("Transactiondate"))
        End If
        ' A Decimal column converts to Double here. Digits beyond about fifteen significant
        ' figures are lost.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
          m_Quantity = Reader.GetValue(Reader.GetOrdinal("Quantity"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then
          m_Batchcode = Reader.GetValue(Reader.GetOrdinal("Batchcode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then
          m_Batchdescription = Reader.GetValue(Reader.GetOrdinal("Batchdescription"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then
          ' The date keeps its earlier value, or the minimum Date value, when the column is NULL.
          m_Expirydate = Reader.GetValue(Reader.GetOrdinal("Expirydate"))
        End If
        ' Integer conversion, as for the other code columns.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) Then
          m_Schemecode = Reader.GetValue(Reader.GetOrdinal("Schemecode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) Then
          m_Freequantity = Reader.GetValue(Reader.GetOrdinal("Freequantity"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then
          m_FreeProductCode = Reader.GetValue(Reader.GetOrdinal("FreeProductCode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("FreeBatchCode")) Then
          m_FreeBatchCode = Reader.GetValue(Reader.GetOrdinal("FreeBatchCode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then
          m_Taxid = Reader.GetValue(Reader.GetOrdinal("Taxid"))
        End If
        ' Money columns go through the same Object-to-Double conversion, so a Decimal such as
        ' 10.10 arrives as the nearest Double.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
          m_Discountamount = Reader.GetValue(Reader.GetOrdinal("Discountamount"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then
          m_Taxamount = Reader.GetValue(Reader.GetOrdinal("Taxamount"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionamount")) Then
          m_Transactionamount = Reader.GetValue(Reader.GetOrdinal("Transactionamount"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then
          m_Itemcost = Reader.GetValue(Reader.GetOrdinal("Itemcost"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then
          m_Transactionvalidity = Reader.GetValue(Reader.GetOrdinal("Transactionvalidity"))
        End If
        ' The column value must convert to Date, or the load stops with InvalidCastException.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then
          m_Transactiontime = Reader.GetValue(Reader.GetOrdinal("Transactiontime"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Adjustmenttype")) Then
          m_Adjustmenttype = Reader.GetValue(Reader.GetOrdinal("Adjustmenttype"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
          ' String fields stay Nothing on a new object when the column is NULL; they do not become
          ' an empty string.
          m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
          m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) Then
          m_MRPTotal = Reader.GetValue(Reader.GetOrdinal("MRPTotal"))
        End If
        ' The column value must convert to Integer; a Boolean True arrives as -1.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Discounteligible")) Then
          m_Discounteligible = Reader.GetValue(Reader.GetOrdinal("Discounteligible"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
          m_Rate = Reader.GetValue(Reader.GetOrdinal("Rate"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
          m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then
          m_Purchaseunit = Reader.GetValue(Reader.GetOrdinal("Purchaseunit"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then
          m_Saleunit = Reader.GetValue(Reader.GetOrdinal("Saleunit"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Dosageinfo")) Then
          m_Dosageinfo = Reader.GetValue(Reader.GetOrdinal("Dosageinfo"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Wastage")) Then
          m_Wastage = Reader.GetValue(Reader.GetOrdinal("Wastage"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Repackqty")) Then
          m_Repackqty = Reader.GetValue(Reader.GetOrdinal("Repackqty"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Cashdiscount")) Then
          ' A Double column value narrows to Single here and loses digits beyond about seven.
          m_Cashdiscount = Reader.GetValue(Reader.GetOrdinal("Cashdiscount"))
        End If
        ' Integer conversion, as for the other code columns.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then
          m_Salestaxcode = Reader.GetValue(Reader.GetOrdinal("Salestaxcode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
          m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("CST")) Then
          ' Narrows to Single in the same way as Cashdiscount.
          m_CST = Reader.GetValue(Reader.GetOrdinal("CST"))
        End If
        ' Text is copied as the column returns it.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then
          m_Username = Reader.GetValue(Reader.GetOrdinal("Username"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then
          m_Surchargebeforetax = Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then
          m_Surchargeaftertax = Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamt")) Then
          m_Rstamt = Reader.GetValue(Reader.GetOrdinal("Rstamt"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) Then
          m_TaxonMRP = Reader.GetValue(Reader.GetOrdinal("TaxonMRP"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) Then
          m_Tngstamount = Reader.GetValue(Reader.GetOrdinal("Tngstamount"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) Then
          m_SconST = Reader.GetValue(Reader.GetOrdinal("SconST"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) Then
          m_PriceLevel = Reader.GetValue(Reader.GetOrdinal("PriceLevel"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Billpromotioncode")) Then
          m_Billpromotioncode = Reader.GetValue(Reader.GetOrdinal("Billpromotioncode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdiscount")) Then
          m_Otherdiscount = Reader.GetValue(Reader.GetOrdinal("Otherdiscount"))
        End If
        ' Loaded through the same Date conversion as the other date columns.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Lastadjustmentdate")) Then
          m_Lastadjustmentdate = Reader.GetValue(Reader.GetOrdinal("Lastadjustmentdate"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxInclusive")) Then
          ' Boolean fields take the column through the same conversion from Object; a numeric
          ' value other than 0 becomes True.
          m_IsTaxInclusive = Reader.GetValue(Reader.GetOrdinal("IsTaxInclusive"))
        End If
        ' A text column converts only from text Visual Basic accepts, such as "True" or a number.
        ' Other text raises InvalidCastException.
        If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) Then
          m_IsTaxBeforeDiscount = Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionFactor")) Then
          ' The value is kept as text, exactly as the column returns it.
          m_ConversionFactor = Reader.GetValue(Reader.GetOrdinal("ConversionFactor"))
        End If
        ' Boolean conversion, as for IsTaxInclusive.
        If Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) Then
          m_StockNotAffected = Reader.GetValue(Reader.GetOrdinal("StockNotAffected"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) Then
          m_AdjustmentMode = Reader.GetValue(Reader.GetOrdinal("AdjustmentMode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
          m_ReferenceNumber = Reader.GetValue(Reader.GetOrdinal("ReferenceNumber"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
          ' As with the other dates, a NULL leaves the earlier value in place.
          m_ReferenceDate = Reader.GetValue(Reader.GetOrdinal("ReferenceDate"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then
          m_IsStatisticsUpdated = Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated"))
        End If
        ' Double conversion, as for the other amounts.
        If Not Reader.IsDBNull(Reader.GetOrdinal("BulkRate")) Then
          m_BulkRate = Reader.GetValue(Reader.GetOrdinal("BulkRate"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQuantity")) Then
          m_BulkQuantity = Reader.GetValue(Reader.GetOrdinal("BulkQuantity"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
          m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("RetailerPrice")) Then
          m_RetailerPrice = Reader.GetValue(Reader.GetOrdinal("RetailerPrice"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("UnitRate")) Then
          m_UnitRate = Reader.GetValue(Reader.GetOrdinal("UnitRate"))
        End If
        ' Date conversion; a NULL keeps the earlier value.
        If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then
          m_ManufacturingDate = Reader.GetValue(Reader.GetOrdinal("ManufacturingDate"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupID")) Then
          m_FreeProductGroupID = Reader.GetValue(Reader.GetOrdinal("FreeProductGroupID"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then
          m_FreeTag = Reader.GetValue(Reader.GetOrdinal("FreeTag"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVatAmount")) Then
          m_FreeVatAmount = Reader.GetValue(Reader.GetOrdinal("FreeVatAmount"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
          m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
        End If
        ' The percentage is copied as stored, with no scaling.
        If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) Then
          m_DiscountPercentage = Reader.GetValue(Reader.GetOrdinal("DiscountPercentage"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("MarginPercentage")) Then
          m_MarginPercentage = Reader.GetValue(Reader.GetOrdinal("MarginPercentage"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then
          m_ExciseDuty = Reader.GetValue(Reader.GetOrdinal("ExciseDuty"))
        End If
        ' ManufacturerCode and DivisionCode keep the column's text exactly.
        If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
          m_ManufacturerCode = Reader.GetValue(Reader.GetOrdinal("ManufacturerCode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
          m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQuantity")) Then
          m_LooseQuantity = Reader.GetValue(Reader.GetOrdinal("LooseQuantity"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) Then
          m_DiscountStock = Reader.GetValue(Reader.GetOrdinal("DiscountStock"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentId")) Then
          ' A value outside 0 to 255 raises OverflowException here. The fields read above are
          ' already updated by then.
          m_AdjustmentId = Reader.GetValue(Reader.GetOrdinal("AdjustmentId"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedSalePrice")) Then
          m_ReworkedSalePrice = Reader.GetValue(Reader.GetOrdinal("ReworkedSalePrice"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("IsDiscountAmount")) Then
          m_IsDiscountAmount = Reader.GetValue(Reader.GetOrdinal("IsDiscountAmount"))
        End If
        ' Integer conversion, as for the other numbers.
        If Not Reader.IsDBNull(Reader.GetOrdinal("PickListNumber")) Then
          m_PickListNumber = Reader.GetValue(Reader.GetOrdinal("PickListNumber"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
          m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
        End If
        ' Date conversion; a NULL keeps the earlier value.
        If Not Reader.IsDBNull(Reader.GetOrdinal("PickListDate")) Then
          m_PickListDate = Reader.GetValue(Reader.GetOrdinal("PickListDate"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockCheck")) Then
          m_FreeStockCheck = Reader.GetValue(Reader.GetOrdinal("FreeStockCheck"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockCheck")) Then
          m_DiscountStockCheck = Reader.GetValue(Reader.GetOrdinal("DiscountStockCheck"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("CostOfSales")) Then
          m_CostOfSales = Reader.GetValue(Reader.GetOrdinal("CostOfSales"))
        End If
        ' Integer conversion, separate from the Single CST read above.
        If Not Reader.IsDBNull(Reader.GetOrdinal("CSTCode")) Then
          m_CSTCode = Reader.GetValue(Reader.GetOrdinal("CSTCode"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("GroupPLNumber")) Then
          m_GroupPLNumber = Reader.GetValue(Reader.GetOrdinal("GroupPLNumber"))
        End If
        ' Loaded like every other column.
        If Not Reader.IsDBNull(Reader.GetOrdinal("TempID")) Then
          m_TempID = Reader.GetValue(Reader.GetOrdinal("TempID"))
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("FreeGroupID4Printing")) Then
          ' The last column read. A column added to the table is only loaded once a matching read
          ' is added here, with the field and property added alongside it.
          m_FreeGroupID4Printing = Reader.GetValue(Reader.GetOrdinal("FreeGroupID4Printing"))
        End If
      Catch Ex As Exception
        ' Any failure above, whether GetOrdinal on a missing column, a conversion error or an
        ' overflow, leaves here as the same exception object. Fields read before the failing
        ' column keep their new values.
        Throw Ex
      End Try
    End Sub

End Class
