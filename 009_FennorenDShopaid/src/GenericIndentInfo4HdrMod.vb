<Serializable()> _
Public MustInherit Class GenericIndentInfo4HdrMod
  Inherits GenericWrapper

  ''' <summary>
  ''' Filled either by the setter below or directly by SetFieldValuesToFieldMembers; until one of
  ''' them runs it holds the Integer default 0.
  ''' </summary>
  Private m_Ponumber As Integer
  Public Property Ponumber As Integer
    Get
      ' Reads are blocked as well as writes: once IsAffected is True, even a value loaded earlier
      ' cannot be read through this property.
      If Not IsAffected Then
        Return m_Ponumber
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Integer)
      ' The IsAffected test comes first, so while it is True a set that would also clash with
      ' ExpressionParams reports NoCurrentIndentInfo4HdrModException rather than
      ' ExpressionFoundException.
      If Not IsAffected Then
        ' A value already bound as an expression for this column takes precedence over a plain
        ' assignment. The check runs before anything is written, so on rejection m_Ponumber,
        ' DirtyFields and AssignmentParams are all left as they were.
        If ExpressionParams.ContainsKey("@param_Ponumber") Then
          Throw New ExpressionFoundException("Ponumber")
        Else
          ' No comparison with the current value is made, so assigning the same number again still
          ' marks the field dirty and rewrites its parameter.
          m_Ponumber = value
          ' Keyed by the property name, so setting Ponumber twice writes to one entry instead of
          ' adding a second.
          DirtyFields("Ponumber") = "Ponumber"
          ' The key is "@param_" followed by the property name, the same string the
          ' ExpressionParams check above looks for. Example: Ponumber = 5 then Ponumber = 7 leaves
          ' AssignmentParams("@param_Ponumber") holding 7 and DirtyFields("Ponumber") holding
          ' "Ponumber".
          AssignmentParams("@param_Ponumber") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Date is a value type, so before any load or set this holds Date.MinValue, and a NULL column in
  ''' the reader leaves it there.
  ''' </summary>
  Private m_Podate As Date
  Public Property Podate As Date
    Get
      If Not IsAffected Then
        Return m_Podate
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Podate") Then
          Throw New ExpressionFoundException("Podate")
        Else
          m_Podate = value
          DirtyFields("Podate") = "Podate"
          ' AssignmentParams receives the Date exactly as passed, time part included; no
          ' truncation to a whole day happens here.
          AssignmentParams("@param_Podate") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Like Ponumber, this holds 0 after a load of a NULL column, so a loaded 0 cannot be told apart
  ''' from a missing value.
  ''' </summary>
  Private m_Grnnumber As Integer
  Public Property Grnnumber As Integer
    Get
      If Not IsAffected Then
        Return m_Grnnumber
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Grnnumber") Then
          Throw New ExpressionFoundException("Grnnumber")
        Else
          m_Grnnumber = value
          DirtyFields("Grnnumber") = "Grnnumber"
          AssignmentParams("@param_Grnnumber") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Grndate As Date
  Public Property Grndate As Date
    Get
      If Not IsAffected Then
        Return m_Grndate
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Grndate") Then
          Throw New ExpressionFoundException("Grndate")
        Else
          m_Grndate = value
          DirtyFields("Grndate") = "Grndate"
          AssignmentParams("@param_Grndate") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' String fields start as Nothing and stay Nothing when the column is NULL. The setter accepts
  ''' Nothing or an empty string without checks and records it like any other value.
  ''' </summary>
  Private m_Suppliercode As String
  Public Property Suppliercode As String
    Get
      If Not IsAffected Then
        Return m_Suppliercode
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Suppliercode") Then
          Throw New ExpressionFoundException("Suppliercode")
        Else
          m_Suppliercode = value
          DirtyFields("Suppliercode") = "Suppliercode"
          AssignmentParams("@param_Suppliercode") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored as a Double with no range check: a value such as 150 or -5 is kept and recorded exactly
  ''' as given.
  ''' </summary>
  Private m_Discountpercentage As Double
  Public Property Discountpercentage As Double
    Get
      If Not IsAffected Then
        Return m_Discountpercentage
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
          Throw New ExpressionFoundException("Discountpercentage")
        Else
          m_Discountpercentage = value
          DirtyFields("Discountpercentage") = "Discountpercentage"
          AssignmentParams("@param_Discountpercentage") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Discountamount is stored separately from Discountpercentage; setting one does not recompute or
  ''' update the other.
  ''' </summary>
  Private m_Discountamount As Double
  Public Property Discountamount As Double
    Get
      If Not IsAffected Then
        Return m_Discountamount
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Discountamount") Then
          Throw New ExpressionFoundException("Discountamount")
        Else
          m_Discountamount = value
          DirtyFields("Discountamount") = "Discountamount"
          AssignmentParams("@param_Discountamount") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_ProductDiscount As Double
  Public Property ProductDiscount As Double
    Get
      If Not IsAffected Then
        Return m_ProductDiscount
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ProductDiscount") Then
          Throw New ExpressionFoundException("ProductDiscount")
        Else
          m_ProductDiscount = value
          DirtyFields("ProductDiscount") = "ProductDiscount"
          AssignmentParams("@param_ProductDiscount") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Invoicenumber As String
  Public Property Invoicenumber As String
    Get
      If Not IsAffected Then
        Return m_Invoicenumber
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Invoicenumber") Then
          Throw New ExpressionFoundException("Invoicenumber")
        Else
          m_Invoicenumber = value
          DirtyFields("Invoicenumber") = "Invoicenumber"
          AssignmentParams("@param_Invoicenumber") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Invoiceamount, like the other amount fields, is a Double, so decimal amounts carry binary
  ''' rounding; for example 0.1 + 0.2 summed by a caller gives 0.30000000000000004 rather than
  ''' exactly 0.3.
  ''' </summary>
  Private m_Invoiceamount As Double
  Public Property Invoiceamount As Double
    Get
      If Not IsAffected Then
        Return m_Invoiceamount
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Invoiceamount") Then
          Throw New ExpressionFoundException("Invoiceamount")
        Else
          m_Invoiceamount = value
          DirtyFields("Invoiceamount") = "Invoiceamount"
          AssignmentParams("@param_Invoiceamount") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Invoicedate As Date
  Public Property Invoicedate As Date
    Get
      If Not IsAffected Then
        Return m_Invoicedate
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Invoicedate") Then
          Throw New ExpressionFoundException("Invoicedate")
        Else
          m_Invoicedate = value
          DirtyFields("Invoicedate") = "Invoicedate"
          AssignmentParams("@param_Invoicedate") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Nothing ties Duedate to Invoicedate here; a due date earlier than the invoice date is stored
  ''' and recorded as given.
  ''' </summary>
  Private m_Duedate As Date
  Public Property Duedate As Date
    Get
      If Not IsAffected Then
        Return m_Duedate
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Duedate") Then
          Throw New ExpressionFoundException("Duedate")
        Else
          m_Duedate = value
          DirtyFields("Duedate") = "Duedate"
          AssignmentParams("@param_Duedate") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Grossamount As Double
  Public Property Grossamount As Double
    Get
      If Not IsAffected Then
        Return m_Grossamount
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Grossamount") Then
          Throw New ExpressionFoundException("Grossamount")
        Else
          m_Grossamount = value
          DirtyFields("Grossamount") = "Grossamount"
          AssignmentParams("@param_Grossamount") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Netamount As Double
  Public Property Netamount As Double
    Get
      If Not IsAffected Then
        Return m_Netamount
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Netamount") Then
          Throw New ExpressionFoundException("Netamount")
        Else
          m_Netamount = value
          DirtyFields("Netamount") = "Netamount"
          AssignmentParams("@param_Netamount") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Nettax As Double
  Public Property Nettax As Double
    Get
      If Not IsAffected Then
        Return m_Nettax
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Nettax") Then
          Throw New ExpressionFoundException("Nettax")
        Else
          m_Nettax = value
          DirtyFields("Nettax") = "Nettax"
          AssignmentParams("@param_Nettax") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Otherdebits and Othercredits are independent fields; no netting between them or against
  ''' Netamount happens in this class.
  ''' </summary>
  Private m_Otherdebits As Double
  Public Property Otherdebits As Double
    Get
      If Not IsAffected Then
        Return m_Otherdebits
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Otherdebits") Then
          Throw New ExpressionFoundException("Otherdebits")
        Else
          m_Otherdebits = value
          DirtyFields("Otherdebits") = "Otherdebits"
          AssignmentParams("@param_Otherdebits") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Othercredits As Double
  Public Property Othercredits As Double
    Get
      If Not IsAffected Then
        Return m_Othercredits
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Othercredits") Then
          Throw New ExpressionFoundException("Othercredits")
        Else
          m_Othercredits = value
          DirtyFields("Othercredits") = "Othercredits"
          AssignmentParams("@param_Othercredits") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Invoicestatus is free text here; nothing in this class limits it to a fixed set of values.
  ''' </summary>
  Private m_Invoicestatus As String
  Public Property Invoicestatus As String
    Get
      If Not IsAffected Then
        Return m_Invoicestatus
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Invoicestatus") Then
          Throw New ExpressionFoundException("Invoicestatus")
        Else
          m_Invoicestatus = value
          DirtyFields("Invoicestatus") = "Invoicestatus"
          AssignmentParams("@param_Invoicestatus") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Cancelleddate, Usercancelled and Cancelledtime are separate fields; setting one does not fill
  ''' the others or change Invoicestatus.
  ''' </summary>
  Private m_Cancelleddate As Date
  Public Property Cancelleddate As Date
    Get
      If Not IsAffected Then
        Return m_Cancelleddate
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
          Throw New ExpressionFoundException("Cancelleddate")
        Else
          m_Cancelleddate = value
          DirtyFields("Cancelleddate") = "Cancelleddate"
          AssignmentParams("@param_Cancelleddate") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Remarks As String
  Public Property Remarks As String
    Get
      If Not IsAffected Then
        Return m_Remarks
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Remarks") Then
          Throw New ExpressionFoundException("Remarks")
        Else
          m_Remarks = value
          DirtyFields("Remarks") = "Remarks"
          AssignmentParams("@param_Remarks") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Nothing in this class fills Transactiontime automatically, so it keeps its default unless a
  ''' caller sets it or a load supplies it.
  ''' </summary>
  Private m_Transactiontime As Date
  Public Property Transactiontime As Date
    Get
      If Not IsAffected Then
        Return m_Transactiontime
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Transactiontime") Then
          Throw New ExpressionFoundException("Transactiontime")
        Else
          m_Transactiontime = value
          DirtyFields("Transactiontime") = "Transactiontime"
          AssignmentParams("@param_Transactiontime") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_UserName As String
  Public Property UserName As String
    Get
      If Not IsAffected Then
        Return m_UserName
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_UserName") Then
          Throw New ExpressionFoundException("UserName")
        Else
          m_UserName = value
          DirtyFields("UserName") = "UserName"
          AssignmentParams("@param_UserName") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Usercancelled As String
  Public Property Usercancelled As String
    Get
      If Not IsAffected Then
        Return m_Usercancelled
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Usercancelled") Then
          Throw New ExpressionFoundException("Usercancelled")
        Else
          m_Usercancelled = value
          DirtyFields("Usercancelled") = "Usercancelled"
          AssignmentParams("@param_Usercancelled") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Cancelledtime As Date
  Public Property Cancelledtime As Date
    Get
      If Not IsAffected Then
        Return m_Cancelledtime
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
          Throw New ExpressionFoundException("Cancelledtime")
        Else
          m_Cancelledtime = value
          DirtyFields("Cancelledtime") = "Cancelledtime"
          AssignmentParams("@param_Cancelledtime") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' InvoiceSeries is a String, while SeriesTransID further down is a Byte; the two are not linked
  ''' in this class.
  ''' </summary>
  Private m_InvoiceSeries As String
  Public Property InvoiceSeries As String
    Get
      If Not IsAffected Then
        Return m_InvoiceSeries
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
          Throw New ExpressionFoundException("InvoiceSeries")
        Else
          m_InvoiceSeries = value
          DirtyFields("InvoiceSeries") = "InvoiceSeries"
          AssignmentParams("@param_InvoiceSeries") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Totalitems and Totalquantity are set independently; neither is computed from the other or from
  ''' any line data here.
  ''' </summary>
  Private m_Totalitems As Integer
  Public Property Totalitems As Integer
    Get
      If Not IsAffected Then
        Return m_Totalitems
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Totalitems") Then
          Throw New ExpressionFoundException("Totalitems")
        Else
          m_Totalitems = value
          DirtyFields("Totalitems") = "Totalitems"
          AssignmentParams("@param_Totalitems") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Totalquantity As Double
  Public Property Totalquantity As Double
    Get
      If Not IsAffected Then
        Return m_Totalquantity
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Totalquantity") Then
          Throw New ExpressionFoundException("Totalquantity")
        Else
          m_Totalquantity = value
          DirtyFields("Totalquantity") = "Totalquantity"
          AssignmentParams("@param_Totalquantity") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Locationid As Integer
  Public Property Locationid As Integer
    Get
      If Not IsAffected Then
        Return m_Locationid
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Locationid") Then
          Throw New ExpressionFoundException("Locationid")
        Else
          m_Locationid = value
          DirtyFields("Locationid") = "Locationid"
          AssignmentParams("@param_Locationid") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Rod As Double
  Public Property Rod As Double
    Get
      If Not IsAffected Then
        Return m_Rod
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Rod") Then
          Throw New ExpressionFoundException("Rod")
        Else
          m_Rod = value
          DirtyFields("Rod") = "Rod"
          AssignmentParams("@param_Rod") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_Mode As String
  Public Property Mode As String
    Get
      If Not IsAffected Then
        Return m_Mode
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Mode") Then
          Throw New ExpressionFoundException("Mode")
        Else
          m_Mode = value
          DirtyFields("Mode") = "Mode"
          AssignmentParams("@param_Mode") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' ModifyNumber is never incremented in this class; each change comes from a caller assignment or
  ''' from a load.
  ''' </summary>
  Private m_ModifyNumber As Integer
  Public Property ModifyNumber As Integer
    Get
      If Not IsAffected Then
        Return m_ModifyNumber
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ModifyNumber") Then
          Throw New ExpressionFoundException("ModifyNumber")
        Else
          m_ModifyNumber = value
          DirtyFields("ModifyNumber") = "ModifyNumber"
          AssignmentParams("@param_ModifyNumber") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' A Byte holds 0 to 255, so assigning a wider integer outside that range throws
  ''' OverflowException in the conversion before this setter stores anything.
  ''' </summary>
  Private m_ReturnType As Byte
  Public Property ReturnType As Byte
    Get
      If Not IsAffected Then
        Return m_ReturnType
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Byte)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ReturnType") Then
          Throw New ExpressionFoundException("ReturnType")
        Else
          m_ReturnType = value
          DirtyFields("ReturnType") = "ReturnType"
          AssignmentParams("@param_ReturnType") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' SeriesTransID is also a Byte, so the same 0 to 255 limit applies to it.
  ''' </summary>
  Private m_SeriesTransID As Byte
  Public Property SeriesTransID As Byte
    Get
      If Not IsAffected Then
        Return m_SeriesTransID
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Byte)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
          Throw New ExpressionFoundException("SeriesTransID")
        Else
          m_SeriesTransID = value
          DirtyFields("SeriesTransID") = "SeriesTransID"
          AssignmentParams("@param_SeriesTransID") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Boolean fields default to False, which is also what a NULL column leaves, so a loaded False
  ''' may mean either.
  ''' </summary>
  Private m_PaymentMode As Boolean
  Public Property PaymentMode As Boolean
    Get
      If Not IsAffected Then
        Return m_PaymentMode
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_PaymentMode") Then
          Throw New ExpressionFoundException("PaymentMode")
        Else
          m_PaymentMode = value
          DirtyFields("PaymentMode") = "PaymentMode"
          AssignmentParams("@param_PaymentMode") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' TempSaveTag is a Byte while DcSaveTag and TransItSaveTag are Boolean, so it can hold more than
  ''' two states. Keep its reader cast in step with the column type.
  ''' </summary>
  Private m_TempSaveTag As Byte
  Public Property TempSaveTag As Byte
    Get
      If Not IsAffected Then
        Return m_TempSaveTag
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Byte)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TempSaveTag") Then
          Throw New ExpressionFoundException("TempSaveTag")
        Else
          m_TempSaveTag = value
          DirtyFields("TempSaveTag") = "TempSaveTag"
          AssignmentParams("@param_TempSaveTag") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_DcSaveTag As Boolean
  Public Property DcSaveTag As Boolean
    Get
      If Not IsAffected Then
        Return m_DcSaveTag
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_DcSaveTag") Then
          Throw New ExpressionFoundException("DcSaveTag")
        Else
          m_DcSaveTag = value
          DirtyFields("DcSaveTag") = "DcSaveTag"
          AssignmentParams("@param_DcSaveTag") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_DivisionCode As String
  Public Property DivisionCode As String
    Get
      If Not IsAffected Then
        Return m_DivisionCode
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_DivisionCode") Then
          Throw New ExpressionFoundException("DivisionCode")
        Else
          m_DivisionCode = value
          DirtyFields("DivisionCode") = "DivisionCode"
          AssignmentParams("@param_DivisionCode") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_TransItSaveTag As Boolean
  Public Property TransItSaveTag As Boolean
    Get
      If Not IsAffected Then
        Return m_TransItSaveTag
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TransItSaveTag") Then
          Throw New ExpressionFoundException("TransItSaveTag")
        Else
          m_TransItSaveTag = value
          DirtyFields("TransItSaveTag") = "TransItSaveTag"
          AssignmentParams("@param_TransItSaveTag") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_TransNo As String
  Public Property TransNo As String
    Get
      If Not IsAffected Then
        Return m_TransNo
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TransNo") Then
          Throw New ExpressionFoundException("TransNo")
        Else
          m_TransNo = value
          DirtyFields("TransNo") = "TransNo"
          AssignmentParams("@param_TransNo") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_TotalFreeQty As Double
  Public Property TotalFreeQty As Double
    Get
      If Not IsAffected Then
        Return m_TotalFreeQty
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
          Throw New ExpressionFoundException("TotalFreeQty")
        Else
          m_TotalFreeQty = value
          DirtyFields("TotalFreeQty") = "TotalFreeQty"
          AssignmentParams("@param_TotalFreeQty") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_OverAllMargin As Double
  Public Property OverAllMargin As Double
    Get
      If Not IsAffected Then
        Return m_OverAllMargin
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_OverAllMargin") Then
          Throw New ExpressionFoundException("OverAllMargin")
        Else
          m_OverAllMargin = value
          DirtyFields("OverAllMargin") = "OverAllMargin"
          AssignmentParams("@param_OverAllMargin") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' PoBased and POTransNo are not linked here; setting PoBased to True neither requires nor fills
  ''' POTransNo.
  ''' </summary>
  Private m_PoBased As Boolean
  Public Property PoBased As Boolean
    Get
      If Not IsAffected Then
        Return m_PoBased
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_PoBased") Then
          Throw New ExpressionFoundException("PoBased")
        Else
          m_PoBased = value
          DirtyFields("PoBased") = "PoBased"
          AssignmentParams("@param_PoBased") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  Private m_TransactionValidity As Boolean
  Public Property TransactionValidity As Boolean
    Get
      If Not IsAffected Then
        Return m_TransactionValidity
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
          Throw New ExpressionFoundException("TransactionValidity")
        Else
          m_TransactionValidity = value
          DirtyFields("TransactionValidity") = "TransactionValidity"
          AssignmentParams("@param_TransactionValidity") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' This is the last tracked field. A new column needs a property built the same way plus a
  ''' matching line in SetFieldValuesToFieldMembers, or it will be neither tracked nor loaded.
  ''' </summary>
  Private m_POTransNo As String
  Public Property POTransNo As String
    Get
      If Not IsAffected Then
        Return m_POTransNo
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Get
    Set(value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_POTransNo") Then
          Throw New ExpressionFoundException("POTransNo")
        Else
          m_POTransNo = value
          DirtyFields("POTransNo") = "POTransNo"
          AssignmentParams("@param_POTransNo") = value
        End If
      Else
        Throw New NoCurrentIndentInfo4HdrModException
      End If
    End Set
  End Property

  ''' <summary>
  ''' This is the constructor without a condition. When the transaction is omitted, it is passed to
  ''' the base as Nothing.
  ''' </summary>
  Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ' Table is assigned only after MyBase.New returns, so anything the base constructor does runs
    ' before this name is set.
    Table = "IndentInfo4HdrMod"
  End Sub

  ''' <summary>
  ''' Takes a condition string and an IsLockRequired flag (default False) along with the connection,
  ''' and forwards all of them unchanged to the base constructor.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "IndentInfo4HdrMod"
  End Sub

  ''' <summary>
  ''' Copies the current row of Reader straight into the backing fields, going past the setters. No
  ''' IsAffected or ExpressionParams check is made, and nothing is added to DirtyFields or
  ''' AssignmentParams. The reader must already be positioned on a row and must expose every column
  ''' named below.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As System.Data.IDataReader)
    ' The lines run in order and the first failure stops the rest. Fields before it keep their new
    ' values and fields after it keep what they held, so the object can be left partly loaded.
    Try
      ' GetOrdinal throws if the reader has no column of that name, so the query feeding this
      ' reader must return all of them. A NULL column is skipped and the field is left unchanged
      ' rather than reset: a Ponumber of 42 from an earlier load stays 42 if the new row has NULL.
      If Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) = False Then m_Ponumber = CType(Reader.GetValue(Reader.GetOrdinal("Ponumber")), Integer)
      If Reader.IsDBNull(Reader.GetOrdinal("Podate")) = False Then m_Podate = CType(Reader.GetValue(Reader.GetOrdinal("Podate")), Date)
      If Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) = False Then m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Integer)
      If Reader.IsDBNull(Reader.GetOrdinal("Grndate")) = False Then m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), Date)
      ' CType to String takes a character column as is; a NULL column is skipped, so
      ' m_Suppliercode keeps Nothing or its prior value.
      If Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) = False Then m_Suppliercode = CType(Reader.GetValue(Reader.GetOrdinal("Suppliercode")), String)
      ' CType converts the boxed column value to Double, so a numeric column of another type such
      ' as decimal is converted; a stored 12.50 becomes 12.5.
      If Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) = False Then m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) = False Then m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) = False Then m_ProductDiscount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) = False Then m_Invoicenumber = CType(Reader.GetValue(Reader.GetOrdinal("Invoicenumber")), String)
      If Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) = False Then m_Invoiceamount = CType(Reader.GetValue(Reader.GetOrdinal("Invoiceamount")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) = False Then m_Invoicedate = CType(Reader.GetValue(Reader.GetOrdinal("Invoicedate")), Date)
      If Reader.IsDBNull(Reader.GetOrdinal("Duedate")) = False Then m_Duedate = CType(Reader.GetValue(Reader.GetOrdinal("Duedate")), Date)
      If Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) = False Then m_Grossamount = CType(Reader.GetValue(Reader.GetOrdinal("Grossamount")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("Netamount")) = False Then m_Netamount = CType(Reader.GetValue(Reader.GetOrdinal("Netamount")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("Nettax")) = False Then m_Nettax = CType(Reader.GetValue(Reader.GetOrdinal("Nettax")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) = False Then m_Otherdebits = CType(Reader.GetValue(Reader.GetOrdinal("Otherdebits")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) = False Then m_Othercredits = CType(Reader.GetValue(Reader.GetOrdinal("Othercredits")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) = False Then m_Invoicestatus = CType(Reader.GetValue(Reader.GetOrdinal("Invoicestatus")), String)
      ' A NULL date keeps Date.MinValue or the prior value, so a caller testing whether this was
      ' filled has to compare against that.
      If Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) = False Then m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")), Date)
      If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
      If Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) = False Then m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), Date)
      If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
      If Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) = False Then m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)
      If Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) = False Then m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")), Date)
      If Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) = False Then m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
      If Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) = False Then m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")), Integer)
      If Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) = False Then m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("Locationid")) = False Then m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
      If Reader.IsDBNull(Reader.GetOrdinal("Rod")) = False Then m_Rod = CType(Reader.GetValue(Reader.GetOrdinal("Rod")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("Mode")) = False Then m_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Mode")), String)
      If Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) = False Then m_ModifyNumber = CType(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")), Integer)
      ' The conversion to Byte throws OverflowException for a stored value outside 0 to 255, such
      ' as 300, and that stops the remaining lines.
      If Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) = False Then m_ReturnType = CType(Reader.GetValue(Reader.GetOrdinal("ReturnType")), Byte)
      If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
      ' A bit or boolean column converts directly; a numeric column converts nonzero to True and 0
      ' to False.
      If Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) = False Then m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), Boolean)
      If Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) = False Then m_TempSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")), Byte)
      If Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) = False Then m_DcSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")), Boolean)
      If Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) = False Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
      If Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) = False Then m_TransItSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TransItSaveTag")), Boolean)
      If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
      If Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) = False Then m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin")) = False Then m_OverAllMargin = CType(Reader.GetValue(Reader.GetOrdinal("OverAllMargin")), Double)
      If Reader.IsDBNull(Reader.GetOrdinal("PoBased")) = False Then m_PoBased = CType(Reader.GetValue(Reader.GetOrdinal("PoBased")), Boolean)
      If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
      ' This is the last column read; a column added to the table but not listed here stays at its
      ' default after every load.
      If Reader.IsDBNull(Reader.GetOrdinal("POTransNo")) = False Then m_POTransNo = CType(Reader.GetValue(Reader.GetOrdinal("POTransNo")), String)
    Catch ex As Exception
      ' Any failure from a lookup or a conversion reaches the caller as an exception; nothing is
      ' swallowed here.
      Throw ex
    End Try
  End Sub
End Class
