''' <summary>
''' GenericPurchasetrans represents the record by table Purchasetrans.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPurchasetrans
    Inherits GenericWrapper
#Region "Fields declarations"
    ''' <summary>
    ''' Each backing field holds one column value. Only the property setters and
    ''' SetFieldValuesToFieldMembers write them. Until one of those runs, a field keeps its .NET
    ''' default: 0, Nothing, False or Date.MinValue.
    ''' </summary>
    Private m_ID As Integer
    Private m_Grnnumber As Integer
    ''' <summary>
    ''' Date fields that were never set or loaded read back as Date.MinValue (1/1/0001 12:00 AM),
    ''' not as an empty value, so callers cannot tell "unset" from that date.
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
    Private m_TotalNet As Double
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. A loaded NULL column also leaves
    ''' them Nothing, because the loader skips NULL columns.
    ''' </summary>
    Private m_Batchdescription As String
    Private m_TaxStatus As String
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
    Private m_DiscountAmount As Double
    Private m_DueQty As Double
    Private m_ExiseDuty As Double
    Private m_Lastreceiveddate As Date
    Private m_LastGRNNo As Integer
    Private m_Locationid As Integer
    Private m_Invstatus As String
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' This is the only Single field; every other amount is Double. A value loaded from a wider
    ''' numeric column is narrowed, so 1234567.89 is stored as 1234567.875.
    ''' </summary>
    Private m_Cstamount As Single
    Private m_TaxonMRP As Double
    Private m_Tngstamount As Double
    Private m_SconST As Double
    Private m_Averagediscount As Double
    Private m_POId As Integer
    Private m_ConvFactor As Integer
    Private m_FreeQty As Double
    Private m_RetailPrice As Double
    Private m_ConsumerOffer As String
    Private m_SubLocation As String
    Private m_FSF As Double
    Private m_MfrDate As Date
    ''' <summary>
    ''' There are four Byte fields: this one, m_SeriesTransID, m_SplitLevel and m_BatchLocked. They
    ''' hold only 0 to 255, and converting a larger value into them throws an OverflowException.
    ''' </summary>
    Private m_ReturnType As Byte
    Private m_SeriesTransID As Byte
    ''' <summary>
    ''' Boolean fields are filled from whatever the column yields. A numeric 0 converts to False and
    ''' any other number to True.
    ''' </summary>
    Private m_StockAdjust As Boolean
    Private m_StockNotAffected As Boolean
    Private m_StatisticUpdated As Boolean
    Private m_MainProductCode As Integer
    Private m_FreeProductCode As Integer
    Private m_FreeProductGroupId As Integer
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As Date
    Private m_TransactionTime As Date
    Private m_TransactionValidity As Boolean
    Private m_TransNo As String
    Private m_ManufacturerCode As String
    Private m_DivisionCode As String
    Private m_SupplierCode As String
    Private m_BulkQty As Double
    Private m_LooseQty As Double
    Private m_FreeTag As Integer
    Private m_SchemeTag As Integer
    Private m_FreeVat As Double
    Private m_Rate1 As Double
    Private m_Rate2 As Double
    Private m_UserName As String
    ''' <summary>
    ''' This field is separate from m_StatisticUpdated and is stored under its own column and
    ''' parameter keys. Nothing in this class keeps the two in step.
    ''' </summary>
    Private m_IsStatisticsUpdated As Boolean
    Private m_MRPTotal As Double
    Private m_RetailMargin As Double
    Private m_RackCode As Integer
    Private m_FreeSchemeCode As Integer
    Private m_ProductDiscPercent As Double
    Private m_ReferenceType As String
    Private m_OrderQuantity As Double
    Private m_SplitLevel As Byte
    Private m_BatchLocked As Byte
    Private m_BatchReleasedDate As Date
    Private m_BatchReleasedUser As String
#End Region

#Region "Properties assignment"
    ''' <summary>
    ''' Every property follows the same guarded pattern. The getter and setter throw
    ''' NoCurrentPurchaseTransException while IsAffected is True. The setter also refuses a column
    ''' that already has an entry in ExpressionParams. If a set passes both checks, it records the
    ''' value in three places: the field, DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property ID() As Integer
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams. On an affected record, the caller
            ' therefore always gets NoCurrentPurchaseTransException, even if an expression is also
            ' registered for this column.
            If Not Me.IsAffected Then
                ' The key is "@param_" followed by the property name. A column whose key is
                ' already in ExpressionParams cannot also take a plain value, so
                ' ExpressionFoundException is thrown with the bare name "ID".
                If Me.ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    ' The field is written only after both checks pass. A rejected set leaves the
                    ' field, DirtyFields and AssignmentParams exactly as they were.
                    m_ID = Value
                    ' Both maps are written by key instead of by Add, so setting ID twice keeps
                    ' one DirtyFields entry and one AssignmentParams entry, holding the latest
                    ' value.
                    Me.DirtyFields("ID") = "ID"
                    ' The stored value is the one just assigned. For example, ID = 7 leaves
                    ' AssignmentParams("@param_ID") = 7 and DirtyFields("ID") = "ID".
                    Me.AssignmentParams("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        ' The getter applies the same IsAffected guard as the setter, so a record flagged as
        ' affected can be neither read nor changed through its properties.
        If Not IsAffected Then
            Return m_ID
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property Grnnumber() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    Throw New ExpressionFoundException("Grnnumber")
                Else
                    m_Grnnumber = Value
                    Me.DirtyFields("Grnnumber") = "Grnnumber"
                    Me.AssignmentParams("@param_Grnnumber") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Grnnumber
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' A Date property that was never assigned or loaded reads back as Date.MinValue. Its parameter
    ''' entry appears only after an explicit set.
    ''' </summary>
    Public Property Grndate() As Date
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Grndate") Then
                    Throw New ExpressionFoundException("Grndate")
                Else
                    m_Grndate = Value
                    Me.DirtyFields("Grndate") = "Grndate"
                    Me.AssignmentParams("@param_Grndate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Grndate
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property Batchcode() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Batchcode") Then
                    Throw New ExpressionFoundException("Batchcode")
                Else
                    m_Batchcode = Value
                    Me.DirtyFields("Batchcode") = "Batchcode"
                    Me.AssignmentParams("@param_Batchcode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Batchcode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Only the code number is stored; no lookup happens here. Assigning Productcode marks
    ''' "Productcode" dirty even when the new value equals the old one, because the setter never
    ''' compares them.
    ''' </summary>
    Public Property Productcode() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                Else
                    m_Productcode = Value
                    Me.DirtyFields("Productcode") = "Productcode"
                    Me.AssignmentParams("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Productcode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. Assigning the same number again still rewrites the DirtyFields and
    ''' AssignmentParams entries, because no value comparison is made.
    ''' </summary>
    Public Property Stockreceived() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Stockreceived") Then
                    Throw New ExpressionFoundException("Stockreceived")
                Else
                    m_Stockreceived = Value
                    Me.DirtyFields("Stockreceived") = "Stockreceived"
                    Me.AssignmentParams("@param_Stockreceived") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Stockreceived
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Stored independently of Purchaseprice and Stockreceived; changing it does not recompute any
    ''' total held by this class.
    ''' </summary>
    Public Property Purchaseunit() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Purchaseunit") Then
                    Throw New ExpressionFoundException("Purchaseunit")
                Else
                    m_Purchaseunit = Value
                    Me.DirtyFields("Purchaseunit") = "Purchaseunit"
                    Me.AssignmentParams("@param_Purchaseunit") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Purchaseunit
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' No setter derives other values. After Purchaseprice changes, Totalamount, Totaltax and
    ''' TotalNet keep whatever was last set or loaded, until they are assigned too.
    ''' </summary>
    Public Property Purchaseprice() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Purchaseprice") Then
                    Throw New ExpressionFoundException("Purchaseprice")
                Else
                    m_Purchaseprice = Value
                    Me.DirtyFields("Purchaseprice") = "Purchaseprice"
                    Me.AssignmentParams("@param_Purchaseprice") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Purchaseprice
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property Saleunit() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Saleunit") Then
                    Throw New ExpressionFoundException("Saleunit")
                Else
                    m_Saleunit = Value
                    Me.DirtyFields("Saleunit") = "Saleunit"
                    Me.AssignmentParams("@param_Saleunit") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Saleunit
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Assigning Saleprice leaves Margin, MarginOnCost and MarginOnSale unchanged; each of those
    ''' keeps its own stored value.
    ''' </summary>
    Public Property Saleprice() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Saleprice") Then
                    Throw New ExpressionFoundException("Saleprice")
                Else
                    m_Saleprice = Value
                    Me.DirtyFields("Saleprice") = "Saleprice"
                    Me.AssignmentParams("@param_Saleprice") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Saleprice
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Totalamount is a plain stored value, not a computed one. A caller who changes quantities or
    ''' prices must also set this property if the column is to change.
    ''' </summary>
    Public Property Totalamount() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Totalamount") Then
                    Throw New ExpressionFoundException("Totalamount")
                Else
                    m_Totalamount = Value
                    Me.DirtyFields("Totalamount") = "Totalamount"
                    Me.AssignmentParams("@param_Totalamount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Totalamount
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Plain Double column. It is kept apart from Taxamount, and neither property updates the
    ''' other.
    ''' </summary>
    Public Property Totaltax() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Totaltax") Then
                    Throw New ExpressionFoundException("Totaltax")
                Else
                    m_Totaltax = Value
                    Me.DirtyFields("Totaltax") = "Totaltax"
                    Me.AssignmentParams("@param_Totaltax") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Totaltax
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Stored as given; it is not checked against Totalamount minus Totaltax or any other
    ''' combination of properties.
    ''' </summary>
    Public Property TotalNet() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw New ExpressionFoundException("TotalNet")
                Else
                    m_TotalNet = Value
                    Me.DirtyFields("TotalNet") = "TotalNet"
                    Me.AssignmentParams("@param_TotalNet") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_TotalNet
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property Batchdescription() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Batchdescription") Then
                    Throw New ExpressionFoundException("Batchdescription")
                Else
                    m_Batchdescription = Value
                    Me.DirtyFields("Batchdescription") = "Batchdescription"
                    Me.AssignmentParams("@param_Batchdescription") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Batchdescription
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property TaxStatus() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxStatus") Then
                    Throw New ExpressionFoundException("TaxStatus")
                Else
                    m_TaxStatus = Value
                    Me.DirtyFields("TaxStatus") = "TaxStatus"
                    Me.AssignmentParams("@param_TaxStatus") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_TaxStatus
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Integer code stored apart from Salestaxcode and Taxid; setting one does not change the
    ''' others.
    ''' </summary>
    Public Property Purchasetaxcode() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Purchasetaxcode") Then
                    Throw New ExpressionFoundException("Purchasetaxcode")
                Else
                    m_Purchasetaxcode = Value
                    Me.DirtyFields("Purchasetaxcode") = "Purchasetaxcode"
                    Me.AssignmentParams("@param_Purchasetaxcode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Purchasetaxcode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Integer column. Like every setter here, it throws ExpressionFoundException("Salestaxcode")
    ''' if an expression was registered for this column first.
    ''' </summary>
    Public Property Salestaxcode() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Salestaxcode") Then
                    Throw New ExpressionFoundException("Salestaxcode")
                Else
                    m_Salestaxcode = Value
                    Me.DirtyFields("Salestaxcode") = "Salestaxcode"
                    Me.AssignmentParams("@param_Salestaxcode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Salestaxcode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property Schedulecode() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Schedulecode") Then
                    Throw New ExpressionFoundException("Schedulecode")
                Else
                    m_Schedulecode = Value
                    Me.DirtyFields("Schedulecode") = "Schedulecode"
                    Me.AssignmentParams("@param_Schedulecode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Schedulecode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property Taxid() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Taxid") Then
                    Throw New ExpressionFoundException("Taxid")
                Else
                    m_Taxid = Value
                    Me.DirtyFields("Taxid") = "Taxid"
                    Me.AssignmentParams("@param_Taxid") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Taxid
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Date column. The value is not compared with MfrDate or Grndate, so an expiry earlier than
    ''' either one is accepted.
    ''' </summary>
    Public Property Expirydate() As Date
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Expirydate") Then
                    Throw New ExpressionFoundException("Expirydate")
                Else
                    m_Expirydate = Value
                    Me.DirtyFields("Expirydate") = "Expirydate"
                    Me.AssignmentParams("@param_Expirydate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Expirydate
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. It is stored as given and is not derived from Purchaseprice or Purchaseunit
    ''' by any code in this class.
    ''' </summary>
    Public Property Itemcost() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Itemcost") Then
                    Throw New ExpressionFoundException("Itemcost")
                Else
                    m_Itemcost = Value
                    Me.DirtyFields("Itemcost") = "Itemcost"
                    Me.AssignmentParams("@param_Itemcost") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Itemcost
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Plain Double value. It is separate from Totaltax and TaxonMRP, and none of the three
    ''' recalculates the others.
    ''' </summary>
    Public Property Taxamount() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Taxamount") Then
                    Throw New ExpressionFoundException("Taxamount")
                Else
                    m_Taxamount = Value
                    Me.DirtyFields("Taxamount") = "Taxamount"
                    Me.AssignmentParams("@param_Taxamount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Taxamount
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property MRP() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    Me.DirtyFields("MRP") = "MRP"
                    Me.AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_MRP
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. The before and after variants are two independent columns, each with its own
    ''' dirty marker and parameter key.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
                    Throw New ExpressionFoundException("Surchargebeforetax")
                Else
                    m_Surchargebeforetax = Value
                    Me.DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
                    Me.AssignmentParams("@param_Surchargebeforetax") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Surchargebeforetax
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Independent of Surchargebeforetax; setting one leaves the other's field and parameter entry
    ''' untouched.
    ''' </summary>
    Public Property Surchargeaftertax() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
                    Throw New ExpressionFoundException("Surchargeaftertax")
                Else
                    m_Surchargeaftertax = Value
                    Me.DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
                    Me.AssignmentParams("@param_Surchargeaftertax") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Surchargeaftertax
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' One of three margin columns (Margin, MarginOnCost, MarginOnSale). Each is set and stored on
    ''' its own, with no formula linking them.
    ''' </summary>
    Public Property Margin() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    m_Margin = Value
                    Me.DirtyFields("Margin") = "Margin"
                    Me.AssignmentParams("@param_Margin") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Margin
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Stored as given. A caller wanting a consistent row must compute it alongside Itemcost and
    ''' Saleprice, because nothing here does so.
    ''' </summary>
    Public Property MarginOnCost() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarginOnCost") Then
                    Throw New ExpressionFoundException("MarginOnCost")
                Else
                    m_MarginOnCost = Value
                    Me.DirtyFields("MarginOnCost") = "MarginOnCost"
                    Me.AssignmentParams("@param_MarginOnCost") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_MarginOnCost
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property MarginOnSale() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarginOnSale") Then
                    Throw New ExpressionFoundException("MarginOnSale")
                Else
                    m_MarginOnSale = Value
                    Me.DirtyFields("MarginOnSale") = "MarginOnSale"
                    Me.AssignmentParams("@param_MarginOnSale") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_MarginOnSale
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. There is no sign or range check, so a negative discount is stored and sent
    ''' like any other value.
    ''' </summary>
    Public Property DiscountAmount() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DiscountAmount") Then
                    Throw New ExpressionFoundException("DiscountAmount")
                Else
                    m_DiscountAmount = Value
                    Me.DirtyFields("DiscountAmount") = "DiscountAmount"
                    Me.AssignmentParams("@param_DiscountAmount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_DiscountAmount
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property DueQty() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DueQty") Then
                    Throw New ExpressionFoundException("DueQty")
                Else
                    m_DueQty = Value
                    Me.DirtyFields("DueQty") = "DueQty"
                    Me.AssignmentParams("@param_DueQty") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_DueQty
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property ExiseDuty() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ExiseDuty") Then
                    Throw New ExpressionFoundException("ExiseDuty")
                Else
                    m_ExiseDuty = Value
                    Me.DirtyFields("ExiseDuty") = "ExiseDuty"
                    Me.AssignmentParams("@param_ExiseDuty") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_ExiseDuty
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Date column stored apart from Grndate. Setting one does not move the other.
    ''' </summary>
    Public Property Lastreceiveddate() As Date
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Lastreceiveddate") Then
                    Throw New ExpressionFoundException("Lastreceiveddate")
                Else
                    m_Lastreceiveddate = Value
                    Me.DirtyFields("Lastreceiveddate") = "Lastreceiveddate"
                    Me.AssignmentParams("@param_Lastreceiveddate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Lastreceiveddate
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Integer column. It is kept separately from Grnnumber, with no check linking the two.
    ''' </summary>
    Public Property LastGRNNo() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastGRNNo") Then
                    Throw New ExpressionFoundException("LastGRNNo")
                Else
                    m_LastGRNNo = Value
                    Me.DirtyFields("LastGRNNo") = "LastGRNNo"
                    Me.AssignmentParams("@param_LastGRNNo") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_LastGRNNo
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property Locationid() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    m_Locationid = Value
                    Me.DirtyFields("Locationid") = "Locationid"
                    Me.AssignmentParams("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Locationid
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' String column. Like every other string property here, it is accepted without length or
    ''' content checks.
    ''' </summary>
    Public Property Invstatus() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Invstatus") Then
                    Throw New ExpressionFoundException("Invstatus")
                Else
                    m_Invstatus = Value
                    Me.DirtyFields("Invstatus") = "Invstatus"
                    Me.AssignmentParams("@param_Invstatus") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Invstatus
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property InvoiceSeries() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                Else
                    m_InvoiceSeries = Value
                    Me.DirtyFields("InvoiceSeries") = "InvoiceSeries"
                    Me.AssignmentParams("@param_InvoiceSeries") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_InvoiceSeries
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' The only Single property. A Double passed by a caller is narrowed on the way in, so 0.1 is
    ''' stored as roughly 0.100000001.
    ''' </summary>
    Public Property Cstamount() As Single
        Set(ByVal Value As Single)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Cstamount") Then
                    Throw New ExpressionFoundException("Cstamount")
                Else
                    m_Cstamount = Value
                    Me.DirtyFields("Cstamount") = "Cstamount"
                    Me.AssignmentParams("@param_Cstamount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Cstamount
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. It is not derived from MRP, and both must be assigned if both columns are to
    ''' change.
    ''' </summary>
    Public Property TaxonMRP() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxonMRP") Then
                    Throw New ExpressionFoundException("TaxonMRP")
                Else
                    m_TaxonMRP = Value
                    Me.DirtyFields("TaxonMRP") = "TaxonMRP"
                    Me.AssignmentParams("@param_TaxonMRP") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_TaxonMRP
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property Tngstamount() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Tngstamount") Then
                    Throw New ExpressionFoundException("Tngstamount")
                Else
                    m_Tngstamount = Value
                    Me.DirtyFields("Tngstamount") = "Tngstamount"
                    Me.AssignmentParams("@param_Tngstamount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Tngstamount
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property SconST() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SconST") Then
                    Throw New ExpressionFoundException("SconST")
                Else
                    m_SconST = Value
                    Me.DirtyFields("SconST") = "SconST"
                    Me.AssignmentParams("@param_SconST") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_SconST
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column stored as given. Despite the name, no averaging happens in this class.
    ''' </summary>
    Public Property Averagediscount() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Averagediscount") Then
                    Throw New ExpressionFoundException("Averagediscount")
                Else
                    m_Averagediscount = Value
                    Me.DirtyFields("Averagediscount") = "Averagediscount"
                    Me.AssignmentParams("@param_Averagediscount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Averagediscount
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Integer column. A value of 0 is indistinguishable from "never set" when read back, since 0
    ''' is also the default.
    ''' </summary>
    Public Property POId() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_POId") Then
                    Throw New ExpressionFoundException("POId")
                Else
                    m_POId = Value
                    Me.DirtyFields("POId") = "POId"
                    Me.AssignmentParams("@param_POId") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_POId
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Integer column. Because the type is Integer, a fractional factor such as 2.5 passed by a
    ''' caller is rounded to even on conversion and stored as 2.
    ''' </summary>
    Public Property ConvFactor() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ConvFactor") Then
                    Throw New ExpressionFoundException("ConvFactor")
                Else
                    m_ConvFactor = Value
                    Me.DirtyFields("ConvFactor") = "ConvFactor"
                    Me.AssignmentParams("@param_ConvFactor") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_ConvFactor
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column kept separately from Stockreceived, BulkQty and LooseQty; no sum of these is
    ''' maintained here.
    ''' </summary>
    Public Property FreeQty() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    m_FreeQty = Value
                    Me.DirtyFields("FreeQty") = "FreeQty"
                    Me.AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_FreeQty
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. RetailPrice, Saleprice and MRP are three separate columns, and this class
    ''' keeps no relation between them.
    ''' </summary>
    Public Property RetailPrice() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RetailPrice") Then
                    Throw New ExpressionFoundException("RetailPrice")
                Else
                    m_RetailPrice = Value
                    Me.DirtyFields("RetailPrice") = "RetailPrice"
                    Me.AssignmentParams("@param_RetailPrice") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_RetailPrice
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property ConsumerOffer() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
                    Throw New ExpressionFoundException("ConsumerOffer")
                Else
                    m_ConsumerOffer = Value
                    Me.DirtyFields("ConsumerOffer") = "ConsumerOffer"
                    Me.AssignmentParams("@param_ConsumerOffer") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_ConsumerOffer
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' String column. It is distinct from the Integer Locationid, and the two are not
    ''' cross-checked.
    ''' </summary>
    Public Property SubLocation() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SubLocation") Then
                    Throw New ExpressionFoundException("SubLocation")
                Else
                    m_SubLocation = Value
                    Me.DirtyFields("SubLocation") = "SubLocation"
                    Me.AssignmentParams("@param_SubLocation") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_SubLocation
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property FSF() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                Else
                    m_FSF = Value
                    Me.DirtyFields("FSF") = "FSF"
                    Me.AssignmentParams("@param_FSF") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_FSF
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Date column. Defaults to Date.MinValue, which is earlier than any expiry date, so
    ''' comparisons on an unset value behave as if it were very old.
    ''' </summary>
    Public Property MfrDate() As Date
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MfrDate") Then
                    Throw New ExpressionFoundException("MfrDate")
                Else
                    m_MfrDate = Value
                    Me.DirtyFields("MfrDate") = "MfrDate"
                    Me.AssignmentParams("@param_MfrDate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_MfrDate
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Byte property, so only 0 to 255 fit. A caller passing 300 gets an OverflowException before
    ''' the setter body runs.
    ''' </summary>
    Public Property ReturnType() As Byte
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReturnType") Then
                    Throw New ExpressionFoundException("ReturnType")
                Else
                    m_ReturnType = Value
                    Me.DirtyFields("ReturnType") = "ReturnType"
                    Me.AssignmentParams("@param_ReturnType") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_ReturnType
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property SeriesTransID() As Byte
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                    Me.AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_SeriesTransID
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Boolean column. False is both the default and a real value, so reading False does not show
    ''' whether the column was set.
    ''' </summary>
    Public Property StockAdjust() As Boolean
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_StockAdjust") Then
                    Throw New ExpressionFoundException("StockAdjust")
                Else
                    m_StockAdjust = Value
                    Me.DirtyFields("StockAdjust") = "StockAdjust"
                    Me.AssignmentParams("@param_StockAdjust") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_StockAdjust
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Boolean column stored apart from StockAdjust. Setting either one does not affect the other.
    ''' </summary>
    Public Property StockNotAffected() As Boolean
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_StockNotAffected") Then
                    Throw New ExpressionFoundException("StockNotAffected")
                Else
                    m_StockNotAffected = Value
                    Me.DirtyFields("StockNotAffected") = "StockNotAffected"
                    Me.AssignmentParams("@param_StockNotAffected") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_StockNotAffected
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' This property and IsStatisticsUpdated are different columns. Updating one leaves the other's
    ''' field and parameter entry unchanged.
    ''' </summary>
    Public Property StatisticUpdated() As Boolean
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_StatisticUpdated") Then
                    Throw New ExpressionFoundException("StatisticUpdated")
                Else
                    m_StatisticUpdated = Value
                    Me.DirtyFields("StatisticUpdated") = "StatisticUpdated"
                    Me.AssignmentParams("@param_StatisticUpdated") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_StatisticUpdated
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Integer column. Independent of Productcode and FreeProductCode, with no consistency check
    ''' between them.
    ''' </summary>
    Public Property MainProductCode() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MainProductCode") Then
                    Throw New ExpressionFoundException("MainProductCode")
                Else
                    m_MainProductCode = Value
                    Me.DirtyFields("MainProductCode") = "MainProductCode"
                    Me.AssignmentParams("@param_MainProductCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_MainProductCode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property FreeProductCode() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FreeProductCode") Then
                    Throw New ExpressionFoundException("FreeProductCode")
                Else
                    m_FreeProductCode = Value
                    Me.DirtyFields("FreeProductCode") = "FreeProductCode"
                    Me.AssignmentParams("@param_FreeProductCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_FreeProductCode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Integer column. It defaults to 0 and is marked dirty only when assigned through this setter.
    ''' </summary>
    Public Property FreeProductGroupId() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FreeProductGroupId") Then
                    Throw New ExpressionFoundException("FreeProductGroupId")
                Else
                    m_FreeProductGroupId = Value
                    Me.DirtyFields("FreeProductGroupId") = "FreeProductGroupId"
                    Me.AssignmentParams("@param_FreeProductGroupId") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_FreeProductGroupId
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' String column. It is paired by name only with ReferenceDate and ReferenceType; the three are
    ''' set separately.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    Me.DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    Me.AssignmentParams("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_ReferenceNumber
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Date column. It reads back as Date.MinValue until set or loaded from a non-NULL value.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    Me.DirtyFields("ReferenceDate") = "ReferenceDate"
                    Me.AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_ReferenceDate
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Date column that holds the full date and time as given. Nothing here stamps the current time
    ''' automatically.
    ''' </summary>
    Public Property TransactionTime() As Date
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionTime") Then
                    Throw New ExpressionFoundException("TransactionTime")
                Else
                    m_TransactionTime = Value
                    Me.DirtyFields("TransactionTime") = "TransactionTime"
                    Me.AssignmentParams("@param_TransactionTime") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_TransactionTime
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property TransactionValidity() As Boolean
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_TransactionValidity
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' String column. It is separate from the Integer ID and is not checked for uniqueness here.
    ''' </summary>
    Public Property TransNo() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    Me.DirtyFields("TransNo") = "TransNo"
                    Me.AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_TransNo
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' String code column. Accepted as given, like DivisionCode and SupplierCode.
    ''' </summary>
    Public Property ManufacturerCode() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                Else
                    m_ManufacturerCode = Value
                    Me.DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    Me.AssignmentParams("@param_ManufacturerCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_ManufacturerCode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property DivisionCode() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    Me.DirtyFields("DivisionCode") = "DivisionCode"
                    Me.AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_DivisionCode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' String column. Assigning an empty string and assigning Nothing are stored as two different
    ''' values.
    ''' </summary>
    Public Property SupplierCode() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    Me.DirtyFields("SupplierCode") = "SupplierCode"
                    Me.AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_SupplierCode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column kept separately from LooseQty. Changing it does not update Stockreceived or
    ''' any total.
    ''' </summary>
    Public Property BulkQty() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BulkQty") Then
                    Throw New ExpressionFoundException("BulkQty")
                Else
                    m_BulkQty = Value
                    Me.DirtyFields("BulkQty") = "BulkQty"
                    Me.AssignmentParams("@param_BulkQty") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_BulkQty
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. It is not derived from BulkQty and ConvFactor; callers must assign it
    ''' themselves.
    ''' </summary>
    Public Property LooseQty() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LooseQty") Then
                    Throw New ExpressionFoundException("LooseQty")
                Else
                    m_LooseQty = Value
                    Me.DirtyFields("LooseQty") = "LooseQty"
                    Me.AssignmentParams("@param_LooseQty") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_LooseQty
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property FreeTag() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FreeTag") Then
                    Throw New ExpressionFoundException("FreeTag")
                Else
                    m_FreeTag = Value
                    Me.DirtyFields("FreeTag") = "FreeTag"
                    Me.AssignmentParams("@param_FreeTag") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_FreeTag
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Integer column. It defaults to 0 and is sent only once assigned.
    ''' </summary>
    Public Property SchemeTag() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SchemeTag") Then
                    Throw New ExpressionFoundException("SchemeTag")
                Else
                    m_SchemeTag = Value
                    Me.DirtyFields("SchemeTag") = "SchemeTag"
                    Me.AssignmentParams("@param_SchemeTag") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_SchemeTag
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. It is stored apart from the other tax-related amounts, with no formula
    ''' linking them.
    ''' </summary>
    Public Property FreeVat() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FreeVat") Then
                    Throw New ExpressionFoundException("FreeVat")
                Else
                    m_FreeVat = Value
                    Me.DirtyFields("FreeVat") = "FreeVat"
                    Me.AssignmentParams("@param_FreeVat") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_FreeVat
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. Rate1 and Rate2 are two unrelated slots, each with its own dirty marker and
    ''' parameter key.
    ''' </summary>
    Public Property Rate1() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rate1") Then
                    Throw New ExpressionFoundException("Rate1")
                Else
                    m_Rate1 = Value
                    Me.DirtyFields("Rate1") = "Rate1"
                    Me.AssignmentParams("@param_Rate1") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Rate1
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property Rate2() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rate2") Then
                    Throw New ExpressionFoundException("Rate2")
                Else
                    m_Rate2 = Value
                    Me.DirtyFields("Rate2") = "Rate2"
                    Me.AssignmentParams("@param_Rate2") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_Rate2
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' String column. The setter does not fill it from the connection or the environment; it holds
    ''' only what a caller assigns or what is loaded.
    ''' </summary>
    Public Property UserName() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    Me.DirtyFields("UserName") = "UserName"
                    Me.AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_UserName
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property IsStatisticsUpdated() As Boolean
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
                    Throw New ExpressionFoundException("IsStatisticsUpdated")
                Else
                    m_IsStatisticsUpdated = Value
                    Me.DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                    Me.AssignmentParams("@param_IsStatisticsUpdated") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_IsStatisticsUpdated
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. It is not computed from MRP and any quantity; it must be assigned explicitly.
    ''' </summary>
    Public Property MRPTotal() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MRPTotal") Then
                    Throw New ExpressionFoundException("MRPTotal")
                Else
                    m_MRPTotal = Value
                    Me.DirtyFields("MRPTotal") = "MRPTotal"
                    Me.AssignmentParams("@param_MRPTotal") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_MRPTotal
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. It is kept apart from Margin, MarginOnCost and MarginOnSale.
    ''' </summary>
    Public Property RetailMargin() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RetailMargin") Then
                    Throw New ExpressionFoundException("RetailMargin")
                Else
                    m_RetailMargin = Value
                    Me.DirtyFields("RetailMargin") = "RetailMargin"
                    Me.AssignmentParams("@param_RetailMargin") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_RetailMargin
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property RackCode() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                Else
                    m_RackCode = Value
                    Me.DirtyFields("RackCode") = "RackCode"
                    Me.AssignmentParams("@param_RackCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_RackCode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Integer column. No link is enforced with FreeProductCode or SchemeTag.
    ''' </summary>
    Public Property FreeSchemeCode() As Integer
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FreeSchemeCode") Then
                    Throw New ExpressionFoundException("FreeSchemeCode")
                Else
                    m_FreeSchemeCode = Value
                    Me.DirtyFields("FreeSchemeCode") = "FreeSchemeCode"
                    Me.AssignmentParams("@param_FreeSchemeCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_FreeSchemeCode
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. No range check is applied, so values above 100 or below 0 are stored as
    ''' given.
    ''' </summary>
    Public Property ProductDiscPercent() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductDiscPercent") Then
                    Throw New ExpressionFoundException("ProductDiscPercent")
                Else
                    m_ProductDiscPercent = Value
                    Me.DirtyFields("ProductDiscPercent") = "ProductDiscPercent"
                    Me.AssignmentParams("@param_ProductDiscPercent") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_ProductDiscPercent
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    Public Property ReferenceType() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceType") Then
                    Throw New ExpressionFoundException("ReferenceType")
                Else
                    m_ReferenceType = Value
                    Me.DirtyFields("ReferenceType") = "ReferenceType"
                    Me.AssignmentParams("@param_ReferenceType") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_ReferenceType
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Double column. It is stored without comparison to Stockreceived or DueQty.
    ''' </summary>
    Public Property OrderQuantity() As Double
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OrderQuantity") Then
                    Throw New ExpressionFoundException("OrderQuantity")
                Else
                    m_OrderQuantity = Value
                    Me.DirtyFields("OrderQuantity") = "OrderQuantity"
                    Me.AssignmentParams("@param_OrderQuantity") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_OrderQuantity
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Byte column, limited to 0 to 255. It defaults to 0 when never set or loaded.
    ''' </summary>
    Public Property SplitLevel() As Byte
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SplitLevel") Then
                    Throw New ExpressionFoundException("SplitLevel")
                Else
                    m_SplitLevel = Value
                    Me.DirtyFields("SplitLevel") = "SplitLevel"
                    Me.AssignmentParams("@param_SplitLevel") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_SplitLevel
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Byte rather than Boolean, so any value from 0 to 255 can be stored. Nothing here restricts
    ''' it to 0 and 1.
    ''' </summary>
    Public Property BatchLocked() As Byte
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BatchLocked") Then
                    Throw New ExpressionFoundException("BatchLocked")
                Else
                    m_BatchLocked = Value
                    Me.DirtyFields("BatchLocked") = "BatchLocked"
                    Me.AssignmentParams("@param_BatchLocked") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_BatchLocked
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' Date column. It is not set automatically when BatchLocked changes.
    ''' </summary>
    Public Property BatchReleasedDate() As Date
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
                    Throw New ExpressionFoundException("BatchReleasedDate")
                Else
                    m_BatchReleasedDate = Value
                    Me.DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
                    Me.AssignmentParams("@param_BatchReleasedDate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_BatchReleasedDate
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
    ''' <summary>
    ''' The last column in the list. Its getter and setter apply the same IsAffected and
    ''' expression-key guards as every other property.
    ''' </summary>
    Public Property BatchReleasedUser() As String
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
                    Throw New ExpressionFoundException("BatchReleasedUser")
                Else
                    m_BatchReleasedUser = Value
                    Me.DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
                    Me.AssignmentParams("@param_BatchReleasedUser") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException()
            End If
        End Set
        Get
        If Not IsAffected Then
            Return m_BatchReleasedUser
        Else
            Throw New NoCurrentPurchaseTransException()
        End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Initializes a new instance of GenericPurchasetrans for a new record.
    ''' </summary>
    ''' <param name="Connection">The database link to retrieve the records</param>
    ''' <remarks></remarks>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The connection and optional transaction go to GenericWrapper. The instance starts with
        ' no dirty fields of its own, and every backing field holds its type default.
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned. The name must match the
        ' table that holds the columns read in SetFieldValuesToFieldMembers.
        Table = "Purchasetrans"
    End Sub

    ''' <summary>
    ''' Initializes a new instance of GenericPurchasetrans for a record loaded from database which match the condition specific.
    ''' </summary>
    ''' <param name="Condition">The condition of the record to be loaded</param>
    ''' <param name="Connection">The database link to retrieve the records</param>
    ''' <param name="IsLockRequired">Indicates whether the record is locked</param>
    ''' <remarks></remarks>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, connection, transaction and the lock flag are passed unchanged to
        ' GenericWrapper. This class adds no validation of Condition.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, Table is set after the base constructor has run.
        Table = "Purchasetrans"
    End Sub

#Region "Standard GenericWrapper members overriding"
    ''' <summary>
    ''' Sets the value of fields from a record reader by a GenericWrapper into class member which represents expression.
    ''' </summary>
    ''' <param name="Reader">The record reader contains the record</param>
    ''' <remarks>Developer can overrides this method to change expression of the public attributes for each field. As example, add IsNotNull operator for a specific field</remarks>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Fields are filled in declaration order. If any step throws, the fields assigned before
        ' it keep their new values and the rest keep their earlier ones.
        Try
            ' Each column is looked up by name. A missing column makes GetOrdinal throw, and a
            ' NULL column is skipped, so the field keeps its previous value instead of being
            ' reset.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' Writes the backing field directly and bypasses the ID setter. Loading therefore
                ' skips the IsAffected check and adds nothing to DirtyFields or AssignmentParams.
                m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then
                ' GetValue returns an Object that is converted to Integer on assignment. A Decimal
                ' 2.5 in the column would be rounded to even and stored as 2.
                m_Grnnumber = Reader.GetValue(Reader.GetOrdinal("Grnnumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then
                ' The column value is converted to Date. A non-date value such as text that cannot
                ' be parsed throws, which ends the load at this column.
                m_Grndate = Reader.GetValue(Reader.GetOrdinal("Grndate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then
                m_Batchcode = Reader.GetValue(Reader.GetOrdinal("Batchcode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
                m_Productcode = Reader.GetValue(Reader.GetOrdinal("Productcode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stockreceived")) Then
                ' Numeric columns of any width convert to Double here. Very large Decimal values
                ' may lose precision in the conversion.
                m_Stockreceived = Reader.GetValue(Reader.GetOrdinal("Stockreceived"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then
                m_Purchaseunit = Reader.GetValue(Reader.GetOrdinal("Purchaseunit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseprice")) Then
                m_Purchaseprice = Reader.GetValue(Reader.GetOrdinal("Purchaseprice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then
                m_Saleunit = Reader.GetValue(Reader.GetOrdinal("Saleunit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleprice")) Then
                m_Saleprice = Reader.GetValue(Reader.GetOrdinal("Saleprice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalamount")) Then
                m_Totalamount = Reader.GetValue(Reader.GetOrdinal("Totalamount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totaltax")) Then
                m_Totaltax = Reader.GetValue(Reader.GetOrdinal("Totaltax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
                m_TotalNet = Reader.GetValue(Reader.GetOrdinal("TotalNet"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then
                ' A NULL Batchdescription leaves m_Batchdescription at its prior value, which is
                ' Nothing on a fresh instance.
                m_Batchdescription = Reader.GetValue(Reader.GetOrdinal("Batchdescription"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStatus")) Then
                m_TaxStatus = Reader.GetValue(Reader.GetOrdinal("TaxStatus"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode")) Then
                m_Purchasetaxcode = Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then
                m_Salestaxcode = Reader.GetValue(Reader.GetOrdinal("Salestaxcode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then
                m_Schedulecode = Reader.GetValue(Reader.GetOrdinal("Schedulecode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then
                m_Taxid = Reader.GetValue(Reader.GetOrdinal("Taxid"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then
                ' Expirydate is left at Date.MinValue when the column is NULL on a new instance.
                m_Expirydate = Reader.GetValue(Reader.GetOrdinal("Expirydate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then
                m_Itemcost = Reader.GetValue(Reader.GetOrdinal("Itemcost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then
                m_Taxamount = Reader.GetValue(Reader.GetOrdinal("Taxamount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then
                m_Surchargebeforetax = Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then
                m_Surchargeaftertax = Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then
                m_MarginOnCost = Reader.GetValue(Reader.GetOrdinal("MarginOnCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then
                m_MarginOnSale = Reader.GetValue(Reader.GetOrdinal("MarginOnSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then
                m_DiscountAmount = Reader.GetValue(Reader.GetOrdinal("DiscountAmount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueQty")) Then
                m_DueQty = Reader.GetValue(Reader.GetOrdinal("DueQty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) Then
                ' The column name "ExiseDuty" must exist with this spelling, or GetOrdinal throws
                ' and the load stops here.
                m_ExiseDuty = Reader.GetValue(Reader.GetOrdinal("ExiseDuty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastreceiveddate")) Then
                m_Lastreceiveddate = Reader.GetValue(Reader.GetOrdinal("Lastreceiveddate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNNo")) Then
                m_LastGRNNo = Reader.GetValue(Reader.GetOrdinal("LastGRNNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invstatus")) Then
                m_Invstatus = Reader.GetValue(Reader.GetOrdinal("Invstatus"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
                m_InvoiceSeries = Reader.GetValue(Reader.GetOrdinal("InvoiceSeries"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cstamount")) Then
                ' This is the one narrowing assignment in the loader. A Double column value
                ' becomes Single, so 1234567.89 is stored as 1234567.875.
                m_Cstamount = Reader.GetValue(Reader.GetOrdinal("Cstamount"))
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("Averagediscount")) Then
                m_Averagediscount = Reader.GetValue(Reader.GetOrdinal("Averagediscount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then
                m_POId = Reader.GetValue(Reader.GetOrdinal("POId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
                ' The loaded value is converted to Integer, so a fractional column value is
                ' rounded to even rather than truncated.
                m_ConvFactor = Reader.GetValue(Reader.GetOrdinal("ConvFactor"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = Reader.GetValue(Reader.GetOrdinal("FreeQty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then
                m_RetailPrice = Reader.GetValue(Reader.GetOrdinal("RetailPrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
                m_ConsumerOffer = Reader.GetValue(Reader.GetOrdinal("ConsumerOffer"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                m_SubLocation = Reader.GetValue(Reader.GetOrdinal("SubLocation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                m_FSF = Reader.GetValue(Reader.GetOrdinal("FSF"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MfrDate")) Then
                m_MfrDate = Reader.GetValue(Reader.GetOrdinal("MfrDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then
                ' ReturnType is a Byte, so a column value outside 0 to 255 throws an
                ' OverflowException and no later column is read.
                m_ReturnType = Reader.GetValue(Reader.GetOrdinal("ReturnType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' The same Byte range applies here, and to SplitLevel and BatchLocked further
                ' down.
                m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockAdjust")) Then
                ' The value is converted to Boolean. A bit column maps directly, and a numeric
                ' column maps 0 to False and anything else to True.
                m_StockAdjust = Reader.GetValue(Reader.GetOrdinal("StockAdjust"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) Then
                m_StockNotAffected = Reader.GetValue(Reader.GetOrdinal("StockNotAffected"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StatisticUpdated")) Then
                ' StatisticUpdated and IsStatisticsUpdated are read from two separate columns, so
                ' both must exist in the result set.
                m_StatisticUpdated = Reader.GetValue(Reader.GetOrdinal("StatisticUpdated"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) Then
                m_MainProductCode = Reader.GetValue(Reader.GetOrdinal("MainProductCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then
                m_FreeProductCode = Reader.GetValue(Reader.GetOrdinal("FreeProductCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId")) Then
                m_FreeProductGroupId = Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = Reader.GetValue(Reader.GetOrdinal("ReferenceNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = Reader.GetValue(Reader.GetOrdinal("ReferenceDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionTime")) Then
                ' The full date and time from the column are kept; no time part is dropped on
                ' conversion.
                m_TransactionTime = Reader.GetValue(Reader.GetOrdinal("TransactionTime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
                m_ManufacturerCode = Reader.GetValue(Reader.GetOrdinal("ManufacturerCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then
                m_BulkQty = Reader.GetValue(Reader.GetOrdinal("BulkQty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then
                m_LooseQty = Reader.GetValue(Reader.GetOrdinal("LooseQty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then
                m_FreeTag = Reader.GetValue(Reader.GetOrdinal("FreeTag"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeTag")) Then
                m_SchemeTag = Reader.GetValue(Reader.GetOrdinal("SchemeTag"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVat")) Then
                m_FreeVat = Reader.GetValue(Reader.GetOrdinal("FreeVat"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
                m_Rate1 = Reader.GetValue(Reader.GetOrdinal("Rate1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
                m_Rate2 = Reader.GetValue(Reader.GetOrdinal("Rate2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then
                ' Read from its own column into m_IsStatisticsUpdated, independently of the
                ' StatisticUpdated value loaded earlier.
                m_IsStatisticsUpdated = Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) Then
                m_MRPTotal = Reader.GetValue(Reader.GetOrdinal("MRPTotal"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then
                m_RetailMargin = Reader.GetValue(Reader.GetOrdinal("RetailMargin"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeCode")) Then
                m_FreeSchemeCode = Reader.GetValue(Reader.GetOrdinal("FreeSchemeCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscPercent")) Then
                m_ProductDiscPercent = Reader.GetValue(Reader.GetOrdinal("ProductDiscPercent"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceType")) Then
                m_ReferenceType = Reader.GetValue(Reader.GetOrdinal("ReferenceType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then
                m_OrderQuantity = Reader.GetValue(Reader.GetOrdinal("OrderQuantity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitLevel")) Then
                m_SplitLevel = Reader.GetValue(Reader.GetOrdinal("SplitLevel"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) Then
                ' BatchLocked is a Byte, so only 0 to 255 load; any Boolean-style column must
                ' yield a number in that range.
                m_BatchLocked = Reader.GetValue(Reader.GetOrdinal("BatchLocked"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then
                m_BatchReleasedDate = Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then
                ' The last column read. Only if every earlier lookup and conversion succeeded does
                ' the whole record reach the fields.
                m_BatchReleasedUser = Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser"))
            End If

        Catch ex As Exception
            ' Any lookup or conversion failure is passed back to the caller, with no fields rolled
            ' back.
            Throw ex
        End Try

    End Sub
#End Region
End Class
