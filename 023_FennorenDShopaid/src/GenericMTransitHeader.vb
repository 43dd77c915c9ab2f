Imports Fennoren
Imports Fennoren.ShopaidExceptions
Imports System.Data

''' <summary>
''' Abstract base for the MTransitHeader table. It holds one backing member per column and one
''' property per member that guards and tracks each write, plus a loader that fills the members from
''' a data reader. Both constructors are Protected, so only subclasses can create instances. Every
''' member is a value type or a String, which fits the Serializable attribute.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMTransitHeader
    Inherits GenericWrapper

    ''' <summary>
    ''' The backing members hold the last loaded or assigned value. No code here clears them between
    ''' loads, so a column read as NULL keeps whatever the member held before.
    ''' </summary>
    Private m_Ponumber As Integer
    ''' <summary>
    ''' Date members hold a time of day as well as a date. The loader's CDate keeps whatever time
    ''' the column carries, so a Podate stored with a time comes back with that time and compares
    ''' unequal to the same day at midnight.
    ''' </summary>
    Private m_Podate As Date
    Private m_Grnnumber As Integer
    Private m_Grndate As Date
    ''' <summary>
    ''' The Visual Basic = operator treats Nothing and "" as equal for strings, so Suppliercode = ""
    ''' is True both for an unloaded member and for an empty stored code. Is Nothing tells the two
    ''' cases apart.
    ''' </summary>
    Private m_Suppliercode As String
    ''' <summary>
    ''' No scaling happens between a percentage and a fraction. A column holding 12.5 loads as 12.5
    ''' and one holding 0.125 loads as 0.125, and either is passed through AssignmentParams exactly
    ''' as held.
    ''' </summary>
    Private m_Discountpercentage As Double
    Private m_Discountamount As Double
    Private m_ProductDiscount As Double
    ''' <summary>
    ''' Being a String, this member keeps leading zeros and letters as loaded, so "00042" stays
    ''' "00042", whereas the Integer m_Ponumber would hold 42 for the same digits.
    ''' </summary>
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
    ''' <summary>
    ''' Neither this member nor m_Cancelledtime is filled from the system clock anywhere here. They
    ''' change through the loader or their setters and in no other way.
    ''' </summary>
    Private m_Transactiontime As Date
    Private m_UserName As String
    Private m_Usercancelled As String
    Private m_Cancelledtime As Date
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' Totalitems is an Integer, while m_Totalquantity beside it is a Double. A quantity of 2.5 can
    ''' be held as it is, but a count of 2.5 arriving through the loader is rounded by CInt to 2.
    ''' </summary>
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    Private m_Locationid As Integer
    Private m_Rod As Double
    Private m_Mode As String
    Private m_ModifyNumber As Integer
    ''' <summary>
    ''' This member, m_SeriesTransID and m_TempSaveTag are the only members loaded with CByte, so
    ''' they are where an out-of-range stored number stops a load.
    ''' </summary>
    Private m_ReturnType As Byte
    Private m_SeriesTransID As Byte
    ''' <summary>
    ''' A stored 2 loads through CBool as True. Writing PaymentMode back then sends True, not 2,
    ''' through AssignmentParams, so the original number is lost on a round trip.
    ''' </summary>
    Private m_PaymentMode As Boolean
    Private m_TempSaveTag As Byte
    Private m_DcSaveTag As Boolean
    Private m_DivisionCode As String
    ''' <summary>
    ''' Of the three save tags, this one and m_DcSaveTag are Boolean and m_TempSaveTag is a Byte. A
    ''' numeric column value such as 2 therefore keeps its value only in m_TempSaveTag.
    ''' </summary>
    Private m_TransItSaveTag As Boolean
    Private m_TransNo As String
    Private m_TotalFreeQty As Double
    Private m_OverAllMargin As Double
    Private m_PoBased As Boolean
    Private m_TransactionValidity As Boolean
    ''' <summary>
    ''' m_POTransNo is a String and m_Ponumber is an Integer. Nothing in this class copies, compares
    ''' or validates one against the other.
    ''' </summary>
    Private m_POTransNo As String

    Public Property Ponumber() As Integer
        Get
            ' The getter uses the same IsAffected test as the setter, so once IsAffected is True
            ' even reading fails. To detect that state, a caller has to catch
            ' NoCurrentMTransitHeaderException, since no zero or Nothing is returned in its place.
            If Not IsAffected Then
                Return m_Ponumber
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check comes before the expression check. When both apply, the caller
            ' sees NoCurrentMTransitHeaderException, not ExpressionFoundException.
            If Not IsAffected Then
                ' Only the presence of the key is tested, not the value stored under it. A refused
                ' assignment throws before m_Ponumber changes, so the member, DirtyFields and
                ' AssignmentParams all stay as they were.
                If ExpressionParams.ContainsKey("@param_Ponumber") Then
                    Throw New ExpressionFoundException("Ponumber")
                Else
                    ' The member, the DirtyFields entry and the AssignmentParams entry are updated
                    ' together. The member is private, so this setter and the loader are its only
                    ' writers, and only this setter marks it changed.
                    m_Ponumber = Value
                    ' The property name is used as both key and value. Writing the same property
                    ' again reuses the same key, and AssignmentParams then holds the latest value.
                    DirtyFields("Ponumber") = "Ponumber"
                    ' The parameter key is the DirtyFields key with "@param_" in front. After a
                    ' load of 1005, setting Ponumber to 1006 makes the getter return 1006, puts
                    ' "Ponumber" in DirtyFields and puts 1006 under "@param_Ponumber". A later
                    ' non-NULL reload resets the member, but the loader removes neither entry.
                    AssignmentParams("@param_Ponumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A date that was never loaded or set reads as 1/1/0001, which is Date.MinValue. A NULL column
    ''' gives the same result on a fresh instance.
    ''' </summary>
    Public Property Podate() As Date
        Get
            ' Reading does not look at ExpressionParams. When "@param_Podate" is registered, the
            ' getter still returns m_Podate, which reflects only the last load or assignment.
            If Not IsAffected Then
                Return m_Podate
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            ' Any Date is accepted, Date.MinValue included. Assigning 1/1/0001 marks Podate
            ' changed and places that value in AssignmentParams exactly as a real date would be.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Podate") Then
                    Throw New ExpressionFoundException("Podate")
                Else
                    m_Podate = Value
                    DirtyFields("Podate") = "Podate"
                    ' The full Date is stored, so setting Podate to Now records the hours, minutes
                    ' and seconds along with the day.
                    AssignmentParams("@param_Podate") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No comparison with the current value is made. If m_Grnnumber is already 50, assigning 50
    ''' again still adds "Grnnumber" to DirtyFields and 50 to AssignmentParams, so a field can be
    ''' marked changed without its value differing.
    ''' </summary>
    Public Property Grnnumber() As Integer
        Get
            If Not IsAffected Then
                Return m_Grnnumber
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    Throw New ExpressionFoundException("Grnnumber")
                Else
                    m_Grnnumber = Value
                    DirtyFields("Grnnumber") = "Grnnumber"
                    AssignmentParams("@param_Grnnumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Grndate is not checked against Podate here. A Grndate earlier than Podate is stored and
    ''' marked changed like any other value.
    ''' </summary>
    Public Property Grndate() As Date
        Get
            If Not IsAffected Then
                Return m_Grndate
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grndate") Then
                    Throw New ExpressionFoundException("Grndate")
                Else
                    m_Grndate = Value
                    DirtyFields("Grndate") = "Grndate"
                    AssignmentParams("@param_Grndate") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String properties return Nothing, not an empty string, when the column was NULL and nothing
    ''' has been assigned.
    ''' </summary>
    Public Property Suppliercode() As String
        Get
            If Not IsAffected Then
                Return m_Suppliercode
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliercode") Then
                    Throw New ExpressionFoundException("Suppliercode")
                Else
                    ' Nothing is accepted here. Assigning Nothing stores Nothing, marks
                    ' Suppliercode changed and places Nothing in AssignmentParams. No
                    ' empty-string, trimming or length check is made.
                    m_Suppliercode = Value
                    DirtyFields("Suppliercode") = "Suppliercode"
                    AssignmentParams("@param_Suppliercode") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No range check is applied here. Neither this value nor Discountamount is recalculated when
    ''' the other is set.
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
                    Throw New ExpressionFoundException("Discountpercentage")
                Else
                    ' Negative values, NaN and infinities are all valid Doubles and pass through
                    ' unchanged. Assigning -5 stores -5 and sends -5 through AssignmentParams.
                    m_Discountpercentage = Value
                    DirtyFields("Discountpercentage") = "Discountpercentage"
                    AssignmentParams("@param_Discountpercentage") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Discountamount is held, not computed. With Grossamount 200 and Discountpercentage 10,
    ''' Discountamount keeps whatever was last loaded or assigned until a caller sets it to 20.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not IsAffected Then
                Return m_Discountamount
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                Else
                    m_Discountamount = Value
                    DirtyFields("Discountamount") = "Discountamount"
                    AssignmentParams("@param_Discountamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductDiscount is a separate stored value beside Discountamount. Neither setter adds them
    ''' together or checks one against the other.
    ''' </summary>
    Public Property ProductDiscount() As Double
        Get
            If Not IsAffected Then
                Return m_ProductDiscount
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscount") Then
                    Throw New ExpressionFoundException("ProductDiscount")
                Else
                    m_ProductDiscount = Value
                    DirtyFields("ProductDiscount") = "ProductDiscount"
                    AssignmentParams("@param_ProductDiscount") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because this is a String, an invoice number such as "INV-0042" or "00042" is held exactly as
    ''' given. No numeric parsing happens on set, or on load of a text column.
    ''' </summary>
    Public Property Invoicenumber() As String
        Get
            If Not IsAffected Then
                Return m_Invoicenumber
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicenumber") Then
                    Throw New ExpressionFoundException("Invoicenumber")
                Else
                    m_Invoicenumber = Value
                    DirtyFields("Invoicenumber") = "Invoicenumber"
                    AssignmentParams("@param_Invoicenumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amounts are stored as Double. A stored 10.10 comes back as the nearest binary value, not
    ''' exactly 10.10, so a sum of several amounts can differ from a database total in the last
    ''' digits.
    ''' </summary>
    Public Property Invoiceamount() As Double
        Get
            If Not IsAffected Then
                Return m_Invoiceamount
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoiceamount") Then
                    Throw New ExpressionFoundException("Invoiceamount")
                Else
                    ' Invoiceamount is not compared with Netamount or Grossamount. A difference
                    ' between them is kept as assigned, and any reconciliation has to happen in
                    ' the calling code.
                    m_Invoiceamount = Value
                    DirtyFields("Invoiceamount") = "Invoiceamount"
                    AssignmentParams("@param_Invoiceamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Invoicedate and Duedate are separate members, and setting one leaves the other unchanged.
    ''' </summary>
    Public Property Invoicedate() As Date
        Get
            If Not IsAffected Then
                Return m_Invoicedate
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicedate") Then
                    Throw New ExpressionFoundException("Invoicedate")
                Else
                    m_Invoicedate = Value
                    DirtyFields("Invoicedate") = "Invoicedate"
                    AssignmentParams("@param_Invoicedate") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Duedate is not derived from Invoicedate and is not required to fall on or after it. A
    ''' Duedate ten days before Invoicedate is stored as given.
    ''' </summary>
    Public Property Duedate() As Date
        Get
            If Not IsAffected Then
                Return m_Duedate
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Duedate") Then
                    Throw New ExpressionFoundException("Duedate")
                Else
                    m_Duedate = Value
                    DirtyFields("Duedate") = "Duedate"
                    AssignmentParams("@param_Duedate") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No property here is derived from another. Grossamount, Netamount and Nettax change only when
    ''' assigned or loaded, so keeping them consistent is up to the code that sets them.
    ''' </summary>
    Public Property Grossamount() As Double
        Get
            If Not IsAffected Then
                Return m_Grossamount
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                ' ContainsKey matches the whole key string. An expression for this column has to
                ' be registered as exactly "@param_Grossamount" for this setter to refuse a plain
                ' assignment.
                If ExpressionParams.ContainsKey("@param_Grossamount") Then
                    Throw New ExpressionFoundException("Grossamount")
                Else
                    m_Grossamount = Value
                    DirtyFields("Grossamount") = "Grossamount"
                    AssignmentParams("@param_Grossamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    Public Property Netamount() As Double
        Get
            If Not IsAffected Then
                Return m_Netamount
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Netamount") Then
                    Throw New ExpressionFoundException("Netamount")
                Else
                    ' Each property updates only its own entries. If Grossamount was assigned and
                    ' setting Netamount then throws ExpressionFoundException, Grossamount stays
                    ' marked changed with its new value, so a series of assignments can stop
                    ' halfway.
                    m_Netamount = Value
                    DirtyFields("Netamount") = "Netamount"
                    AssignmentParams("@param_Netamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    Public Property Nettax() As Double
        Get
            If Not IsAffected Then
                Return m_Nettax
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            ' With IsAffected True, the setter throws before ExpressionParams is consulted, so
            ' ExpressionParams is not read at all in that state.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Nettax") Then
                    Throw New ExpressionFoundException("Nettax")
                Else
                    m_Nettax = Value
                    DirtyFields("Nettax") = "Nettax"
                    AssignmentParams("@param_Nettax") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Otherdebits and Othercredits are independent Doubles. This class neither nets one against
    ''' the other nor folds either into Netamount.
    ''' </summary>
    Public Property Otherdebits() As Double
        Get
            If Not IsAffected Then
                Return m_Otherdebits
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Otherdebits") Then
                    Throw New ExpressionFoundException("Otherdebits")
                Else
                    m_Otherdebits = Value
                    DirtyFields("Otherdebits") = "Otherdebits"
                    AssignmentParams("@param_Otherdebits") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    Public Property Othercredits() As Double
        Get
            If Not IsAffected Then
                Return m_Othercredits
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Othercredits") Then
                    Throw New ExpressionFoundException("Othercredits")
                Else
                    m_Othercredits = Value
                    DirtyFields("Othercredits") = "Othercredits"
                    AssignmentParams("@param_Othercredits") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Invoicestatus is free text with no list of allowed values here. Any string, Nothing
    ''' included, is stored and marked changed.
    ''' </summary>
    Public Property Invoicestatus() As String
        Get
            If Not IsAffected Then
                Return m_Invoicestatus
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicestatus") Then
                    Throw New ExpressionFoundException("Invoicestatus")
                Else
                    m_Invoicestatus = Value
                    DirtyFields("Invoicestatus") = "Invoicestatus"
                    AssignmentParams("@param_Invoicestatus") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cancelleddate, Cancelledtime, Usercancelled and Invoicestatus are assigned one by one, and
    ''' setting one does not touch the others. Recording a cancellation therefore means assigning
    ''' each of them that matters.
    ''' </summary>
    Public Property Cancelleddate() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelleddate
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
                    Throw New ExpressionFoundException("Cancelleddate")
                Else
                    m_Cancelleddate = Value
                    DirtyFields("Cancelleddate") = "Cancelleddate"
                    AssignmentParams("@param_Cancelleddate") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No length limit is applied. A Remarks text longer than the column can hold passes this
    ''' setter and reaches AssignmentParams unchanged.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No clock is read here, so a new instance keeps Date.MinValue in Transactiontime until the
    ''' value is set or loaded.
    ''' </summary>
    Public Property Transactiontime() As Date
        Get
            If Not IsAffected Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    Throw New ExpressionFoundException("Transactiontime")
                Else
                    m_Transactiontime = Value
                    DirtyFields("Transactiontime") = "Transactiontime"
                    AssignmentParams("@param_Transactiontime") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserName is not taken from the current login or from the connection here. It holds only what
    ''' was loaded or assigned.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    Public Property Usercancelled() As String
        Get
            If Not IsAffected Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then
                    Throw New ExpressionFoundException("Usercancelled")
                Else
                    ' Usercancelled follows the same String rules as UserName, including accepting
                    ' Nothing. Setting it does not change Cancelleddate or Cancelledtime.
                    m_Usercancelled = Value
                    DirtyFields("Usercancelled") = "Usercancelled"
                    AssignmentParams("@param_Usercancelled") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cancelledtime and Cancelleddate are both full Date values, so each can carry a date and a
    ''' time of day. Nothing here strips either part from either value.
    ''' </summary>
    Public Property Cancelledtime() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
                    Throw New ExpressionFoundException("Cancelledtime")
                Else
                    m_Cancelledtime = Value
                    DirtyFields("Cancelledtime") = "Cancelledtime"
                    AssignmentParams("@param_Cancelledtime") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceSeries is a String, while SeriesTransID is a Byte. Neither setter reads or updates
    ''' the other.
    ''' </summary>
    Public Property InvoiceSeries() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentMTransitHeaderException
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
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This value is not counted here. It changes only when assigned or loaded.
    ''' </summary>
    Public Property Totalitems() As Integer
        Get
            If Not IsAffected Then
                Return m_Totalitems
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalitems") Then
                    Throw New ExpressionFoundException("Totalitems")
                Else
                    m_Totalitems = Value
                    DirtyFields("Totalitems") = "Totalitems"
                    AssignmentParams("@param_Totalitems") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Totalquantity and TotalFreeQty are separate Doubles. Whether the free quantity is part of
    ''' Totalquantity is not settled here, and neither is recomputed when the other changes.
    ''' </summary>
    Public Property Totalquantity() As Double
        Get
            If Not IsAffected Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then
                    Throw New ExpressionFoundException("Totalquantity")
                Else
                    m_Totalquantity = Value
                    DirtyFields("Totalquantity") = "Totalquantity"
                    AssignmentParams("@param_Totalquantity") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Locationid is an Integer filled by CInt in the loader, so a stored value outside the Integer
    ''' range ends the load instead of being truncated.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    m_Locationid = Value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rod is a plain Double under the same guard as the other amounts. No rounding is applied on
    ''' set, so 0.333333 is stored as given.
    ''' </summary>
    Public Property Rod() As Double
        Get
            If Not IsAffected Then
                Return m_Rod
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rod") Then
                    Throw New ExpressionFoundException("Rod")
                Else
                    m_Rod = Value
                    DirtyFields("Rod") = "Rod"
                    AssignmentParams("@param_Rod") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mode is a String, while PaymentMode is a Boolean. Neither setter reads or changes the other.
    ''' </summary>
    Public Property Mode() As String
        Get
            If Not IsAffected Then
                Return m_Mode
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mode") Then
                    Throw New ExpressionFoundException("Mode")
                Else
                    m_Mode = Value
                    DirtyFields("Mode") = "Mode"
                    AssignmentParams("@param_Mode") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifyNumber is not incremented here, either by setting other properties or by loading. A
    ''' caller that counts changes must assign it explicitly.
    ''' </summary>
    Public Property ModifyNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ModifyNumber
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifyNumber") Then
                    Throw New ExpressionFoundException("ModifyNumber")
                Else
                    m_ModifyNumber = Value
                    DirtyFields("ModifyNumber") = "ModifyNumber"
                    AssignmentParams("@param_ModifyNumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte properties hold 0 to 255. A caller that converts a larger Integer with CByte gets
    ''' OverflowException before this setter runs.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If Not IsAffected Then
                Return m_ReturnType
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnType") Then
                    Throw New ExpressionFoundException("ReturnType")
                Else
                    ' Assigning 0 is a real change. It marks ReturnType changed and sends 0
                    ' through AssignmentParams, even though 0 is also what an unloaded or NULL
                    ' column leaves in the member.
                    m_ReturnType = Value
                    DirtyFields("ReturnType") = "ReturnType"
                    AssignmentParams("@param_ReturnType") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SeriesTransID has the same 0 to 255 range as ReturnType. The loader converts it with CByte,
    ''' so a stored 300 stops the load rather than wrapping to a smaller number.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean properties read False both for a stored false and for a NULL column.
    ''' </summary>
    Public Property PaymentMode() As Boolean
        Get
            If Not IsAffected Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then
                    Throw New ExpressionFoundException("PaymentMode")
                Else
                    ' Setting PaymentMode to False on a fresh instance still marks it changed,
                    ' even though the member already held False, so False is sent through
                    ' AssignmentParams.
                    m_PaymentMode = Value
                    DirtyFields("PaymentMode") = "PaymentMode"
                    AssignmentParams("@param_PaymentMode") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a Byte, unlike DcSaveTag and TransItSaveTag, which are Boolean. It can therefore
    ''' hold any value from 0 to 255, not just two states.
    ''' </summary>
    Public Property TempSaveTag() As Byte
        Get
            If Not IsAffected Then
                Return m_TempSaveTag
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempSaveTag") Then
                    Throw New ExpressionFoundException("TempSaveTag")
                Else
                    ' Any Byte from 0 to 255 is stored. Nothing here checks which of those numbers
                    ' are meaningful.
                    m_TempSaveTag = Value
                    DirtyFields("TempSaveTag") = "TempSaveTag"
                    AssignmentParams("@param_TempSaveTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DcSaveTag and TransItSaveTag are independent Booleans. Setting one leaves the other, and
    ''' TempSaveTag, unchanged.
    ''' </summary>
    Public Property DcSaveTag() As Boolean
        Get
            If Not IsAffected Then
                Return m_DcSaveTag
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DcSaveTag") Then
                    Throw New ExpressionFoundException("DcSaveTag")
                Else
                    m_DcSaveTag = Value
                    DirtyFields("DcSaveTag") = "DcSaveTag"
                    AssignmentParams("@param_DcSaveTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DivisionCode is stored as given. No lookup of the code happens here, and Nothing is
    ''' accepted.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    Public Property TransItSaveTag() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransItSaveTag
            Else
                Throw New NoCurrentMTransitHeaderException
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
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransNo is a String separate from POTransNo and Ponumber. None of the three setters touches
    ''' the other two.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    DirtyFields("TransNo") = "TransNo"
                    AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TotalFreeQty is a Double, so a fractional free quantity such as 0.5 is held as given. It is
    ''' not summed from any item data here.
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
                    Throw New ExpressionFoundException("TotalFreeQty")
                Else
                    m_TotalFreeQty = Value
                    DirtyFields("TotalFreeQty") = "TotalFreeQty"
                    AssignmentParams("@param_TotalFreeQty") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OverAllMargin is not calculated from the amounts in this class. It holds only the last
    ''' loaded or assigned figure, negative values included.
    ''' </summary>
    Public Property OverAllMargin() As Double
        Get
            If Not IsAffected Then
                Return m_OverAllMargin
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverAllMargin") Then
                    Throw New ExpressionFoundException("OverAllMargin")
                Else
                    m_OverAllMargin = Value
                    DirtyFields("OverAllMargin") = "OverAllMargin"
                    AssignmentParams("@param_OverAllMargin") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PoBased can be set True while POTransNo and Ponumber are Nothing or zero. No consistency
    ''' check links them.
    ''' </summary>
    Public Property PoBased() As Boolean
        Get
            If Not IsAffected Then
                Return m_PoBased
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PoBased") Then
                    Throw New ExpressionFoundException("PoBased")
                Else
                    m_PoBased = Value
                    DirtyFields("PoBased") = "PoBased"
                    AssignmentParams("@param_PoBased") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A fresh instance reads TransactionValidity as False until it is loaded or assigned, so an
    ''' unset header and one stored as invalid look the same.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property
    Public Property POTransNo() As String
        Get
            If Not IsAffected Then
                Return m_POTransNo
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POTransNo") Then
                    Throw New ExpressionFoundException("POTransNo")
                Else
                    m_POTransNo = Value
                    DirtyFields("POTransNo") = "POTransNo"
                    AssignmentParams("@param_POTransNo") = Value
                End If
            Else
                Throw New NoCurrentMTransitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds an instance without a condition. When Transaction is omitted, Nothing is passed to
    ''' the base constructor.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        ' Neither Connection nor Transaction is stored in a field of this class. They are only
        ' passed on to the base constructor.
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns. Anything the base constructor
        ' does runs before Table holds "MTransitHeader". Both constructors must set the same name,
        ' because the load error message reads Table.
        Table = "MTransitHeader"

    End Sub

    ''' <summary>
    ''' The Condition string and the lock flag are passed unchanged to the base constructor.
    ''' IsLockRequired defaults to False and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Condition is not checked or altered here. An empty string or Nothing reaches the base
        ' constructor as it is.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MTransitHeader"

    End Sub

    ''' <summary>
    ''' Copies one row into the backing members. It writes the members directly, not through the
    ''' properties. Loading therefore skips the IsAffected check and adds nothing to DirtyFields or
    ''' AssignmentParams, so a freshly loaded row has no changed fields. Every column named below
    ''' must be present in the reader's result set, even when its value is NULL, or the load stops.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As Data.IDataReader)
        ' The Try covers all the column reads and has no Finally. On success the reader stays open
        ' on its current row, and this method closes it only on failure.
        Try
            ' A NULL column leaves the member as it was. On a fresh instance that is 0 for
            ' numbers, Nothing for strings, False for Booleans and 1/1/0001 for dates, so NULL
            ' cannot be told apart from a stored zero, False or that date. Columns are found by
            ' name, so their order in the query does not matter.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) Then m_Ponumber = CInt(Reader.GetValue(Reader.GetOrdinal("Ponumber")))
            ' CDate takes a date value as it is. A text column would be parsed using the current
            ' culture, so the same text can load as different dates on differently configured
            ' machines.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Podate")) Then m_Podate = CDate(Reader.GetValue(Reader.GetOrdinal("Podate")))
            ' CInt rounds a fractional value to the nearest even integer, so 2.5 becomes 2 and 3.5
            ' becomes 4. A value outside the Integer range raises OverflowException and ends the
            ' load through the general handler.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then m_Grnnumber = CInt(Reader.GetValue(Reader.GetOrdinal("Grnnumber")))
            ' GetOrdinal is called twice for each non-NULL column, once for IsDBNull and once for
            ' GetValue. A missing column therefore fails on the first call, inside the IsDBNull
            ' test, before any conversion runs.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then m_Grndate = CDate(Reader.GetValue(Reader.GetOrdinal("Grndate")))
            ' CStr converts a non-text column using the current culture, so a numeric 42 becomes
            ' "42".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then m_Suppliercode = CStr(Reader.GetValue(Reader.GetOrdinal("Suppliercode")))
            ' CDbl parses a text column with the current culture's decimal and group separators,
            ' so the same stored text can give different numbers on differently configured
            ' machines. A numeric column is converted without text parsing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then m_Discountpercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then m_Discountamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountamount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then m_ProductDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")))
            ' CStr does not trim, so padding from a fixed-width text column stays in
            ' Invoicenumber. An invoice number with trailing spaces will then not equal the same
            ' number without them.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) Then m_Invoicenumber = CStr(Reader.GetValue(Reader.GetOrdinal("Invoicenumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) Then m_Invoiceamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Invoiceamount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) Then m_Invoicedate = CDate(Reader.GetValue(Reader.GetOrdinal("Invoicedate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Duedate")) Then m_Duedate = CDate(Reader.GetValue(Reader.GetOrdinal("Duedate")))
            ' The amounts load independently of one another. A row whose Netamount disagrees with
            ' its Grossamount and discounts loads without complaint.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) Then m_Grossamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Grossamount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Netamount")) Then m_Netamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Netamount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Nettax")) Then m_Nettax = CDbl(Reader.GetValue(Reader.GetOrdinal("Nettax")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) Then m_Otherdebits = CDbl(Reader.GetValue(Reader.GetOrdinal("Otherdebits")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) Then m_Othercredits = CDbl(Reader.GetValue(Reader.GetOrdinal("Othercredits")))
            ' Invoicestatus arrives as stored text, with its case and spacing kept exactly.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) Then m_Invoicestatus = CStr(Reader.GetValue(Reader.GetOrdinal("Invoicestatus")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then m_Cancelleddate = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then m_Transactiontime = CDate(Reader.GetValue(Reader.GetOrdinal("Transactiontime")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then m_Usercancelled = CStr(Reader.GetValue(Reader.GetOrdinal("Usercancelled")))
            ' As an example of the NULL rule, load a row with a Cancelledtime, then load a row
            ' whose Cancelledtime is NULL into the same instance. The getter still returns the
            ' first row's time.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then m_Cancelledtime = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))
            ' By the rounding rule above, a Totalitems stored as 12.5 loads as 12 and one stored
            ' as 13.5 loads as 14.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then m_Totalitems = CInt(Reader.GetValue(Reader.GetOrdinal("Totalitems")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then m_Totalquantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Totalquantity")))
            ' Locationid follows the same CInt rules. A stored 2147483648 raises
            ' OverflowException, and the general handler closes the reader.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then m_Locationid = CInt(Reader.GetValue(Reader.GetOrdinal("Locationid")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rod")) Then m_Rod = CDbl(Reader.GetValue(Reader.GetOrdinal("Rod")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then m_Mode = CStr(Reader.GetValue(Reader.GetOrdinal("Mode")))
            ' ModifyNumber is read as stored. The loader does not compare it with any earlier
            ' value held in the member.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) Then m_ModifyNumber = CInt(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")))
            ' CByte accepts only 0 to 255 after rounding. A stored 256 or -1 raises
            ' OverflowException, and the general handler closes the reader and rethrows it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then m_ReturnType = CByte(Reader.GetValue(Reader.GetOrdinal("ReturnType")))
            ' CByte rounds before the range test. A stored 255.5 rounds to the even 256 and
            ' overflows, while 254.5 rounds to 254 and loads.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            ' CBool turns any nonzero number into True and 0 into False. A text column must hold
            ' "True", "False" or numeric text, or the conversion fails.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then m_PaymentMode = CBool(Reader.GetValue(Reader.GetOrdinal("PaymentMode")))
            ' If this column holds a Boolean, CByte turns True into 255 rather than 1, and False
            ' into 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then m_TempSaveTag = CByte(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")))
            ' DcSaveTag is loaded with CBool like the other flags, so a stored 2 and a stored -1
            ' both read as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then m_DcSaveTag = CBool(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) Then m_TransItSaveTag = CBool(Reader.GetValue(Reader.GetOrdinal("TransItSaveTag")))
            ' TransNo, POTransNo and InvoiceSeries are each read with CStr on their own. Nothing
            ' here checks that together they form a consistent reference.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then m_TotalFreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin")) Then m_OverAllMargin = CDbl(Reader.GetValue(Reader.GetOrdinal("OverAllMargin")))
            ' PoBased is loaded independently of Ponumber and POTransNo. A row flagged PoBased
            ' with a NULL POTransNo loads with m_POTransNo left as it was.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoBased")) Then m_PoBased = CBool(Reader.GetValue(Reader.GetOrdinal("PoBased")))
            ' TransactionValidity goes through CBool, so numeric text loads by its value: "0" as
            ' False and "1" as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            ' No field in this list depends on another. A new column can go anywhere in the list,
            ' as long as the query that feeds the reader also returns it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("POTransNo")) Then m_POTransNo = CStr(Reader.GetValue(Reader.GetOrdinal("POTransNo")))
        Catch e As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException when a column name is not in the result
            ' set. Its message is placed where the field name goes in the new text, and Table
            ' completes the sentence. The reader is closed before the new exception is thrown, so
            ' the caller gets back a reader that can no longer be read. An
            ' IndexOutOfRangeException from any other line in the Try is reported the same way.
            Reader.Close()
            Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Table)
        Catch e As Exception
            ' Any other failure also closes the reader before it propagates, such as a CByte
            ' overflow or a value CDate cannot convert. Members assigned on the lines above the
            ' failing one keep their new values, so the object can be left holding part of the new
            ' row and part of the old one.
            Reader.Close()
            Throw e
        End Try
    End Sub

End Class
