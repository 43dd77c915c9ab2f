<Serializable()> Public MustInherit Class GenericMPurchaseTrans
    Inherits GenericWrapper
#Region "Class Member Declarations"
    ''' <summary>
    ''' Members start at their type defaults: 0 for numbers, Nothing for strings, False for Boolean
    ''' and Date.MinValue for dates. A NULL column on load leaves the member as it was, so on a
    ''' fresh object these defaults are what a NULL reads back as.
    ''' </summary>
    Private m_Grnnumber As Integer
    ''' <summary>
    ''' Date is a value type, so m_Grndate and the other Date members can't hold NULL. An unset or
    ''' NULL-loaded date reads back as Date.MinValue, never Nothing.
    ''' </summary>
    Private m_Grndate As Date
    ''' <summary>
    ''' Every Integer member, Batchcode included, spans -2,147,483,648 to 2,147,483,647. A larger
    ''' number, such as 3,000,000,000, never reaches the member: the conversion to Integer throws
    ''' OverflowException first, whether that conversion happens in the loader or in the caller
    ''' before a setter runs.
    ''' </summary>
    Private m_Batchcode As Integer
    ''' <summary>
    ''' The Serializable attribute on the class covers private fields such as these, so renaming or
    ''' retyping one changes the serialized form of an instance.
    ''' </summary>
    Private m_Productcode As Integer
    ''' <summary>
    ''' Whole quantities in a Double stay exact only up to 9,007,199,254,740,992. Beyond that,
    ''' consecutive whole numbers can't all be held, so 9,007,199,254,740,993 is stored as
    ''' 9,007,199,254,740,992.
    ''' </summary>
    Private m_Stockreceived As Double
    Private m_Purchaseunit As Double
    Private m_Purchaseprice As Double
    Private m_Saleunit As Double
    Private m_Saleprice As Double
    ''' <summary>
    ''' m_Totalamount is an independent member. No setter or load step here derives it from the
    ''' price, quantity or tax members, so it changes only when its own column is loaded or its own
    ''' property is set.
    ''' </summary>
    Private m_Totalamount As Double
    Private m_Totaltax As Double
    ''' <summary>
    ''' A String member starts as Nothing, so calling Trim on it or reading its Length throws
    ''' NullReferenceException until a non-NULL column is loaded or a string is assigned.
    ''' </summary>
    Private m_Batchdescription As String
    Private m_Purchasetaxcode As Integer
    Private m_Salestaxcode As Integer
    Private m_Schedulecode As Integer
    Private m_Taxid As Integer
    ''' <summary>
    ''' A Date member keeps the time of day as well as the date. Noon and midnight on the same day
    ''' are unequal values, so two dates compare equal by day only after the Date part of each has
    ''' been taken.
    ''' </summary>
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
    ''' Cstamount is the only Single among the amounts. It keeps about seven significant digits, so
    ''' 123456.78 is held as 123456.8, and AssignmentParams receives that Single rather than a
    ''' Double.
    ''' </summary>
    Private m_Cstamount As Single
    Private m_TaxonMRP As Double
    Private m_Tngstamount As Double
    Private m_SconST As Double
    Private m_ModifyNumber As Integer
    Private m_Averagediscount As Double
    Private m_POId As Integer
    ''' <summary>
    ''' ConvFactor starts at 0, as every Double member does. Dividing a Double by it gives Infinity,
    ''' or NaN for 0 divided by 0, and doesn't throw, because Double division by zero raises no
    ''' exception.
    ''' </summary>
    Private m_ConvFactor As Double
    Private m_FreeQty As Double
    Private m_RetailPrice As Double
    Private m_ConsumerOffer As String
    Private m_SubLocation As String
    Private m_FSF As Double
    ''' <summary>
    ''' MfrDate and Expirydate both start at Date.MinValue, so on a fresh object they compare equal
    ''' and neither comes before the other.
    ''' </summary>
    Private m_MfrDate As Date
    ''' <summary>
    ''' Byte members hold only 0 to 255. The same range applies to m_SeriesTransID, m_TempSaveTag,
    ''' m_SplitLevel and m_BatchLocked.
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
    ''' Boolean members can't express NULL. On a fresh object a NULL column leaves False, which
    ''' looks the same as a stored False; this also holds for m_TransItSaveTag, m_POBased and
    ''' m_TransactionValidity.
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
    ''' <summary>
    ''' m_Id gets no special treatment here: it is loaded, set and marked dirty exactly like every
    ''' other column.
    ''' </summary>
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
#Region "Properties"
    ''' <summary>
    ''' The brackets around the name are VB escape syntax and don't change it; callers write
    ''' Grnnumber. The column name appears as literal text five times in the setter and twice in the
    ''' loader, so a rename has to change all seven together.
    ''' </summary>
    Public Property [Grnnumber]() As Integer
        Get
            ' While IsAffected is True the getter throws NoCurrentMPurchaseTransException instead
            ' of returning the member, so any values needed later must be copied out before that
            ' state is reached.
            If Not IsAffected Then Return m_Grnnumber Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is checked first, so in that state nothing is written and neither
            ' DirtyFields nor AssignmentParams changes.
            If Not IsAffected Then
                ' A column that already has an entry in ExpressionParams can't also take a literal
                ' value. The throw happens before the member is written, so a refused assignment
                ' leaves the object unchanged.
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then Throw New ExpressionFoundException("Grnnumber")
                ' The member is written before the two change records. If either record update
                ' threw, the getter would already return the new value while DirtyFields or
                ' AssignmentParams didn't yet reflect it.
                m_Grnnumber = Value
                ' There is no comparison with the old value, so assigning the same number again
                ' still marks the column dirty. Because the entry is keyed by name, repeated
                ' assignments leave a single entry.
                DirtyFields("Grnnumber") = "Grnnumber"
                ' The last assignment wins. After setting 10 and then 12, only 12 is held under
                ' "@param_Grnnumber".
                AssignmentParams("@param_Grnnumber") = Value
            Else
                ' Reads and writes in the IsAffected state raise the same exception type, so a
                ' single handler for NoCurrentMPurchaseTransException covers both.
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter doesn't treat Date.MinValue as empty. Assigning a date that was never filled puts
    ''' Date.MinValue into AssignmentParams like any real date.
    ''' </summary>
    Public Property [Grndate]() As Date
        Get
            ' Date is a structure, so the caller gets a copy. Calling AddDays on the returned
            ' value produces a new Date, and m_Grndate stays as it was until the setter is called.
            If Not IsAffected Then Return m_Grndate Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grndate") Then Throw New ExpressionFoundException("Grndate")
                m_Grndate = Value
                DirtyFields("Grndate") = "Grndate"
                ' The full value goes into AssignmentParams, time of day included. Assigning a
                ' value that carries 2 PM records 2 PM, not midnight.
                AssignmentParams("@param_Grndate") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Batchcode and Productcode are set independently. Assigning one never checks or changes the
    ''' other, so any pairing between them is whatever the caller assigns.
    ''' </summary>
    Public Property [Batchcode]() As Integer
        Get
            If Not IsAffected Then Return m_Batchcode Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchcode") Then Throw New ExpressionFoundException("Batchcode")
                m_Batchcode = Value
                DirtyFields("Batchcode") = "Batchcode"
                ' The key is the column name prefixed with "@param_", the same key the
                ' ExpressionParams check looks up. Because that check runs first, this setter
                ' can't leave a literal value and an expression pending for the same column.
                AssignmentParams("@param_Batchcode") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [Productcode]() As Integer
        Get
            If Not IsAffected Then Return m_Productcode Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then Throw New ExpressionFoundException("Productcode")
                m_Productcode = Value
                DirtyFields("Productcode") = "Productcode"
                AssignmentParams("@param_Productcode") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Double is accepted, including negatives, zero, NaN and the infinities. Assigning -5 to
    ''' Stockreceived stores -5 and marks the column dirty exactly as 5 would.
    ''' </summary>
    Public Property [Stockreceived]() As Double
        Get
            If Not IsAffected Then Return m_Stockreceived Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Stockreceived") Then Throw New ExpressionFoundException("Stockreceived")
                m_Stockreceived = Value
                DirtyFields("Stockreceived") = "Stockreceived"
                AssignmentParams("@param_Stockreceived") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Purchaseunit and Saleunit are separate members. Nothing here converts a quantity from one to
    ''' the other when either one changes.
    ''' </summary>
    Public Property [Purchaseunit]() As Double
        Get
            If Not IsAffected Then Return m_Purchaseunit Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchaseunit") Then Throw New ExpressionFoundException("Purchaseunit")
                m_Purchaseunit = Value
                DirtyFields("Purchaseunit") = "Purchaseunit"
                AssignmentParams("@param_Purchaseunit") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning Purchaseprice doesn't touch Totalamount, Taxamount or any margin member. Each of
    ''' those keeps its old value until it is set on its own.
    ''' </summary>
    Public Property [Purchaseprice]() As Double
        Get
            If Not IsAffected Then Return m_Purchaseprice Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchaseprice") Then Throw New ExpressionFoundException("Purchaseprice")
                m_Purchaseprice = Value
                DirtyFields("Purchaseprice") = "Purchaseprice"
                AssignmentParams("@param_Purchaseprice") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [Saleunit]() As Double
        Get
            If Not IsAffected Then Return m_Saleunit Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Saleunit") Then Throw New ExpressionFoundException("Saleunit")
                m_Saleunit = Value
                DirtyFields("Saleunit") = "Saleunit"
                AssignmentParams("@param_Saleunit") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Saleprice below Purchaseprice is accepted, because this class never compares one price
    ''' member with another.
    ''' </summary>
    Public Property [Saleprice]() As Double
        Get
            If Not IsAffected Then Return m_Saleprice Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Saleprice") Then Throw New ExpressionFoundException("Saleprice")
                m_Saleprice = Value
                DirtyFields("Saleprice") = "Saleprice"
                AssignmentParams("@param_Saleprice") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Totalamount is stored as given. With Purchaseprice 10 and Stockreceived 3, Totalamount keeps
    ''' whatever was last loaded or assigned, not 30, unless a caller sets it.
    ''' </summary>
    Public Property [Totalamount]() As Double
        Get
            If Not IsAffected Then Return m_Totalamount Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalamount") Then Throw New ExpressionFoundException("Totalamount")
                m_Totalamount = Value
                DirtyFields("Totalamount") = "Totalamount"
                AssignmentParams("@param_Totalamount") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Totaltax and Taxamount are separate members with separate columns and parameter keys, so
    ''' setting one leaves the other unchanged.
    ''' </summary>
    Public Property [Totaltax]() As Double
        Get
            If Not IsAffected Then Return m_Totaltax Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totaltax") Then Throw New ExpressionFoundException("Totaltax")
                m_Totaltax = Value
                DirtyFields("Totaltax") = "Totaltax"
                AssignmentParams("@param_Totaltax") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter doesn't check strings, so Nothing and the empty string are both accepted and
    ''' stored in AssignmentParams as given. The same holds for every String property below.
    ''' </summary>
    Public Property [Batchdescription]() As String
        Get
            ' In VB, Batchdescription = "" is True both for Nothing and for the empty string,
            ' while Batchdescription Is Nothing is True only for Nothing. The choice of test
            ' therefore decides whether a NULL-loaded value and an empty one are told apart.
            If Not IsAffected Then Return m_Batchdescription Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchdescription") Then Throw New ExpressionFoundException("Batchdescription")
                m_Batchdescription = Value
                DirtyFields("Batchdescription") = "Batchdescription"
                AssignmentParams("@param_Batchdescription") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Purchasetaxcode and Salestaxcode are plain Integers. Nothing checks that a code exists, and
    ''' 0, the default, is stored like any other code.
    ''' </summary>
    Public Property [Purchasetaxcode]() As Integer
        Get
            If Not IsAffected Then Return m_Purchasetaxcode Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasetaxcode") Then Throw New ExpressionFoundException("Purchasetaxcode")
                m_Purchasetaxcode = Value
                DirtyFields("Purchasetaxcode") = "Purchasetaxcode"
                AssignmentParams("@param_Purchasetaxcode") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [Salestaxcode]() As Integer
        Get
            If Not IsAffected Then Return m_Salestaxcode Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salestaxcode") Then Throw New ExpressionFoundException("Salestaxcode")
                m_Salestaxcode = Value
                DirtyFields("Salestaxcode") = "Salestaxcode"
                AssignmentParams("@param_Salestaxcode") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [Schedulecode]() As Integer
        Get
            If Not IsAffected Then Return m_Schedulecode Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Schedulecode") Then Throw New ExpressionFoundException("Schedulecode")
                m_Schedulecode = Value
                DirtyFields("Schedulecode") = "Schedulecode"
                AssignmentParams("@param_Schedulecode") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Taxid has no link to the two tax-code members in this class, and setting it changes neither
    ''' of them.
    ''' </summary>
    Public Property [Taxid]() As Integer
        Get
            If Not IsAffected Then Return m_Taxid Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxid") Then Throw New ExpressionFoundException("Taxid")
                m_Taxid = Value
                DirtyFields("Taxid") = "Taxid"
                AssignmentParams("@param_Taxid") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Date is accepted, including one earlier than Grndate or MfrDate; no order is enforced
    ''' among the date members.
    ''' </summary>
    Public Property [Expirydate]() As Date
        Get
            If Not IsAffected Then Return m_Expirydate Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Expirydate") Then Throw New ExpressionFoundException("Expirydate")
                m_Expirydate = Value
                DirtyFields("Expirydate") = "Expirydate"
                AssignmentParams("@param_Expirydate") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [Itemcost]() As Double
        Get
            If Not IsAffected Then Return m_Itemcost Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Itemcost") Then Throw New ExpressionFoundException("Itemcost")
                m_Itemcost = Value
                DirtyFields("Itemcost") = "Itemcost"
                AssignmentParams("@param_Itemcost") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [Taxamount]() As Double
        Get
            If Not IsAffected Then Return m_Taxamount Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxamount") Then Throw New ExpressionFoundException("Taxamount")
                m_Taxamount = Value
                DirtyFields("Taxamount") = "Taxamount"
                AssignmentParams("@param_Taxamount") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MRP, RetailPrice and Saleprice are three independent Double members. Setting one never
    ''' adjusts the others, so they agree only if the caller keeps them in step.
    ''' </summary>
    Public Property [MRP]() As Double
        Get
            If Not IsAffected Then Return m_MRP Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then Throw New ExpressionFoundException("MRP")
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Neither surcharge member is computed from Taxamount or Totaltax here. Both are stored
    ''' exactly as assigned.
    ''' </summary>
    Public Property [Surchargebeforetax]() As Double
        Get
            If Not IsAffected Then Return m_Surchargebeforetax Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then Throw New ExpressionFoundException("Surchargebeforetax")
                m_Surchargebeforetax = Value
                DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
                AssignmentParams("@param_Surchargebeforetax") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [Surchargeaftertax]() As Double
        Get
            If Not IsAffected Then Return m_Surchargeaftertax Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then Throw New ExpressionFoundException("Surchargeaftertax")
                m_Surchargeaftertax = Value
                DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
                AssignmentParams("@param_Surchargeaftertax") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Margin, MarginOnCost and MarginOnSale are stored independently. Setting Purchaseprice to 80
    ''' and Saleprice to 100 produces no margin value, and each margin member keeps what was last
    ''' loaded or assigned.
    ''' </summary>
    Public Property [Margin]() As Double
        Get
            If Not IsAffected Then Return m_Margin Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") Then Throw New ExpressionFoundException("Margin")
                m_Margin = Value
                DirtyFields("Margin") = "Margin"
                AssignmentParams("@param_Margin") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [MarginOnCost]() As Double
        Get
            If Not IsAffected Then Return m_MarginOnCost Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnCost") Then Throw New ExpressionFoundException("MarginOnCost")
                m_MarginOnCost = Value
                DirtyFields("MarginOnCost") = "MarginOnCost"
                AssignmentParams("@param_MarginOnCost") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [MarginOnSale]() As Double
        Get
            If Not IsAffected Then Return m_MarginOnSale Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnSale") Then Throw New ExpressionFoundException("MarginOnSale")
                m_MarginOnSale = Value
                DirtyFields("MarginOnSale") = "MarginOnSale"
                AssignmentParams("@param_MarginOnSale") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DueQty isn't derived from OrderQuantity or Stockreceived. Setting OrderQuantity to 10 and
    ''' Stockreceived to 6 leaves DueQty unchanged until it is assigned itself.
    ''' </summary>
    Public Property [DueQty]() As Double
        Get
            If Not IsAffected Then Return m_DueQty Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DueQty") Then Throw New ExpressionFoundException("DueQty")
                m_DueQty = Value
                DirtyFields("DueQty") = "DueQty"
                AssignmentParams("@param_DueQty") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DiscountAmount and ProductDiscPercent are separate members. No percentage is turned into an
    ''' amount here, and no amount is turned into a percentage.
    ''' </summary>
    Public Property [DiscountAmount]() As Double
        Get
            If Not IsAffected Then Return m_DiscountAmount Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountAmount") Then Throw New ExpressionFoundException("DiscountAmount")
                m_DiscountAmount = Value
                DirtyFields("DiscountAmount") = "DiscountAmount"
                AssignmentParams("@param_DiscountAmount") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The spelling ExiseDuty is shared by the member, the DirtyFields entry, the parameter key and
    ''' the column read in the loader, so all of them have to change together if the name is ever
    ''' altered.
    ''' </summary>
    Public Property [ExiseDuty]() As Double
        Get
            If Not IsAffected Then Return m_ExiseDuty Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExiseDuty") Then Throw New ExpressionFoundException("ExiseDuty")
                m_ExiseDuty = Value
                DirtyFields("ExiseDuty") = "ExiseDuty"
                AssignmentParams("@param_ExiseDuty") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Lastreceiveddate isn't updated when Grndate changes. Each date member moves only through its
    ''' own setter or its own column.
    ''' </summary>
    Public Property [Lastreceiveddate]() As Date
        Get
            If Not IsAffected Then Return m_Lastreceiveddate Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastreceiveddate") Then Throw New ExpressionFoundException("Lastreceiveddate")
                m_Lastreceiveddate = Value
                DirtyFields("Lastreceiveddate") = "Lastreceiveddate"
                AssignmentParams("@param_Lastreceiveddate") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastGRNNo and Grnnumber are both Integers but aren't linked in this class, so assigning
    ''' Grnnumber leaves LastGRNNo as it was.
    ''' </summary>
    Public Property [LastGRNNo]() As Integer
        Get
            If Not IsAffected Then Return m_LastGRNNo Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastGRNNo") Then Throw New ExpressionFoundException("LastGRNNo")
                m_LastGRNNo = Value
                DirtyFields("LastGRNNo") = "LastGRNNo"
                AssignmentParams("@param_LastGRNNo") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Locationid is an Integer and SubLocation a String. Both are stored as given, and neither is
    ''' checked against the other.
    ''' </summary>
    Public Property [Locationid]() As Integer
        Get
            If Not IsAffected Then Return m_Locationid Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then Throw New ExpressionFoundException("Locationid")
                m_Locationid = Value
                DirtyFields("Locationid") = "Locationid"
                AssignmentParams("@param_Locationid") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any string is accepted for Invstatus, with no restriction to a fixed set of values. Case and
    ''' surrounding spaces are kept exactly as given.
    ''' </summary>
    Public Property [Invstatus]() As String
        Get
            If Not IsAffected Then Return m_Invstatus Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invstatus") Then Throw New ExpressionFoundException("Invstatus")
                m_Invstatus = Value
                DirtyFields("Invstatus") = "Invstatus"
                AssignmentParams("@param_Invstatus") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The parameter is Single, so a caller holding a Double must narrow it and loses digits beyond
    ''' about seven; for example, 98765.4321 becomes 98765.43.
    ''' </summary>
    Public Property [Cstamount]() As Single
        Get
            ' Reading Cstamount into a Double widens the stored Single exactly, so a value held as
            ' 123456.8 appears as 123456.796875, the Single's true binary value.
            If Not IsAffected Then Return m_Cstamount Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cstamount") Then Throw New ExpressionFoundException("Cstamount")
                m_Cstamount = Value
                DirtyFields("Cstamount") = "Cstamount"
                ' AssignmentParams receives the Single itself, already rounded to about seven
                ' digits, not any more precise value the caller started from.
                AssignmentParams("@param_Cstamount") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxonMRP is stored independently of MRP, so changing MRP leaves it as it was.
    ''' </summary>
    Public Property [TaxonMRP]() As Double
        Get
            If Not IsAffected Then Return m_TaxonMRP Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxonMRP") Then Throw New ExpressionFoundException("TaxonMRP")
                m_TaxonMRP = Value
                DirtyFields("TaxonMRP") = "TaxonMRP"
                AssignmentParams("@param_TaxonMRP") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [Tngstamount]() As Double
        Get
            If Not IsAffected Then Return m_Tngstamount Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tngstamount") Then Throw New ExpressionFoundException("Tngstamount")
                m_Tngstamount = Value
                DirtyFields("Tngstamount") = "Tngstamount"
                AssignmentParams("@param_Tngstamount") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SconST, like every Double property, accepts NaN. A stored NaN compares unequal even to
    ''' itself, so SconST = SconST is False while it holds NaN.
    ''' </summary>
    Public Property [SconST]() As Double
        Get
            If Not IsAffected Then Return m_SconST Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SconST") Then Throw New ExpressionFoundException("SconST")
                m_SconST = Value
                DirtyFields("SconST") = "SconST"
                AssignmentParams("@param_SconST") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ModifyNumber isn't incremented by this class. Writing any other field leaves it alone, and
    ''' it changes only when assigned or loaded. Adding 1 to Integer.MaxValue before assigning
    ''' throws OverflowException in the caller.
    ''' </summary>
    Public Property [ModifyNumber]() As Integer
        Get
            If Not IsAffected Then Return m_ModifyNumber Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifyNumber") Then Throw New ExpressionFoundException("ModifyNumber")
                m_ModifyNumber = Value
                DirtyFields("ModifyNumber") = "ModifyNumber"
                AssignmentParams("@param_ModifyNumber") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [Averagediscount]() As Double
        Get
            If Not IsAffected Then Return m_Averagediscount Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Averagediscount") Then Throw New ExpressionFoundException("Averagediscount")
                m_Averagediscount = Value
                DirtyFields("Averagediscount") = "Averagediscount"
                AssignmentParams("@param_Averagediscount") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' POId and POBased are set separately. POBased can be True while POId is 0, or the reverse,
    ''' because neither setter looks at the other member.
    ''' </summary>
    Public Property [POId]() As Integer
        Get
            If Not IsAffected Then Return m_POId Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POId") Then Throw New ExpressionFoundException("POId")
                m_POId = Value
                DirtyFields("POId") = "POId"
                AssignmentParams("@param_POId") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ConvFactor is stored as assigned. Setting it to 12 leaves BulkQty, LooseQty and
    ''' Stockreceived exactly as they were.
    ''' </summary>
    Public Property [ConvFactor]() As Double
        Get
            If Not IsAffected Then Return m_ConvFactor Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConvFactor") Then Throw New ExpressionFoundException("ConvFactor")
                m_ConvFactor = Value
                DirtyFields("ConvFactor") = "ConvFactor"
                AssignmentParams("@param_ConvFactor") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeQty is kept apart from Stockreceived. Setting FreeQty to 2 while Stockreceived is 10
    ''' leaves Stockreceived at 10.
    ''' </summary>
    Public Property [FreeQty]() As Double
        Get
            If Not IsAffected Then Return m_FreeQty Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then Throw New ExpressionFoundException("FreeQty")
                m_FreeQty = Value
                DirtyFields("FreeQty") = "FreeQty"
                AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [RetailPrice]() As Double
        Get
            If Not IsAffected Then Return m_RetailPrice Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailPrice") Then Throw New ExpressionFoundException("RetailPrice")
                m_RetailPrice = Value
                DirtyFields("RetailPrice") = "RetailPrice"
                AssignmentParams("@param_RetailPrice") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [ConsumerOffer]() As String
        Get
            If Not IsAffected Then Return m_ConsumerOffer Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then Throw New ExpressionFoundException("ConsumerOffer")
                m_ConsumerOffer = Value
                DirtyFields("ConsumerOffer") = "ConsumerOffer"
                AssignmentParams("@param_ConsumerOffer") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [SubLocation]() As String
        Get
            If Not IsAffected Then Return m_SubLocation Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubLocation") Then Throw New ExpressionFoundException("SubLocation")
                m_SubLocation = Value
                DirtyFields("SubLocation") = "SubLocation"
                AssignmentParams("@param_SubLocation") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [FSF]() As Double
        Get
            If Not IsAffected Then Return m_FSF Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") Then Throw New ExpressionFoundException("FSF")
                m_FSF = Value
                DirtyFields("FSF") = "FSF"
                AssignmentParams("@param_FSF") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [MfrDate]() As Date
        Get
            If Not IsAffected Then Return m_MfrDate Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MfrDate") Then Throw New ExpressionFoundException("MfrDate")
                m_MfrDate = Value
                DirtyFields("MfrDate") = "MfrDate"
                AssignmentParams("@param_MfrDate") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The value must already fit in a Byte (0 to 255). Any conversion from a wider number happens
    ''' in the caller, before this setter runs.
    ''' </summary>
    Public Property [ReturnType]() As Byte
        Get
            If Not IsAffected Then Return m_ReturnType Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnType") Then Throw New ExpressionFoundException("ReturnType")
                m_ReturnType = Value
                DirtyFields("ReturnType") = "ReturnType"
                AssignmentParams("@param_ReturnType") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MainProductCode, FreeProductCode and Productcode are three independent members. Setting
    ''' FreeProductCode to the same number as Productcode is accepted.
    ''' </summary>
    Public Property [MainProductCode]() As Integer
        Get
            If Not IsAffected Then Return m_MainProductCode Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MainProductCode") Then Throw New ExpressionFoundException("MainProductCode")
                m_MainProductCode = Value
                DirtyFields("MainProductCode") = "MainProductCode"
                AssignmentParams("@param_MainProductCode") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [FreeProductCode]() As Integer
        Get
            If Not IsAffected Then Return m_FreeProductCode Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductCode") Then Throw New ExpressionFoundException("FreeProductCode")
                m_FreeProductCode = Value
                DirtyFields("FreeProductCode") = "FreeProductCode"
                AssignmentParams("@param_FreeProductCode") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SchemeGroupId, FreeProductGroupId, SchemeTag and FreeSchemeCode are set independently, and
    ''' none of these setters reads or resets the others.
    ''' </summary>
    Public Property [SchemeGroupId]() As Integer
        Get
            If Not IsAffected Then Return m_SchemeGroupId Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SchemeGroupId") Then Throw New ExpressionFoundException("SchemeGroupId")
                m_SchemeGroupId = Value
                DirtyFields("SchemeGroupId") = "SchemeGroupId"
                AssignmentParams("@param_SchemeGroupId") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceNumber and TransNo are Strings, so a value such as "007" keeps its leading zeros,
    ''' which an Integer member would drop.
    ''' </summary>
    Public Property [ReferenceNumber]() As String
        Get
            If Not IsAffected Then Return m_ReferenceNumber Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then Throw New ExpressionFoundException("ReferenceNumber")
                m_ReferenceNumber = Value
                DirtyFields("ReferenceNumber") = "ReferenceNumber"
                AssignmentParams("@param_ReferenceNumber") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceDate, like every Date property, can't be set to NULL through this setter. The
    ''' nearest it can hold is Date.MinValue, which the setter records as an ordinary date.
    ''' </summary>
    Public Property [ReferenceDate]() As Date
        Get
            If Not IsAffected Then Return m_ReferenceDate Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then Throw New ExpressionFoundException("ReferenceDate")
                m_ReferenceDate = Value
                DirtyFields("ReferenceDate") = "ReferenceDate"
                AssignmentParams("@param_ReferenceDate") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CByte(2.5) gives 2 and CByte(3.5) gives 4, because VB rounds halves to the even number when
    ''' narrowing to Byte. The setter only ever sees the rounded result.
    ''' </summary>
    Public Property [SeriesTransID]() As Byte
        Get
            If Not IsAffected Then Return m_SeriesTransID Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TempSaveTag is a Byte while DcSaveTag and TransItSaveTag are Booleans, so it can hold any of
    ''' 0 to 255 whereas they hold only True or False.
    ''' </summary>
    Public Property [TempSaveTag]() As Byte
        Get
            If Not IsAffected Then Return m_TempSaveTag Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempSaveTag") Then Throw New ExpressionFoundException("TempSaveTag")
                m_TempSaveTag = Value
                DirtyFields("TempSaveTag") = "TempSaveTag"
                AssignmentParams("@param_TempSaveTag") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only True or False can be assigned, so this setter can't record an intent to store NULL.
    ''' </summary>
    Public Property [DcSaveTag]() As Boolean
        Get
            If Not IsAffected Then Return m_DcSaveTag Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DcSaveTag") Then Throw New ExpressionFoundException("DcSaveTag")
                m_DcSaveTag = Value
                DirtyFields("DcSaveTag") = "DcSaveTag"
                AssignmentParams("@param_DcSaveTag") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' BulkQty and LooseQty are independent. Their sum isn't written to Stockreceived or to any
    ''' other member.
    ''' </summary>
    Public Property [BulkQty]() As Double
        Get
            If Not IsAffected Then Return m_BulkQty Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkQty") Then Throw New ExpressionFoundException("BulkQty")
                m_BulkQty = Value
                DirtyFields("BulkQty") = "BulkQty"
                AssignmentParams("@param_BulkQty") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [LooseQty]() As Double
        Get
            If Not IsAffected Then Return m_LooseQty Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LooseQty") Then Throw New ExpressionFoundException("LooseQty")
                m_LooseQty = Value
                DirtyFields("LooseQty") = "LooseQty"
                AssignmentParams("@param_LooseQty") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rate1 and Rate2 are stored separately, and neither is derived from a price member here.
    ''' </summary>
    Public Property [Rate1]() As Double
        Get
            If Not IsAffected Then Return m_Rate1 Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate1") Then Throw New ExpressionFoundException("Rate1")
                m_Rate1 = Value
                DirtyFields("Rate1") = "Rate1"
                AssignmentParams("@param_Rate1") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [Rate2]() As Double
        Get
            If Not IsAffected Then Return m_Rate2 Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate2") Then Throw New ExpressionFoundException("Rate2")
                m_Rate2 = Value
                DirtyFields("Rate2") = "Rate2"
                AssignmentParams("@param_Rate2") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserName is whatever string the caller assigns. This class doesn't fill it from a connection
    ''' or from anywhere else.
    ''' </summary>
    Public Property [UserName]() As String
        Get
            If Not IsAffected Then Return m_UserName Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' InvoiceSeries is text while SeriesTransID is a Byte. The two are set independently and never
    ''' compared.
    ''' </summary>
    Public Property [InvoiceSeries]() As String
        Get
            If Not IsAffected Then Return m_InvoiceSeries Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then Throw New ExpressionFoundException("InvoiceSeries")
                m_InvoiceSeries = Value
                DirtyFields("InvoiceSeries") = "InvoiceSeries"
                AssignmentParams("@param_InvoiceSeries") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [TransItSaveTag]() As Boolean
        Get
            If Not IsAffected Then Return m_TransItSaveTag Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransItSaveTag") Then Throw New ExpressionFoundException("TransItSaveTag")
                m_TransItSaveTag = Value
                DirtyFields("TransItSaveTag") = "TransItSaveTag"
                AssignmentParams("@param_TransItSaveTag") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [TransNo]() As String
        Get
            If Not IsAffected Then Return m_TransNo Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeTag and SchemeTag are Integers, not Booleans, so values other than 0 and 1 are kept.
    ''' Narrowing 2.5 with CInt before assigning gives 2, since VB rounds halves to even.
    ''' </summary>
    Public Property [FreeTag]() As Integer
        Get
            If Not IsAffected Then Return m_FreeTag Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeTag") Then Throw New ExpressionFoundException("FreeTag")
                m_FreeTag = Value
                DirtyFields("FreeTag") = "FreeTag"
                AssignmentParams("@param_FreeTag") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [SchemeTag]() As Integer
        Get
            If Not IsAffected Then Return m_SchemeTag Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SchemeTag") Then Throw New ExpressionFoundException("SchemeTag")
                m_SchemeTag = Value
                DirtyFields("SchemeTag") = "SchemeTag"
                AssignmentParams("@param_SchemeTag") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [FreeProductGroupId]() As Integer
        Get
            If Not IsAffected Then Return m_FreeProductGroupId Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductGroupId") Then Throw New ExpressionFoundException("FreeProductGroupId")
                m_FreeProductGroupId = Value
                DirtyFields("FreeProductGroupId") = "FreeProductGroupId"
                AssignmentParams("@param_FreeProductGroupId") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [FreeVat]() As Double
        Get
            If Not IsAffected Then Return m_FreeVat Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeVat") Then Throw New ExpressionFoundException("FreeVat")
                m_FreeVat = Value
                DirtyFields("FreeVat") = "FreeVat"
                AssignmentParams("@param_FreeVat") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TotalNet isn't derived from Totalamount, Totaltax or DiscountAmount. With Totalamount 100
    ''' and DiscountAmount 10, it keeps its own value rather than becoming 90.
    ''' </summary>
    Public Property [TotalNet]() As Double
        Get
            If Not IsAffected Then Return m_TotalNet Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalNet") Then Throw New ExpressionFoundException("TotalNet")
                m_TotalNet = Value
                DirtyFields("TotalNet") = "TotalNet"
                AssignmentParams("@param_TotalNet") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Id has no checks beyond the shared ones. It can be set to 0, to a negative number or to a
    ''' value another row already holds, and the setter records it like any other column.
    ''' </summary>
    Public Property [Id]() As Integer
        Get
            If Not IsAffected Then Return m_Id Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Id") Then Throw New ExpressionFoundException("Id")
                m_Id = Value
                DirtyFields("Id") = "Id"
                AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [RackCode]() As Integer
        Get
            If Not IsAffected Then Return m_RackCode Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then Throw New ExpressionFoundException("RackCode")
                m_RackCode = Value
                DirtyFields("RackCode") = "RackCode"
                AssignmentParams("@param_RackCode") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [FreeSchemeCode]() As Integer
        Get
            If Not IsAffected Then Return m_FreeSchemeCode Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeSchemeCode") Then Throw New ExpressionFoundException("FreeSchemeCode")
                m_FreeSchemeCode = Value
                DirtyFields("FreeSchemeCode") = "FreeSchemeCode"
                AssignmentParams("@param_FreeSchemeCode") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Values above 100 or below 0 are accepted; assigning 150 stores 150 and marks the column
    ''' dirty.
    ''' </summary>
    Public Property [ProductDiscPercent]() As Double
        Get
            If Not IsAffected Then Return m_ProductDiscPercent Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscPercent") Then Throw New ExpressionFoundException("ProductDiscPercent")
                m_ProductDiscPercent = Value
                DirtyFields("ProductDiscPercent") = "ProductDiscPercent"
                AssignmentParams("@param_ProductDiscPercent") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [OrderQuantity]() As Double
        Get
            If Not IsAffected Then Return m_OrderQuantity Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderQuantity") Then Throw New ExpressionFoundException("OrderQuantity")
                m_OrderQuantity = Value
                DirtyFields("OrderQuantity") = "OrderQuantity"
                AssignmentParams("@param_OrderQuantity") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CByte(256) throws OverflowException, so a value past 255 fails in the caller and never
    ''' reaches this setter.
    ''' </summary>
    Public Property [SplitLevel]() As Byte
        Get
            If Not IsAffected Then Return m_SplitLevel Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitLevel") Then Throw New ExpressionFoundException("SplitLevel")
                m_SplitLevel = Value
                DirtyFields("SplitLevel") = "SplitLevel"
                AssignmentParams("@param_SplitLevel") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    Public Property [POBased]() As Boolean
        Get
            If Not IsAffected Then Return m_POBased Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POBased") Then Throw New ExpressionFoundException("POBased")
                m_POBased = Value
                DirtyFields("POBased") = "POBased"
                AssignmentParams("@param_POBased") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransactionValidity is only stored. No other member or setter consults it, so setting it to
    ''' False doesn't stop later assignments to this object.
    ''' </summary>
    Public Property [TransactionValidity]() As Boolean
        Get
            If Not IsAffected Then Return m_TransactionValidity Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' BatchLocked is a Byte, not a Boolean, so values other than 0 and 1 pass through unchanged.
    ''' </summary>
    Public Property [BatchLocked]() As Byte
        Get
            If Not IsAffected Then Return m_BatchLocked Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLocked") Then Throw New ExpressionFoundException("BatchLocked")
                ' Setting BatchLocked doesn't block changes to the batch members. Setters check
                ' only IsAffected and ExpressionParams, never this value.
                m_BatchLocked = Value
                DirtyFields("BatchLocked") = "BatchLocked"
                AssignmentParams("@param_BatchLocked") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like the other dates, an unset BatchReleasedDate reads back as Date.MinValue, and assigning
    ''' that value marks the column dirty.
    ''' </summary>
    Public Property [BatchReleasedDate]() As Date
        Get
            If Not IsAffected Then Return m_BatchReleasedDate Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then Throw New ExpressionFoundException("BatchReleasedDate")
                m_BatchReleasedDate = Value
                DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
                AssignmentParams("@param_BatchReleasedDate") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' BatchReleasedUser and BatchReleasedDate are set separately, so assigning one doesn't stamp
    ''' the other.
    ''' </summary>
    Public Property [BatchReleasedUser]() As String
        Get
            If Not IsAffected Then Return m_BatchReleasedUser Else Throw New NoCurrentMPurchaseTransException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then Throw New ExpressionFoundException("BatchReleasedUser")
                m_BatchReleasedUser = Value
                DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
                AssignmentParams("@param_BatchReleasedUser") = Value
            Else
                Throw New NoCurrentMPurchaseTransException
            End If
        End Set
    End Property
#End Region
#Region "Class Constructors"
    ''' <summary>
    ''' Constructor without a condition. VB requires MyBase.New to come first, so Table is set to
    ''' "MPurchaseTrans" only after the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection is handed on without being opened, checked or kept by this class. An omitted
        ' Transaction reaches the base as Nothing.
        MyBase.New(Connection, Transaction)
        ' Both constructors assign this same literal and neither takes a table name, so every
        ' derived instance is bound to MPurchaseTrans. Any code in the base constructor that reads
        ' Table runs before this line.
        Table = "MPurchaseTrans"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged, and this
    ''' class doesn't inspect them. IsLockRequired defaults to False. As in the other constructor,
    ''' Table is assigned only after MyBase.New returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' This assignment matches the one in the other constructor, so which constructor a derived
        ' type calls doesn't change the table name.
        Table = "MPurchaseTrans"
    End Sub
#End Region
#Region "Class Specific Custom Functions"
    ''' <summary>
    ''' Copies the reader's current row into the members. It writes the m_ fields directly, so
    ''' DirtyFields and AssignmentParams stay as they were and the IsAffected and ExpressionParams
    ''' checks don't apply; a freshly loaded object therefore shows no pending changes. The reader
    ''' must already be on a row, and every column named here must be in its result set. Columns are
    ''' found by name, so their order in the query doesn't matter.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' A missing column or a failed conversion is rethrown to the caller. Members assigned
        ' before the failing column keep their new values and later ones keep their old ones, so
        ' the object is left partly loaded.
        Try
            ' A NULL column skips the assignment instead of clearing the member. If a second row
            ' is loaded into the same object, any column that is NULL in that row keeps the first
            ' row's value.
            If Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) = False Then m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Integer)
            ' The column value must convert to Date. A NULL leaves Date.MinValue on a fresh
            ' object.
            If Reader.IsDBNull(Reader.GetOrdinal("Grndate")) = False Then m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), Date)
            ' CType to Integer throws OverflowException if the column holds a wider integer
            ' outside the Integer range, which stops the rest of the load.
            If Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) = False Then m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Integer)
            ' Each column name is resolved twice, once for the NULL test and once for the read.
            ' Both calls use the same literal, so they always reach the same column.
            If Reader.IsDBNull(Reader.GetOrdinal("Productcode")) = False Then m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
            ' Decimal and float columns both convert to the nearest Double, so a stored 0.1 is
            ' held as its binary approximation and sums of such values can differ in the last
            ' digits.
            If Reader.IsDBNull(Reader.GetOrdinal("Stockreceived")) = False Then m_Stockreceived = CType(Reader.GetValue(Reader.GetOrdinal("Stockreceived")), Double)
            ' A decimal column converts through CType from Decimal to Double, and digits beyond
            ' about 15 significant figures can be lost along the way.
            If Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) = False Then m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Purchaseprice")) = False Then m_Purchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseprice")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) = False Then m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Saleprice")) = False Then m_Saleprice = CType(Reader.GetValue(Reader.GetOrdinal("Saleprice")), Double)
            ' The stored Totalamount is taken as it is. The load doesn't check it against
            ' Purchaseprice, Stockreceived or Totaltax, so a row whose figures disagree still
            ' loads without error.
            If Reader.IsDBNull(Reader.GetOrdinal("Totalamount")) = False Then m_Totalamount = CType(Reader.GetValue(Reader.GetOrdinal("Totalamount")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Totaltax")) = False Then m_Totaltax = CType(Reader.GetValue(Reader.GetOrdinal("Totaltax")), Double)
            ' A NULL leaves Nothing on a fresh object, while an empty string loads as an empty
            ' string, so the two stay distinct after loading.
            If Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) = False Then m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
            ' Loading an Integer from a decimal column rounds halves to even: a stored 12.5
            ' becomes 12 and 13.5 becomes 14.
            If Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode")) = False Then m_Purchasetaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) = False Then m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) = False Then m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("Taxid")) = False Then m_Taxid = CType(Reader.GetValue(Reader.GetOrdinal("Taxid")), Integer)
            ' A date column converts directly. A text column is parsed as a date, and text that
            ' doesn't parse throws InvalidCastException, ending the load at this column.
            If Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) = False Then m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), Date)
            If Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) = False Then m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) = False Then m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("MRP")) = False Then m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) = False Then m_Surchargebeforetax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) = False Then m_Surchargeaftertax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Margin")) = False Then m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) = False Then m_MarginOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) = False Then m_MarginOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("DueQty")) = False Then m_DueQty = CType(Reader.GetValue(Reader.GetOrdinal("DueQty")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) = False Then m_DiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) = False Then m_ExiseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExiseDuty")), Double)
            ' Only this column sets m_Lastreceiveddate. When it is NULL, nothing in the load
            ' copies Grndate into it.
            If Reader.IsDBNull(Reader.GetOrdinal("Lastreceiveddate")) = False Then m_Lastreceiveddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastreceiveddate")), Date)
            If Reader.IsDBNull(Reader.GetOrdinal("LastGRNNo")) = False Then m_LastGRNNo = CType(Reader.GetValue(Reader.GetOrdinal("LastGRNNo")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("Locationid")) = False Then m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            ' Text is taken exactly as the reader returns it, with no trimming, so any padding the
            ' provider includes stays in m_Invstatus. A numeric column would arrive as text, for
            ' example 42 as "42".
            If Reader.IsDBNull(Reader.GetOrdinal("Invstatus")) = False Then m_Invstatus = CType(Reader.GetValue(Reader.GetOrdinal("Invstatus")), String)
            ' The column value is converted to Single, so a stored 123456.78 is held as 123456.8
            ' no matter how precisely the column keeps it.
            If Reader.IsDBNull(Reader.GetOrdinal("Cstamount")) = False Then m_Cstamount = CType(Reader.GetValue(Reader.GetOrdinal("Cstamount")), Single)
            If Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) = False Then m_TaxonMRP = CType(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) = False Then m_Tngstamount = CType(Reader.GetValue(Reader.GetOrdinal("Tngstamount")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("SconST")) = False Then m_SconST = CType(Reader.GetValue(Reader.GetOrdinal("SconST")), Double)
            ' The loaded ModifyNumber isn't compared with the value already in the member, so a
            ' reload simply replaces it.
            If Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) = False Then m_ModifyNumber = CType(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("Averagediscount")) = False Then m_Averagediscount = CType(Reader.GetValue(Reader.GetOrdinal("Averagediscount")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("POId")) = False Then m_POId = CType(Reader.GetValue(Reader.GetOrdinal("POId")), Integer)
            ' When ConvFactor is NULL the assignment is skipped, so a fresh object keeps 0 here.
            If Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) = False Then m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) = False Then m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) = False Then m_RetailPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailPrice")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) = False Then m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) = False Then m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("FSF")) = False Then m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("MfrDate")) = False Then m_MfrDate = CType(Reader.GetValue(Reader.GetOrdinal("MfrDate")), Date)
            ' CType to Byte throws OverflowException for a stored value outside 0 to 255, which
            ' stops the rest of the load. The same applies to SeriesTransID, TempSaveTag,
            ' SplitLevel and BatchLocked.
            If Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) = False Then m_ReturnType = CType(Reader.GetValue(Reader.GetOrdinal("ReturnType")), Byte)
            If Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) = False Then m_MainProductCode = CType(Reader.GetValue(Reader.GetOrdinal("MainProductCode")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) = False Then m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("SchemeGroupId")) = False Then m_SchemeGroupId = CType(Reader.GetValue(Reader.GetOrdinal("SchemeGroupId")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) = False Then m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) = False Then m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            If Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) = False Then m_TempSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")), Byte)
            ' A bit column converts directly to Boolean; a numeric value converts to True when it
            ' is nonzero.
            If Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) = False Then m_DcSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")), Boolean)
            If Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) = False Then m_BulkQty = CType(Reader.GetValue(Reader.GetOrdinal("BulkQty")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) = False Then m_LooseQty = CType(Reader.GetValue(Reader.GetOrdinal("LooseQty")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Rate1")) = False Then m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Rate2")) = False Then m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) = False Then m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
            ' A text column holding "True" or "False" is parsed. Other text, such as "yes", throws
            ' InvalidCastException.
            If Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) = False Then m_TransItSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TransItSaveTag")), Boolean)
            If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) = False Then m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("SchemeTag")) = False Then m_SchemeTag = CType(Reader.GetValue(Reader.GetOrdinal("SchemeTag")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId")) = False Then m_FreeProductGroupId = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("FreeVat")) = False Then m_FreeVat = CType(Reader.GetValue(Reader.GetOrdinal("FreeVat")), Double)
            ' TotalNet is read after Totalamount and the tax columns but isn't computed from them;
            ' the stored value is used as it is.
            If Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) = False Then m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
            ' Id is loaded like any other column, so a NULL Id leaves 0 on a fresh object.
            If Reader.IsDBNull(Reader.GetOrdinal("Id")) = False Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("RackCode")) = False Then m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeCode")) = False Then m_FreeSchemeCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeSchemeCode")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("ProductDiscPercent")) = False Then m_ProductDiscPercent = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscPercent")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) = False Then m_OrderQuantity = CType(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("SplitLevel")) = False Then m_SplitLevel = CType(Reader.GetValue(Reader.GetOrdinal("SplitLevel")), Byte)
            If Reader.IsDBNull(Reader.GetOrdinal("POBased")) = False Then m_POBased = CType(Reader.GetValue(Reader.GetOrdinal("POBased")), Boolean)
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            If Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) = False Then m_BatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("BatchLocked")), Byte)
            If Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) = False Then m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), Date)
            ' This is the last column read. Reaching the end means every earlier column was
            ' copied, with NULL columns leaving their members untouched.
            If Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) = False Then m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), String)
        Catch ex As System.Exception
            ' The caught exception object is thrown again with its type and message unchanged, so
            ' callers see the same exception the reader or the conversion raised.
            Throw ex
        End Try
    End Sub
#End Region
End Class
