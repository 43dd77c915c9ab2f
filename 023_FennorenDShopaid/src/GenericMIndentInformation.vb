Imports Fennoren
Imports System
Imports System.Data.OleDb
Imports System.Data

''' <summary>
''' Base for one row of the MIndentInformation table. Each column has a backing field, a guarded
''' property, and a line in SetFieldValuesToFieldMembers. Both constructors are Protected and the
''' class is MustInherit, so only a derived class can create an instance.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericMIndentInformation : Inherits Fennoren.GenericWrapper
    
''' <summary>
''' Each m_ member holds the in-memory value of one column. Being Private, it is written only by its
''' property setter and by SetFieldValuesToFieldMembers, and read only by its getter. The declared
''' type therefore sets what the column can carry here: Integer for 32-bit whole numbers, Double for
''' amounts and rates, and Date, String, Byte or Boolean for the rest.
''' </summary>
Private m_Ponumber As Integer
Private m_Podate As Date
Private m_Grnnumber As Integer
Private m_Grndate As Date
Private m_Suppliercode As String
''' <summary>
''' Double members keep amounts in binary floating point. A decimal such as 0.1 is held only as the
''' nearest binary value, so totals built from these members can differ from exact decimal
''' arithmetic in the last digits.
''' </summary>
Private m_Discountpercentage As Double
Private m_Discountamount As Double
Private m_ProductDiscount As Double
Private m_Invoicenumber As String
Private m_Invoiceamount As Double
Private m_Invoicedate As Date
Private m_Duedate As Date
Private m_Grossamount As Double
Private m_Netamount As Double
Private m_Nettax As Double
Private m_Otherdebits As Double
Private m_Othercredits As Double
Private m_Invoicestatus As String
Private m_Cancelleddate As Date
Private m_Remarks As String
Private m_Transactiontime As Date
Private m_UserName As String
Private m_Usercancelled As String
Private m_Cancelledtime As Date
Private m_InvoiceSeries As String
Private m_Totalitems As Integer
Private m_Totalquantity As Double
Private m_Locationid As Integer
Private m_Rod As Double
Private m_Mode As String
Private m_ModifyNumber As Integer
Private m_ReturnType As Byte
Private m_SeriesTransID As Byte
''' <summary>
''' Boolean members have only two states. On a first load, a NULL column, which leaves the member
''' untouched, and a stored False both read back as False.
''' </summary>
Private m_PaymentMode As Boolean
Private m_TempSaveTag As Byte
Private m_DcSaveTag As Boolean
Private m_DivisionCode As String
Private m_TransItSaveTag As Boolean
Private m_TransNo As String
Private m_TotalFreeQty As Double
Private m_OverAllMargin As Double
Private m_PoBased As Boolean
Private m_TransactionValidity As Boolean
Private m_POTransNo As String
Private m_CancelRemark As String
Private m_TotMarginPercentage As Double
Private m_TotMarginValue As Double
Private m_IsBeforeDiscount As Boolean
Private m_IsBeforeOverAllDiscount As Boolean
Private m_ProductionCentreCode As Integer
Private m_OtherAdditionalCost As Double

Public Property Ponumber() As Integer
Get
' Get does not look at ExpressionParams. After an expression is registered for a column, the
' getter still returns the last plain or loaded value, not the result of that expression.
If Not IsAffected Then
Return m_Ponumber
Else
' Reading needs IsAffected to be False just as writing does. A caller that still needs a value
' after IsAffected turns True must read it beforehand, because the member cannot be reached once
' the flag is set.
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Integer)
' IsAffected is tested before ExpressionParams. A record that is no longer current always reports
' NoCurrentMIndentInformationException, even when an expression exists for the column.
If Not IsAffected Then
   ' The lookup uses the literal "@param_Ponumber". An assignment is refused only when an
   ' expression was registered under that same key text.
   If ExpressionParams.ContainsKey("@param_Ponumber") Then
      ' The check comes before the store. A rejected assignment leaves the member, DirtyFields and
      ' AssignmentParams as they were.
      Throw New ExpressionFoundException("Ponumber")
   Else
      ' The new value is not compared with the old one, so assigning the same value again still
      ' marks the column dirty. No setter here checks range or format. Negative amounts, empty
      ' strings and Nothing are stored as given.
      m_Ponumber = value
      ' The name appears in each property as separate literals: the DirtyFields key and value, the
      ' "@param_" key used in both dictionaries, the ExpressionFoundException argument, and the
      ' column name in SetFieldValuesToFieldMembers. None is derived from another, so renaming one
      ' leaves the rest unchanged.
      DirtyFields("Ponumber") = "Ponumber"
      ' DirtyFields gets only the column name, while AssignmentParams gets the value itself,
      ' boxed. Both are written through the indexer under fixed keys, so assigning 5 and then 7
      ' leaves "@param_Ponumber" holding 7 and "Ponumber" recorded once.
      AssignmentParams("@param_Ponumber") = value
   End If
Else
 ' When IsAffected is True the setter throws before any write, so the member, DirtyFields and
 ' AssignmentParams are left exactly as they were.
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' A Date member cannot hold a null. Assigning Nothing stores Date.MinValue (1 January 0001), the
''' same value an unloaded member or a NULL column leaves. The three cases cannot be told apart from
''' this property.
''' </summary>
Public Property Podate() As Date
Get
If Not IsAffected Then
Return m_Podate
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Date)
If Not IsAffected Then
   ' As with Ponumber, a registered "@param_Podate" expression makes any direct assignment fail,
   ' including one that repeats the current value.
   If ExpressionParams.ContainsKey("@param_Podate") Then
      Throw New ExpressionFoundException("Podate")
   Else
      ' The whole Date is stored, time of day included. Assigning a moment at 10:30 stores 10:30,
      ' and that value is not equal to midnight of the same day.
      m_Podate = value
      DirtyFields("Podate") = "Podate"
      AssignmentParams("@param_Podate") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' Grnnumber is a 32-bit Integer, from -2,147,483,648 to 2,147,483,647. A Long such as
''' 3,000,000,000 must be converted by the caller, and that conversion overflows before this setter
''' runs.
''' </summary>
Public Property Grnnumber() As Integer
Get
If Not IsAffected Then
Return m_Grnnumber
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Integer)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Grnnumber") Then
      Throw New ExpressionFoundException("Grnnumber")
   Else
      m_Grnnumber = value
      DirtyFields("Grnnumber") = "Grnnumber"
      AssignmentParams("@param_Grnnumber") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property Grndate() As Date
Get
If Not IsAffected Then
Return m_Grndate
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Date)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Grndate") Then
      Throw New ExpressionFoundException("Grndate")
   Else
      m_Grndate = value
      DirtyFields("Grndate") = "Grndate"
      AssignmentParams("@param_Grndate") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' A String property accepts Nothing and an empty string alike and stores either unchanged. The
''' same value is placed in AssignmentParams.
''' </summary>
Public Property Suppliercode() As String
Get
If Not IsAffected Then
Return m_Suppliercode
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Suppliercode") Then
      Throw New ExpressionFoundException("Suppliercode")
   Else
      ' Nothing trims, pads or changes case, so " ab " and "AB" are stored as two different values
      ' and passed on to AssignmentParams as given.
      m_Suppliercode = value
      DirtyFields("Suppliercode") = "Suppliercode"
      AssignmentParams("@param_Suppliercode") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' No bound is applied to Discountpercentage. Values below 0 or above 100 are kept as given, and
''' the property does not relate it to Discountamount.
''' </summary>
Public Property Discountpercentage() As Double
Get
If Not IsAffected Then
Return m_Discountpercentage
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
      Throw New ExpressionFoundException("Discountpercentage")
   Else
      m_Discountpercentage = value
      DirtyFields("Discountpercentage") = "Discountpercentage"
      AssignmentParams("@param_Discountpercentage") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' Setting Discountamount does not recompute Grossamount, Netamount or any other member. Keeping
''' the amounts consistent with each other is left to the caller.
''' </summary>
Public Property Discountamount() As Double
Get
If Not IsAffected Then
Return m_Discountamount
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Discountamount") Then
      Throw New ExpressionFoundException("Discountamount")
   Else
      m_Discountamount = value
      DirtyFields("Discountamount") = "Discountamount"
      AssignmentParams("@param_Discountamount") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property ProductDiscount() As Double
Get
If Not IsAffected Then
Return m_ProductDiscount
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_ProductDiscount") Then
      Throw New ExpressionFoundException("ProductDiscount")
   Else
      m_ProductDiscount = value
      DirtyFields("ProductDiscount") = "ProductDiscount"
      AssignmentParams("@param_ProductDiscount") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' Invoicenumber is a String, so leading zeros and letters are kept. "007" and "7" remain different
''' values here.
''' </summary>
Public Property Invoicenumber() As String
Get
If Not IsAffected Then
Return m_Invoicenumber
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Invoicenumber") Then
      Throw New ExpressionFoundException("Invoicenumber")
   Else
      m_Invoicenumber = value
      DirtyFields("Invoicenumber") = "Invoicenumber"
      AssignmentParams("@param_Invoicenumber") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' A Double setter also accepts NaN and positive or negative infinity. Such values are stored in
''' the member and placed in AssignmentParams unchanged.
''' </summary>
Public Property Invoiceamount() As Double
Get
If Not IsAffected Then
Return m_Invoiceamount
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Invoiceamount") Then
      Throw New ExpressionFoundException("Invoiceamount")
   Else
      m_Invoiceamount = value
      DirtyFields("Invoiceamount") = "Invoiceamount"
      AssignmentParams("@param_Invoiceamount") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' No ordering is enforced between Invoicedate and Duedate. A Duedate earlier than Invoicedate is
''' accepted by both setters.
''' </summary>
Public Property Invoicedate() As Date
Get
If Not IsAffected Then
Return m_Invoicedate
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Date)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Invoicedate") Then
      Throw New ExpressionFoundException("Invoicedate")
   Else
      m_Invoicedate = value
      DirtyFields("Invoicedate") = "Invoicedate"
      AssignmentParams("@param_Invoicedate") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property Duedate() As Date
Get
If Not IsAffected Then
Return m_Duedate
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Date)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Duedate") Then
      Throw New ExpressionFoundException("Duedate")
   Else
      m_Duedate = value
      DirtyFields("Duedate") = "Duedate"
      AssignmentParams("@param_Duedate") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' Grossamount, Netamount, Nettax, Otherdebits and Othercredits are each stored on their own. For
''' example, setting Grossamount to 100 and Nettax to 5 leaves Netamount at whatever was last
''' assigned or loaded, because nothing here derives one from the others.
''' </summary>
Public Property Grossamount() As Double
Get
If Not IsAffected Then
Return m_Grossamount
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Grossamount") Then
      Throw New ExpressionFoundException("Grossamount")
   Else
      m_Grossamount = value
      DirtyFields("Grossamount") = "Grossamount"
      AssignmentParams("@param_Grossamount") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property Netamount() As Double
Get
If Not IsAffected Then
Return m_Netamount
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Netamount") Then
      Throw New ExpressionFoundException("Netamount")
   Else
      m_Netamount = value
      DirtyFields("Netamount") = "Netamount"
      AssignmentParams("@param_Netamount") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property Nettax() As Double
Get
If Not IsAffected Then
Return m_Nettax
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Nettax") Then
      Throw New ExpressionFoundException("Nettax")
   Else
      m_Nettax = value
      DirtyFields("Nettax") = "Nettax"
      AssignmentParams("@param_Nettax") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' The sign of a debit or credit is not enforced. Assigning -50 to Otherdebits is stored as -50,
''' not moved into Othercredits.
''' </summary>
Public Property Otherdebits() As Double
Get
If Not IsAffected Then
Return m_Otherdebits
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Otherdebits") Then
      Throw New ExpressionFoundException("Otherdebits")
   Else
      m_Otherdebits = value
      DirtyFields("Otherdebits") = "Otherdebits"
      AssignmentParams("@param_Otherdebits") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property Othercredits() As Double
Get
If Not IsAffected Then
Return m_Othercredits
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Othercredits") Then
      Throw New ExpressionFoundException("Othercredits")
   Else
      m_Othercredits = value
      DirtyFields("Othercredits") = "Othercredits"
      AssignmentParams("@param_Othercredits") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' Invoicestatus takes any string. The property does not limit it to a fixed set of codes and does
''' not tie it to the cancellation members.
''' </summary>
Public Property Invoicestatus() As String
Get
If Not IsAffected Then
Return m_Invoicestatus
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Invoicestatus") Then
      Throw New ExpressionFoundException("Invoicestatus")
   Else
      m_Invoicestatus = value
      DirtyFields("Invoicestatus") = "Invoicestatus"
      AssignmentParams("@param_Invoicestatus") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' Assigning Cancelleddate does not touch Usercancelled, Cancelledtime, CancelRemark or
''' Invoicestatus. Each of those becomes dirty only when it is assigned itself.
''' </summary>
Public Property Cancelleddate() As Date
Get
If Not IsAffected Then
Return m_Cancelleddate
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Date)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
      Throw New ExpressionFoundException("Cancelleddate")
   Else
      m_Cancelleddate = value
      DirtyFields("Cancelleddate") = "Cancelleddate"
      AssignmentParams("@param_Cancelleddate") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property Remarks() As String
Get
If Not IsAffected Then
Return m_Remarks
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Remarks") Then
      Throw New ExpressionFoundException("Remarks")
   Else
      m_Remarks = value
      DirtyFields("Remarks") = "Remarks"
      AssignmentParams("@param_Remarks") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' Transactiontime is not filled in automatically on assignment or load. It holds only what was
''' last assigned or read from the column.
''' </summary>
Public Property Transactiontime() As Date
Get
If Not IsAffected Then
Return m_Transactiontime
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Date)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Transactiontime") Then
      Throw New ExpressionFoundException("Transactiontime")
   Else
      m_Transactiontime = value
      DirtyFields("Transactiontime") = "Transactiontime"
      AssignmentParams("@param_Transactiontime") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' UserName is not filled in from any session here. An unassigned, unloaded object returns Nothing.
''' </summary>
Public Property UserName() As String
Get
If Not IsAffected Then
Return m_UserName
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_UserName") Then
      Throw New ExpressionFoundException("UserName")
   Else
      m_UserName = value
      DirtyFields("UserName") = "UserName"
      AssignmentParams("@param_UserName") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property Usercancelled() As String
Get
If Not IsAffected Then
Return m_Usercancelled
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Usercancelled") Then
      Throw New ExpressionFoundException("Usercancelled")
   Else
      m_Usercancelled = value
      DirtyFields("Usercancelled") = "Usercancelled"
      AssignmentParams("@param_Usercancelled") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property Cancelledtime() As Date
Get
If Not IsAffected Then
Return m_Cancelledtime
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Date)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
      Throw New ExpressionFoundException("Cancelledtime")
   Else
      m_Cancelledtime = value
      DirtyFields("Cancelledtime") = "Cancelledtime"
      AssignmentParams("@param_Cancelledtime") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property InvoiceSeries() As String
Get
If Not IsAffected Then
Return m_InvoiceSeries
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
      Throw New ExpressionFoundException("InvoiceSeries")
   Else
      m_InvoiceSeries = value
      DirtyFields("InvoiceSeries") = "InvoiceSeries"
      AssignmentParams("@param_InvoiceSeries") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' Totalitems is a whole Integer, while Totalquantity is a Double that can hold fractions such as
''' 2.5. Neither is derived from the other.
''' </summary>
Public Property Totalitems() As Integer
Get
If Not IsAffected Then
Return m_Totalitems
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Integer)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Totalitems") Then
      Throw New ExpressionFoundException("Totalitems")
   Else
      m_Totalitems = value
      DirtyFields("Totalitems") = "Totalitems"
      AssignmentParams("@param_Totalitems") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property Totalquantity() As Double
Get
If Not IsAffected Then
Return m_Totalquantity
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Totalquantity") Then
      Throw New ExpressionFoundException("Totalquantity")
   Else
      m_Totalquantity = value
      DirtyFields("Totalquantity") = "Totalquantity"
      AssignmentParams("@param_Totalquantity") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' No check ties Locationid to an existing location. Zero and negative values are accepted and
''' stored like any other.
''' </summary>
Public Property Locationid() As Integer
Get
If Not IsAffected Then
Return m_Locationid
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Integer)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Locationid") Then
      Throw New ExpressionFoundException("Locationid")
   Else
      m_Locationid = value
      DirtyFields("Locationid") = "Locationid"
      AssignmentParams("@param_Locationid") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property Rod() As Double
Get
If Not IsAffected Then
Return m_Rod
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Rod") Then
      Throw New ExpressionFoundException("Rod")
   Else
      m_Rod = value
      DirtyFields("Rod") = "Rod"
      AssignmentParams("@param_Rod") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' Mode is stored as any string, empty or Nothing included, and nothing here compares it against
''' known values.
''' </summary>
Public Property Mode() As String
Get
If Not IsAffected Then
Return m_Mode
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_Mode") Then
      Throw New ExpressionFoundException("Mode")
   Else
      m_Mode = value
      DirtyFields("Mode") = "Mode"
      AssignmentParams("@param_Mode") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' ModifyNumber is not incremented when other properties change. It changes only when this setter
''' is called or a row is loaded.
''' </summary>
Public Property ModifyNumber() As Integer
Get
If Not IsAffected Then
Return m_ModifyNumber
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Integer)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_ModifyNumber") Then
      Throw New ExpressionFoundException("ModifyNumber")
   Else
      m_ModifyNumber = value
      DirtyFields("ModifyNumber") = "ModifyNumber"
      AssignmentParams("@param_ModifyNumber") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' The parameter is a Byte, so the value is already limited to 0 to 255. A wider value must be
''' converted by the caller, and a value such as 300 fails at that conversion before this setter
''' runs.
''' </summary>
Public Property ReturnType() As Byte
Get
If Not IsAffected Then
Return m_ReturnType
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Byte)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_ReturnType") Then
      Throw New ExpressionFoundException("ReturnType")
   Else
      m_ReturnType = value
      DirtyFields("ReturnType") = "ReturnType"
      AssignmentParams("@param_ReturnType") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' SeriesTransID shares ReturnType's Byte limits. A caller holding an Integer such as 256 fails at
''' its own conversion, before reaching this setter.
''' </summary>
Public Property SeriesTransID() As Byte
Get
If Not IsAffected Then
Return m_SeriesTransID
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Byte)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
      Throw New ExpressionFoundException("SeriesTransID")
   Else
      m_SeriesTransID = value
      DirtyFields("SeriesTransID") = "SeriesTransID"
      AssignmentParams("@param_SeriesTransID") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' A Boolean cannot be Nothing, so this setter always passes a boxed True or False to
''' AssignmentParams.
''' </summary>
Public Property PaymentMode() As Boolean
Get
If Not IsAffected Then
Return m_PaymentMode
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Boolean)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_PaymentMode") Then
      Throw New ExpressionFoundException("PaymentMode")
   Else
      m_PaymentMode = value
      DirtyFields("PaymentMode") = "PaymentMode"
      AssignmentParams("@param_PaymentMode") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' TempSaveTag, DcSaveTag and TransItSaveTag are independent members. Setting one neither clears
''' nor marks the others, and TempSaveTag is a Byte rather than a Boolean, so it can hold values
''' other than 0 and 1.
''' </summary>
Public Property TempSaveTag() As Byte
Get
If Not IsAffected Then
Return m_TempSaveTag
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Byte)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_TempSaveTag") Then
      Throw New ExpressionFoundException("TempSaveTag")
   Else
      m_TempSaveTag = value
      DirtyFields("TempSaveTag") = "TempSaveTag"
      AssignmentParams("@param_TempSaveTag") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property DcSaveTag() As Boolean
Get
If Not IsAffected Then
Return m_DcSaveTag
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Boolean)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_DcSaveTag") Then
      Throw New ExpressionFoundException("DcSaveTag")
   Else
      m_DcSaveTag = value
      DirtyFields("DcSaveTag") = "DcSaveTag"
      AssignmentParams("@param_DcSaveTag") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property DivisionCode() As String
Get
If Not IsAffected Then
Return m_DivisionCode
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_DivisionCode") Then
      Throw New ExpressionFoundException("DivisionCode")
   Else
      m_DivisionCode = value
      DirtyFields("DivisionCode") = "DivisionCode"
      AssignmentParams("@param_DivisionCode") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property TransItSaveTag() As Boolean
Get
If Not IsAffected Then
Return m_TransItSaveTag
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Boolean)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_TransItSaveTag") Then
      Throw New ExpressionFoundException("TransItSaveTag")
   Else
      m_TransItSaveTag = value
      DirtyFields("TransItSaveTag") = "TransItSaveTag"
      AssignmentParams("@param_TransItSaveTag") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' TransNo and POTransNo are plain strings, with no format or uniqueness check here.
''' </summary>
Public Property TransNo() As String
Get
If Not IsAffected Then
Return m_TransNo
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_TransNo") Then
      Throw New ExpressionFoundException("TransNo")
   Else
      m_TransNo = value
      DirtyFields("TransNo") = "TransNo"
      AssignmentParams("@param_TransNo") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property TotalFreeQty() As Double
Get
If Not IsAffected Then
Return m_TotalFreeQty
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
      Throw New ExpressionFoundException("TotalFreeQty")
   Else
      m_TotalFreeQty = value
      DirtyFields("TotalFreeQty") = "TotalFreeQty"
      AssignmentParams("@param_TotalFreeQty") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property OverAllMargin() As Double
Get
If Not IsAffected Then
Return m_OverAllMargin
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_OverAllMargin") Then
      Throw New ExpressionFoundException("OverAllMargin")
   Else
      m_OverAllMargin = value
      DirtyFields("OverAllMargin") = "OverAllMargin"
      AssignmentParams("@param_OverAllMargin") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' PoBased is not linked to Ponumber or POTransNo. PoBased False with a non-empty POTransNo is
''' accepted, and so is the reverse.
''' </summary>
Public Property PoBased() As Boolean
Get
If Not IsAffected Then
Return m_PoBased
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Boolean)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_PoBased") Then
      Throw New ExpressionFoundException("PoBased")
   Else
      m_PoBased = value
      DirtyFields("PoBased") = "PoBased"
      AssignmentParams("@param_PoBased") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property TransactionValidity() As Boolean
Get
If Not IsAffected Then
Return m_TransactionValidity
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Boolean)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
      Throw New ExpressionFoundException("TransactionValidity")
   Else
      m_TransactionValidity = value
      DirtyFields("TransactionValidity") = "TransactionValidity"
      AssignmentParams("@param_TransactionValidity") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property POTransNo() As String
Get
If Not IsAffected Then
Return m_POTransNo
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_POTransNo") Then
      Throw New ExpressionFoundException("POTransNo")
   Else
      m_POTransNo = value
      DirtyFields("POTransNo") = "POTransNo"
      AssignmentParams("@param_POTransNo") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property CancelRemark() As String
Get
If Not IsAffected Then
Return m_CancelRemark
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As String)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_CancelRemark") Then
      Throw New ExpressionFoundException("CancelRemark")
   Else
      m_CancelRemark = value
      DirtyFields("CancelRemark") = "CancelRemark"
      AssignmentParams("@param_CancelRemark") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' TotMarginPercentage and TotMarginValue are separate stored values. A percentage of 10 does not
''' produce any margin value here, and neither is derived from OverAllMargin.
''' </summary>
Public Property TotMarginPercentage() As Double
Get
If Not IsAffected Then
Return m_TotMarginPercentage
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_TotMarginPercentage") Then
      Throw New ExpressionFoundException("TotMarginPercentage")
   Else
      m_TotMarginPercentage = value
      DirtyFields("TotMarginPercentage") = "TotMarginPercentage"
      AssignmentParams("@param_TotMarginPercentage") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property TotMarginValue() As Double
Get
If Not IsAffected Then
Return m_TotMarginValue
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_TotMarginValue") Then
      Throw New ExpressionFoundException("TotMarginValue")
   Else
      m_TotMarginValue = value
      DirtyFields("TotMarginValue") = "TotMarginValue"
      AssignmentParams("@param_TotMarginValue") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' IsBeforeDiscount and IsBeforeOverAllDiscount are stored flags only. No property here applies
''' them to any amount.
''' </summary>
Public Property IsBeforeDiscount() As Boolean
Get
If Not IsAffected Then
Return m_IsBeforeDiscount
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Boolean)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_IsBeforeDiscount") Then
      Throw New ExpressionFoundException("IsBeforeDiscount")
   Else
      m_IsBeforeDiscount = value
      DirtyFields("IsBeforeDiscount") = "IsBeforeDiscount"
      AssignmentParams("@param_IsBeforeDiscount") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
Public Property IsBeforeOverAllDiscount() As Boolean
Get
If Not IsAffected Then
Return m_IsBeforeOverAllDiscount
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Boolean)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_IsBeforeOverAllDiscount") Then
      Throw New ExpressionFoundException("IsBeforeOverAllDiscount")
   Else
      m_IsBeforeOverAllDiscount = value
      DirtyFields("IsBeforeOverAllDiscount") = "IsBeforeOverAllDiscount"
      AssignmentParams("@param_IsBeforeOverAllDiscount") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' ProductionCentreCode is an Integer with no range or existence check, so 0 reads the same as a
''' code of zero.
''' </summary>
Public Property ProductionCentreCode() As Integer
Get
If Not IsAffected Then
Return m_ProductionCentreCode
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Integer)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_ProductionCentreCode") Then
      Throw New ExpressionFoundException("ProductionCentreCode")
   Else
      m_ProductionCentreCode = value
      DirtyFields("ProductionCentreCode") = "ProductionCentreCode"
      AssignmentParams("@param_ProductionCentreCode") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property
''' <summary>
''' OtherAdditionalCost is not added to Grossamount, Netamount or any other total here. It is stored
''' and marked dirty like every other Double.
''' </summary>
Public Property OtherAdditionalCost() As Double
Get
If Not IsAffected Then
Return m_OtherAdditionalCost
Else
Throw New NoCurrentMIndentInformationException()
End If
End Get
Set(ByVal value As Double)
If Not IsAffected Then
   If ExpressionParams.ContainsKey("@param_OtherAdditionalCost") Then
      Throw New ExpressionFoundException("OtherAdditionalCost")
   Else
      m_OtherAdditionalCost = value
      DirtyFields("OtherAdditionalCost") = "OtherAdditionalCost"
      AssignmentParams("@param_OtherAdditionalCost") = value
   End If
Else
 Throw New NoCurrentMIndentInformationException()
End If
End Set
End Property

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. Anything the base constructor does with
    ''' Table therefore sees its value from before this assignment.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Visual Basic requires the call to MyBase.New to be the constructor's first statement,
        ' which is why Table can only be set after it.
        MyBase.New(Connection, Transaction)
        ' Table names the source table. SetFieldValuesToFieldMembers expects every column it reads
        ' to exist under these exact names.
        Table = "MIndentInformation"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base unchanged; this class does not
    ''' inspect them. IsLockRequired defaults to False, and Transaction defaults to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors set the same literal table name. Changing it in one and not the other
        ' would make the two ways of creating an instance refer to different tables.
        Table = "MIndentInformation"
    End Sub

    ''' <summary>
    ''' Copies the current row of Reader into the backing fields. It writes the m_ members directly,
    ''' so it bypasses the IsAffected check and the ExpressionParams check. It also adds nothing to
    ''' DirtyFields or AssignmentParams, so loading a row does not by itself mark any column for
    ''' saving. An override that does not call this base version leaves all of these members
    ''' unloaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The method reads only the reader's current row, so the caller must have called Read and
        ' received True first. Columns are found by name through GetOrdinal, so their order in the
        ' query does not matter. DirtyFields and AssignmentParams are also never cleared: a value
        ' assigned as 5 before a reload still sits in AssignmentParams while the member now shows
        ' the loaded value.
        Try
            ' A NULL column leaves the member as it was rather than resetting it. On a first load
            ' that is the type default: 0, False, Nothing, or Date.MinValue for dates. On a reload
            ' into the same object it is the value from the earlier row, so a column that became
            ' NULL still shows the old data. GetOrdinal throws when the named column is absent
            ' from the result set, so the query behind the reader must select every column read
            ' below, even ones a caller never uses.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) Then
                ' GetValue returns Object, so each assignment relies on an implicit conversion to
                ' the member type. When a value cannot convert, the exception ends the load part
                ' way through. Members read before it hold the new row, and members after it keep
                ' their previous values. Converting a fractional value into an Integer member
                ' rounds to even, so 2.5 becomes 2 and 3.5 becomes 4.
                m_Ponumber = Reader.GetValue(Reader.GetOrdinal("Ponumber"))
            End If
            ' Each column is looked up twice, once for IsDBNull and once for GetValue. Over these
            ' 51 columns that is 102 GetOrdinal calls per row. Assigning the Object that GetValue
            ' returns to a typed member compiles only with Option Strict Off.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Podate")) Then
                ' A native date or time column converts directly. A text column is parsed as a
                ' date using the current culture, so the same text can give different dates, or
                ' fail, on machines with different regional settings.
                m_Podate = Reader.GetValue(Reader.GetOrdinal("Podate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then
                m_Grnnumber = Reader.GetValue(Reader.GetOrdinal("Grnnumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then
                m_Grndate = Reader.GetValue(Reader.GetOrdinal("Grndate"))
            End If
            ' On a first load a NULL Suppliercode leaves m_Suppliercode as Nothing, not an empty
            ' string. Callers reading the property should allow for Nothing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then
                m_Suppliercode = Reader.GetValue(Reader.GetOrdinal("Suppliercode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then
                ' A decimal or numeric column is converted to Double and keeps only about 15 to 17
                ' significant digits. Values with more digits come back rounded.
                m_Discountpercentage = Reader.GetValue(Reader.GetOrdinal("Discountpercentage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
                m_Discountamount = Reader.GetValue(Reader.GetOrdinal("Discountamount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then
                m_ProductDiscount = Reader.GetValue(Reader.GetOrdinal("ProductDiscount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) Then
                ' When the source column is numeric, converting it to a String member gives its
                ' text form, so 1050 is stored as "1050".
                m_Invoicenumber = Reader.GetValue(Reader.GetOrdinal("Invoicenumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) Then
                m_Invoiceamount = Reader.GetValue(Reader.GetOrdinal("Invoiceamount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) Then
                m_Invoicedate = Reader.GetValue(Reader.GetOrdinal("Invoicedate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Duedate")) Then
                m_Duedate = Reader.GetValue(Reader.GetOrdinal("Duedate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) Then
                m_Grossamount = Reader.GetValue(Reader.GetOrdinal("Grossamount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Netamount")) Then
                m_Netamount = Reader.GetValue(Reader.GetOrdinal("Netamount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Nettax")) Then
                m_Nettax = Reader.GetValue(Reader.GetOrdinal("Nettax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) Then
                m_Otherdebits = Reader.GetValue(Reader.GetOrdinal("Otherdebits"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) Then
                m_Othercredits = Reader.GetValue(Reader.GetOrdinal("Othercredits"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) Then
                m_Invoicestatus = Reader.GetValue(Reader.GetOrdinal("Invoicestatus"))
            End If
            ' Cancelleddate and Cancelledtime stay at Date.MinValue when their columns are NULL,
            ' so a value of 1 January 0001 here means no date was read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then
                ' Only the date column is read here. Cancelledtime is read separately further
                ' down, so the two stay independent even when both describe the same event.
                m_Cancelleddate = Reader.GetValue(Reader.GetOrdinal("Cancelleddate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then
                m_Transactiontime = Reader.GetValue(Reader.GetOrdinal("Transactiontime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then
                m_Usercancelled = Reader.GetValue(Reader.GetOrdinal("Usercancelled"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then
                m_Cancelledtime = Reader.GetValue(Reader.GetOrdinal("Cancelledtime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
                m_InvoiceSeries = Reader.GetValue(Reader.GetOrdinal("InvoiceSeries"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then
                ' An Integer member receiving a 64-bit column value beyond 2,147,483,647, such as
                ' 3,000,000,000, throws an overflow. The members read before this point keep the
                ' new row's values.
                m_Totalitems = Reader.GetValue(Reader.GetOrdinal("Totalitems"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then
                m_Totalquantity = Reader.GetValue(Reader.GetOrdinal("Totalquantity"))
            End If
            ' Locationid is an Integer member. A NULL column on a first load leaves it at 0, which
            ' the property returns like any stored location.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rod")) Then
                m_Rod = Reader.GetValue(Reader.GetOrdinal("Rod"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then
                m_Mode = Reader.GetValue(Reader.GetOrdinal("Mode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) Then
                m_ModifyNumber = Reader.GetValue(Reader.GetOrdinal("ModifyNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then
                ' ReturnType, SeriesTransID and TempSaveTag are Byte members. A stored value
                ' outside 0 to 255 throws an overflow during conversion instead of wrapping, and
                ' that stops the rest of the load.
                m_ReturnType = Reader.GetValue(Reader.GetOrdinal("ReturnType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
                ' Converting a numeric column into a Boolean member gives True for any non-zero
                ' value and False only for 0. A string column must hold text that parses as True
                ' or False.
                m_PaymentMode = Reader.GetValue(Reader.GetOrdinal("PaymentMode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then
                m_TempSaveTag = Reader.GetValue(Reader.GetOrdinal("TempSaveTag"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then
                ' The same Boolean conversion as PaymentMode applies here and to TransItSaveTag,
                ' PoBased, TransactionValidity, IsBeforeDiscount and IsBeforeOverAllDiscount. A
                ' stored 2, for example, is read as True.
                m_DcSaveTag = Reader.GetValue(Reader.GetOrdinal("DcSaveTag"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) Then
                m_TransItSaveTag = Reader.GetValue(Reader.GetOrdinal("TransItSaveTag"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then
                m_TotalFreeQty = Reader.GetValue(Reader.GetOrdinal("TotalFreeQty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin")) Then
                m_OverAllMargin = Reader.GetValue(Reader.GetOrdinal("OverAllMargin"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoBased")) Then
                m_PoBased = Reader.GetValue(Reader.GetOrdinal("PoBased"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POTransNo")) Then
                m_POTransNo = Reader.GetValue(Reader.GetOrdinal("POTransNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then
                m_CancelRemark = Reader.GetValue(Reader.GetOrdinal("CancelRemark"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginPercentage")) Then
                m_TotMarginPercentage = Reader.GetValue(Reader.GetOrdinal("TotMarginPercentage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginValue")) Then
                m_TotMarginValue = Reader.GetValue(Reader.GetOrdinal("TotMarginValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBeforeDiscount")) Then
                m_IsBeforeDiscount = Reader.GetValue(Reader.GetOrdinal("IsBeforeDiscount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBeforeOverAllDiscount")) Then
                m_IsBeforeOverAllDiscount = Reader.GetValue(Reader.GetOrdinal("IsBeforeOverAllDiscount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreCode")) Then
                m_ProductionCentreCode = Reader.GetValue(Reader.GetOrdinal("ProductionCentreCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherAdditionalCost")) Then
                ' Columns are read in this fixed order. When two columns would both fail to
                ' convert, the exception reported is the one for the column read first.
                m_OtherAdditionalCost = Reader.GetValue(Reader.GetOrdinal("OtherAdditionalCost"))
            End If
        Catch ex As Exception
            ' Any exception raised in the block, including GetOrdinal failing on an absent column,
            ' reaches the caller as the same exception object. The catch adds no context and
            ' undoes no assignment.
            Throw ex
        End Try
    End Sub

End Class
