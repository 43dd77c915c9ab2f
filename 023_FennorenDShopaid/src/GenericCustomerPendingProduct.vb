Imports Fennoren.ApplicationExceptions.ShopAidExceptions 

''' <summary>
''' Base for one row of the CustomerPendingProducts table, with one private member and one property
''' per column. Every getter and setter refuses to run once IsAffected is True, so a record that has
''' been applied can be neither read nor changed through these properties. The class is MustInherit,
''' so only a derived type can be created.
''' </summary>
<Serializable()> Public MustInherit Class GenericCustomerPendingProduct
    Inherits GenericWrapper

    ''' <summary>
    ''' These members hold the last value loaded or assigned. Loading writes them directly, so only
    ''' the property setters mark a column dirty.
    ''' </summary>
    Private m_CustomerCode As Integer
    ''' <summary>
    ''' Each String member starts as Nothing rather than an empty string. A getter on a fresh
    ''' record, or on one whose column was NULL when loaded, therefore returns Nothing, and callers
    ''' that work on the text must allow for it.
    ''' </summary>
    Private m_AckNumber As String
    Private m_AckDate As Date
    Private m_ProductCode As Integer
    Private m_BatchCode As Integer
    Private m_BatchDescription As String
    Private m_ExpiryDate As Date
    ''' <summary>
    ''' Double members start at 0, so through the getter a quantity or amount that was never set or
    ''' loaded cannot be told apart from one that really is 0.
    ''' </summary>
    Private m_Quantity As Double
    Private m_FreeQty As Double
    Private m_Rate As Double
    Private m_DiscPer As Double
    Private m_DiscAmount As Double
    Private m_OverAllDiscount As Double
    Private m_MRP As Double
    Private m_SalePrice As Double
    Private m_SaleUnit As Double
    ''' <summary>
    ''' The Integer code members also start at 0, and 0 is an accepted value, so a code of 0 and a
    ''' code that was never set look the same to callers.
    ''' </summary>
    Private m_PurchaseTaxCode As Integer
    Private m_OverallDiscValue As Double
    ''' <summary>
    ''' The Byte members hold 0 to 255 only and start at 0, which is both the default and an
    ''' ordinary value.
    ''' </summary>
    Private m_BatchType As Byte
    Private m_RateMode As Byte
    Private m_LessPercentage As Double
    Private m_UserName As String
    Private m_GrossAmount As Double
    Private m_VatAmount As Double
    Private m_TotalAmount As Double
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As Date
    Private m_AcceptedQty As Double
    Private m_RejectedQty As Double
    Private m_Remarks As String
    Private m_SalesTaxCode As Integer
    Private m_PurchasePrice As Double
    Private m_SupplierCode As String
    Private m_FSF As Double
    Private m_ItemCost As Double
    Private m_PurchaseUnit As Double
    ''' <summary>
    ''' This member starts as False and is filled like any other column. The class-level affected
    ''' state lives apart from it in IsAffected.
    ''' </summary>
    Private m_StockAffected As Boolean
    ''' <summary>
    ''' This is the last member, matching the last column read in SetFieldValuesToFieldMembers. A
    ''' new column needs a member, a property and a loader block added together.
    ''' </summary>
    Private m_ExpiryBatchCode As Integer

    ''' <summary>
    ''' Every setter runs its steps in this order. First the IsAffected check, then the expression
    ''' check, then the member, DirtyFields and AssignmentParams are written together. A column
    ''' already bound to an expression in ExpressionParams cannot also take a plain value, so
    ''' ExpressionFoundException is raised before anything changes. Setting the same property twice
    ''' overwrites both dictionary entries instead of adding a second one, so the last value wins.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            ' A read is allowed only while the record is not affected. Otherwise control falls
            ' through to the throw below.
            If Me.IsAffected = False Then
                ' The getter returns the member as stored and never looks at ExpressionParams. A
                ' column bound to an expression still reports whatever value the member held
                ' before the binding, and the expression's outcome never shows up here.
                Return Me.m_CustomerCode
            End If
            ' Reached only when IsAffected is True.
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                ' Parameter keys are "@param_" followed by the property name, for example
                ' "@param_CustomerCode". The same string is checked here and written into
                ' AssignmentParams, so a rename must change both.
                If Me.ExpressionParams.ContainsKey("@param_CustomerCode") = True Then
                    ' The exception is given the bare property name, not the "@param_" key, so a
                    ' handler sees "CustomerCode" and can report it directly.
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    ' No comparison with the current value is made. Assigning 7 when the member
                    ' already holds 7 still marks CustomerCode dirty and writes the parameter
                    ' again.
                    Me.m_CustomerCode = Value
                    ' The DirtyFields key and value are both the column name that
                    ' SetFieldValuesToFieldMembers reads. Keep all three spellings identical when
                    ' renaming.
                    Me.DirtyFields("CustomerCode") = "CustomerCode"
                    ' The raw value goes into AssignmentParams and is also kept in the member, so
                    ' the getter returns the new value before any save.
                    Me.AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                ' This check comes before ExpressionParams is consulted. An affected record
                ' therefore raises this exception even when the column has an expression.
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String columns accept Nothing. The value is stored and marked dirty exactly as given, with
    ''' no trimming or length check.
    ''' </summary>
    Public Property AckNumber() As String
        Get
            If Me.IsAffected = False Then
                ' This returns Nothing when AckNumber was never given a value, as well as any text
                ' assigned or loaded.
                Return Me.m_AckNumber
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AckNumber") = True Then
                    Throw New ExpressionFoundException("AckNumber")
                Else
                    ' Nothing is accepted here and stored unchanged. The following two writes
                    ' still happen, so clearing the text counts as a change.
                    Me.m_AckNumber = Value
                    Me.DirtyFields("AckNumber") = "AckNumber"
                    ' Assigning Nothing still creates or overwrites this entry, so a cleared
                    ' AckNumber is recorded as a pending change in the same way as new text.
                    Me.AssignmentParams("@param_AckNumber") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date member that was never set, or that was loaded from a NULL column on a fresh instance,
    ''' holds the Date type's default value rather than Nothing.
    ''' </summary>
    Public Property AckDate() As Date
        Get
            If Me.IsAffected = False Then
                Return Me.m_AckDate
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AckDate") = True Then
                    Throw New ExpressionFoundException("AckDate")
                Else
                    ' The whole Date value, time of day included, is stored. Nothing truncates it
                    ' to the day, so 10:30 and midnight on the same day are two different values
                    ' that both mark AckDate dirty.
                    Me.m_AckDate = Value
                    Me.DirtyFields("AckDate") = "AckDate"
                    Me.AssignmentParams("@param_AckDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductCode, BatchCode and ExpiryBatchCode are independent integers. Nothing here checks
    ''' that a batch belongs to the product.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Me.IsAffected = False Then
                ' The value returned is the last one loaded or assigned. Loading does not pass
                ' through the setter, so a loaded value is readable here without ever appearing in
                ' DirtyFields.
                Return Me.m_ProductCode
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") = True Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    ' Zero and negative codes are accepted. For example, -1 is stored and marked
                    ' dirty exactly like 25, because the setter checks only IsAffected and
                    ' ExpressionParams.
                    Me.m_ProductCode = Value
                    Me.DirtyFields("ProductCode") = "ProductCode"
                    Me.AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchCode follows the same pattern as ProductCode. Because its member starts at 0, a
    ''' BatchCode of 0 reads the same as a batch that was never chosen.
    ''' </summary>
    Public Property BatchCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return Me.m_BatchCode
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BatchCode") = True Then
                    Throw New ExpressionFoundException("BatchCode")
                Else
                    ' The batch code is stored with no reference to ProductCode or
                    ' ExpiryBatchCode, so changing the product leaves this value as it was.
                    Me.m_BatchCode = Value
                    Me.DirtyFields("BatchCode") = "BatchCode"
                    Me.AssignmentParams("@param_BatchCode") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    Public Property BatchDescription() As String
        Get
            If Me.IsAffected = False Then
                ' BatchDescription is held as its own text and is not filled from BatchCode.
                ' Changing one leaves the other unchanged.
                Return Me.m_BatchDescription
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BatchDescription") = True Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    ' The description is stored as given, including Nothing or an empty string.
                    ' Both are passed on through AssignmentParams unchanged.
                    Me.m_BatchDescription = Value
                    Me.DirtyFields("BatchDescription") = "BatchDescription"
                    Me.AssignmentParams("@param_BatchDescription") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    Public Property ExpiryDate() As Date
        Get
            If Me.IsAffected = False Then
                ' ExpiryDate is returned with whatever time part it was stored with. A comparison
                ' against a plain date must allow for that.
                Return Me.m_ExpiryDate
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ExpiryDate") = True Then
                    Throw New ExpressionFoundException("ExpiryDate")
                Else
                    ' Any Date is accepted, including one earlier than AckDate or ReferenceDate.
                    ' This setter compares the value with no other date.
                    Me.m_ExpiryDate = Value
                    Me.DirtyFields("ExpiryDate") = "ExpiryDate"
                    Me.AssignmentParams("@param_ExpiryDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Quantities, prices and amounts are Doubles with no range check, so zero and negative values
    ''' are stored as given.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If Me.IsAffected = False Then
                ' A fresh record returns 0 here until Quantity is assigned or loaded from a
                ' non-NULL column.
                Return Me.m_Quantity
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Quantity") = True Then
                    Throw New ExpressionFoundException("Quantity")
                Else
                    ' Negative and fractional quantities are stored as given. For example, -2.5 is
                    ' kept as -2.5 and sent on through AssignmentParams unrounded.
                    Me.m_Quantity = Value
                    Me.DirtyFields("Quantity") = "Quantity"
                    Me.AssignmentParams("@param_Quantity") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeQty is kept apart from Quantity. Nothing here adds them together or compares them.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_FreeQty
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeQty") = True Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    ' Setting FreeQty marks only FreeQty dirty. Quantity keeps its own value and
                    ' dirty state.
                    Me.m_FreeQty = Value
                    Me.DirtyFields("FreeQty") = "FreeQty"
                    Me.AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rate is read and written like the other Double columns. No other property in this class uses
    ''' it to work out an amount.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_Rate
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Rate") = True Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    ' The rate is kept exactly as passed, with no rounding to a number of decimal
                    ' places, so 12.345 stays 12.345 in both the member and AssignmentParams.
                    Me.m_Rate = Value
                    Me.DirtyFields("Rate") = "Rate"
                    Me.AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscPer and DiscAmount are stored separately, and setting one never recomputes the other.
    ''' For example, a DiscPer of 10 on a Rate of 50 does not fill DiscAmount with 5.
    ''' </summary>
    Public Property DiscPer() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_DiscPer
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscPer") = True Then
                    Throw New ExpressionFoundException("DiscPer")
                Else
                    ' A percentage above 100 or below 0 is stored unchanged, because no range
                    ' check is made before the member is written.
                    Me.m_DiscPer = Value
                    Me.DirtyFields("DiscPer") = "DiscPer"
                    Me.AssignmentParams("@param_DiscPer") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscAmount keeps its own member and parameter, so an update can carry DiscAmount alone while
    ''' DiscPer keeps its earlier stored value.
    ''' </summary>
    Public Property DiscAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_DiscAmount
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscAmount") = True Then
                    Throw New ExpressionFoundException("DiscAmount")
                Else
                    ' DiscAmount is stored as the caller computed it, and nothing here checks it
                    ' against Rate, Quantity or DiscPer.
                    Me.m_DiscAmount = Value
                    Me.DirtyFields("DiscAmount") = "DiscAmount"
                    Me.AssignmentParams("@param_DiscAmount") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OverAllDiscount and OverallDiscValue differ in the casing of "All". Each property uses its
    ''' own exact spelling in DirtyFields and in its parameter name, and that spelling must match
    ''' its column.
    ''' </summary>
    Public Property OverAllDiscount() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_OverAllDiscount
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_OverAllDiscount") = True Then
                    Throw New ExpressionFoundException("OverAllDiscount")
                Else
                    ' Setting OverAllDiscount touches only its own member and keys.
                    ' OverallDiscValue is not recalculated or marked dirty.
                    Me.m_OverAllDiscount = Value
                    Me.DirtyFields("OverAllDiscount") = "OverAllDiscount"
                    Me.AssignmentParams("@param_OverAllDiscount") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRP is an independent Double, and nothing compares it with SalePrice or PurchasePrice.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_MRP
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_MRP") = True Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    ' A value below SalePrice is accepted, because the setter performs no
                    ' comparison with any price.
                    Me.m_MRP = Value
                    Me.DirtyFields("MRP") = "MRP"
                    Me.AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalePrice is held apart from Rate and MRP. Changing one of them leaves SalePrice and its
    ''' dirty state as they were.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_SalePrice
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SalePrice") = True Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    Me.m_SalePrice = Value
                    Me.DirtyFields("SalePrice") = "SalePrice"
                    Me.AssignmentParams("@param_SalePrice") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SaleUnit is a Double, so fractional unit values such as 0.5 are stored and read back exactly
    ''' as assigned.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_SaleUnit
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SaleUnit") = True Then
                    Throw New ExpressionFoundException("SaleUnit")
                Else
                    Me.m_SaleUnit = Value
                    Me.DirtyFields("SaleUnit") = "SaleUnit"
                    Me.AssignmentParams("@param_SaleUnit") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseTaxCode and SalesTaxCode are separate Integer columns, each with its own member,
    ''' dirty entry and parameter key.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return Me.m_PurchaseTaxCode
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") = True Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                Else
                    Me.m_PurchaseTaxCode = Value
                    Me.DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    Me.AssignmentParams("@param_PurchaseTaxCode") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OverallDiscValue keeps its own spelling in every key. Mixing it up with OverAllDiscount in a
    ''' key would mark the wrong column dirty.
    ''' </summary>
    Public Property OverallDiscValue() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_OverallDiscValue
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_OverallDiscValue") = True Then
                    Throw New ExpressionFoundException("OverallDiscValue")
                Else
                    Me.m_OverallDiscValue = Value
                    ' Only this column's keys are written, so an update that changes
                    ' OverallDiscValue alone carries no value for OverAllDiscount.
                    Me.DirtyFields("OverallDiscValue") = "OverallDiscValue"
                    Me.AssignmentParams("@param_OverallDiscValue") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is a Byte property. A loaded value outside 0 to 255 makes CType throw an
    ''' OverflowException in SetFieldValuesToFieldMembers instead of being clipped.
    ''' </summary>
    Public Property BatchType() As Byte
        Get
            If Me.IsAffected = False Then
                Return Me.m_BatchType
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Byte)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BatchType") = True Then
                    Throw New ExpressionFoundException("BatchType")
                Else
                    ' The Byte parameter means the setter only ever receives 0 to 255. A wider
                    ' number fails in the caller's conversion before IsAffected or
                    ' ExpressionParams is checked.
                    Me.m_BatchType = Value
                    Me.DirtyFields("BatchType") = "BatchType"
                    Me.AssignmentParams("@param_BatchType") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same Byte range rule as BatchType.
    ''' </summary>
    Public Property RateMode() As Byte
        Get
            If Me.IsAffected = False Then
                Return Me.m_RateMode
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Byte)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_RateMode") = True Then
                    Throw New ExpressionFoundException("RateMode")
                Else
                    ' RateMode is stored as a raw Byte. The setter gives no meaning to particular
                    ' values and does not link them to Rate.
                    Me.m_RateMode = Value
                    Me.DirtyFields("RateMode") = "RateMode"
                    Me.AssignmentParams("@param_RateMode") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LessPercentage accepts any Double, including values outside 0 to 100, and is not applied to
    ''' any other column in this class.
    ''' </summary>
    Public Property LessPercentage() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_LessPercentage
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_LessPercentage") = True Then
                    Throw New ExpressionFoundException("LessPercentage")
                Else
                    Me.m_LessPercentage = Value
                    Me.DirtyFields("LessPercentage") = "LessPercentage"
                    Me.AssignmentParams("@param_LessPercentage") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If Me.IsAffected = False Then
                Return Me.m_UserName
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") = True Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    ' The name is stored as given, and nothing here fills it in automatically, so
                    ' a record saved without an assignment carries only the loaded or default
                    ' value.
                    Me.m_UserName = Value
                    Me.DirtyFields("UserName") = "UserName"
                    Me.AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrossAmount, VatAmount and TotalAmount are stored as given, and this class never derives one
    ''' from the others. For example, a Gross of 100 and a Vat of 5 are not turned into a Total of
    ''' 105 here, so callers must keep the three consistent.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_GrossAmount
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_GrossAmount") = True Then
                    Throw New ExpressionFoundException("GrossAmount")
                Else
                    ' GrossAmount is written on its own. VatAmount and TotalAmount keep their
                    ' current values and dirty state.
                    Me.m_GrossAmount = Value
                    Me.DirtyFields("GrossAmount") = "GrossAmount"
                    Me.AssignmentParams("@param_GrossAmount") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' VatAmount is an independent Double. A change to GrossAmount or to either tax code does not
    ''' update it.
    ''' </summary>
    Public Property VatAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_VatAmount
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_VatAmount") = True Then
                    Throw New ExpressionFoundException("VatAmount")
                Else
                    Me.m_VatAmount = Value
                    Me.DirtyFields("VatAmount") = "VatAmount"
                    Me.AssignmentParams("@param_VatAmount") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    Public Property TotalAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_TotalAmount
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TotalAmount") = True Then
                    Throw New ExpressionFoundException("TotalAmount")
                Else
                    ' TotalAmount takes exactly the value passed. For example, setting 110 after a
                    ' Gross of 100 and a Vat of 5 stores 110 unchanged.
                    Me.m_TotalAmount = Value
                    Me.DirtyFields("TotalAmount") = "TotalAmount"
                    Me.AssignmentParams("@param_TotalAmount") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceNumber is free text like AckNumber. Nothing checks whether it is unique or links it
    ''' to ReferenceDate.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Me.IsAffected = False Then
                Return Me.m_ReferenceNumber
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") = True Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    Me.m_ReferenceNumber = Value
                    Me.DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    Me.AssignmentParams("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    Public Property ReferenceDate() As Date
        Get
            If Me.IsAffected = False Then
                Return Me.m_ReferenceDate
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") = True Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    ' ReferenceDate is stored with its time part, and even when ReferenceNumber is
                    ' Nothing it is accepted.
                    Me.m_ReferenceDate = Value
                    Me.DirtyFields("ReferenceDate") = "ReferenceDate"
                    Me.AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AcceptedQty and RejectedQty are set independently. Nothing here checks that they add up to
    ''' Quantity.
    ''' </summary>
    Public Property AcceptedQty() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_AcceptedQty
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AcceptedQty") = True Then
                    Throw New ExpressionFoundException("AcceptedQty")
                Else
                    ' Each quantity setter writes only its own column. Assigning AcceptedQty 8 on
                    ' a Quantity of 10 leaves RejectedQty unchanged rather than setting it to 2.
                    Me.m_AcceptedQty = Value
                    Me.DirtyFields("AcceptedQty") = "AcceptedQty"
                    Me.AssignmentParams("@param_AcceptedQty") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    Public Property RejectedQty() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_RejectedQty
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_RejectedQty") = True Then
                    Throw New ExpressionFoundException("RejectedQty")
                Else
                    ' Zero and negative values are stored as given. A RejectedQty larger than
                    ' Quantity is accepted because no other column is read here.
                    Me.m_RejectedQty = Value
                    Me.DirtyFields("RejectedQty") = "RejectedQty"
                    Me.AssignmentParams("@param_RejectedQty") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    Public Property Remarks() As String
        Get
            If Me.IsAffected = False Then
                Return Me.m_Remarks
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Remarks") = True Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    ' Remarks is free text with no length check here. Any length limit is applied
                    ' only when the value reaches the table.
                    Me.m_Remarks = Value
                    Me.DirtyFields("Remarks") = "Remarks"
                    Me.AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesTaxCode is a plain Integer, and 0 is accepted and marked dirty like any other code.
    ''' </summary>
    Public Property SalesTaxCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return Me.m_SalesTaxCode
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SalesTaxCode") = True Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                Else
                    Me.m_SalesTaxCode = Value
                    Me.DirtyFields("SalesTaxCode") = "SalesTaxCode"
                    Me.AssignmentParams("@param_SalesTaxCode") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchasePrice is independent of SalePrice and ItemCost. Setting it does not recalculate
    ''' either of them.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_PurchasePrice
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PurchasePrice") = True Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    Me.m_PurchasePrice = Value
                    Me.DirtyFields("PurchasePrice") = "PurchasePrice"
                    Me.AssignmentParams("@param_PurchasePrice") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SupplierCode is text, unlike the Integer code columns. The loaded value is converted with
    ''' CType to String.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Me.IsAffected = False Then
                Return Me.m_SupplierCode
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") = True Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    ' The code is stored as text exactly as given. A value of "007" keeps its
                    ' leading zeros, which an Integer column would drop.
                    Me.m_SupplierCode = Value
                    Me.DirtyFields("SupplierCode") = "SupplierCode"
                    Me.AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FSF is handled like every other Double column, with the same two checks before the member
    ''' and both dictionaries are written.
    ''' </summary>
    Public Property FSF() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_FSF
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FSF") = True Then
                    Throw New ExpressionFoundException("FSF")
                Else
                    Me.m_FSF = Value
                    Me.DirtyFields("FSF") = "FSF"
                    Me.AssignmentParams("@param_FSF") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCost is stored as given and is not derived from PurchasePrice, PurchaseUnit or any
    ''' discount column here.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_ItemCost
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ItemCost") = True Then
                    Throw New ExpressionFoundException("ItemCost")
                Else
                    Me.m_ItemCost = Value
                    Me.DirtyFields("ItemCost") = "ItemCost"
                    Me.AssignmentParams("@param_ItemCost") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseUnit is a Double apart from SaleUnit. Setting one leaves the other and its dirty
    ''' state unchanged.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_PurchaseUnit
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PurchaseUnit") = True Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                Else
                    Me.m_PurchaseUnit = Value
                    Me.DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    Me.AssignmentParams("@param_PurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockAffected is an ordinary stored column and does not gate access; only IsAffected does.
    ''' Setting StockAffected leaves IsAffected unchanged.
    ''' </summary>
    Public Property StockAffected() As Boolean
        Get
            If Me.IsAffected = False Then
                Return Me.m_StockAffected
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_StockAffected") = True Then
                    Throw New ExpressionFoundException("StockAffected")
                Else
                    ' Setting True here changes only this column's stored value. Reads and writes
                    ' on the rest of the record stay allowed, because the getters and setters test
                    ' IsAffected and not this member.
                    Me.m_StockAffected = Value
                    Me.DirtyFields("StockAffected") = "StockAffected"
                    Me.AssignmentParams("@param_StockAffected") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExpiryBatchCode is an Integer apart from BatchCode and ExpiryDate. Setting it checks neither
    ''' of them.
    ''' </summary>
    Public Property ExpiryBatchCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return Me.m_ExpiryBatchCode
            End If
            Throw New NoCurrentCustomerPendingProductException
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ExpiryBatchCode") = True Then
                    Throw New ExpressionFoundException("ExpiryBatchCode")
                Else
                    ' Like the other Integer codes, 0 and negative values are stored and marked
                    ' dirty.
                    Me.m_ExpiryBatchCode = Value
                    Me.DirtyFields("ExpiryBatchCode") = "ExpiryBatchCode"
                    Me.AssignmentParams("@param_ExpiryBatchCode") = Value
                End If
            Else
                Throw New NoCurrentCustomerPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Used for a new, empty record. VB requires MyBase.New to be the first statement, so Table is
    ''' assigned only after the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Connection and the optional Transaction go to the base constructor as given. When no
        ' transaction is supplied, Transaction is Nothing.
        MyBase.New(Connection, Transaction)
        ' This literal is the table name used here in the missing-column error message. The other
        ' constructor writes the same literal, so a rename must change both.
        Me.Table = "CustomerPendingProducts"
    End Sub

    ''' <summary>
    ''' Used for a record selected by Condition. Condition, Connection, Transaction and
    ''' IsLockRequired go to the base constructor unchanged, and IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Condition is handed to the base constructor unchanged, so any filtering text it contains
        ' is formed by the caller.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' The same table name as in the other constructor is assigned after the base constructor
        ' returns.
        Me.Table = "CustomerPendingProducts"
    End Sub

    ''' <summary>
    ''' Copies one row from a reader that is already positioned on it into the members. It writes
    ''' the m_ fields directly and bypasses the setters. As a result, loading does not mark fields
    ''' dirty, fill AssignmentParams, or check IsAffected or ExpressionParams. Every column listed
    ''' below must be present in the result set.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Each column is located by name through GetOrdinal, so the order of columns in the result
        ' set does not matter, but every name must match exactly.
        Try
            ' A NULL column leaves its member untouched. On a reused instance the earlier value
            ' survives instead of being cleared.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                ' CType raises InvalidCastException when a column's value cannot convert to the
                ' member type. The general Catch below handles that case.
                Me.m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            End If
            ' The string conversion takes whatever type the column returns. A numeric column
            ' holding 42 loads as the text "42".
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then
                Me.m_AckNumber = CType(Reader.GetValue(Reader.GetOrdinal("AckNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then
                ' A date column loads with its full time part, which the AckDate getter then
                ' returns unchanged.
                Me.m_AckDate = CType(Reader.GetValue(Reader.GetOrdinal("AckDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' When the column is decimal or floating point, CType rounds to the nearest
                ' Integer and sends halves to the even neighbour. For example, 2.5 loads as 2 and
                ' 3.5 as 4.
                Me.m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                Me.m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                Me.m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                Me.m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                ' A decimal column becomes the nearest Double, so a stored 0.1 loads as the binary
                ' approximation of 0.1 rather than that exact decimal.
                Me.m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                Me.m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                Me.m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
                Me.m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then
                Me.m_DiscAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllDiscount")) Then
                Me.m_OverAllDiscount = CType(Reader.GetValue(Reader.GetOrdinal("OverAllDiscount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                Me.m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                Me.m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                Me.m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                Me.m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then
                Me.m_OverallDiscValue = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscValue")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then
                ' When the column is numeric, a value such as 3.5 rounds to 4 on the way to Byte.
                ' A value of 256 raises the overflow that the general Catch rethrows.
                Me.m_BatchType = CType(Reader.GetValue(Reader.GetOrdinal("BatchType")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
                Me.m_RateMode = CType(Reader.GetValue(Reader.GetOrdinal("RateMode")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then
                Me.m_LessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("LessPercentage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                ' A NULL UserName keeps the member's earlier value. On a fresh instance that value
                ' is Nothing.
                Me.m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                Me.m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
                Me.m_VatAmount = CType(Reader.GetValue(Reader.GetOrdinal("VatAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                Me.m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                Me.m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                Me.m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then
                Me.m_AcceptedQty = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then
                Me.m_RejectedQty = CType(Reader.GetValue(Reader.GetOrdinal("RejectedQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                Me.m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                Me.m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                Me.m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' A numeric supplier column converts to its text form, so 42 loads as "42" with no
                ' padding added.
                Me.m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                Me.m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
                Me.m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                Me.m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
            End If
            ' A numeric column converts through CType to Boolean, with 0 giving False and any
            ' other number giving True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockAffected")) Then
                ' A text column holding "True" or "False" also converts through CType. Text that
                ' cannot be read as a Boolean raises an InvalidCastException, which the general
                ' Catch rethrows.
                Me.m_StockAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockAffected")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryBatchCode")) Then
                ' This is the last column read. A failure on it leaves every earlier member
                ' already filled from this row.
                Me.m_ExpiryBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryBatchCode")), Integer)
            End If

        Catch oException As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column missing from the result set.
            ' The reader is closed before the new exception is thrown, so the caller cannot keep
            ' reading from it; on success it is left open. Members read before the failing column
            ' keep their new values, because nothing is rolled back.
            Reader.Close()
            ' The caught exception's message is placed where the field name goes, and Me.Table
            ' names the table in the text.
            Throw New System.ApplicationException("The Field " & oException.Message & " does not exist in table " & Me.Table)
        Catch oException As Exception
            ' Any other failure, including a cast or overflow, also closes the reader before the
            ' same exception object is rethrown.
            Reader.Close()
            ' The exception object is rethrown unchanged after the reader is closed, so callers
            ' see the original exception type, such as InvalidCastException or OverflowException.
            Throw oException
        End Try
    End Sub

End Class
