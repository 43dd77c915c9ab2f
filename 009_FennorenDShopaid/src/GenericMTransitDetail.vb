''' <summary>
''' Base record for one MTransitDetail row. It is MustInherit, so instances come only from
''' derived classes. Each public property has one private field and one same-named column in
''' SetFieldValuesToFieldMembers. Serializable covers the fields declared here, and all of them
''' are primitives, Date or String.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMTransitDetail
    Inherits GenericWrapper

#Region "Field Members"
    ''' <summary>
    ''' These defaults matter. A column that loads as NULL is never written, so on a fresh
    ''' object its field keeps 0, False, Nothing or Date.MinValue.
    ''' </summary>
    Private m_Grnnumber As Integer

    ''' <summary>
    ''' Each m_ field here is written in only two places in this class: its own property setter and
    ''' SetFieldValuesToFieldMembers. Only its own getter reads it. These fields are Private, so a
    ''' derived class cannot assign them directly. It must go through the properties, which apply
    ''' the IsAffected and ExpressionParams checks, or through the base loader.
    ''' </summary>
    Private m_Grndate As Date

    Private m_Batchcode As Integer

    Private m_Productcode As Integer

    Private m_Stockreceived As Double

    Private m_Purchaseunit As Double

    Private m_Purchaseprice As Double

    Private m_Saleunit As Double

    Private m_Saleprice As Double

    Private m_Totalamount As Double

    Private m_Totaltax As Double

    Private m_Batchdescription As String

    Private m_Purchasetaxcode As Integer

    Private m_Salestaxcode As Integer

    Private m_Schedulecode As Integer

    Private m_Taxid As Integer

    Private m_Expirydate As Date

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

    Private m_Lastreceiveddate As Date

    Private m_LastGRNNo As Integer

    Private m_Locationid As Integer

    Private m_Invstatus As String

    ''' <summary>
    ''' m_Cstamount is the only Single field. Both writes to it already carry a Single, the setter's
    ''' parameter and the CSng in the loader. Its precision is therefore fixed before the value
    ''' lands here.
    ''' </summary>
    Private m_Cstamount As Single

    Private m_TaxonMRP As Double

    Private m_Tngstamount As Double

    Private m_SconST As Double

    Private m_ModifyNumber As Integer

    Private m_Averagediscount As Double

    Private m_POId As Integer

    Private m_ConvFactor As Double

    Private m_FreeQty As Double

    Private m_RetailPrice As Double

    Private m_ConsumerOffer As String

    Private m_SubLocation As String

    Private m_FSF As Double

    Private m_MfrDate As Date

    ''' <summary>
    ''' m_ReturnType is one of five Byte fields, with m_SeriesTransID, m_TempSaveTag, m_SplitLevel
    ''' and m_BatchLocked. Each is written only through a Byte parameter or a CByte conversion.
    ''' </summary>
    Private m_ReturnType As Byte

    Private m_MainProductCode As Integer

    Private m_FreeProductCode As Integer

    Private m_SchemeGroupId As Integer

    Private m_ReferenceNumber As String

    Private m_ReferenceDate As Date

    Private m_SeriesTransID As Byte

    Private m_TempSaveTag As Byte

    ''' <summary>
    ''' m_DcSaveTag is one of four Boolean fields, with m_TransItSaveTag, m_POBased and
    ''' m_TransactionValidity. Each starts False, and only a non-NULL column or an explicit set
    ''' changes it.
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

    Private m_FreeTag As Integer

    Private m_SchemeTag As Integer

    Private m_FreeProductGroupId As Integer

    Private m_FreeVat As Double

    Private m_TotalNet As Double

    Private m_Id As Integer

    Private m_RackCode As Integer

    Private m_FreeSchemeCode As Integer

    Private m_ProductDiscPercent As Double

    Private m_OrderQuantity As Double

    Private m_SplitLevel As Byte

    Private m_POBased As Boolean

    Private m_TransactionValidity As Boolean

    Private m_BatchLocked As Byte

    Private m_BatchReleasedDate As Date

    Private m_BatchReleasedUser As String
#End Region

#Region "Property Members"
    Public Property Grnnumber() As Integer
        Get
            ' The getter checks IsAffected too. Once IsAffected is True, even the last loaded
            ' value cannot be read.
            If IsAffected = False Then
                ' The getter never looks at ExpressionParams. If an expression entry exists for
                ' Grnnumber, this still returns m_Grnnumber, the last value loaded or plainly set,
                ' and not any result of that expression.
                Return m_Grnnumber
            Else
                ' Throws instead of returning m_Grnnumber, so callers never see a value left
                ' over while IsAffected is True.
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams. When both conditions hold, the
            ' caller gets NoCurrentMTransitDetailException, never ExpressionFoundException.
            If IsAffected = False Then
                ' The "@param_Grnnumber" literal here must match the one written to
                ' AssignmentParams below, character for character. The two are separate
                ' literals, so changing one without the other breaks the link between them. A
                ' field that already has an entry in ExpressionParams cannot also be given a
                ' plain value through this setter.
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    ' The exception gets the field name, not the "@param_" key. That is the
                    ' same string used as the DirtyFields key.
                    Throw (New ExpressionFoundException("Grnnumber"))
                Else
                    ' The field is written only after both checks pass. A refused set leaves
                    ' the old value in place and adds nothing to DirtyFields or
                    ' AssignmentParams.
                    m_Grnnumber = Value
                    ' The DirtyFields key and value are both the field name, which is also the
                    ' column name the loader uses. A second set of the same property writes to
                    ' the same key. Nothing compares the new value with the old one, so
                    ' setting the value just loaded still marks the field dirty.
                    DirtyFields.Item("Grnnumber") = "Grnnumber"
                    ' The value goes in as given under the "@param_" key, and a repeat set
                    ' writes to that same key. Neither this setter nor any other checks range
                    ' or sign.
                    AssignmentParams.Item("@param_Grnnumber") = Value
                End If
            Else
                ' Reached only when IsAffected is True. Nothing is stored or recorded.
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so an unset or NULL-loaded Grndate reads as Date.MinValue, never
    ''' Nothing.
    ''' </summary>
    Public Property Grndate() As Date
        Get
            ' Reading has no side effects. It adds nothing to DirtyFields or AssignmentParams, so
            ' reads between sets leave the recorded changes as they were.
            If IsAffected = False Then
                Return m_Grndate
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Grndate") Then
                    Throw (New ExpressionFoundException("Grndate"))
                Else
                    ' Date carries a time of day as well as a date. A value with a time part is
                    ' stored and recorded with that time, and nothing here truncates it to
                    ' midnight.
                    m_Grndate = Value
                    DirtyFields.Item("Grndate") = "Grndate"
                    ' An explicit Date.MinValue is recorded here like any other date. An untouched
                    ' Grndate reads the same Date.MinValue but gets no AssignmentParams entry from
                    ' this class, so the two cases differ only in what is recorded.
                    AssignmentParams.Item("@param_Grndate") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Batchcode() As Integer
        Get
            ' Every getter opens with this same IsAffected guard. Once IsAffected is True, the
            ' first property a caller reads throws, whichever property it is.
            If IsAffected = False Then
                Return m_Batchcode
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Batchcode") Then
                    Throw (New ExpressionFoundException("Batchcode"))
                Else
                    ' Example: setting Batchcode to 10 and then to 12 leaves m_Batchcode at 12, a
                    ' single DirtyFields entry "Batchcode", and "@param_Batchcode" holding 12. The
                    ' earlier 10 is kept nowhere in this class.
                    m_Batchcode = Value
                    DirtyFields.Item("Batchcode") = "Batchcode"
                    AssignmentParams.Item("@param_Batchcode") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Productcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Productcode
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw (New ExpressionFoundException("Productcode"))
                Else
                    ' Setting Productcode to 0 is different from never setting it. Both read back
                    ' as 0, but only the explicit set puts "Productcode" in DirtyFields and 0
                    ' under "@param_Productcode".
                    m_Productcode = Value
                    DirtyFields.Item("Productcode") = "Productcode"
                    ' SetFieldValuesToFieldMembers writes only the m_ fields and does not touch
                    ' this entry. Example: set Productcode to 5, then load a row whose Productcode
                    ' is 9. The getter now returns 9, while "@param_Productcode" still holds 5.
                    AssignmentParams.Item("@param_Productcode") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stockreceived is a Double, so fractional quantities are kept as given. No check ties it
    ''' to DueQty or OrderQuantity.
    ''' </summary>
    Public Property Stockreceived() As Double
        Get
            If IsAffected = False Then
                Return m_Stockreceived
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Stockreceived") Then
                    Throw (New ExpressionFoundException("Stockreceived"))
                Else
                    ' Any Double passes, including negatives, NaN and both infinities. Each is
                    ' stored in m_Stockreceived and recorded under "@param_Stockreceived"
                    ' unchanged.
                    m_Stockreceived = Value
                    DirtyFields.Item("Stockreceived") = "Stockreceived"
                    AssignmentParams.Item("@param_Stockreceived") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Purchaseunit() As Double
        Get
            If IsAffected = False Then
                Return m_Purchaseunit
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Purchaseunit") Then
                    Throw (New ExpressionFoundException("Purchaseunit"))
                Else
                    ' The field write, the DirtyFields write and the AssignmentParams write are
                    ' three separate steps. If either of the last two throws, m_Purchaseunit
                    ' already holds the new value while the change is only partly recorded.
                    m_Purchaseunit = Value
                    DirtyFields.Item("Purchaseunit") = "Purchaseunit"
                    AssignmentParams.Item("@param_Purchaseunit") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Purchaseprice() As Double
        Get
            If IsAffected = False Then
                Return m_Purchaseprice
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Purchaseprice") Then
                    Throw (New ExpressionFoundException("Purchaseprice"))
                Else
                    ' Setting Purchaseprice changes only m_Purchaseprice and its own two entries.
                    ' Purchaseunit, Itemcost and Totalamount keep their values, so any figure
                    ' derived from the price elsewhere must be set separately.
                    m_Purchaseprice = Value
                    DirtyFields.Item("Purchaseprice") = "Purchaseprice"
                    AssignmentParams.Item("@param_Purchaseprice") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Saleunit() As Double
        Get
            If IsAffected = False Then
                Return m_Saleunit
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Saleunit") Then
                    Throw (New ExpressionFoundException("Saleunit"))
                Else
                    ' Saleunit and Purchaseunit are separate Doubles. Nothing here converts one
                    ' into the other through ConvFactor, so changing one leaves the other as it
                    ' was.
                    m_Saleunit = Value
                    DirtyFields.Item("Saleunit") = "Saleunit"
                    AssignmentParams.Item("@param_Saleunit") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Saleprice() As Double
        Get
            If IsAffected = False Then
                Return m_Saleprice
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Saleprice") Then
                    Throw (New ExpressionFoundException("Saleprice"))
                Else
                    ' Saleprice is not compared with MRP, RetailPrice or Purchaseprice. A sale
                    ' price above MRP or below cost is stored and recorded as given.
                    m_Saleprice = Value
                    DirtyFields.Item("Saleprice") = "Saleprice"
                    AssignmentParams.Item("@param_Saleprice") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Totalamount is stored as given. Nothing here derives it from the prices, quantities or
    ''' taxes.
    ''' </summary>
    Public Property Totalamount() As Double
        Get
            ' Two fresh objects return 0 here in different cases: one whose Totalamount column was
            ' NULL and one set to 0. The getter alone cannot tell a missing total from a zero
            ' total.
            If IsAffected = False Then
                Return m_Totalamount
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Totalamount") Then
                    Throw (New ExpressionFoundException("Totalamount"))
                Else
                    m_Totalamount = Value
                    DirtyFields.Item("Totalamount") = "Totalamount"
                    AssignmentParams.Item("@param_Totalamount") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Totaltax is stored as given and is never recomputed from Taxamount or the tax codes.
    ''' </summary>
    Public Property Totaltax() As Double
        Get
            If IsAffected = False Then
                Return m_Totaltax
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Totaltax") Then
                    Throw (New ExpressionFoundException("Totaltax"))
                Else
                    m_Totaltax = Value
                    DirtyFields.Item("Totaltax") = "Totaltax"
                    ' SetFieldValuesToFieldMembers overwrites m_Totaltax but does not touch this
                    ' entry. After a load, the getter and "@param_Totaltax" can hold different
                    ' values until Totaltax is set again.
                    AssignmentParams.Item("@param_Totaltax") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Batchdescription can be Nothing after a NULL load or a Nothing assignment. The setter
    ''' stores and records Nothing like any other value.
    ''' </summary>
    Public Property Batchdescription() As String
        Get
            If IsAffected = False Then
                Return m_Batchdescription
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Batchdescription") Then
                    Throw (New ExpressionFoundException("Batchdescription"))
                Else
                    ' Nothing and an empty string are stored as two distinct values, and neither
                    ' is replaced with the other. Leading and trailing spaces in a non-empty value
                    ' are kept as given, with no trimming.
                    m_Batchdescription = Value
                    DirtyFields.Item("Batchdescription") = "Batchdescription"
                    AssignmentParams.Item("@param_Batchdescription") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Purchasetaxcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Purchasetaxcode
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Purchasetaxcode") Then
                    Throw (New ExpressionFoundException("Purchasetaxcode"))
                Else
                    ' Purchasetaxcode is a plain Integer. Nothing here looks it up or checks it
                    ' against Taxid or Salestaxcode.
                    m_Purchasetaxcode = Value
                    DirtyFields.Item("Purchasetaxcode") = "Purchasetaxcode"
                    AssignmentParams.Item("@param_Purchasetaxcode") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Salestaxcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Salestaxcode
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Salestaxcode") Then
                    Throw (New ExpressionFoundException("Salestaxcode"))
                Else
                    ' Salestaxcode and Purchasetaxcode share no state. Setting one never marks the
                    ' other dirty or changes its parameter entry.
                    m_Salestaxcode = Value
                    DirtyFields.Item("Salestaxcode") = "Salestaxcode"
                    AssignmentParams.Item("@param_Salestaxcode") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Schedulecode() As Integer
        Get
            If IsAffected = False Then
                Return m_Schedulecode
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Schedulecode") Then
                    Throw (New ExpressionFoundException("Schedulecode"))
                Else
                    ' Schedulecode accepts any Integer, negatives included. There is no lookup and
                    ' no range check.
                    m_Schedulecode = Value
                    DirtyFields.Item("Schedulecode") = "Schedulecode"
                    AssignmentParams.Item("@param_Schedulecode") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Taxid() As Integer
        Get
            If IsAffected = False Then
                Return m_Taxid
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Taxid") Then
                    Throw (New ExpressionFoundException("Taxid"))
                Else
                    ' Taxid is independent of the two tax code fields and of Taxamount. Setting it
                    ' recomputes nothing and changes no other field's entries.
                    m_Taxid = Value
                    DirtyFields.Item("Taxid") = "Taxid"
                    AssignmentParams.Item("@param_Taxid") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing compares Expirydate with MfrDate or Grndate. Any date is stored as given.
    ''' </summary>
    Public Property Expirydate() As Date
        Get
            If IsAffected = False Then
                Return m_Expirydate
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Expirydate") Then
                    Throw (New ExpressionFoundException("Expirydate"))
                Else
                    ' This setter refuses a value only through the IsAffected and ExpressionParams
                    ' checks, like every other setter here, and never because of the value itself.
                    ' Even Date.MaxValue is stored and recorded.
                    m_Expirydate = Value
                    DirtyFields.Item("Expirydate") = "Expirydate"
                    AssignmentParams.Item("@param_Expirydate") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Itemcost() As Double
        Get
            If IsAffected = False Then
                Return m_Itemcost
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Itemcost") Then
                    Throw (New ExpressionFoundException("Itemcost"))
                Else
                    ' Itemcost stays as set when Purchaseprice, Taxamount or DiscountAmount change
                    ' later, because none of those setters writes m_Itemcost.
                    m_Itemcost = Value
                    DirtyFields.Item("Itemcost") = "Itemcost"
                    AssignmentParams.Item("@param_Itemcost") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Taxamount() As Double
        Get
            If IsAffected = False Then
                Return m_Taxamount
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Taxamount") Then
                    Throw (New ExpressionFoundException("Taxamount"))
                Else
                    ' Taxamount and Totaltax are separate fields. Setting Taxamount leaves
                    ' m_Totaltax and "@param_Totaltax" untouched.
                    m_Taxamount = Value
                    DirtyFields.Item("Taxamount") = "Taxamount"
                    AssignmentParams.Item("@param_Taxamount") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property MRP() As Double
        Get
            If IsAffected = False Then
                Return m_MRP
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw (New ExpressionFoundException("MRP"))
                Else
                    ' MRP is stored as given. TaxonMRP is a separate field, and nothing here
                    ' derives it from MRP.
                    m_MRP = Value
                    DirtyFields.Item("MRP") = "MRP"
                    AssignmentParams.Item("@param_MRP") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Surchargebeforetax() As Double
        Get
            If IsAffected = False Then
                Return m_Surchargebeforetax
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
                    Throw (New ExpressionFoundException("Surchargebeforetax"))
                Else
                    ' Surchargebeforetax and Surchargeaftertax are independent. Setting either
                    ' leaves the other, Taxamount and Totaltax as they were.
                    m_Surchargebeforetax = Value
                    DirtyFields.Item("Surchargebeforetax") = "Surchargebeforetax"
                    AssignmentParams.Item("@param_Surchargebeforetax") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Surchargeaftertax() As Double
        Get
            If IsAffected = False Then
                Return m_Surchargeaftertax
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
                    Throw (New ExpressionFoundException("Surchargeaftertax"))
                Else
                    m_Surchargeaftertax = Value
                    DirtyFields.Item("Surchargeaftertax") = "Surchargeaftertax"
                    AssignmentParams.Item("@param_Surchargeaftertax") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Margin() As Double
        Get
            If IsAffected = False Then
                Return m_Margin
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw (New ExpressionFoundException("Margin"))
                Else
                    ' Margin, MarginOnCost and MarginOnSale are three separate fields. Nothing
                    ' here derives any of them from Itemcost or Saleprice, so they can disagree
                    ' with each other and with the prices.
                    m_Margin = Value
                    DirtyFields.Item("Margin") = "Margin"
                    AssignmentParams.Item("@param_Margin") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property MarginOnCost() As Double
        Get
            If IsAffected = False Then
                Return m_MarginOnCost
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
                    Throw (New ExpressionFoundException("MarginOnCost"))
                Else
                    m_MarginOnCost = Value
                    DirtyFields.Item("MarginOnCost") = "MarginOnCost"
                    AssignmentParams.Item("@param_MarginOnCost") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property MarginOnSale() As Double
        Get
            If IsAffected = False Then
                Return m_MarginOnSale
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
                    Throw (New ExpressionFoundException("MarginOnSale"))
                Else
                    m_MarginOnSale = Value
                    DirtyFields.Item("MarginOnSale") = "MarginOnSale"
                    AssignmentParams.Item("@param_MarginOnSale") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property DueQty() As Double
        Get
            If IsAffected = False Then
                Return m_DueQty
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DueQty") Then
                    Throw (New ExpressionFoundException("DueQty"))
                Else
                    ' DueQty is not reduced when Stockreceived or FreeQty changes. Each quantity
                    ' moves only through its own setter or through the loader.
                    m_DueQty = Value
                    DirtyFields.Item("DueQty") = "DueQty"
                    AssignmentParams.Item("@param_DueQty") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property DiscountAmount() As Double
        Get
            If IsAffected = False Then
                Return m_DiscountAmount
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscountAmount") Then
                    Throw (New ExpressionFoundException("DiscountAmount"))
                Else
                    ' A DiscountAmount larger than Totalamount is accepted, because no comparison
                    ' is made between the two.
                    m_DiscountAmount = Value
                    DirtyFields.Item("DiscountAmount") = "DiscountAmount"
                    AssignmentParams.Item("@param_DiscountAmount") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property ExiseDuty() As Double
        Get
            If IsAffected = False Then
                Return m_ExiseDuty
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ExiseDuty") Then
                    Throw (New ExpressionFoundException("ExiseDuty"))
                Else
                    ' The ExiseDuty spelling appears in three literals that must match: the
                    ' DirtyFields key here, "@param_ExiseDuty" below, and the column name in the
                    ' loader. Changing it in only one of them breaks the link with the other two.
                    m_ExiseDuty = Value
                    DirtyFields.Item("ExiseDuty") = "ExiseDuty"
                    AssignmentParams.Item("@param_ExiseDuty") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Lastreceiveddate() As Date
        Get
            If IsAffected = False Then
                Return m_Lastreceiveddate
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Lastreceiveddate") Then
                    Throw (New ExpressionFoundException("Lastreceiveddate"))
                Else
                    ' Lastreceiveddate is not compared with Grndate. A date before or after it is
                    ' stored as given.
                    m_Lastreceiveddate = Value
                    DirtyFields.Item("Lastreceiveddate") = "Lastreceiveddate"
                    AssignmentParams.Item("@param_Lastreceiveddate") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property LastGRNNo() As Integer
        Get
            If IsAffected = False Then
                Return m_LastGRNNo
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastGRNNo") Then
                    Throw (New ExpressionFoundException("LastGRNNo"))
                Else
                    ' LastGRNNo is set independently of Grnnumber. Nothing here copies one into
                    ' the other.
                    m_LastGRNNo = Value
                    DirtyFields.Item("LastGRNNo") = "LastGRNNo"
                    AssignmentParams.Item("@param_LastGRNNo") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Locationid() As Integer
        Get
            If IsAffected = False Then
                Return m_Locationid
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw (New ExpressionFoundException("Locationid"))
                Else
                    ' Setting Locationid changes only Locationid. SubLocation and RackCode keep
                    ' their values.
                    m_Locationid = Value
                    DirtyFields.Item("Locationid") = "Locationid"
                    AssignmentParams.Item("@param_Locationid") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Invstatus can be Nothing after a NULL load, like the other String fields.
    ''' </summary>
    Public Property Invstatus() As String
        Get
            If IsAffected = False Then
                Return m_Invstatus
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Invstatus") Then
                    Throw (New ExpressionFoundException("Invstatus"))
                Else
                    ' Invstatus is stored exactly as given. No fixed set of status strings is
                    ' enforced, and case and spaces are kept.
                    m_Invstatus = Value
                    DirtyFields.Item("Invstatus") = "Invstatus"
                    AssignmentParams.Item("@param_Invstatus") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cstamount is Single, while the amounts around it are Double. Assigning a Double here
    ''' narrows it to about seven significant digits before it reaches AssignmentParams.
    ''' </summary>
    Public Property Cstamount() As Single
        Get
            If IsAffected = False Then
                Return m_Cstamount
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Single)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cstamount") Then
                    ' ExpressionParams is checked before narrowing matters. A refused set
                    ' throws whatever value was passed.
                    Throw (New ExpressionFoundException("Cstamount"))
                Else
                    ' The value is already a Single when it reaches the setter, so any digits it
                    ' lost were lost at the call. m_Cstamount and "@param_Cstamount" receive the
                    ' same narrowed number.
                    m_Cstamount = Value
                    DirtyFields.Item("Cstamount") = "Cstamount"
                    AssignmentParams.Item("@param_Cstamount") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property TaxonMRP() As Double
        Get
            If IsAffected = False Then
                Return m_TaxonMRP
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TaxonMRP") Then
                    Throw (New ExpressionFoundException("TaxonMRP"))
                Else
                    ' TaxonMRP is not recomputed when MRP or any tax code changes. It holds only
                    ' what was loaded or set here.
                    m_TaxonMRP = Value
                    DirtyFields.Item("TaxonMRP") = "TaxonMRP"
                    AssignmentParams.Item("@param_TaxonMRP") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Tngstamount() As Double
        Get
            If IsAffected = False Then
                Return m_Tngstamount
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Tngstamount") Then
                    Throw (New ExpressionFoundException("Tngstamount"))
                Else
                    ' Tngstamount, Cstamount and SconST are set separately, and none of them is
                    ' added into Totaltax or TotalNet by this class.
                    m_Tngstamount = Value
                    DirtyFields.Item("Tngstamount") = "Tngstamount"
                    AssignmentParams.Item("@param_Tngstamount") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property SconST() As Double
        Get
            If IsAffected = False Then
                Return m_SconST
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SconST") Then
                    Throw (New ExpressionFoundException("SconST"))
                Else
                    m_SconST = Value
                    DirtyFields.Item("SconST") = "SconST"
                    AssignmentParams.Item("@param_SconST") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifyNumber is set like any other field. Nothing here increments it or compares it with
    ''' the stored row.
    ''' </summary>
    Public Property ModifyNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_ModifyNumber
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifyNumber") Then
                    Throw (New ExpressionFoundException("ModifyNumber"))
                Else
                    ' Any Integer is accepted. A lower or equal ModifyNumber is recorded just as
                    ' readily as a higher one.
                    m_ModifyNumber = Value
                    DirtyFields.Item("ModifyNumber") = "ModifyNumber"
                    AssignmentParams.Item("@param_ModifyNumber") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Averagediscount() As Double
        Get
            If IsAffected = False Then
                Return m_Averagediscount
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Averagediscount") Then
                    Throw (New ExpressionFoundException("Averagediscount"))
                Else
                    ' Averagediscount is stored as given. It is not recalculated from
                    ' DiscountAmount or ProductDiscPercent.
                    m_Averagediscount = Value
                    DirtyFields.Item("Averagediscount") = "Averagediscount"
                    AssignmentParams.Item("@param_Averagediscount") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' POId and POBased are separate fields, and nothing keeps them consistent.
    ''' </summary>
    Public Property POId() As Integer
        Get
            If IsAffected = False Then
                Return m_POId
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_POId") Then
                    Throw (New ExpressionFoundException("POId"))
                Else
                    ' A fresh object also holds 0 here before any load or set. Reading 0 therefore
                    ' does not show whether POId was ever loaded or set.
                    m_POId = Value
                    DirtyFields.Item("POId") = "POId"
                    AssignmentParams.Item("@param_POId") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConvFactor is stored as given, and nothing here rejects zero or a negative value.
    ''' </summary>
    Public Property ConvFactor() As Double
        Get
            If IsAffected = False Then
                Return m_ConvFactor
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ConvFactor") Then
                    Throw (New ExpressionFoundException("ConvFactor"))
                Else
                    ' A ConvFactor of 0 is accepted. Any code that divides by the value read from
                    ' this property must handle 0 itself.
                    m_ConvFactor = Value
                    DirtyFields.Item("ConvFactor") = "ConvFactor"
                    AssignmentParams.Item("@param_ConvFactor") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeQty has no sign or range check, like every other quantity here. A negative value is
    ''' stored and recorded.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If IsAffected = False Then
                Return m_FreeQty
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw (New ExpressionFoundException("FreeQty"))
                Else
                    ' FreeQty is not added into Stockreceived, BulkQty or LooseQty. Each quantity
                    ' keeps its own value and its own parameter entry.
                    m_FreeQty = Value
                    DirtyFields.Item("FreeQty") = "FreeQty"
                    AssignmentParams.Item("@param_FreeQty") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property RetailPrice() As Double
        Get
            If IsAffected = False Then
                Return m_RetailPrice
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_RetailPrice") Then
                    Throw (New ExpressionFoundException("RetailPrice"))
                Else
                    ' RetailPrice, Saleprice and MRP are three separate prices, and no order among
                    ' them is enforced.
                    m_RetailPrice = Value
                    DirtyFields.Item("RetailPrice") = "RetailPrice"
                    AssignmentParams.Item("@param_RetailPrice") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property ConsumerOffer() As String
        Get
            If IsAffected = False Then
                Return m_ConsumerOffer
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
                    Throw (New ExpressionFoundException("ConsumerOffer"))
                Else
                    ' ConsumerOffer can hold Nothing, an empty string or any text, like the other
                    ' String properties. It is recorded exactly as passed.
                    m_ConsumerOffer = Value
                    DirtyFields.Item("ConsumerOffer") = "ConsumerOffer"
                    AssignmentParams.Item("@param_ConsumerOffer") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property SubLocation() As String
        Get
            If IsAffected = False Then
                Return m_SubLocation
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SubLocation") Then
                    Throw (New ExpressionFoundException("SubLocation"))
                Else
                    ' SubLocation is free text. It is not checked against Locationid or RackCode.
                    m_SubLocation = Value
                    DirtyFields.Item("SubLocation") = "SubLocation"
                    AssignmentParams.Item("@param_SubLocation") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property FSF() As Double
        Get
            If IsAffected = False Then
                Return m_FSF
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw (New ExpressionFoundException("FSF"))
                Else
                    ' FSF is a plain Double with the same setter rules as the other amounts.
                    ' Nothing here links it to another field.
                    m_FSF = Value
                    DirtyFields.Item("FSF") = "FSF"
                    AssignmentParams.Item("@param_FSF") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property MfrDate() As Date
        Get
            If IsAffected = False Then
                Return m_MfrDate
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MfrDate") Then
                    Throw (New ExpressionFoundException("MfrDate"))
                Else
                    ' MfrDate keeps any time part it carries and is not compared with Expirydate
                    ' or Grndate.
                    m_MfrDate = Value
                    DirtyFields.Item("MfrDate") = "MfrDate"
                    AssignmentParams.Item("@param_MfrDate") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Byte range is 0 to 255. The loader's CByte throws on a stored value outside it, and
    ''' a caller cannot pass a value outside it either.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If IsAffected = False Then
                Return m_ReturnType
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReturnType") Then
                    Throw (New ExpressionFoundException("ReturnType"))
                Else
                    ' The setter takes a Byte, so a caller holding a wider number must convert it
                    ' first. Any overflow from that conversion happens at the call site, before
                    ' this body runs.
                    m_ReturnType = Value
                    DirtyFields.Item("ReturnType") = "ReturnType"
                    AssignmentParams.Item("@param_ReturnType") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property MainProductCode() As Integer
        Get
            If IsAffected = False Then
                Return m_MainProductCode
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MainProductCode") Then
                    Throw (New ExpressionFoundException("MainProductCode"))
                Else
                    ' MainProductCode, FreeProductCode and Productcode are separate Integers.
                    ' Nothing here requires them to match or to differ.
                    m_MainProductCode = Value
                    DirtyFields.Item("MainProductCode") = "MainProductCode"
                    AssignmentParams.Item("@param_MainProductCode") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property FreeProductCode() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeProductCode
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
                    Throw (New ExpressionFoundException("FreeProductCode"))
                Else
                    m_FreeProductCode = Value
                    DirtyFields.Item("FreeProductCode") = "FreeProductCode"
                    AssignmentParams.Item("@param_FreeProductCode") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property SchemeGroupId() As Integer
        Get
            If IsAffected = False Then
                Return m_SchemeGroupId
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SchemeGroupId") Then
                    Throw (New ExpressionFoundException("SchemeGroupId"))
                Else
                    ' SchemeGroupId and FreeProductGroupId are independent. Setting one never
                    ' changes the other.
                    m_SchemeGroupId = Value
                    DirtyFields.Item("SchemeGroupId") = "SchemeGroupId"
                    AssignmentParams.Item("@param_SchemeGroupId") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property ReferenceNumber() As String
        Get
            If IsAffected = False Then
                Return m_ReferenceNumber
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw (New ExpressionFoundException("ReferenceNumber"))
                Else
                    ' ReferenceNumber and ReferenceDate are set separately, so either can be
                    ' recorded in AssignmentParams without the other.
                    m_ReferenceNumber = Value
                    DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams.Item("@param_ReferenceNumber") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property ReferenceDate() As Date
        Get
            If IsAffected = False Then
                Return m_ReferenceDate
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw (New ExpressionFoundException("ReferenceDate"))
                Else
                    m_ReferenceDate = Value
                    DirtyFields.Item("ReferenceDate") = "ReferenceDate"
                    AssignmentParams.Item("@param_ReferenceDate") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' SeriesTransID is a Byte, with the same 0 to 255 limit as ReturnType.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If IsAffected = False Then
                Return m_SeriesTransID
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw (New ExpressionFoundException("SeriesTransID"))
                Else
                    ' SeriesTransID is stored as given. It is not checked against InvoiceSeries or
                    ' TransNo.
                    m_SeriesTransID = Value
                    DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                    AssignmentParams.Item("@param_SeriesTransID") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' TempSaveTag is a Byte, not a Boolean. Values other than 0 and 1 are stored and recorded
    ''' as given.
    ''' </summary>
    Public Property TempSaveTag() As Byte
        Get
            If IsAffected = False Then
                Return m_TempSaveTag
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TempSaveTag") Then
                    Throw (New ExpressionFoundException("TempSaveTag"))
                Else
                    ' Example: setting TempSaveTag to 2 stores 2 and records 2. The value is not
                    ' folded to 1.
                    m_TempSaveTag = Value
                    DirtyFields.Item("TempSaveTag") = "TempSaveTag"
                    AssignmentParams.Item("@param_TempSaveTag") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' DcSaveTag is loaded with CBool, so any nonzero stored number reads as True. Setting it
    ''' marks it dirty even when the value is unchanged.
    ''' </summary>
    Public Property DcSaveTag() As Boolean
        Get
            If IsAffected = False Then
                Return m_DcSaveTag
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DcSaveTag") Then
                    Throw (New ExpressionFoundException("DcSaveTag"))
                Else
                    ' The Boolean itself goes into AssignmentParams. This class does not decide
                    ' how it is written to the stored column.
                    m_DcSaveTag = Value
                    DirtyFields.Item("DcSaveTag") = "DcSaveTag"
                    AssignmentParams.Item("@param_DcSaveTag") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' BulkQty and LooseQty are set independently. Nothing here keeps them in step with
    ''' Stockreceived or ConvFactor.
    ''' </summary>
    Public Property BulkQty() As Double
        Get
            If IsAffected = False Then
                Return m_BulkQty
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BulkQty") Then
                    Throw (New ExpressionFoundException("BulkQty"))
                Else
                    ' Example: setting BulkQty to 2 while ConvFactor is 12 leaves LooseQty and
                    ' Stockreceived as they were. Nothing here multiplies 2 by 12.
                    m_BulkQty = Value
                    DirtyFields.Item("BulkQty") = "BulkQty"
                    AssignmentParams.Item("@param_BulkQty") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property LooseQty() As Double
        Get
            If IsAffected = False Then
                Return m_LooseQty
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LooseQty") Then
                    Throw (New ExpressionFoundException("LooseQty"))
                Else
                    m_LooseQty = Value
                    DirtyFields.Item("LooseQty") = "LooseQty"
                    AssignmentParams.Item("@param_LooseQty") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Rate1() As Double
        Get
            If IsAffected = False Then
                Return m_Rate1
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rate1") Then
                    Throw (New ExpressionFoundException("Rate1"))
                Else
                    ' Rate1 and Rate2 are separate Doubles, set independently and with no link to
                    ' the other prices.
                    m_Rate1 = Value
                    DirtyFields.Item("Rate1") = "Rate1"
                    AssignmentParams.Item("@param_Rate1") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property Rate2() As Double
        Get
            If IsAffected = False Then
                Return m_Rate2
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rate2") Then
                    Throw (New ExpressionFoundException("Rate2"))
                Else
                    m_Rate2 = Value
                    DirtyFields.Item("Rate2") = "Rate2"
                    AssignmentParams.Item("@param_Rate2") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserName is stored as given, and Nothing is allowed.
    ''' </summary>
    Public Property UserName() As String
        Get
            If IsAffected = False Then
                Return m_UserName
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw (New ExpressionFoundException("UserName"))
                Else
                    ' UserName is not filled in from any session or connection here. It holds only
                    ' what was loaded or set.
                    m_UserName = Value
                    DirtyFields.Item("UserName") = "UserName"
                    AssignmentParams.Item("@param_UserName") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property InvoiceSeries() As String
        Get
            If IsAffected = False Then
                Return m_InvoiceSeries
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw (New ExpressionFoundException("InvoiceSeries"))
                Else
                    ' InvoiceSeries is free text stored as given, with no check against
                    ' SeriesTransID.
                    m_InvoiceSeries = Value
                    DirtyFields.Item("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams.Item("@param_InvoiceSeries") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransItSaveTag follows the same CBool rule as DcSaveTag when loaded.
    ''' </summary>
    Public Property TransItSaveTag() As Boolean
        Get
            If IsAffected = False Then
                Return m_TransItSaveTag
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransItSaveTag") Then
                    Throw (New ExpressionFoundException("TransItSaveTag"))
                Else
                    ' Setting TransItSaveTag does not change DcSaveTag or TempSaveTag. Each save
                    ' flag has its own field and its own entries.
                    m_TransItSaveTag = Value
                    DirtyFields.Item("TransItSaveTag") = "TransItSaveTag"
                    AssignmentParams.Item("@param_TransItSaveTag") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransNo is a String, unlike the numeric Grnnumber. It can be Nothing after a NULL load.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If IsAffected = False Then
                Return m_TransNo
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw (New ExpressionFoundException("TransNo"))
                Else
                    ' TransNo may hold text that is not a number. It is stored and recorded as a
                    ' String either way.
                    m_TransNo = Value
                    DirtyFields.Item("TransNo") = "TransNo"
                    AssignmentParams.Item("@param_TransNo") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property FreeTag() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeTag
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeTag") Then
                    Throw (New ExpressionFoundException("FreeTag"))
                Else
                    ' FreeTag is an Integer, so values other than 0 and 1 are stored as given.
                    m_FreeTag = Value
                    DirtyFields.Item("FreeTag") = "FreeTag"
                    AssignmentParams.Item("@param_FreeTag") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property SchemeTag() As Integer
        Get
            If IsAffected = False Then
                Return m_SchemeTag
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SchemeTag") Then
                    Throw (New ExpressionFoundException("SchemeTag"))
                Else
                    ' SchemeTag is an Integer like FreeTag and is not limited to 0 and 1.
                    m_SchemeTag = Value
                    DirtyFields.Item("SchemeTag") = "SchemeTag"
                    AssignmentParams.Item("@param_SchemeTag") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property FreeProductGroupId() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeProductGroupId
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeProductGroupId") Then
                    Throw (New ExpressionFoundException("FreeProductGroupId"))
                Else
                    ' FreeProductGroupId is independent of FreeProductCode and SchemeGroupId.
                    m_FreeProductGroupId = Value
                    DirtyFields.Item("FreeProductGroupId") = "FreeProductGroupId"
                    AssignmentParams.Item("@param_FreeProductGroupId") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property FreeVat() As Double
        Get
            If IsAffected = False Then
                Return m_FreeVat
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeVat") Then
                    Throw (New ExpressionFoundException("FreeVat"))
                Else
                    ' FreeVat is stored as given. It is not derived from FreeQty or any tax field.
                    m_FreeVat = Value
                    DirtyFields.Item("FreeVat") = "FreeVat"
                    AssignmentParams.Item("@param_FreeVat") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalNet is stored as given. Nothing here derives it from Totalamount or Totaltax.
    ''' </summary>
    Public Property TotalNet() As Double
        Get
            If IsAffected = False Then
                Return m_TotalNet
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw (New ExpressionFoundException("TotalNet"))
                Else
                    m_TotalNet = Value
                    DirtyFields.Item("TotalNet") = "TotalNet"
                    AssignmentParams.Item("@param_TotalNet") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Id uses the same setter pattern as every other field. Setting it marks it dirty and puts
    ''' it in AssignmentParams, and nothing here makes it read-only.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If IsAffected = False Then
                Return m_Id
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw (New ExpressionFoundException("Id"))
                Else
                    ' Changing Id here changes only m_Id and its two entries. Nothing in this
                    ' class reloads the record or moves it to another row.
                    m_Id = Value
                    DirtyFields.Item("Id") = "Id"
                    AssignmentParams.Item("@param_Id") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property RackCode() As Integer
        Get
            If IsAffected = False Then
                Return m_RackCode
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw (New ExpressionFoundException("RackCode"))
                Else
                    ' RackCode accepts any Integer and is not checked against Locationid.
                    m_RackCode = Value
                    DirtyFields.Item("RackCode") = "RackCode"
                    AssignmentParams.Item("@param_RackCode") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property FreeSchemeCode() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeSchemeCode
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeSchemeCode") Then
                    Throw (New ExpressionFoundException("FreeSchemeCode"))
                Else
                    ' FreeSchemeCode is independent of SchemeTag and SchemeGroupId.
                    m_FreeSchemeCode = Value
                    DirtyFields.Item("FreeSchemeCode") = "FreeSchemeCode"
                    AssignmentParams.Item("@param_FreeSchemeCode") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property ProductDiscPercent() As Double
        Get
            If IsAffected = False Then
                Return m_ProductDiscPercent
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductDiscPercent") Then
                    Throw (New ExpressionFoundException("ProductDiscPercent"))
                Else
                    ' ProductDiscPercent is not limited to 0 through 100. A value such as 150 or
                    ' -5 is stored and recorded.
                    m_ProductDiscPercent = Value
                    DirtyFields.Item("ProductDiscPercent") = "ProductDiscPercent"
                    AssignmentParams.Item("@param_ProductDiscPercent") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    Public Property OrderQuantity() As Double
        Get
            If IsAffected = False Then
                Return m_OrderQuantity
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderQuantity") Then
                    Throw (New ExpressionFoundException("OrderQuantity"))
                Else
                    ' OrderQuantity is not compared with Stockreceived or DueQty, so receiving
                    ' more than was ordered is not refused here.
                    m_OrderQuantity = Value
                    DirtyFields.Item("OrderQuantity") = "OrderQuantity"
                    AssignmentParams.Item("@param_OrderQuantity") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' SplitLevel is a Byte with the 0 to 255 limit. Its meaning is not checked here.
    ''' </summary>
    Public Property SplitLevel() As Byte
        Get
            If IsAffected = False Then
                Return m_SplitLevel
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SplitLevel") Then
                    Throw (New ExpressionFoundException("SplitLevel"))
                Else
                    ' Any SplitLevel value from 0 to 255 is stored as given.
                    m_SplitLevel = Value
                    DirtyFields.Item("SplitLevel") = "SplitLevel"
                    AssignmentParams.Item("@param_SplitLevel") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' POBased follows the CBool load rule, so any nonzero stored number reads as True.
    ''' </summary>
    Public Property POBased() As Boolean
        Get
            If IsAffected = False Then
                Return m_POBased
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_POBased") Then
                    Throw (New ExpressionFoundException("POBased"))
                Else
                    m_POBased = Value
                    DirtyFields.Item("POBased") = "POBased"
                    AssignmentParams.Item("@param_POBased") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionValidity follows the same CBool load rule as the other Boolean fields.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If IsAffected = False Then
                Return m_TransactionValidity
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw (New ExpressionFoundException("TransactionValidity"))
                Else
                    ' TransactionValidity is a plain flag here. Nothing in this class reads it to
                    ' allow or refuse any other set.
                    m_TransactionValidity = Value
                    DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                    AssignmentParams.Item("@param_TransactionValidity") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchLocked is a Byte rather than a Boolean, so any value from 0 to 255 is stored as
    ''' given.
    ''' </summary>
    Public Property BatchLocked() As Byte
        Get
            If IsAffected = False Then
                Return m_BatchLocked
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchLocked") Then
                    Throw (New ExpressionFoundException("BatchLocked"))
                Else
                    ' No setter here consults BatchLocked. A locked value does not stop Batchcode
                    ' or any other field from being set.
                    m_BatchLocked = Value
                    DirtyFields.Item("BatchLocked") = "BatchLocked"
                    AssignmentParams.Item("@param_BatchLocked") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchReleasedDate reads as Date.MinValue when unset or NULL. Nothing here links it to
    ''' BatchLocked or BatchReleasedUser.
    ''' </summary>
    Public Property BatchReleasedDate() As Date
        Get
            If IsAffected = False Then
                Return m_BatchReleasedDate
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
                    Throw (New ExpressionFoundException("BatchReleasedDate"))
                Else
                    m_BatchReleasedDate = Value
                    DirtyFields.Item("BatchReleasedDate") = "BatchReleasedDate"
                    ' BatchReleasedDate, BatchReleasedUser and BatchLocked each get their own
                    ' DirtyFields and AssignmentParams entries. Setting only some of them records
                    ' only those.
                    AssignmentParams.Item("@param_BatchReleasedDate") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchReleasedUser can be Nothing after a NULL load. Setting it never changes
    ''' BatchReleasedDate or BatchLocked.
    ''' </summary>
    Public Property BatchReleasedUser() As String
        Get
            If IsAffected = False Then
                Return m_BatchReleasedUser
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
                    Throw (New ExpressionFoundException("BatchReleasedUser"))
                Else
                    m_BatchReleasedUser = Value
                    DirtyFields.Item("BatchReleasedUser") = "BatchReleasedUser"
                    AssignmentParams.Item("@param_BatchReleasedUser") = Value
                End If
            Else
                Throw (New NoCurrentMTransitDetailException)
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Builds a record tied to Connection and an optional Transaction, with no row condition
    ''' passed to the base. It is Protected because the class is MustInherit.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' This overload passes two arguments and the one below passes four. Choosing this one
        ' gives the base no Condition and no IsLockRequired value to act on.
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so the base constructor runs before
        ' Table names this table. A derived constructor body runs after this line and sees the
        ' name set.
        Table = "MTransitDetail"
    End Sub

    ''' <summary>
    ''' Passes Condition, Connection, Transaction and IsLockRequired unchanged to the base
    ''' constructor. IsLockRequired is False unless given. This class never reads or checks
    ''' Condition itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition reaches the base before Table is set. If the base constructor reads Table
        ' while handling Condition, it sees whatever Table held before this class set it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Table is again set only after the base constructor has run with Condition. Both
        ' constructors must keep the same name here.
        Table = "MTransitDetail"
    End Sub
#End Region

#Region "Protected Methods"
    ''' <summary>
    ''' Copies one row from Reader into the backing fields. It writes the m_ fields directly and
    ''' never calls the property setters. A load therefore adds nothing to DirtyFields or
    ''' AssignmentParams, and it skips both the IsAffected and the ExpressionParams checks. The
    ''' method is Overridable, so a derived class can replace or extend what a row fills in.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The reader must already be on a row, because this method never calls Read. Columns
        ' are assigned one at a time in the order below. If one conversion fails partway, the
        ' fields before it hold the new row's values and the fields after it keep their old
        ' ones.
        Try
            ' Every column is found by name with GetOrdinal, which throws
            ' IndexOutOfRangeException when the result set has no column of that name. The
            ' query behind Reader must return all 79 columns named here, whatever order they
            ' come in. Each column name is the same literal as the property name, so renaming
            ' a property does not rename its column.
            If Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) = False Then m_Grnnumber = CInt(Reader.GetValue(Reader.GetOrdinal("Grnnumber")))
            ' A NULL column is skipped, so its field keeps what it held before. On a fresh
            ' object that is the type default: 0, False, Nothing, or Date.MinValue for dates
            ' like Grndate. On a reused object it is the value from an earlier load or set, so
            ' a NULL never clears a field.
            If Reader.IsDBNull(Reader.GetOrdinal("Grndate")) = False Then m_Grndate = CDate(Reader.GetValue(Reader.GetOrdinal("Grndate")))
            ' CInt rounds half to even, so a stored 2.5 becomes 2 and 3.5 becomes 4. A value
            ' outside the Integer range throws OverflowException. The same holds for every
            ' CInt column below.
            If Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) = False Then m_Batchcode = CInt(Reader.GetValue(Reader.GetOrdinal("Batchcode")))
            ' Each non-NULL column costs two GetOrdinal lookups by name, one for IsDBNull and one
            ' for GetValue, plus the conversion. The result set may carry extra columns, and those
            ' are never read.
            If Reader.IsDBNull(Reader.GetOrdinal("Productcode")) = False Then m_Productcode = CInt(Reader.GetValue(Reader.GetOrdinal("Productcode")))
            ' CDbl converts whatever numeric type the provider returns. If that is Decimal,
            ' only about 15 to 17 significant digits survive the conversion to Double.
            If Reader.IsDBNull(Reader.GetOrdinal("Stockreceived")) = False Then m_Stockreceived = CDbl(Reader.GetValue(Reader.GetOrdinal("Stockreceived")))
            ' CDbl also accepts a numeric string from the provider and parses it with the current
            ' culture. A string column can therefore load differently, or throw
            ' InvalidCastException, on machines whose decimal separator differs.
            If Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) = False Then m_Purchaseunit = CDbl(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")))
            If Reader.IsDBNull(Reader.GetOrdinal("Purchaseprice")) = False Then m_Purchaseprice = CDbl(Reader.GetValue(Reader.GetOrdinal("Purchaseprice")))
            If Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) = False Then m_Saleunit = CDbl(Reader.GetValue(Reader.GetOrdinal("Saleunit")))
            If Reader.IsDBNull(Reader.GetOrdinal("Saleprice")) = False Then m_Saleprice = CDbl(Reader.GetValue(Reader.GetOrdinal("Saleprice")))
            ' Example: a stored Decimal 0.1 becomes the nearest Double. A later sum such as 0.1 +
            ' 0.2 then compares unequal to 0.3.
            If Reader.IsDBNull(Reader.GetOrdinal("Totalamount")) = False Then m_Totalamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Totalamount")))
            If Reader.IsDBNull(Reader.GetOrdinal("Totaltax")) = False Then m_Totaltax = CDbl(Reader.GetValue(Reader.GetOrdinal("Totaltax")))
            ' A NULL Batchdescription leaves the field Nothing on a fresh object. Every CStr
            ' column below behaves the same way, so readers of these string properties must
            ' allow for Nothing.
            If Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) = False Then m_Batchdescription = CStr(Reader.GetValue(Reader.GetOrdinal("Batchdescription")))
            ' The tax codes go through CInt. A column holding a numeric string such as "12" loads
            ' as 12, while a non-numeric string throws InvalidCastException and stops the load.
            If Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode")) = False Then m_Purchasetaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode")))
            If Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) = False Then m_Salestaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")))
            If Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) = False Then m_Schedulecode = CInt(Reader.GetValue(Reader.GetOrdinal("Schedulecode")))
            If Reader.IsDBNull(Reader.GetOrdinal("Taxid")) = False Then m_Taxid = CInt(Reader.GetValue(Reader.GetOrdinal("Taxid")))
            ' Expirydate follows the NULL rule, so a missing date reads as Date.MinValue on a
            ' fresh object.
            If Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) = False Then m_Expirydate = CDate(Reader.GetValue(Reader.GetOrdinal("Expirydate")))
            ' Example: if Itemcost fails to convert, the fields from Grnnumber through Expirydate
            ' already hold the new row's values. Itemcost and every field after it keep their old
            ' values.
            If Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) = False Then m_Itemcost = CDbl(Reader.GetValue(Reader.GetOrdinal("Itemcost")))
            If Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) = False Then m_Taxamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Taxamount")))
            ' An empty string in a numeric column like MRP is not NULL. IsDBNull returns False,
            ' and CDbl then throws InvalidCastException.
            If Reader.IsDBNull(Reader.GetOrdinal("MRP")) = False Then m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
            If Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) = False Then m_Surchargebeforetax = CDbl(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")))
            If Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) = False Then m_Surchargeaftertax = CDbl(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")))
            If Reader.IsDBNull(Reader.GetOrdinal("Margin")) = False Then m_Margin = CDbl(Reader.GetValue(Reader.GetOrdinal("Margin")))
            If Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) = False Then m_MarginOnCost = CDbl(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")))
            If Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) = False Then m_MarginOnSale = CDbl(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")))
            If Reader.IsDBNull(Reader.GetOrdinal("DueQty")) = False Then m_DueQty = CDbl(Reader.GetValue(Reader.GetOrdinal("DueQty")))
            If Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) = False Then m_DiscountAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")))
            If Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) = False Then m_ExiseDuty = CDbl(Reader.GetValue(Reader.GetOrdinal("ExiseDuty")))
            ' CDate passes a DateTime through as it is. If the provider returns a string instead,
            ' CDate parses it with the current culture, so the same text can load as different
            ' dates on machines with different date formats.
            If Reader.IsDBNull(Reader.GetOrdinal("Lastreceiveddate")) = False Then m_Lastreceiveddate = CDate(Reader.GetValue(Reader.GetOrdinal("Lastreceiveddate")))
            ' LastGRNNo uses CInt, so a fractional stored value is rounded half to even.
            If Reader.IsDBNull(Reader.GetOrdinal("LastGRNNo")) = False Then m_LastGRNNo = CInt(Reader.GetValue(Reader.GetOrdinal("LastGRNNo")))
            If Reader.IsDBNull(Reader.GetOrdinal("Locationid")) = False Then m_Locationid = CInt(Reader.GetValue(Reader.GetOrdinal("Locationid")))
            ' A NULL Invstatus leaves Nothing on a fresh object, or the previous value on a
            ' reused one.
            If Reader.IsDBNull(Reader.GetOrdinal("Invstatus")) = False Then m_Invstatus = CStr(Reader.GetValue(Reader.GetOrdinal("Invstatus")))
            ' Cstamount is the only amount read with CSng. Single keeps about seven
            ' significant digits, so a stored 1234567.89 reads back as 1234568.
            If Reader.IsDBNull(Reader.GetOrdinal("Cstamount")) = False Then m_Cstamount = CSng(Reader.GetValue(Reader.GetOrdinal("Cstamount")))
            If Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) = False Then m_TaxonMRP = CDbl(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")))
            If Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) = False Then m_Tngstamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Tngstamount")))
            If Reader.IsDBNull(Reader.GetOrdinal("SconST")) = False Then m_SconST = CDbl(Reader.GetValue(Reader.GetOrdinal("SconST")))
            ' ModifyNumber is loaded straight into the field and compared with nothing. An object
            ' reused for another row simply takes the new number.
            If Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) = False Then m_ModifyNumber = CInt(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")))
            If Reader.IsDBNull(Reader.GetOrdinal("Averagediscount")) = False Then m_Averagediscount = CDbl(Reader.GetValue(Reader.GetOrdinal("Averagediscount")))
            ' POId uses CInt, so it rounds and range-checks like the other Integer columns.
            If Reader.IsDBNull(Reader.GetOrdinal("POId")) = False Then m_POId = CInt(Reader.GetValue(Reader.GetOrdinal("POId")))
            ' A NULL ConvFactor leaves 0 on a fresh object, and nothing here replaces it.
            If Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) = False Then m_ConvFactor = CDbl(Reader.GetValue(Reader.GetOrdinal("ConvFactor")))
            If Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) = False Then m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
            If Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) = False Then m_RetailPrice = CDbl(Reader.GetValue(Reader.GetOrdinal("RetailPrice")))
            ' CStr on a non-string column formats the value as text. A numeric ConsumerOffer
            ' column therefore loads as its string form and does not fail.
            If Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) = False Then m_ConsumerOffer = CStr(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")))
            If Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) = False Then m_SubLocation = CStr(Reader.GetValue(Reader.GetOrdinal("SubLocation")))
            If Reader.IsDBNull(Reader.GetOrdinal("FSF")) = False Then m_FSF = CDbl(Reader.GetValue(Reader.GetOrdinal("FSF")))
            ' MfrDate follows the same NULL rule as the other date columns.
            If Reader.IsDBNull(Reader.GetOrdinal("MfrDate")) = False Then m_MfrDate = CDate(Reader.GetValue(Reader.GetOrdinal("MfrDate")))
            ' CByte accepts only 0 to 255 after rounding and throws OverflowException outside
            ' that range. The same applies to SeriesTransID, TempSaveTag, SplitLevel and
            ' BatchLocked below.
            If Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) = False Then m_ReturnType = CByte(Reader.GetValue(Reader.GetOrdinal("ReturnType")))
            If Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) = False Then m_MainProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("MainProductCode")))
            If Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) = False Then m_FreeProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")))
            If Reader.IsDBNull(Reader.GetOrdinal("SchemeGroupId")) = False Then m_SchemeGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeGroupId")))
            ' Each column is handled on its own. A NULL ReferenceNumber with a non-NULL
            ' ReferenceDate loads only the date.
            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) = False Then m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) = False Then m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
            ' SeriesTransID uses CByte, so a stored value above 255 throws OverflowException
            ' here.
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            ' TempSaveTag goes through CByte like ReturnType. Example: a stored -1 throws
            ' OverflowException here and is not loaded.
            If Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) = False Then m_TempSaveTag = CByte(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")))
            ' CBool turns any nonzero stored number into True and zero into False. The same
            ' applies to TransItSaveTag, POBased and TransactionValidity.
            If Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) = False Then m_DcSaveTag = CBool(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")))
            ' BulkQty and LooseQty are read with no check that they agree with the Stockreceived
            ' or ConvFactor values loaded earlier in this method.
            If Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) = False Then m_BulkQty = CDbl(Reader.GetValue(Reader.GetOrdinal("BulkQty")))
            If Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) = False Then m_LooseQty = CDbl(Reader.GetValue(Reader.GetOrdinal("LooseQty")))
            If Reader.IsDBNull(Reader.GetOrdinal("Rate1")) = False Then m_Rate1 = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate1")))
            If Reader.IsDBNull(Reader.GetOrdinal("Rate2")) = False Then m_Rate2 = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate2")))
            ' UserName comes only from the row. Nothing here fills it from the connection or the
            ' transaction.
            If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            If Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) = False Then m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))
            ' TransItSaveTag is read with CBool, so nonzero numbers become True.
            If Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) = False Then m_TransItSaveTag = CBool(Reader.GetValue(Reader.GetOrdinal("TransItSaveTag")))
            ' A TransNo column of numeric type still loads, because CStr turns the number into
            ' text.
            If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            If Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) = False Then m_FreeTag = CInt(Reader.GetValue(Reader.GetOrdinal("FreeTag")))
            If Reader.IsDBNull(Reader.GetOrdinal("SchemeTag")) = False Then m_SchemeTag = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeTag")))
            If Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId")) = False Then m_FreeProductGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId")))
            If Reader.IsDBNull(Reader.GetOrdinal("FreeVat")) = False Then m_FreeVat = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeVat")))
            If Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) = False Then m_TotalNet = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalNet")))
            ' Id is loaded like every other column, so nothing in this method treats it as a
            ' key.
            If Reader.IsDBNull(Reader.GetOrdinal("Id")) = False Then m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
            If Reader.IsDBNull(Reader.GetOrdinal("RackCode")) = False Then m_RackCode = CInt(Reader.GetValue(Reader.GetOrdinal("RackCode")))
            If Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeCode")) = False Then m_FreeSchemeCode = CInt(Reader.GetValue(Reader.GetOrdinal("FreeSchemeCode")))
            ' ProductDiscPercent keeps whatever scale the column stores. A stored 12.5 reads as
            ' 12.5, with no division by 100.
            If Reader.IsDBNull(Reader.GetOrdinal("ProductDiscPercent")) = False Then m_ProductDiscPercent = CDbl(Reader.GetValue(Reader.GetOrdinal("ProductDiscPercent")))
            If Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) = False Then m_OrderQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")))
            ' SplitLevel uses CByte and has the 0 to 255 limit.
            If Reader.IsDBNull(Reader.GetOrdinal("SplitLevel")) = False Then m_SplitLevel = CByte(Reader.GetValue(Reader.GetOrdinal("SplitLevel")))
            ' CBool also accepts a string column holding "True" or "False". Text that is neither a
            ' Boolean nor a number throws InvalidCastException.
            If Reader.IsDBNull(Reader.GetOrdinal("POBased")) = False Then m_POBased = CBool(Reader.GetValue(Reader.GetOrdinal("POBased")))
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            ' BatchLocked uses CByte, so a stored value above 255 throws OverflowException.
            If Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) = False Then m_BatchLocked = CByte(Reader.GetValue(Reader.GetOrdinal("BatchLocked")))
            ' A NULL BatchReleasedDate leaves the field at its previous value and never clears
            ' it.
            If Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) = False Then m_BatchReleasedDate = CDate(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")))
            ' This is the last column read. A column added to the table is never loaded unless
            ' a line is added here with the same name as its property.
            If Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) = False Then m_BatchReleasedUser = CStr(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")))
        Catch Ex As Exception
            ' Rethrows the caught exception object without wrapping it. The caller sees the
            ' same type: IndexOutOfRangeException for a missing column, or
            ' InvalidCastException and OverflowException from the conversions.
            Throw (Ex)
        End Try
    End Sub

#End Region

End Class
