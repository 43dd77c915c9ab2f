Imports System.Data.SqlClient ' needed for the SQL Connection, commands, parameters and so on
Imports System.Data.OleDb ' needed for the OleDB Connection, commands, parameters and so on
Imports System.Reflection ' needed for property discovery/enumeration in the GetProperties and SetProperties methods

  ' <summary> Generic wrapper around the table h_Productsaleinformation. DO NOT MODIFY THIS FILE, INSTEAD, DERIVE FROM THIS CLASS AND MAKE YOUR CHANGES </summary>
<Serializable()> _
Public MustInherit Class Generich_Productsaleinformation
  Inherits GenericWrapper

   
   ''' <summary>
   ''' Holds one row of h_Productsaleinformation in typed members. It is MustInherit and both
   ''' constructors are Protected, so only a derived class can create it. Each member changes only
   ''' when SetFieldValuesToFieldMembers loads it or its own property setter runs. SetProperties
   ''' queues values without touching the members. Members start at their type defaults: 0, False,
   ''' Nothing for strings, and midnight 1 January 0001 for dates.
   ''' </summary>
   Private m_SeriesTransID As Integer ' Integer	
   Private m_Terminalnumber As Integer ' Integer	
   Private m_Productcode As Integer ' Integer	
   Private m_Producttype As Integer ' Integer	
   Private m_Schedulecode As Integer ' Integer	
   ''' <summary>
   ''' The length in the trailing note is not checked anywhere in this class. The setter stores and
   ''' queues a string of any length as it is.
   ''' </summary>
   Private m_Productalternatecodes As String ' String	length 4000
   Private m_BillNumber As Integer ' Integer	
   Private m_BNumber As String ' String	length 50
   Private m_SeriesName As String ' String	length 50
   ''' <summary>
   ''' This is the only Long identifier; the others are Integer. Loading goes through CType to Long,
   ''' so a stored value outside the 64-bit range throws OverflowException.
   ''' </summary>
   Private m_ID As Long ' Long	
   ''' <summary>
   ''' A Date member cannot hold Nothing. When the column is NULL, or was never loaded, the member
   ''' keeps 1 January 0001 and reads back as that date.
   ''' </summary>
   Private m_Transactiondate As Date ' DateTime	
   ''' <summary>
   ''' Double is binary floating point. For example, 0.1 + 0.2 is not exactly 0.3, so comparing
   ''' quantities for equality needs a tolerance.
   ''' </summary>
   Private m_Quantity As Double ' Double	
   Private m_Batchcode As Integer ' Integer	
   Private m_Batchdescription As String ' String	length 50
   Private m_Expirydate As Date ' DateTime	
   Private m_Schemecode As Integer ' Integer	
   Private m_Freequantity As Double ' Double	
   Private m_FreeProductCode As Integer ' Integer	
   Private m_FreeBatchCode As Integer ' Integer	
   Private m_Taxid As Integer ' Integer	
   Private m_Discountamount As Double ' Double	
   Private m_Taxamount As Double ' Double	
   Private m_Transactionamount As Double ' Double	
   Private m_Itemcost As Double ' Double	
   Private m_Transactionvalidity As Integer ' Integer	
   Private m_Transactiontime As Date ' DateTime	
   Private m_Adjustmenttype As Integer ' Integer	
   Private m_Remarks As String ' String	length 50
   Private m_MRP As Double ' Double	
   Private m_MRPTotal As Double ' Double	
   Private m_Discounteligible As Integer ' Integer	
   Private m_Rate As Double ' Double	
   Private m_Locationid As Integer ' Integer	
   Private m_Purchaseunit As Double ' Double	
   Private m_Saleunit As Double ' Double	
   Private m_Dosageinfo As String ' String	length 50
   Private m_Wastage As Double ' Double	
   Private m_Repackqty As Double ' Double	
   ''' <summary>
   ''' Single keeps about 7 significant digits. For example, 0.1 stored here reads back as
   ''' 0.100000001490116 once widened to Double.
   ''' </summary>
   Private m_Cashdiscount As Single ' Single	
   Private m_Salestaxcode As Integer ' Integer	
   Private m_PurchaseTaxCode As Integer ' Integer	
   ''' <summary>
   ''' Same Single precision as m_Cashdiscount. Arithmetic mixing this with the Double tax fields
   ''' widens it first and carries the rounding along.
   ''' </summary>
   Private m_CST As Single ' Single	
   Private m_Username As String ' String	length 50
   Private m_Surchargebeforetax As Double ' Double	
   Private m_Surchargeaftertax As Double ' Double	
   Private m_Rstamt As Double ' Double	
   Private m_TaxonMRP As Double ' Double	
   Private m_Tngstamount As Double ' Double	
   Private m_SconST As Double ' Double	
   Private m_PriceLevel As Integer ' Integer	
   Private m_Billpromotioncode As Integer ' Integer	
   Private m_Otherdiscount As Double ' Double	
   Private m_Lastadjustmentdate As Date ' DateTime	
   Private m_IsTaxInclusive As Boolean ' Boolean	
   Private m_IsTaxBeforeDiscount As Boolean ' Boolean	
   ''' <summary>
   ''' The conversion factor is kept as text (length 255), not as a number. Any arithmetic on it
   ''' needs parsing outside this class.
   ''' </summary>
   Private m_ConversionFactor As String ' String	length 255
   Private m_StockNotAffected As Boolean ' Boolean	
   Private m_AdjustmentMode As String ' String	length 20
   Private m_ReferenceNumber As String ' String	length 50
   Private m_ReferenceDate As Date ' DateTime	
   Private m_IsStatisticsUpdated As Boolean ' Boolean	
   Private m_BulkRate As Double ' Double	
   Private m_BulkQuantity As Double ' Double	
   Private m_PurchasePrice As Double ' Double	
   Private m_RetailerPrice As Double ' Double	
   Private m_UnitRate As Double ' Double	
   Private m_ManufacturingDate As Date ' DateTime	
   Private m_FreeProductGroupID As Integer ' Integer	
   Private m_FreeTag As Integer ' Integer	
   Private m_FreeVatAmount As Double ' Double	
   Private m_SalePrice As Double ' Double	
   Private m_DiscountPercentage As Double ' Double	
   Private m_MarginPercentage As Double ' Double	
   Private m_ExciseDuty As Double ' Double	
   Private m_ManufacturerCode As String ' String	length 50
   Private m_DivisionCode As String ' String	length 50
   Private m_LooseQuantity As Double ' Double	
   Private m_DiscountStock As Double ' Double	
   ''' <summary>
   ''' Byte holds only 0 to 255. Loading a larger or negative value throws OverflowException, and so
   ''' does converting one for the setter.
   ''' </summary>
   Private m_AdjustmentId As Byte ' Byte	
   Private m_ReworkedSalePrice As Double ' Double	
   Private m_IsDiscountAmount As Boolean ' Boolean	
   Private m_PickListNumber As Integer ' Integer	
   Private m_RackCode As Integer ' Integer	
   Private m_PickListDate As Date ' DateTime	
   Private m_FreeStockCheck As Boolean ' Boolean	
   Private m_DiscountStockCheck As Boolean ' Boolean	
   Private m_CostofSales As Double ' Double	
   Private m_CSTCode As Integer ' Integer	
   Private m_GroupPLNumber As Integer ' Integer	
   Private m_TempID As Integer ' Integer	
   Private m_IsBatchLocked As Boolean ' Boolean	
   Private m_BatchLockReleasedDate As Date ' DateTime	
   Private m_BatchLockReleasedUser As String ' String	length 50
   Private m_FreeGroupID4Printing As Integer ' Integer	
   Private m_FreeRow As Boolean ' Boolean	
   Private m_ReturnQuantity As Double ' Double	
   Private m_ReturnFreeQuantity As Double ' Double	
   Private m_RefBillNumber As String ' String	length 50
   Private m_RefBillDate As Date ' DateTime	
   Private m_SalesManCode As Integer ' Integer	
   Private m_Customertype As Integer ' Integer	
   Private m_ReworkedMRP As Double ' Double	
   Private m_OrderQty As Double ' Double	
   Private m_CESSAmount As Double ' Double	
   Private m_ReasonId As Integer ' Integer	
   Private m_Lockbatch As Boolean ' Boolean	
   Private m_DontConsiderInOrder As Boolean ' Boolean	
   Private m_Classification As Integer ' Integer	
   Private m_IsBilledItem As Boolean ' Boolean	
   Private m_BundledTo As Integer ' Integer	
   Private m_LinkedBillItem As Integer ' Integer	
   Private m_StylistCode As Integer ' Integer	
   Private m_DeliveryQuantity As Double ' Double	
   Private m_BatchExciseDuty As Double ' Double	
   Private m_ModifierID As Integer ' Integer	
   Private m_ActionCode As Integer ' Integer	
   ''' <summary>
   ''' Longer than the other text fields (128). Here too the length is only a note and is never
   ''' enforced.
   ''' </summary>
   Private m_ModifierName As String ' String	length 128
   Private m_CenVat As Double ' Double	
   Private m_EduCess As Double ' Double	
   Private m_SheduCess As Double ' Double	
   Private m_ExciseDutyCode As Integer ' Integer	
   Private m_Abatement As Double ' Double	
   Private m_Multi_SalesRep As String ' String	length 20
   Private m_Length As Double ' Double	
   Private m_Breadth As Double ' Double	
   Private m_NoOfPieces As Double ' Double	

  ' <summary> Gets and sets the value of the database attribute SeriesTransID. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property SeriesTransID() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      ' Reading is allowed only while IsAffected is False. The value returned is the member as
      ' last loaded or set through this property. A value queued through SetProperties does not
      ' show here.
      Return m_SeriesTransID
    Else
      ' GetProperties reaches this throw through reflection when IsAffected is True. There it
      ' arrives wrapped in a TargetInvocationException.
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    ' The same IsAffected rule as the getter applies. When it is True, nothing is changed and the
    ' exception below is thrown.
    If Not IsAffected Then
      ' A column already bound to an expression in ExpressionParams cannot also take a plain
      ' value. The check runs before anything is written, so a refused set leaves the member,
      ' DirtyFields and AssignmentParams as they were.
      If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
        ' The exception carries the property name, not the "@param_" key, so a caller can match it
        ' to the property it tried to set.
        Throw New Fennoren.ExpressionFoundException("SeriesTransID")
      Else
        ' since a record is loaded, you are free to change values
        m_SeriesTransID = Value
        ' set the value to be written to database on the next update call
        DirtyFields("SeriesTransID") = "SeriesTransID"
        ' Indexer assignment replaces any earlier entry, so setting this twice queues only the
        ' last value. SetProperties builds the same key from "SeriesTransID", so both routes share
        ' one entry.
        AssignmentParams("@param_SeriesTransID") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Terminalnumber. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Terminalnumber() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Terminalnumber
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Terminalnumber") Then
        Throw New Fennoren.ExpressionFoundException("Terminalnumber")
      Else
        ' since a record is loaded, you are free to change values
        m_Terminalnumber = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Terminalnumber") = "Terminalnumber"
        ' SetProperties with key "Terminalnumber" or "Terminal number" writes this same parameter
        ' entry, because it strips spaces before adding the prefix. The spaced form, however,
        ' leaves a DirtyFields key with the space in it.
        AssignmentParams("@param_Terminalnumber") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Productcode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Productcode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Productcode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Productcode") Then
        Throw New Fennoren.ExpressionFoundException("Productcode")
      Else
        ' since a record is loaded, you are free to change values
        m_Productcode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Productcode") = "Productcode"
        ' The member and the queued value always match after this setter. They can differ only
        ' after SetProperties, which changes the queue alone.
        AssignmentParams("@param_Productcode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Producttype. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Producttype() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Producttype
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Producttype") Then
        Throw New Fennoren.ExpressionFoundException("Producttype")
      Else
        ' since a record is loaded, you are free to change values
        m_Producttype = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Producttype") = "Producttype"
        ' Setting the product type does not touch Productcode or any other member. Each column is
        ' queued on its own.
        AssignmentParams("@param_Producttype") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Schedulecode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Schedulecode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Schedulecode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Schedulecode") Then
        Throw New Fennoren.ExpressionFoundException("Schedulecode")
      Else
        ' since a record is loaded, you are free to change values
        m_Schedulecode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Schedulecode") = "Schedulecode"
        ' The DirtyFields entry uses the property name as both key and value. Marking the same
        ' column again just overwrites it, so repeated sets never add duplicates.
        AssignmentParams("@param_Schedulecode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Productalternatecodes. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Productalternatecodes() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Productalternatecodes
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Productalternatecodes") Then
        Throw New Fennoren.ExpressionFoundException("Productalternatecodes")
      Else
        ' since a record is loaded, you are free to change values
        m_Productalternatecodes = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Productalternatecodes") = "Productalternatecodes"
        ' A string of any length, up to the 4000 noted at the declaration and beyond it, is queued
        ' unchanged. Nothing is stored and queued as Nothing, which is distinct from an empty
        ' string.
        AssignmentParams("@param_Productalternatecodes") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute BillNumber. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property BillNumber() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_BillNumber
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_BillNumber") Then
        Throw New Fennoren.ExpressionFoundException("BillNumber")
      Else
        ' since a record is loaded, you are free to change values
        m_BillNumber = Value
        ' set the value to be written to database on the next update call
        DirtyFields("BillNumber") = "BillNumber"
        ' BillNumber is an Integer, while BNumber and RefBillNumber are strings. Nothing here
        ' keeps them consistent with each other.
        AssignmentParams("@param_BillNumber") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute BNumber. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property BNumber() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_BNumber
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_BNumber") Then
        Throw New Fennoren.ExpressionFoundException("BNumber")
      Else
        ' since a record is loaded, you are free to change values
        m_BNumber = Value
        ' set the value to be written to database on the next update call
        DirtyFields("BNumber") = "BNumber"
        ' No trimming or length check is done. A value longer than the noted 50 characters is
        ' queued as given.
        AssignmentParams("@param_BNumber") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute SeriesName. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property SeriesName() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_SeriesName
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_SeriesName") Then
        Throw New Fennoren.ExpressionFoundException("SeriesName")
      Else
        ' since a record is loaded, you are free to change values
        m_SeriesName = Value
        ' set the value to be written to database on the next update call
        DirtyFields("SeriesName") = "SeriesName"
        ' Nothing and an empty string are queued differently. The setter passes either through
        ' without change.
        AssignmentParams("@param_SeriesName") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ID. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ID() As Long
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ID
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Long)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ID") Then
        Throw New Fennoren.ExpressionFoundException("ID")
      Else
        ' since a record is loaded, you are free to change values
        m_ID = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ID") = "ID"
        ' The row identifier can be changed like any other column and is queued the same way.
        ' SetProperties may queue a boxed Integer under this key where this setter queues a Long.
        AssignmentParams("@param_ID") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Transactiondate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Transactiondate() As Date
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Transactiondate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Date)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Transactiondate") Then
        Throw New Fennoren.ExpressionFoundException("Transactiondate")
      Else
        ' since a record is loaded, you are free to change values
        m_Transactiondate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Transactiondate") = "Transactiondate"
        ' Assigning Nothing to a Date gives 1 January 0001, and that date is queued like any real
        ' one.
        AssignmentParams("@param_Transactiondate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Quantity. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Quantity() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Quantity
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Quantity") Then
        Throw New Fennoren.ExpressionFoundException("Quantity")
      Else
        ' since a record is loaded, you are free to change values
        m_Quantity = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Quantity") = "Quantity"
        ' Quantity, Freequantity and ReturnQuantity are stored independently. Nothing here checks
        ' one against another, and negative values are accepted.
        AssignmentParams("@param_Quantity") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Batchcode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Batchcode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Batchcode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Batchcode") Then
        Throw New Fennoren.ExpressionFoundException("Batchcode")
      Else
        ' since a record is loaded, you are free to change values
        m_Batchcode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Batchcode") = "Batchcode"
        ' Changing the batch code leaves Batchdescription, Expirydate and the other batch fields
        ' at their loaded values until they are set too.
        AssignmentParams("@param_Batchcode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Batchdescription. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Batchdescription() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Batchdescription
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Batchdescription") Then
        Throw New Fennoren.ExpressionFoundException("Batchdescription")
      Else
        ' since a record is loaded, you are free to change values
        m_Batchdescription = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Batchdescription") = "Batchdescription"
        ' The noted length of 50 is not enforced. Nothing passes through as Nothing.
        AssignmentParams("@param_Batchdescription") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Expirydate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Expirydate() As Date
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Expirydate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Date)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Expirydate") Then
        Throw New Fennoren.ExpressionFoundException("Expirydate")
      Else
        ' since a record is loaded, you are free to change values
        m_Expirydate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Expirydate") = "Expirydate"
        ' A Nothing date becomes 1 January 0001 and is queued. No order against ManufacturingDate
        ' is checked.
        AssignmentParams("@param_Expirydate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Schemecode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Schemecode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Schemecode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Schemecode") Then
        Throw New Fennoren.ExpressionFoundException("Schemecode")
      Else
        ' since a record is loaded, you are free to change values
        m_Schemecode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Schemecode") = "Schemecode"
        ' Only the code is stored. Nothing here looks up or validates a scheme.
        AssignmentParams("@param_Schemecode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Freequantity. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Freequantity() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Freequantity
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Freequantity") Then
        Throw New Fennoren.ExpressionFoundException("Freequantity")
      Else
        ' since a record is loaded, you are free to change values
        m_Freequantity = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Freequantity") = "Freequantity"
        ' Free quantity is independent of Quantity. For example, setting Quantity to 10 leaves
        ' Freequantity at its loaded value.
        AssignmentParams("@param_Freequantity") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute FreeProductCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property FreeProductCode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_FreeProductCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
        Throw New Fennoren.ExpressionFoundException("FreeProductCode")
      Else
        ' since a record is loaded, you are free to change values
        m_FreeProductCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("FreeProductCode") = "FreeProductCode"
        ' The free product code is separate from Productcode. The two may name different products,
        ' and nothing here links them.
        AssignmentParams("@param_FreeProductCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute FreeBatchCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property FreeBatchCode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_FreeBatchCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FreeBatchCode") Then
        Throw New Fennoren.ExpressionFoundException("FreeBatchCode")
      Else
        ' since a record is loaded, you are free to change values
        m_FreeBatchCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("FreeBatchCode") = "FreeBatchCode"
        ' The free batch is queued on its own. Changing Batchcode does not update this one, or the
        ' reverse.
        AssignmentParams("@param_FreeBatchCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Taxid. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Taxid() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Taxid
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Taxid") Then
        Throw New Fennoren.ExpressionFoundException("Taxid")
      Else
        ' since a record is loaded, you are free to change values
        m_Taxid = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Taxid") = "Taxid"
        ' Changing the tax id does not recompute Taxamount. The stored amount stays at its loaded
        ' or last set value.
        AssignmentParams("@param_Taxid") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Discountamount. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Discountamount() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Discountamount
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Discountamount") Then
        Throw New Fennoren.ExpressionFoundException("Discountamount")
      Else
        ' since a record is loaded, you are free to change values
        m_Discountamount = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Discountamount") = "Discountamount"
        ' No sign or range check is made. A discount larger than Transactionamount, or a negative
        ' one, is accepted and queued.
        AssignmentParams("@param_Discountamount") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Taxamount. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Taxamount() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Taxamount
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Taxamount") Then
        Throw New Fennoren.ExpressionFoundException("Taxamount")
      Else
        ' since a record is loaded, you are free to change values
        m_Taxamount = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Taxamount") = "Taxamount"
        ' The amount is stored as given, not derived from Taxid, Rate or Quantity. Callers must
        ' set it to match them.
        AssignmentParams("@param_Taxamount") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Transactionamount. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Transactionamount() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Transactionamount
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Transactionamount") Then
        Throw New Fennoren.ExpressionFoundException("Transactionamount")
      Else
        ' since a record is loaded, you are free to change values
        m_Transactionamount = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Transactionamount") = "Transactionamount"
        ' Not recomputed from Quantity, Rate, Discountamount or Taxamount. Each is queued
        ' separately.
        AssignmentParams("@param_Transactionamount") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Itemcost. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Itemcost() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Itemcost
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Itemcost") Then
        Throw New Fennoren.ExpressionFoundException("Itemcost")
      Else
        ' since a record is loaded, you are free to change values
        m_Itemcost = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Itemcost") = "Itemcost"
        ' NaN and infinities are valid Double values and pass through unchecked.
        AssignmentParams("@param_Itemcost") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Transactionvalidity. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Transactionvalidity() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Transactionvalidity
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
        Throw New Fennoren.ExpressionFoundException("Transactionvalidity")
      Else
        ' since a record is loaded, you are free to change values
        m_Transactionvalidity = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Transactionvalidity") = "Transactionvalidity"
        ' Any Integer is accepted. No set of allowed codes is enforced here.
        AssignmentParams("@param_Transactionvalidity") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Transactiontime. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Transactiontime() As Date
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Transactiontime
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Date)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Transactiontime") Then
        Throw New Fennoren.ExpressionFoundException("Transactiontime")
      Else
        ' since a record is loaded, you are free to change values
        m_Transactiontime = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Transactiontime") = "Transactiontime"
        ' Kept apart from Transactiondate. Setting one leaves the other's date or time part
        ' untouched.
        AssignmentParams("@param_Transactiontime") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Adjustmenttype. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Adjustmenttype() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Adjustmenttype
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Adjustmenttype") Then
        Throw New Fennoren.ExpressionFoundException("Adjustmenttype")
      Else
        ' since a record is loaded, you are free to change values
        m_Adjustmenttype = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Adjustmenttype") = "Adjustmenttype"
        ' Adjustmenttype (Integer), AdjustmentMode (String) and AdjustmentId (Byte) are three
        ' separate columns, each set and queued on its own.
        AssignmentParams("@param_Adjustmenttype") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Remarks. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Remarks() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Remarks
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Remarks") Then
        Throw New Fennoren.ExpressionFoundException("Remarks")
      Else
        ' since a record is loaded, you are free to change values
        m_Remarks = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Remarks") = "Remarks"
        ' Nothing and empty strings pass through as given. The noted length of 50 is not enforced.
        AssignmentParams("@param_Remarks") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute MRP. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property MRP() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_MRP
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_MRP") Then
        Throw New Fennoren.ExpressionFoundException("MRP")
      Else
        ' since a record is loaded, you are free to change values
        m_MRP = Value
        ' set the value to be written to database on the next update call
        DirtyFields("MRP") = "MRP"
        ' Setting MRP does not update MRPTotal. For example, MRP set to 50 with Quantity 2 leaves
        ' MRPTotal at its loaded value, not 100.
        AssignmentParams("@param_MRP") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute MRPTotal. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property MRPTotal() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_MRPTotal
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_MRPTotal") Then
        Throw New Fennoren.ExpressionFoundException("MRPTotal")
      Else
        ' since a record is loaded, you are free to change values
        m_MRPTotal = Value
        ' set the value to be written to database on the next update call
        DirtyFields("MRPTotal") = "MRPTotal"
        ' Stored as given and never derived from MRP and Quantity here.
        AssignmentParams("@param_MRPTotal") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Discounteligible. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Discounteligible() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Discounteligible
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Discounteligible") Then
        Throw New Fennoren.ExpressionFoundException("Discounteligible")
      Else
        ' since a record is loaded, you are free to change values
        m_Discounteligible = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Discounteligible") = "Discounteligible"
        ' An Integer flag, not a Boolean. Any Integer value is accepted.
        AssignmentParams("@param_Discounteligible") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Rate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Rate() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Rate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Rate") Then
        Throw New Fennoren.ExpressionFoundException("Rate")
      Else
        ' since a record is loaded, you are free to change values
        m_Rate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Rate") = "Rate"
        ' Changing the rate does not recompute Transactionamount or any other amount field.
        AssignmentParams("@param_Rate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Locationid. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Locationid() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Locationid
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Locationid") Then
        Throw New Fennoren.ExpressionFoundException("Locationid")
      Else
        ' since a record is loaded, you are free to change values
        m_Locationid = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Locationid") = "Locationid"
        ' Any Integer is accepted. Whether the location exists is not checked here.
        AssignmentParams("@param_Locationid") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Purchaseunit. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Purchaseunit() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Purchaseunit
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Purchaseunit") Then
        Throw New Fennoren.ExpressionFoundException("Purchaseunit")
      Else
        ' since a record is loaded, you are free to change values
        m_Purchaseunit = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Purchaseunit") = "Purchaseunit"
        ' A purchase unit of 0 is accepted. Anything dividing by it outside this class needs its
        ' own guard.
        AssignmentParams("@param_Purchaseunit") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Saleunit. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Saleunit() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Saleunit
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Saleunit") Then
        Throw New Fennoren.ExpressionFoundException("Saleunit")
      Else
        ' since a record is loaded, you are free to change values
        m_Saleunit = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Saleunit") = "Saleunit"
        ' Kept independently of Purchaseunit. No ratio between them is enforced.
        AssignmentParams("@param_Saleunit") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Dosageinfo. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Dosageinfo() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Dosageinfo
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Dosageinfo") Then
        Throw New Fennoren.ExpressionFoundException("Dosageinfo")
      Else
        ' since a record is loaded, you are free to change values
        m_Dosageinfo = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Dosageinfo") = "Dosageinfo"
        ' Text up to the noted 50 characters is expected but not checked.
        AssignmentParams("@param_Dosageinfo") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Wastage. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Wastage() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Wastage
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Wastage") Then
        Throw New Fennoren.ExpressionFoundException("Wastage")
      Else
        ' since a record is loaded, you are free to change values
        m_Wastage = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Wastage") = "Wastage"
        ' Negative wastage is not rejected.
        AssignmentParams("@param_Wastage") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Repackqty. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Repackqty() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Repackqty
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Repackqty") Then
        Throw New Fennoren.ExpressionFoundException("Repackqty")
      Else
        ' since a record is loaded, you are free to change values
        m_Repackqty = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Repackqty") = "Repackqty"
        ' Stored on its own, with no relation to Quantity enforced.
        AssignmentParams("@param_Repackqty") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Cashdiscount. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Cashdiscount() As Single
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Cashdiscount
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Single)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Cashdiscount") Then
        Throw New Fennoren.ExpressionFoundException("Cashdiscount")
      Else
        ' since a record is loaded, you are free to change values
        m_Cashdiscount = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Cashdiscount") = "Cashdiscount"
        ' The Single value is queued as given. A Double computed elsewhere loses digits when
        ' narrowed for this setter.
        AssignmentParams("@param_Cashdiscount") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Salestaxcode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Salestaxcode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Salestaxcode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Salestaxcode") Then
        Throw New Fennoren.ExpressionFoundException("Salestaxcode")
      Else
        ' since a record is loaded, you are free to change values
        m_Salestaxcode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Salestaxcode") = "Salestaxcode"
        ' Separate from PurchaseTaxCode and CSTCode. Setting one leaves the others unchanged.
        AssignmentParams("@param_Salestaxcode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute PurchaseTaxCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property PurchaseTaxCode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_PurchaseTaxCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
        Throw New Fennoren.ExpressionFoundException("PurchaseTaxCode")
      Else
        ' since a record is loaded, you are free to change values
        m_PurchaseTaxCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
        ' Only the code is kept. No tax amount is recalculated when it changes.
        AssignmentParams("@param_PurchaseTaxCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute CST. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property CST() As Single
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_CST
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Single)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_CST") Then
        Throw New Fennoren.ExpressionFoundException("CST")
      Else
        ' since a record is loaded, you are free to change values
        m_CST = Value
        ' set the value to be written to database on the next update call
        DirtyFields("CST") = "CST"
        ' A Single rate, so values such as 0.1 read back as 0.100000001490116 when widened to
        ' Double.
        AssignmentParams("@param_CST") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Username. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Username() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Username
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Username") Then
        Throw New Fennoren.ExpressionFoundException("Username")
      Else
        ' since a record is loaded, you are free to change values
        m_Username = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Username") = "Username"
        ' The name is queued exactly as given, including Nothing.
        AssignmentParams("@param_Username") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Surchargebeforetax. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Surchargebeforetax() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Surchargebeforetax
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
        Throw New Fennoren.ExpressionFoundException("Surchargebeforetax")
      Else
        ' since a record is loaded, you are free to change values
        m_Surchargebeforetax = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
        ' Stored independently of Surchargeaftertax and Taxamount. No ordering between them is
        ' applied here.
        AssignmentParams("@param_Surchargebeforetax") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Surchargeaftertax. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Surchargeaftertax() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Surchargeaftertax
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
        Throw New Fennoren.ExpressionFoundException("Surchargeaftertax")
      Else
        ' since a record is loaded, you are free to change values
        m_Surchargeaftertax = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
        ' Not derived from Surchargebeforetax or Taxamount. Each is set separately.
        AssignmentParams("@param_Surchargeaftertax") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Rstamt. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Rstamt() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Rstamt
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Rstamt") Then
        Throw New Fennoren.ExpressionFoundException("Rstamt")
      Else
        ' since a record is loaded, you are free to change values
        m_Rstamt = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Rstamt") = "Rstamt"
        ' A plain Double, stored and queued without checks.
        AssignmentParams("@param_Rstamt") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute TaxonMRP. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property TaxonMRP() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_TaxonMRP
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_TaxonMRP") Then
        Throw New Fennoren.ExpressionFoundException("TaxonMRP")
      Else
        ' since a record is loaded, you are free to change values
        m_TaxonMRP = Value
        ' set the value to be written to database on the next update call
        DirtyFields("TaxonMRP") = "TaxonMRP"
        ' Not recomputed when MRP or Taxid changes.
        AssignmentParams("@param_TaxonMRP") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Tngstamount. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Tngstamount() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Tngstamount
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Tngstamount") Then
        Throw New Fennoren.ExpressionFoundException("Tngstamount")
      Else
        ' since a record is loaded, you are free to change values
        m_Tngstamount = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Tngstamount") = "Tngstamount"
        ' Stored as given with no derivation.
        AssignmentParams("@param_Tngstamount") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute SconST. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property SconST() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_SconST
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_SconST") Then
        Throw New Fennoren.ExpressionFoundException("SconST")
      Else
        ' since a record is loaded, you are free to change values
        m_SconST = Value
        ' set the value to be written to database on the next update call
        DirtyFields("SconST") = "SconST"
        ' Queued on its own, with no link to Taxamount.
        AssignmentParams("@param_SconST") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute PriceLevel. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property PriceLevel() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_PriceLevel
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_PriceLevel") Then
        Throw New Fennoren.ExpressionFoundException("PriceLevel")
      Else
        ' since a record is loaded, you are free to change values
        m_PriceLevel = Value
        ' set the value to be written to database on the next update call
        DirtyFields("PriceLevel") = "PriceLevel"
        ' Any Integer price level is accepted.
        AssignmentParams("@param_PriceLevel") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Billpromotioncode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Billpromotioncode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Billpromotioncode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Billpromotioncode") Then
        Throw New Fennoren.ExpressionFoundException("Billpromotioncode")
      Else
        ' since a record is loaded, you are free to change values
        m_Billpromotioncode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Billpromotioncode") = "Billpromotioncode"
        ' Only the code is kept. No promotion is validated here.
        AssignmentParams("@param_Billpromotioncode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Otherdiscount. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Otherdiscount() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Otherdiscount
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Otherdiscount") Then
        Throw New Fennoren.ExpressionFoundException("Otherdiscount")
      Else
        ' since a record is loaded, you are free to change values
        m_Otherdiscount = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Otherdiscount") = "Otherdiscount"
        ' Independent of Discountamount. The two are never summed here.
        AssignmentParams("@param_Otherdiscount") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Lastadjustmentdate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Lastadjustmentdate() As Date
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Lastadjustmentdate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Date)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Lastadjustmentdate") Then
        Throw New Fennoren.ExpressionFoundException("Lastadjustmentdate")
      Else
        ' since a record is loaded, you are free to change values
        m_Lastadjustmentdate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Lastadjustmentdate") = "Lastadjustmentdate"
        ' A Nothing date becomes 1 January 0001 when assigned.
        AssignmentParams("@param_Lastadjustmentdate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute IsTaxInclusive. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property IsTaxInclusive() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_IsTaxInclusive
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_IsTaxInclusive") Then
        Throw New Fennoren.ExpressionFoundException("IsTaxInclusive")
      Else
        ' since a record is loaded, you are free to change values
        m_IsTaxInclusive = Value
        ' set the value to be written to database on the next update call
        DirtyFields("IsTaxInclusive") = "IsTaxInclusive"
        ' Flipping this flag does not recompute Taxamount, Transactionamount or any price. Those
        ' keep their current values until set.
        AssignmentParams("@param_IsTaxInclusive") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute IsTaxBeforeDiscount. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property IsTaxBeforeDiscount() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_IsTaxBeforeDiscount
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then
        Throw New Fennoren.ExpressionFoundException("IsTaxBeforeDiscount")
      Else
        ' since a record is loaded, you are free to change values
        m_IsTaxBeforeDiscount = Value
        ' set the value to be written to database on the next update call
        DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
        ' Independent of IsTaxInclusive. Either combination of the two flags is accepted.
        AssignmentParams("@param_IsTaxBeforeDiscount") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ConversionFactor. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ConversionFactor() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ConversionFactor
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ConversionFactor") Then
        Throw New Fennoren.ExpressionFoundException("ConversionFactor")
      Else
        ' since a record is loaded, you are free to change values
        m_ConversionFactor = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ConversionFactor") = "ConversionFactor"
        ' Kept as text. A numeric factor must be formatted to a string before it reaches this
        ' setter.
        AssignmentParams("@param_ConversionFactor") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute StockNotAffected. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property StockNotAffected() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_StockNotAffected
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_StockNotAffected") Then
        Throw New Fennoren.ExpressionFoundException("StockNotAffected")
      Else
        ' since a record is loaded, you are free to change values
        m_StockNotAffected = Value
        ' set the value to be written to database on the next update call
        DirtyFields("StockNotAffected") = "StockNotAffected"
        ' The flag alone is queued. Nothing here touches stock.
        AssignmentParams("@param_StockNotAffected") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute AdjustmentMode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property AdjustmentMode() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_AdjustmentMode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then
        Throw New Fennoren.ExpressionFoundException("AdjustmentMode")
      Else
        ' since a record is loaded, you are free to change values
        m_AdjustmentMode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("AdjustmentMode") = "AdjustmentMode"
        ' Text of up to the noted 20 characters is expected but not checked.
        AssignmentParams("@param_AdjustmentMode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ReferenceNumber. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ReferenceNumber() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ReferenceNumber
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
        Throw New Fennoren.ExpressionFoundException("ReferenceNumber")
      Else
        ' since a record is loaded, you are free to change values
        m_ReferenceNumber = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ReferenceNumber") = "ReferenceNumber"
        ' Independent of RefBillNumber. The two reference fields are set separately.
        AssignmentParams("@param_ReferenceNumber") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ReferenceDate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ReferenceDate() As Date
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ReferenceDate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Date)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
        Throw New Fennoren.ExpressionFoundException("ReferenceDate")
      Else
        ' since a record is loaded, you are free to change values
        m_ReferenceDate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ReferenceDate") = "ReferenceDate"
        ' A Nothing date becomes 1 January 0001.
        AssignmentParams("@param_ReferenceDate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute IsStatisticsUpdated. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property IsStatisticsUpdated() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_IsStatisticsUpdated
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
        Throw New Fennoren.ExpressionFoundException("IsStatisticsUpdated")
      Else
        ' since a record is loaded, you are free to change values
        m_IsStatisticsUpdated = Value
        ' set the value to be written to database on the next update call
        DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
        ' Only the flag is stored and queued.
        AssignmentParams("@param_IsStatisticsUpdated") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute BulkRate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property BulkRate() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_BulkRate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_BulkRate") Then
        Throw New Fennoren.ExpressionFoundException("BulkRate")
      Else
        ' since a record is loaded, you are free to change values
        m_BulkRate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("BulkRate") = "BulkRate"
        ' Not tied to Rate or BulkQuantity here.
        AssignmentParams("@param_BulkRate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute BulkQuantity. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property BulkQuantity() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_BulkQuantity
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_BulkQuantity") Then
        Throw New Fennoren.ExpressionFoundException("BulkQuantity")
      Else
        ' since a record is loaded, you are free to change values
        m_BulkQuantity = Value
        ' set the value to be written to database on the next update call
        DirtyFields("BulkQuantity") = "BulkQuantity"
        ' No check against Quantity is made.
        AssignmentParams("@param_BulkQuantity") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute PurchasePrice. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property PurchasePrice() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_PurchasePrice
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
        Throw New Fennoren.ExpressionFoundException("PurchasePrice")
      Else
        ' since a record is loaded, you are free to change values
        m_PurchasePrice = Value
        ' set the value to be written to database on the next update call
        DirtyFields("PurchasePrice") = "PurchasePrice"
        ' Stored independently of SalePrice and RetailerPrice.
        AssignmentParams("@param_PurchasePrice") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute RetailerPrice. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property RetailerPrice() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_RetailerPrice
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_RetailerPrice") Then
        Throw New Fennoren.ExpressionFoundException("RetailerPrice")
      Else
        ' since a record is loaded, you are free to change values
        m_RetailerPrice = Value
        ' set the value to be written to database on the next update call
        DirtyFields("RetailerPrice") = "RetailerPrice"
        ' No ordering against PurchasePrice or MRP is enforced.
        AssignmentParams("@param_RetailerPrice") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute UnitRate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property UnitRate() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_UnitRate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_UnitRate") Then
        Throw New Fennoren.ExpressionFoundException("UnitRate")
      Else
        ' since a record is loaded, you are free to change values
        m_UnitRate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("UnitRate") = "UnitRate"
        ' Not derived from Rate or Transactionamount here.
        AssignmentParams("@param_UnitRate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ManufacturingDate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ManufacturingDate() As Date
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ManufacturingDate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Date)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
        Throw New Fennoren.ExpressionFoundException("ManufacturingDate")
      Else
        ' since a record is loaded, you are free to change values
        m_ManufacturingDate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ManufacturingDate") = "ManufacturingDate"
        ' No check that this date comes before Expirydate.
        AssignmentParams("@param_ManufacturingDate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute FreeProductGroupID. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property FreeProductGroupID() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_FreeProductGroupID
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FreeProductGroupID") Then
        Throw New Fennoren.ExpressionFoundException("FreeProductGroupID")
      Else
        ' since a record is loaded, you are free to change values
        m_FreeProductGroupID = Value
        ' set the value to be written to database on the next update call
        DirtyFields("FreeProductGroupID") = "FreeProductGroupID"
        ' Any Integer is accepted.
        AssignmentParams("@param_FreeProductGroupID") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute FreeTag. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property FreeTag() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_FreeTag
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FreeTag") Then
        Throw New Fennoren.ExpressionFoundException("FreeTag")
      Else
        ' since a record is loaded, you are free to change values
        m_FreeTag = Value
        ' set the value to be written to database on the next update call
        DirtyFields("FreeTag") = "FreeTag"
        ' An Integer tag, not a Boolean like FreeRow. Any value is queued.
        AssignmentParams("@param_FreeTag") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute FreeVatAmount. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property FreeVatAmount() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_FreeVatAmount
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FreeVatAmount") Then
        Throw New Fennoren.ExpressionFoundException("FreeVatAmount")
      Else
        ' since a record is loaded, you are free to change values
        m_FreeVatAmount = Value
        ' set the value to be written to database on the next update call
        DirtyFields("FreeVatAmount") = "FreeVatAmount"
        ' Not computed from Freequantity or Taxid here.
        AssignmentParams("@param_FreeVatAmount") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute SalePrice. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property SalePrice() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_SalePrice
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_SalePrice") Then
        Throw New Fennoren.ExpressionFoundException("SalePrice")
      Else
        ' since a record is loaded, you are free to change values
        m_SalePrice = Value
        ' set the value to be written to database on the next update call
        DirtyFields("SalePrice") = "SalePrice"
        ' Changing SalePrice does not update ReworkedSalePrice, DiscountPercentage or
        ' MarginPercentage.
        AssignmentParams("@param_SalePrice") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute DiscountPercentage. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property DiscountPercentage() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_DiscountPercentage
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_DiscountPercentage") Then
        Throw New Fennoren.ExpressionFoundException("DiscountPercentage")
      Else
        ' since a record is loaded, you are free to change values
        m_DiscountPercentage = Value
        ' set the value to be written to database on the next update call
        DirtyFields("DiscountPercentage") = "DiscountPercentage"
        ' Stored as a plain number, with no 0 to 100 range check. Discountamount is not
        ' recalculated from it.
        AssignmentParams("@param_DiscountPercentage") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute MarginPercentage. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property MarginPercentage() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_MarginPercentage
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_MarginPercentage") Then
        Throw New Fennoren.ExpressionFoundException("MarginPercentage")
      Else
        ' since a record is loaded, you are free to change values
        m_MarginPercentage = Value
        ' set the value to be written to database on the next update call
        DirtyFields("MarginPercentage") = "MarginPercentage"
        ' Not derived from SalePrice and PurchasePrice here, and no range is enforced.
        AssignmentParams("@param_MarginPercentage") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ExciseDuty. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ExciseDuty() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ExciseDuty
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
        Throw New Fennoren.ExpressionFoundException("ExciseDuty")
      Else
        ' since a record is loaded, you are free to change values
        m_ExciseDuty = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ExciseDuty") = "ExciseDuty"
        ' Independent of BatchExciseDuty and ExciseDutyCode.
        AssignmentParams("@param_ExciseDuty") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ManufacturerCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ManufacturerCode() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ManufacturerCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
        Throw New Fennoren.ExpressionFoundException("ManufacturerCode")
      Else
        ' since a record is loaded, you are free to change values
        m_ManufacturerCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ManufacturerCode") = "ManufacturerCode"
        ' Text is queued as given, including Nothing.
        AssignmentParams("@param_ManufacturerCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute DivisionCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property DivisionCode() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_DivisionCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_DivisionCode") Then
        Throw New Fennoren.ExpressionFoundException("DivisionCode")
      Else
        ' since a record is loaded, you are free to change values
        m_DivisionCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("DivisionCode") = "DivisionCode"
        ' Text is queued as given, with the noted 50-character length unchecked.
        AssignmentParams("@param_DivisionCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute LooseQuantity. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property LooseQuantity() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_LooseQuantity
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_LooseQuantity") Then
        Throw New Fennoren.ExpressionFoundException("LooseQuantity")
      Else
        ' since a record is loaded, you are free to change values
        m_LooseQuantity = Value
        ' set the value to be written to database on the next update call
        DirtyFields("LooseQuantity") = "LooseQuantity"
        ' No relation to Quantity is enforced.
        AssignmentParams("@param_LooseQuantity") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute DiscountStock. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property DiscountStock() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_DiscountStock
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_DiscountStock") Then
        Throw New Fennoren.ExpressionFoundException("DiscountStock")
      Else
        ' since a record is loaded, you are free to change values
        m_DiscountStock = Value
        ' set the value to be written to database on the next update call
        DirtyFields("DiscountStock") = "DiscountStock"
        ' Independent of DiscountStockCheck. Setting one leaves the other as it was.
        AssignmentParams("@param_DiscountStock") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute AdjustmentId. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property AdjustmentId() As Byte
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_AdjustmentId
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Byte)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_AdjustmentId") Then
        Throw New Fennoren.ExpressionFoundException("AdjustmentId")
      Else
        ' since a record is loaded, you are free to change values
        m_AdjustmentId = Value
        ' set the value to be written to database on the next update call
        DirtyFields("AdjustmentId") = "AdjustmentId"
        ' The value is already a Byte here, so only 0 to 255 can arrive. Out-of-range numbers fail
        ' when the caller converts them.
        AssignmentParams("@param_AdjustmentId") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ReworkedSalePrice. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ReworkedSalePrice() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ReworkedSalePrice
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ReworkedSalePrice") Then
        Throw New Fennoren.ExpressionFoundException("ReworkedSalePrice")
      Else
        ' since a record is loaded, you are free to change values
        m_ReworkedSalePrice = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ReworkedSalePrice") = "ReworkedSalePrice"
        ' Separate from SalePrice. Changing either leaves the other untouched.
        AssignmentParams("@param_ReworkedSalePrice") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute IsDiscountAmount. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property IsDiscountAmount() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_IsDiscountAmount
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_IsDiscountAmount") Then
        Throw New Fennoren.ExpressionFoundException("IsDiscountAmount")
      Else
        ' since a record is loaded, you are free to change values
        m_IsDiscountAmount = Value
        ' set the value to be written to database on the next update call
        DirtyFields("IsDiscountAmount") = "IsDiscountAmount"
        ' Changing the flag does not convert Discountamount or DiscountPercentage.
        AssignmentParams("@param_IsDiscountAmount") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute PickListNumber. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property PickListNumber() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_PickListNumber
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_PickListNumber") Then
        Throw New Fennoren.ExpressionFoundException("PickListNumber")
      Else
        ' since a record is loaded, you are free to change values
        m_PickListNumber = Value
        ' set the value to be written to database on the next update call
        DirtyFields("PickListNumber") = "PickListNumber"
        ' Independent of GroupPLNumber and PickListDate.
        AssignmentParams("@param_PickListNumber") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute RackCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property RackCode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_RackCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_RackCode") Then
        Throw New Fennoren.ExpressionFoundException("RackCode")
      Else
        ' since a record is loaded, you are free to change values
        m_RackCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("RackCode") = "RackCode"
        ' Any Integer is accepted.
        AssignmentParams("@param_RackCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute PickListDate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property PickListDate() As Date
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_PickListDate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Date)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_PickListDate") Then
        Throw New Fennoren.ExpressionFoundException("PickListDate")
      Else
        ' since a record is loaded, you are free to change values
        m_PickListDate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("PickListDate") = "PickListDate"
        ' A Nothing date becomes 1 January 0001.
        AssignmentParams("@param_PickListDate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute FreeStockCheck. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property FreeStockCheck() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_FreeStockCheck
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FreeStockCheck") Then
        Throw New Fennoren.ExpressionFoundException("FreeStockCheck")
      Else
        ' since a record is loaded, you are free to change values
        m_FreeStockCheck = Value
        ' set the value to be written to database on the next update call
        DirtyFields("FreeStockCheck") = "FreeStockCheck"
        ' Only the flag is queued. No stock check happens here.
        AssignmentParams("@param_FreeStockCheck") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute DiscountStockCheck. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property DiscountStockCheck() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_DiscountStockCheck
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_DiscountStockCheck") Then
        Throw New Fennoren.ExpressionFoundException("DiscountStockCheck")
      Else
        ' since a record is loaded, you are free to change values
        m_DiscountStockCheck = Value
        ' set the value to be written to database on the next update call
        DirtyFields("DiscountStockCheck") = "DiscountStockCheck"
        ' Independent of FreeStockCheck and DiscountStock.
        AssignmentParams("@param_DiscountStockCheck") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute CostofSales. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property CostofSales() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_CostofSales
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_CostofSales") Then
        Throw New Fennoren.ExpressionFoundException("CostofSales")
      Else
        ' since a record is loaded, you are free to change values
        m_CostofSales = Value
        ' set the value to be written to database on the next update call
        DirtyFields("CostofSales") = "CostofSales"
        ' Not derived from Itemcost and Quantity here.
        AssignmentParams("@param_CostofSales") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute CSTCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property CSTCode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_CSTCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_CSTCode") Then
        Throw New Fennoren.ExpressionFoundException("CSTCode")
      Else
        ' since a record is loaded, you are free to change values
        m_CSTCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("CSTCode") = "CSTCode"
        ' Independent of the Single CST rate. Changing one does not change the other.
        AssignmentParams("@param_CSTCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute GroupPLNumber. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property GroupPLNumber() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_GroupPLNumber
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_GroupPLNumber") Then
        Throw New Fennoren.ExpressionFoundException("GroupPLNumber")
      Else
        ' since a record is loaded, you are free to change values
        m_GroupPLNumber = Value
        ' set the value to be written to database on the next update call
        DirtyFields("GroupPLNumber") = "GroupPLNumber"
        ' Independent of PickListNumber.
        AssignmentParams("@param_GroupPLNumber") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute TempID. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property TempID() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_TempID
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_TempID") Then
        Throw New Fennoren.ExpressionFoundException("TempID")
      Else
        ' since a record is loaded, you are free to change values
        m_TempID = Value
        ' set the value to be written to database on the next update call
        DirtyFields("TempID") = "TempID"
        ' Any Integer is queued like the other columns.
        AssignmentParams("@param_TempID") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute IsBatchLocked. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property IsBatchLocked() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_IsBatchLocked
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then
        Throw New Fennoren.ExpressionFoundException("IsBatchLocked")
      Else
        ' since a record is loaded, you are free to change values
        m_IsBatchLocked = Value
        ' set the value to be written to database on the next update call
        DirtyFields("IsBatchLocked") = "IsBatchLocked"
        ' Independent of Lockbatch and of the release date and user fields. None is updated when
        ' this one changes.
        AssignmentParams("@param_IsBatchLocked") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute BatchLockReleasedDate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property BatchLockReleasedDate() As Date
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_BatchLockReleasedDate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Date)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_BatchLockReleasedDate") Then
        Throw New Fennoren.ExpressionFoundException("BatchLockReleasedDate")
      Else
        ' since a record is loaded, you are free to change values
        m_BatchLockReleasedDate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("BatchLockReleasedDate") = "BatchLockReleasedDate"
        ' Setting this does not clear IsBatchLocked. Both must be set if they are to agree.
        AssignmentParams("@param_BatchLockReleasedDate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute BatchLockReleasedUser. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property BatchLockReleasedUser() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_BatchLockReleasedUser
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_BatchLockReleasedUser") Then
        Throw New Fennoren.ExpressionFoundException("BatchLockReleasedUser")
      Else
        ' since a record is loaded, you are free to change values
        m_BatchLockReleasedUser = Value
        ' set the value to be written to database on the next update call
        DirtyFields("BatchLockReleasedUser") = "BatchLockReleasedUser"
        ' Text is queued as given, including Nothing.
        AssignmentParams("@param_BatchLockReleasedUser") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute FreeGroupID4Printing. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property FreeGroupID4Printing() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_FreeGroupID4Printing
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FreeGroupID4Printing") Then
        Throw New Fennoren.ExpressionFoundException("FreeGroupID4Printing")
      Else
        ' since a record is loaded, you are free to change values
        m_FreeGroupID4Printing = Value
        ' set the value to be written to database on the next update call
        DirtyFields("FreeGroupID4Printing") = "FreeGroupID4Printing"
        ' The name contains the digit 4. SetProperties must be given "FreeGroupID4Printing" with
        ' that digit to reach this entry.
        AssignmentParams("@param_FreeGroupID4Printing") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute FreeRow. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property FreeRow() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_FreeRow
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FreeRow") Then
        Throw New Fennoren.ExpressionFoundException("FreeRow")
      Else
        ' since a record is loaded, you are free to change values
        m_FreeRow = Value
        ' set the value to be written to database on the next update call
        DirtyFields("FreeRow") = "FreeRow"
        ' Independent of FreeTag and Freequantity.
        AssignmentParams("@param_FreeRow") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ReturnQuantity. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ReturnQuantity() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ReturnQuantity
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ReturnQuantity") Then
        Throw New Fennoren.ExpressionFoundException("ReturnQuantity")
      Else
        ' since a record is loaded, you are free to change values
        m_ReturnQuantity = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ReturnQuantity") = "ReturnQuantity"
        ' No check that it stays within Quantity.
        AssignmentParams("@param_ReturnQuantity") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ReturnFreeQuantity. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ReturnFreeQuantity() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ReturnFreeQuantity
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ReturnFreeQuantity") Then
        Throw New Fennoren.ExpressionFoundException("ReturnFreeQuantity")
      Else
        ' since a record is loaded, you are free to change values
        m_ReturnFreeQuantity = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ReturnFreeQuantity") = "ReturnFreeQuantity"
        ' No check that it stays within Freequantity.
        AssignmentParams("@param_ReturnFreeQuantity") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute RefBillNumber. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property RefBillNumber() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_RefBillNumber
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_RefBillNumber") Then
        Throw New Fennoren.ExpressionFoundException("RefBillNumber")
      Else
        ' since a record is loaded, you are free to change values
        m_RefBillNumber = Value
        ' set the value to be written to database on the next update call
        DirtyFields("RefBillNumber") = "RefBillNumber"
        ' A string, unlike the Integer BillNumber. Nothing links the two.
        AssignmentParams("@param_RefBillNumber") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute RefBillDate. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property RefBillDate() As Date
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_RefBillDate
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Date)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_RefBillDate") Then
        Throw New Fennoren.ExpressionFoundException("RefBillDate")
      Else
        ' since a record is loaded, you are free to change values
        m_RefBillDate = Value
        ' set the value to be written to database on the next update call
        DirtyFields("RefBillDate") = "RefBillDate"
        ' A Nothing date becomes 1 January 0001.
        AssignmentParams("@param_RefBillDate") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute SalesManCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property SalesManCode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_SalesManCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_SalesManCode") Then
        Throw New Fennoren.ExpressionFoundException("SalesManCode")
      Else
        ' since a record is loaded, you are free to change values
        m_SalesManCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("SalesManCode") = "SalesManCode"
        ' A single code, kept apart from the Multi_SalesRep text.
        AssignmentParams("@param_SalesManCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Customertype. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Customertype() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Customertype
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Customertype") Then
        Throw New Fennoren.ExpressionFoundException("Customertype")
      Else
        ' since a record is loaded, you are free to change values
        m_Customertype = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Customertype") = "Customertype"
        ' Any Integer is accepted.
        AssignmentParams("@param_Customertype") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ReworkedMRP. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ReworkedMRP() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ReworkedMRP
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ReworkedMRP") Then
        Throw New Fennoren.ExpressionFoundException("ReworkedMRP")
      Else
        ' since a record is loaded, you are free to change values
        m_ReworkedMRP = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ReworkedMRP") = "ReworkedMRP"
        ' Separate from MRP. Changing MRP leaves this at its loaded value.
        AssignmentParams("@param_ReworkedMRP") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute OrderQty. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property OrderQty() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_OrderQty
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_OrderQty") Then
        Throw New Fennoren.ExpressionFoundException("OrderQty")
      Else
        ' since a record is loaded, you are free to change values
        m_OrderQty = Value
        ' set the value to be written to database on the next update call
        DirtyFields("OrderQty") = "OrderQty"
        ' No relation to Quantity or DeliveryQuantity is enforced.
        AssignmentParams("@param_OrderQty") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute CESSAmount. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property CESSAmount() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_CESSAmount
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_CESSAmount") Then
        Throw New Fennoren.ExpressionFoundException("CESSAmount")
      Else
        ' since a record is loaded, you are free to change values
        m_CESSAmount = Value
        ' set the value to be written to database on the next update call
        DirtyFields("CESSAmount") = "CESSAmount"
        ' Not computed from any other amount here.
        AssignmentParams("@param_CESSAmount") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ReasonId. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ReasonId() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ReasonId
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ReasonId") Then
        Throw New Fennoren.ExpressionFoundException("ReasonId")
      Else
        ' since a record is loaded, you are free to change values
        m_ReasonId = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ReasonId") = "ReasonId"
        ' Any Integer is accepted.
        AssignmentParams("@param_ReasonId") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Lockbatch. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Lockbatch() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Lockbatch
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Lockbatch") Then
        Throw New Fennoren.ExpressionFoundException("Lockbatch")
      Else
        ' since a record is loaded, you are free to change values
        m_Lockbatch = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Lockbatch") = "Lockbatch"
        ' Independent of IsBatchLocked.
        AssignmentParams("@param_Lockbatch") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute DontConsiderInOrder. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property DontConsiderInOrder() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_DontConsiderInOrder
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_DontConsiderInOrder") Then
        Throw New Fennoren.ExpressionFoundException("DontConsiderInOrder")
      Else
        ' since a record is loaded, you are free to change values
        m_DontConsiderInOrder = Value
        ' set the value to be written to database on the next update call
        DirtyFields("DontConsiderInOrder") = "DontConsiderInOrder"
        ' Only the flag is queued.
        AssignmentParams("@param_DontConsiderInOrder") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Classification. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Classification() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Classification
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Classification") Then
        Throw New Fennoren.ExpressionFoundException("Classification")
      Else
        ' since a record is loaded, you are free to change values
        m_Classification = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Classification") = "Classification"
        ' Any Integer is accepted.
        AssignmentParams("@param_Classification") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute IsBilledItem. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property IsBilledItem() As Boolean
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_IsBilledItem
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Boolean)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_IsBilledItem") Then
        Throw New Fennoren.ExpressionFoundException("IsBilledItem")
      Else
        ' since a record is loaded, you are free to change values
        m_IsBilledItem = Value
        ' set the value to be written to database on the next update call
        DirtyFields("IsBilledItem") = "IsBilledItem"
        ' Only the flag is queued.
        AssignmentParams("@param_IsBilledItem") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute BundledTo. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property BundledTo() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_BundledTo
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_BundledTo") Then
        Throw New Fennoren.ExpressionFoundException("BundledTo")
      Else
        ' since a record is loaded, you are free to change values
        m_BundledTo = Value
        ' set the value to be written to database on the next update call
        DirtyFields("BundledTo") = "BundledTo"
        ' Any Integer is accepted. Whether another line exists with that value is not checked.
        AssignmentParams("@param_BundledTo") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute LinkedBillItem. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property LinkedBillItem() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_LinkedBillItem
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_LinkedBillItem") Then
        Throw New Fennoren.ExpressionFoundException("LinkedBillItem")
      Else
        ' since a record is loaded, you are free to change values
        m_LinkedBillItem = Value
        ' set the value to be written to database on the next update call
        DirtyFields("LinkedBillItem") = "LinkedBillItem"
        ' Independent of BundledTo. Either may be set without the other.
        AssignmentParams("@param_LinkedBillItem") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute StylistCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property StylistCode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_StylistCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_StylistCode") Then
        Throw New Fennoren.ExpressionFoundException("StylistCode")
      Else
        ' since a record is loaded, you are free to change values
        m_StylistCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("StylistCode") = "StylistCode"
        ' Any Integer is accepted.
        AssignmentParams("@param_StylistCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute DeliveryQuantity. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property DeliveryQuantity() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_DeliveryQuantity
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_DeliveryQuantity") Then
        Throw New Fennoren.ExpressionFoundException("DeliveryQuantity")
      Else
        ' since a record is loaded, you are free to change values
        m_DeliveryQuantity = Value
        ' set the value to be written to database on the next update call
        DirtyFields("DeliveryQuantity") = "DeliveryQuantity"
        ' No check against OrderQty or Quantity.
        AssignmentParams("@param_DeliveryQuantity") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute BatchExciseDuty. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property BatchExciseDuty() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_BatchExciseDuty
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_BatchExciseDuty") Then
        Throw New Fennoren.ExpressionFoundException("BatchExciseDuty")
      Else
        ' since a record is loaded, you are free to change values
        m_BatchExciseDuty = Value
        ' set the value to be written to database on the next update call
        DirtyFields("BatchExciseDuty") = "BatchExciseDuty"
        ' Independent of ExciseDuty.
        AssignmentParams("@param_BatchExciseDuty") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ModifierID. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ModifierID() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ModifierID
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ModifierID") Then
        Throw New Fennoren.ExpressionFoundException("ModifierID")
      Else
        ' since a record is loaded, you are free to change values
        m_ModifierID = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ModifierID") = "ModifierID"
        ' Independent of ModifierName. The id and the name are not kept in step.
        AssignmentParams("@param_ModifierID") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ActionCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ActionCode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ActionCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ActionCode") Then
        Throw New Fennoren.ExpressionFoundException("ActionCode")
      Else
        ' since a record is loaded, you are free to change values
        m_ActionCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ActionCode") = "ActionCode"
        ' Any Integer is accepted.
        AssignmentParams("@param_ActionCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ModifierName. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ModifierName() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ModifierName
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ModifierName") Then
        Throw New Fennoren.ExpressionFoundException("ModifierName")
      Else
        ' since a record is loaded, you are free to change values
        m_ModifierName = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ModifierName") = "ModifierName"
        ' The noted 128 characters are not enforced.
        AssignmentParams("@param_ModifierName") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute CenVat. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property CenVat() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_CenVat
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_CenVat") Then
        Throw New Fennoren.ExpressionFoundException("CenVat")
      Else
        ' since a record is loaded, you are free to change values
        m_CenVat = Value
        ' set the value to be written to database on the next update call
        DirtyFields("CenVat") = "CenVat"
        ' Stored independently of EduCess and SheduCess.
        AssignmentParams("@param_CenVat") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute EduCess. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property EduCess() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_EduCess
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_EduCess") Then
        Throw New Fennoren.ExpressionFoundException("EduCess")
      Else
        ' since a record is loaded, you are free to change values
        m_EduCess = Value
        ' set the value to be written to database on the next update call
        DirtyFields("EduCess") = "EduCess"
        ' Not derived from CenVat here.
        AssignmentParams("@param_EduCess") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute SheduCess. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property SheduCess() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_SheduCess
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_SheduCess") Then
        Throw New Fennoren.ExpressionFoundException("SheduCess")
      Else
        ' since a record is loaded, you are free to change values
        m_SheduCess = Value
        ' set the value to be written to database on the next update call
        DirtyFields("SheduCess") = "SheduCess"
        ' Not derived from CenVat or EduCess here.
        AssignmentParams("@param_SheduCess") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute ExciseDutyCode. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property ExciseDutyCode() As Integer
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_ExciseDutyCode
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Integer)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ExciseDutyCode") Then
        Throw New Fennoren.ExpressionFoundException("ExciseDutyCode")
      Else
        ' since a record is loaded, you are free to change values
        m_ExciseDutyCode = Value
        ' set the value to be written to database on the next update call
        DirtyFields("ExciseDutyCode") = "ExciseDutyCode"
        ' Independent of the ExciseDuty amount.
        AssignmentParams("@param_ExciseDutyCode") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Abatement. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Abatement() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Abatement
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Abatement") Then
        Throw New Fennoren.ExpressionFoundException("Abatement")
      Else
        ' since a record is loaded, you are free to change values
        m_Abatement = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Abatement") = "Abatement"
        ' Stored without a range check.
        AssignmentParams("@param_Abatement") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Multi_SalesRep. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Multi_SalesRep() As String
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Multi_SalesRep
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Multi_SalesRep") Then
        Throw New Fennoren.ExpressionFoundException("Multi_SalesRep")
      Else
        ' since a record is loaded, you are free to change values
        m_Multi_SalesRep = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Multi_SalesRep") = "Multi_SalesRep"
        ' The underscore is part of the key. SetProperties removes only spaces, so
        ' "Multi_SalesRep" reaches this entry unchanged.
        AssignmentParams("@param_Multi_SalesRep") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Length. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Length() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Length
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Length") Then
        Throw New Fennoren.ExpressionFoundException("Length")
      Else
        ' since a record is loaded, you are free to change values
        m_Length = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Length") = "Length"
        ' A Double dimension, unrelated to string length. Nothing multiplies it with Breadth here.
        AssignmentParams("@param_Length") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute Breadth. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property Breadth() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_Breadth
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Breadth") Then
        Throw New Fennoren.ExpressionFoundException("Breadth")
      Else
        ' since a record is loaded, you are free to change values
        m_Breadth = Value
        ' set the value to be written to database on the next update call
        DirtyFields("Breadth") = "Breadth"
        ' Independent of Length and NoOfPieces.
        AssignmentParams("@param_Breadth") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
  ' <summary> Gets and sets the value of the database attribute NoOfPieces. </summary>
  ' <returns> The current value of the attribute if read, or to set the value of the attribute for the next database write. </returns>
   Public Property NoOfPieces() As Double
  Get
   ' if record has been loaded, then return the current value loaded 
    If Not IsAffected Then
      Return m_NoOfPieces
    Else
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Get

  Set(ByVal Value As Double)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_NoOfPieces") Then
        Throw New Fennoren.ExpressionFoundException("NoOfPieces")
      Else
        ' since a record is loaded, you are free to change values
        m_NoOfPieces = Value
        ' set the value to be written to database on the next update call
        DirtyFields("NoOfPieces") = "NoOfPieces"
        ' A Double, so fractional piece counts are accepted.
        AssignmentParams("@param_NoOfPieces") = Value
      End If
    Else
      ' no record is loaded yet, throw an exception
      Throw New NoCurrentH_ProductSaleInformationException
    End If
  End Set
   End Property
   ' <summary> Initialises the members of the class, most belong to the base GenericWrapper class and are being used by it </summary>
   Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    ' VB requires MyBase.New first, so Table is assigned only after the base constructor has
    ' returned. Transaction defaults to Nothing.
    MyBase.New(Connection, Transaction)
  ' set the base table
  Table = "h_Productsaleinformation"
   End Sub

   ' <summary> Initialises the members of the class, most belong to the base GenericWrapper class and are being used by it </summary>
   Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' Condition and IsLockRequired pass to the base unchanged. The table name set below must stay
    ' the same string as in the other constructor and in the GetProperties message.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
  ' set the base table
      Table = "h_Productsaleinformation"
   End Sub

   ' <summary> Reads the values from the result set and populates the private member variables. </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    ' The caller must already have the reader on a row, because this method never calls Read.
    ' Columns are found by name, so their order in the result set does not matter. All 126 names
    ' must be present, or GetOrdinal throws IndexOutOfRangeException with the ADO.NET readers. A
    ' NULL column leaves its member unchanged, so an instance loaded twice keeps the previous
    ' row's value for that column.
    Try
     ' CType from Object to Integer rounds fractional values to the nearest even number. For
     ' example, 2.5 gives 2 and 3.5 gives 4. Values beyond the Integer range throw
     ' OverflowException.
     If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then m_Terminalnumber = CType(Reader.GetValue(Reader.GetOrdinal("Terminalnumber")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) Then m_Producttype = CType(Reader.GetValue(Reader.GetOrdinal("Producttype")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Integer)
     ' No trimming or length check is done, so any padding in the stored text is kept.
     If Not Reader.IsDBNull(Reader.GetOrdinal("Productalternatecodes")) Then m_Productalternatecodes = CType(Reader.GetValue(Reader.GetOrdinal("Productalternatecodes")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
     ' A fractional source value is rounded to even, just as for the Integer columns.
     If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Long)
     ' The value must convert to Date. A NULL leaves the member at 1 January 0001 on a fresh
     ' instance.
     If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) Then m_Transactiondate = CType(Reader.GetValue(Reader.GetOrdinal("Transactiondate")), Date)
     ' A decimal column converted to Double may lose exactness. For example, 10.10 is held as the
     ' nearest binary value to 10.1.
     If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), Date)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) Then m_Schemecode = CType(Reader.GetValue(Reader.GetOrdinal("Schemecode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) Then m_Freequantity = CType(Reader.GetValue(Reader.GetOrdinal("Freequantity")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("FreeBatchCode")) Then m_FreeBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeBatchCode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then m_Taxid = CType(Reader.GetValue(Reader.GetOrdinal("Taxid")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionamount")) Then m_Transactionamount = CType(Reader.GetValue(Reader.GetOrdinal("Transactionamount")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), Date)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Adjustmenttype")) Then m_Adjustmenttype = CType(Reader.GetValue(Reader.GetOrdinal("Adjustmenttype")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) Then m_MRPTotal = CType(Reader.GetValue(Reader.GetOrdinal("MRPTotal")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Discounteligible")) Then m_Discounteligible = CType(Reader.GetValue(Reader.GetOrdinal("Discounteligible")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Dosageinfo")) Then m_Dosageinfo = CType(Reader.GetValue(Reader.GetOrdinal("Dosageinfo")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Wastage")) Then m_Wastage = CType(Reader.GetValue(Reader.GetOrdinal("Wastage")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Repackqty")) Then m_Repackqty = CType(Reader.GetValue(Reader.GetOrdinal("Repackqty")), Double)
     ' Narrowing a wider numeric column to Single keeps about 7 significant digits.
     If Not Reader.IsDBNull(Reader.GetOrdinal("Cashdiscount")) Then m_Cashdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Cashdiscount")), Single)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("CST")) Then m_CST = CType(Reader.GetValue(Reader.GetOrdinal("CST")), Single)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then m_Surchargebeforetax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then m_Surchargeaftertax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamt")) Then m_Rstamt = CType(Reader.GetValue(Reader.GetOrdinal("Rstamt")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) Then m_TaxonMRP = CType(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) Then m_Tngstamount = CType(Reader.GetValue(Reader.GetOrdinal("Tngstamount")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) Then m_SconST = CType(Reader.GetValue(Reader.GetOrdinal("SconST")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) Then m_PriceLevel = CType(Reader.GetValue(Reader.GetOrdinal("PriceLevel")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Billpromotioncode")) Then m_Billpromotioncode = CType(Reader.GetValue(Reader.GetOrdinal("Billpromotioncode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdiscount")) Then m_Otherdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Otherdiscount")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Lastadjustmentdate")) Then m_Lastadjustmentdate = CType(Reader.GetValue(Reader.GetOrdinal("Lastadjustmentdate")), Date)
     ' A numeric column converts nonzero to True and zero to False.
     If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxInclusive")) Then m_IsTaxInclusive = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxInclusive")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) Then m_IsTaxBeforeDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount")), Boolean)
     ' Kept as text. A numeric column would arrive formatted as a string.
     If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionFactor")) Then m_ConversionFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConversionFactor")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) Then m_StockNotAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockNotAffected")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) Then m_AdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
     If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then m_IsStatisticsUpdated = CType(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("BulkRate")) Then m_BulkRate = CType(Reader.GetValue(Reader.GetOrdinal("BulkRate")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQuantity")) Then m_BulkQuantity = CType(Reader.GetValue(Reader.GetOrdinal("BulkQuantity")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("RetailerPrice")) Then m_RetailerPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailerPrice")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("UnitRate")) Then m_UnitRate = CType(Reader.GetValue(Reader.GetOrdinal("UnitRate")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), Date)
     If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupID")) Then m_FreeProductGroupID = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupID")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVatAmount")) Then m_FreeVatAmount = CType(Reader.GetValue(Reader.GetOrdinal("FreeVatAmount")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) Then m_DiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPercentage")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("MarginPercentage")) Then m_MarginPercentage = CType(Reader.GetValue(Reader.GetOrdinal("MarginPercentage")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then m_ExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDuty")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQuantity")) Then m_LooseQuantity = CType(Reader.GetValue(Reader.GetOrdinal("LooseQuantity")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) Then m_DiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStock")), Double)
     ' Values above 255 or below 0 throw OverflowException. Members assigned before this line keep
     ' their new values.
     If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentId")) Then m_AdjustmentId = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentId")), Byte)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedSalePrice")) Then m_ReworkedSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedSalePrice")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("IsDiscountAmount")) Then m_IsDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("IsDiscountAmount")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("PickListNumber")) Then m_PickListNumber = CType(Reader.GetValue(Reader.GetOrdinal("PickListNumber")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("PickListDate")) Then m_PickListDate = CType(Reader.GetValue(Reader.GetOrdinal("PickListDate")), Date)
     If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockCheck")) Then m_FreeStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockCheck")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockCheck")) Then m_DiscountStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockCheck")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("CostofSales")) Then m_CostofSales = CType(Reader.GetValue(Reader.GetOrdinal("CostofSales")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("CSTCode")) Then m_CSTCode = CType(Reader.GetValue(Reader.GetOrdinal("CSTCode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("GroupPLNumber")) Then m_GroupPLNumber = CType(Reader.GetValue(Reader.GetOrdinal("GroupPLNumber")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("TempID")) Then m_TempID = CType(Reader.GetValue(Reader.GetOrdinal("TempID")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) Then m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedDate")) Then m_BatchLockReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedDate")), Date)
     If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedUser")) Then m_BatchLockReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedUser")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("FreeGroupID4Printing")) Then m_FreeGroupID4Printing = CType(Reader.GetValue(Reader.GetOrdinal("FreeGroupID4Printing")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("FreeRow")) Then m_FreeRow = CType(Reader.GetValue(Reader.GetOrdinal("FreeRow")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnQuantity")) Then m_ReturnQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReturnQuantity")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnFreeQuantity")) Then m_ReturnFreeQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReturnFreeQuantity")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillNumber")) Then m_RefBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefBillNumber")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillDate")) Then m_RefBillDate = CType(Reader.GetValue(Reader.GetOrdinal("RefBillDate")), Date)
     If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Customertype")) Then m_Customertype = CType(Reader.GetValue(Reader.GetOrdinal("Customertype")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedMRP")) Then m_ReworkedMRP = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedMRP")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQty")) Then m_OrderQty = CType(Reader.GetValue(Reader.GetOrdinal("OrderQty")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("CESSAmount")) Then m_CESSAmount = CType(Reader.GetValue(Reader.GetOrdinal("CESSAmount")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ReasonId")) Then m_ReasonId = CType(Reader.GetValue(Reader.GetOrdinal("ReasonId")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Lockbatch")) Then m_Lockbatch = CType(Reader.GetValue(Reader.GetOrdinal("Lockbatch")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("DontConsiderInOrder")) Then m_DontConsiderInOrder = CType(Reader.GetValue(Reader.GetOrdinal("DontConsiderInOrder")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Classification")) Then m_Classification = CType(Reader.GetValue(Reader.GetOrdinal("Classification")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("IsBilledItem")) Then m_IsBilledItem = CType(Reader.GetValue(Reader.GetOrdinal("IsBilledItem")), Boolean)
     If Not Reader.IsDBNull(Reader.GetOrdinal("BundledTo")) Then m_BundledTo = CType(Reader.GetValue(Reader.GetOrdinal("BundledTo")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("LinkedBillItem")) Then m_LinkedBillItem = CType(Reader.GetValue(Reader.GetOrdinal("LinkedBillItem")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("StylistCode")) Then m_StylistCode = CType(Reader.GetValue(Reader.GetOrdinal("StylistCode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryQuantity")) Then m_DeliveryQuantity = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryQuantity")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("BatchExciseDuty")) Then m_BatchExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("BatchExciseDuty")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ModifierID")) Then m_ModifierID = CType(Reader.GetValue(Reader.GetOrdinal("ModifierID")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ActionCode")) Then m_ActionCode = CType(Reader.GetValue(Reader.GetOrdinal("ActionCode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ModifierName")) Then m_ModifierName = CType(Reader.GetValue(Reader.GetOrdinal("ModifierName")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("CenVat")) Then m_CenVat = CType(Reader.GetValue(Reader.GetOrdinal("CenVat")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("EduCess")) Then m_EduCess = CType(Reader.GetValue(Reader.GetOrdinal("EduCess")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("SheduCess")) Then m_SheduCess = CType(Reader.GetValue(Reader.GetOrdinal("SheduCess")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyCode")) Then m_ExciseDutyCode = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDutyCode")), Integer)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Abatement")) Then m_Abatement = CType(Reader.GetValue(Reader.GetOrdinal("Abatement")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Multi_SalesRep")) Then m_Multi_SalesRep = CType(Reader.GetValue(Reader.GetOrdinal("Multi_SalesRep")), String)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Length")) Then m_Length = CType(Reader.GetValue(Reader.GetOrdinal("Length")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("Breadth")) Then m_Breadth = CType(Reader.GetValue(Reader.GetOrdinal("Breadth")), Double)
     If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPieces")) Then m_NoOfPieces = CType(Reader.GetValue(Reader.GetOrdinal("NoOfPieces")), Double)
    Catch e As Exception
      ' A failure partway leaves the columns before it already copied and the rest unchanged, so
      ' the object can hold a mix of the new row and older values.
      Throw e
    End Try
  End Sub

  ' <summary> Used by other classes to set the member values of the wrapper class from a custom collection class.
  '           This is a costlier operation but provides more flexibility. For faster performance by using fewer resources
  '           you can set the assignment and expression parameters directly and then call the save without setting the properties of the object </summary>
  Public Sub SetProperties(ByVal PropertyTable As Hashtable)
    ' Each key becomes a DirtyFields entry and a queued parameter. Neither the members, nor
    ' IsAffected, nor ExpressionParams is consulted, so getters keep returning the loaded values
    ' afterwards. A key already bound to an expression is accepted here, though a setter would
    ' refuse it. An empty table changes nothing, and a table of Nothing throws
    ' NullReferenceException.
    Try
      ' DirtyFields and the parameter name both drop the key's spaces. For example, key "Bill
      ' Number" marks DirtyFields("BillNumber") and queues "@param_BillNumber". Values are queued
      ' with whatever type the table holds, so the string "5" stays a string.
      For Each Key As String In PropertyTable.Keys
        ' set the base dirty fields collection directly
        DirtyFields(Replace(Key.ToString(), " ", "")) = "" & Replace(Key.ToString(), " ", "") & ""
        ' set the base assignment parameters directly
        AssignmentParams("@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
      Next
    Catch e As Exception
      ' Entries added before a failure stay in DirtyFields and AssignmentParams.
      Throw e
    End Try
  End Sub

  ' <summary> Used by other classes to set the member values of the wrapper class from a custom collection class.
  '           This is a costlier operation but provides more flexibility. For faster performance by using fewer resources 
  '           you can get the assignment and expression parameters directly and then call the save without setting the properties of the object </summary>
  Public Sub GetProperties(ByRef PropertyTable As Hashtable)
    ' the dirty fields will only have those fields set by 
    ' member functions and not the derived classes so need to reflect
    Dim KeyCollection As New Hashtable
    ' Each key of the caller's table names a property to read, and its value is replaced in place
    ' with that property's current value.
    Dim PropertyKey As String
    Dim Property_Info As System.Reflection.PropertyInfo
    Dim Type_Info As System.Type
    ' Every key must name a public property of the runtime type. The first one that does not
    ' throws PropertyNotFoundException.
    Try
      ' run a through reflection function to check
      Type_Info = Me.GetType()
      ' The keys are copied first because assigning into PropertyTable while enumerating its Keys
      ' makes the Hashtable enumerator throw InvalidOperationException. Replacing an existing
      ' key's value also counts as a change.
      For Each PropertyKey In PropertyTable.Keys
        ' The source keys are unique, so Add never meets a duplicate here.
        KeyCollection.Add(PropertyKey, PropertyTable(PropertyKey))
      Next
      ' Hashtable order is unspecified, so the order of the lookups, and which keys are already
      ' replaced when one fails, cannot be predicted.
      For Each PropertyKey In KeyCollection.Keys
        ' check if the class provides the property, if so only then initialise it
        Property_Info = Type_Info.GetProperty(Replace(PropertyKey, " ", ""))
        ' Me.GetType() is the derived runtime type, so properties added by a subclass are found as
        ' well. GetProperty is case-sensitive: "billnumber" does not find BillNumber. It throws
        ' AmbiguousMatchException if more than one property has the name.
        If Not Property_Info Is Nothing Then
          ' The value is stored under the caller's original key, spaces included. The getter
          ' throws when IsAffected is True, and reflection hands that on as a
          ' TargetInvocationException with the original as InnerException.
          PropertyTable(PropertyKey) = Property_Info.GetValue(Me, Nothing)
        Else
          ' For example, key "Bill Numbr" gives "Property Not Found : BillNumbr in type
          ' h_Productsaleinformation". Keys handled before this one keep their replaced values.
          Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyKey, " ", "") & " in type " & "h_Productsaleinformation", Replace(PropertyKey, " ", ""), "h_Productsaleinformation")
        End If
      Next
     Catch e As Exception
      ' The caller's table may already be partly updated when this rethrows.
      Throw e
    End Try
  End Sub

  End Class
