' Maps one row of the IndentInfo4HdrMod table onto typed fields and exposes them as bindable
' properties for derived classes. Data comes in through SetFieldValuesToFieldMembers, which reads
' each column by name from an IDataReader, skips DBNull columns and converts the rest into the
' matching private field. Changes go out through the property setters, which record the column
' name in DirtyFields and the value in AssignmentParams under an "@param_" key, for the inherited
' GenericWrapper members to use. Every getter and setter first checks the inherited IsAffected
' flag, and every setter also checks ExpressionParams, so the object's state decides which calls
' are allowed.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' Serializable lets instances be written out by the .NET serializers; every field is a primitive,
''' String or DateTime. MustInherit and the Protected constructors mean only a derived class can
''' create an instance.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericIndentInfo4HdrMod
    Inherits Fennoren.GenericWrapper

#Region " Field Members "
    ''' <summary>
    ''' Each m_ field holds the last value loaded from its column or set through its property.
    ''' Before either happens, numeric fields hold 0, Boolean fields False and String fields
    ''' Nothing.
    ''' </summary>
    Private m_Ponumber As Integer
    ''' <summary>
    ''' A DateTime field that was never loaded, or whose column was DBNull on the first load, stays
    ''' at DateTime.MinValue, because SetFieldValuesToFieldMembers never assigns a null column.
    ''' </summary>
    Private m_Podate As System.DateTime
    Private m_Grnnumber As Integer
    Private m_Grndate As System.DateTime
    ''' <summary>
    ''' String fields can hold Nothing, either from the start or through a setter, because neither
    ''' the setter nor the loader replaces Nothing with an empty string.
    ''' </summary>
    Private m_Suppliercode As String
    Private m_Discountpercentage As Double
    Private m_Discountamount As Double
    Private m_ProductDiscount As Double
    Private m_Invoicenumber As String
    Private m_Invoiceamount As Double
    Private m_Invoicedate As System.DateTime
    Private m_Duedate As System.DateTime
    Private m_Grossamount As Double
    Private m_Netamount As Double
    Private m_Nettax As Double
    Private m_Otherdebits As Double
    Private m_Othercredits As Double
    Private m_Invoicestatus As String
    Private m_Cancelleddate As System.DateTime
    Private m_Remarks As String
    Private m_Transactiontime As System.DateTime
    Private m_UserName As String
    Private m_Usercancelled As String
    Private m_Cancelledtime As System.DateTime
    Private m_InvoiceSeries As String
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    Private m_Locationid As Integer
    Private m_Rod As Double
    Private m_Mode As String
    Private m_ModifyNumber As Integer
    ''' <summary>
    ''' Byte fields accept only 0 to 255, so a column value outside that range fails in CByte during
    ''' loading rather than being stored.
    ''' </summary>
    Private m_ReturnType As Byte
    Private m_SeriesTransID As Byte
    ''' <summary>
    ''' The Boolean fields are filled with CBool during loading, so any nonzero numeric column value
    ''' arrives here as True.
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
    ''' <summary>
    ''' POTransNo is a separate field and column from TransNo, with its own DirtyFields and
    ''' AssignmentParams keys, so setting one never marks the other as changed.
    ''' </summary>
    Private m_POTransNo As String
#End Region
#Region " Bindable Properties "

    Public Property Ponumber() As Integer
        Get
            ' While IsAffected is True, even reading throws NoCurrentIndentInfo4HdrModException,
            ' so callers must check the flag before touching any property, not only before
            ' writing.
            If Not (IsAffected) Then
                Return m_Ponumber
            Else
                ' Throwing here, instead of returning the stale field, prevents a caller from
                ' mistaking the last loaded value for current data while the object is in the
                ' affected state.
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected test comes before the ExpressionParams test, so in the affected state
            ' the caller gets NoCurrentIndentInfo4HdrModException even if an expression is also
            ' registered for the column.
            If Not (IsAffected) Then
                ' The key is built by plain concatenation, so "@param_" & "Ponumber" gives
                ' "@param_Ponumber". That same string is used as the AssignmentParams key, so the
                ' two collections share one naming scheme per column.
                If (ExpressionParams.ContainsKey("@param_" & "Ponumber")) Then
                    ' ExpressionFoundException carries only the bare column name. A column with an
                    ' entry in ExpressionParams cannot also take a plain value through this
                    ' setter.
                    Throw New ExpressionFoundException("Ponumber")
                Else
                    ' The field, DirtyFields and AssignmentParams are updated only after both
                    ' checks pass, so a rejected assignment leaves all three unchanged.
                    m_Ponumber = Value
                    ' The column name is both the key and the value in DirtyFields, and it matches
                    ' the column name read in SetFieldValuesToFieldMembers.
                    DirtyFields.Item("Ponumber") = "Ponumber"
                    ' The value is stored boxed as Object. For example, setting Ponumber to 42
                    ' puts 42 under "@param_Ponumber", alongside "Ponumber" in DirtyFields.
                    AssignmentParams.Item("@param_" & "Ponumber") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The date is stored exactly as given, time part included. No truncation to a day and no range
    ''' check is applied here.
    ''' </summary>
    Public Property Podate() As System.DateTime
        Get
            If Not (IsAffected) Then
                Return m_Podate
            Else
                ' The getters do not look at ExpressionParams, so a column registered as an
                ' expression still reads back the locally held field value.
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Podate")) Then
                    Throw New ExpressionFoundException("Podate")
                Else
                    m_Podate = Value
                    DirtyFields.Item("Podate") = "Podate"
                    AssignmentParams.Item("@param_" & "Podate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer properties take any Int32, including zero and negative numbers. Nothing here rejects
    ''' values that would be meaningless as document numbers.
    ''' </summary>
    Public Property Grnnumber() As Integer
        Get
            If Not (IsAffected) Then
                Return m_Grnnumber
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Grnnumber")) Then
                    Throw New ExpressionFoundException("Grnnumber")
                Else
                    m_Grnnumber = Value
                    DirtyFields.Item("Grnnumber") = "Grnnumber"
                    AssignmentParams.Item("@param_" & "Grnnumber") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Grndate() As System.DateTime
        Get
            If Not (IsAffected) Then
                Return m_Grndate
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Grndate")) Then
                    Throw New ExpressionFoundException("Grndate")
                Else
                    m_Grndate = Value
                    DirtyFields.Item("Grndate") = "Grndate"
                    AssignmentParams.Item("@param_" & "Grndate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing can be assigned here. It is kept in the field and placed in AssignmentParams as
    ''' Nothing, not as DBNull, so any conversion to a database null must happen outside this class.
    ''' </summary>
    Public Property Suppliercode() As String
        Get
            If Not (IsAffected) Then
                Return m_Suppliercode
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Suppliercode")) Then
                    Throw New ExpressionFoundException("Suppliercode")
                Else
                    ' The string is kept as given, with no trimming and no length check against
                    ' the column size.
                    m_Suppliercode = Value
                    DirtyFields.Item("Suppliercode") = "Suppliercode"
                    AssignmentParams.Item("@param_" & "Suppliercode") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Discountpercentage accepts any Double, including negative values, values above 100, NaN and
    ''' infinities. The setter does not relate it to Discountamount, so keeping the two consistent
    ''' is the caller's job.
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If Not (IsAffected) Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Discountpercentage")) Then
                    Throw New ExpressionFoundException("Discountpercentage")
                Else
                    m_Discountpercentage = Value
                    DirtyFields.Item("Discountpercentage") = "Discountpercentage"
                    AssignmentParams.Item("@param_" & "Discountpercentage") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Discountamount is stored independently of Discountpercentage and ProductDiscount. Setting
    ''' one does not recompute or mark the others dirty.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not (IsAffected) Then
                Return m_Discountamount
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Discountamount")) Then
                    Throw New ExpressionFoundException("Discountamount")
                Else
                    m_Discountamount = Value
                    DirtyFields.Item("Discountamount") = "Discountamount"
                    AssignmentParams.Item("@param_" & "Discountamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property ProductDiscount() As Double
        Get
            If Not (IsAffected) Then
                Return m_ProductDiscount
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "ProductDiscount")) Then
                    Throw New ExpressionFoundException("ProductDiscount")
                Else
                    m_ProductDiscount = Value
                    DirtyFields.Item("ProductDiscount") = "ProductDiscount"
                    AssignmentParams.Item("@param_" & "ProductDiscount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Invoicenumber is a String while Ponumber and Grnnumber are Integers, so it is converted with
    ''' CStr during loading and compared as text, not as a number.
    ''' </summary>
    Public Property Invoicenumber() As String
        Get
            If Not (IsAffected) Then
                Return m_Invoicenumber
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Invoicenumber")) Then
                    Throw New ExpressionFoundException("Invoicenumber")
                Else
                    m_Invoicenumber = Value
                    DirtyFields.Item("Invoicenumber") = "Invoicenumber"
                    AssignmentParams.Item("@param_" & "Invoicenumber") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Invoiceamount is a Double, so amounts are binary floating point; for example 0.1 + 0.2 is
    ''' stored as a value just above 0.3, not exactly 0.3.
    ''' </summary>
    Public Property Invoiceamount() As Double
        Get
            If Not (IsAffected) Then
                Return m_Invoiceamount
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Invoiceamount")) Then
                    Throw New ExpressionFoundException("Invoiceamount")
                Else
                    m_Invoiceamount = Value
                    DirtyFields.Item("Invoiceamount") = "Invoiceamount"
                    AssignmentParams.Item("@param_" & "Invoiceamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Invoicedate() As System.DateTime
        Get
            If Not (IsAffected) Then
                Return m_Invoicedate
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Invoicedate")) Then
                    Throw New ExpressionFoundException("Invoicedate")
                Else
                    m_Invoicedate = Value
                    DirtyFields.Item("Invoicedate") = "Invoicedate"
                    AssignmentParams.Item("@param_" & "Invoicedate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Duedate() As System.DateTime
        Get
            If Not (IsAffected) Then
                Return m_Duedate
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Duedate")) Then
                    Throw New ExpressionFoundException("Duedate")
                Else
                    m_Duedate = Value
                    DirtyFields.Item("Duedate") = "Duedate"
                    AssignmentParams.Item("@param_" & "Duedate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Grossamount, Netamount and Nettax are stored separately and never derived from one another
    ''' here. A change to one leaves the others as they were and leaves them out of DirtyFields.
    ''' </summary>
    Public Property Grossamount() As Double
        Get
            If Not (IsAffected) Then
                Return m_Grossamount
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Grossamount")) Then
                    Throw New ExpressionFoundException("Grossamount")
                Else
                    m_Grossamount = Value
                    DirtyFields.Item("Grossamount") = "Grossamount"
                    AssignmentParams.Item("@param_" & "Grossamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Netamount() As Double
        Get
            If Not (IsAffected) Then
                Return m_Netamount
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Netamount")) Then
                    Throw New ExpressionFoundException("Netamount")
                Else
                    m_Netamount = Value
                    DirtyFields.Item("Netamount") = "Netamount"
                    AssignmentParams.Item("@param_" & "Netamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Nettax() As Double
        Get
            If Not (IsAffected) Then
                Return m_Nettax
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Nettax")) Then
                    Throw New ExpressionFoundException("Nettax")
                Else
                    m_Nettax = Value
                    DirtyFields.Item("Nettax") = "Nettax"
                    AssignmentParams.Item("@param_" & "Nettax") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Otherdebits() As Double
        Get
            If Not (IsAffected) Then
                Return m_Otherdebits
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Otherdebits")) Then
                    Throw New ExpressionFoundException("Otherdebits")
                Else
                    m_Otherdebits = Value
                    DirtyFields.Item("Otherdebits") = "Otherdebits"
                    AssignmentParams.Item("@param_" & "Otherdebits") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Othercredits() As Double
        Get
            If Not (IsAffected) Then
                Return m_Othercredits
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Othercredits")) Then
                    Throw New ExpressionFoundException("Othercredits")
                Else
                    m_Othercredits = Value
                    DirtyFields.Item("Othercredits") = "Othercredits"
                    AssignmentParams.Item("@param_" & "Othercredits") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Invoicestatus is free text. The setter accepts any string and does not check it against a
    ''' set of allowed statuses.
    ''' </summary>
    Public Property Invoicestatus() As String
        Get
            If Not (IsAffected) Then
                Return m_Invoicestatus
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Invoicestatus")) Then
                    Throw New ExpressionFoundException("Invoicestatus")
                Else
                    m_Invoicestatus = Value
                    DirtyFields.Item("Invoicestatus") = "Invoicestatus"
                    AssignmentParams.Item("@param_" & "Invoicestatus") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cancelleddate and Cancelledtime are separate DateTime columns, each set and loaded on its
    ''' own. Nothing here keeps their date parts in step.
    ''' </summary>
    Public Property Cancelleddate() As System.DateTime
        Get
            If Not (IsAffected) Then
                Return m_Cancelleddate
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Cancelleddate")) Then
                    Throw New ExpressionFoundException("Cancelleddate")
                Else
                    m_Cancelleddate = Value
                    DirtyFields.Item("Cancelleddate") = "Cancelleddate"
                    AssignmentParams.Item("@param_" & "Cancelleddate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Remarks() As String
        Get
            If Not (IsAffected) Then
                Return m_Remarks
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Remarks")) Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields.Item("Remarks") = "Remarks"
                    AssignmentParams.Item("@param_" & "Remarks") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Transactiontime is set like any other column. Nothing in this class fills it automatically
    ''' when a change is recorded.
    ''' </summary>
    Public Property Transactiontime() As System.DateTime
        Get
            If Not (IsAffected) Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Transactiontime")) Then
                    Throw New ExpressionFoundException("Transactiontime")
                Else
                    m_Transactiontime = Value
                    DirtyFields.Item("Transactiontime") = "Transactiontime"
                    AssignmentParams.Item("@param_" & "Transactiontime") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserName and Usercancelled are separate string columns with separate dirty tracking.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not (IsAffected) Then
                Return m_UserName
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "UserName")) Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields.Item("UserName") = "UserName"
                    AssignmentParams.Item("@param_" & "UserName") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Usercancelled() As String
        Get
            If Not (IsAffected) Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Usercancelled")) Then
                    Throw New ExpressionFoundException("Usercancelled")
                Else
                    m_Usercancelled = Value
                    DirtyFields.Item("Usercancelled") = "Usercancelled"
                    AssignmentParams.Item("@param_" & "Usercancelled") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Cancelledtime() As System.DateTime
        Get
            If Not (IsAffected) Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Cancelledtime")) Then
                    Throw New ExpressionFoundException("Cancelledtime")
                Else
                    m_Cancelledtime = Value
                    DirtyFields.Item("Cancelledtime") = "Cancelledtime"
                    AssignmentParams.Item("@param_" & "Cancelledtime") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property InvoiceSeries() As String
        Get
            If Not (IsAffected) Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "InvoiceSeries")) Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                Else
                    m_InvoiceSeries = Value
                    DirtyFields.Item("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams.Item("@param_" & "InvoiceSeries") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Totalitems is an Integer while Totalquantity and TotalFreeQty are Doubles. The loader
    ''' converts them with CInt and CDbl respectively.
    ''' </summary>
    Public Property Totalitems() As Integer
        Get
            If Not (IsAffected) Then
                Return m_Totalitems
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Totalitems")) Then
                    Throw New ExpressionFoundException("Totalitems")
                Else
                    m_Totalitems = Value
                    DirtyFields.Item("Totalitems") = "Totalitems"
                    AssignmentParams.Item("@param_" & "Totalitems") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Totalquantity() As Double
        Get
            If Not (IsAffected) Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Totalquantity")) Then
                    Throw New ExpressionFoundException("Totalquantity")
                Else
                    m_Totalquantity = Value
                    DirtyFields.Item("Totalquantity") = "Totalquantity"
                    AssignmentParams.Item("@param_" & "Totalquantity") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Locationid is stored as given, with no lookup or range check.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not (IsAffected) Then
                Return m_Locationid
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Locationid")) Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    m_Locationid = Value
                    DirtyFields.Item("Locationid") = "Locationid"
                    AssignmentParams.Item("@param_" & "Locationid") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rod is a Double column and follows the same set and load path as the other amounts.
    ''' </summary>
    Public Property Rod() As Double
        Get
            If Not (IsAffected) Then
                Return m_Rod
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Rod")) Then
                    Throw New ExpressionFoundException("Rod")
                Else
                    m_Rod = Value
                    DirtyFields.Item("Rod") = "Rod"
                    AssignmentParams.Item("@param_" & "Rod") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property Mode() As String
        Get
            If Not (IsAffected) Then
                Return m_Mode
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "Mode")) Then
                    Throw New ExpressionFoundException("Mode")
                Else
                    m_Mode = Value
                    DirtyFields.Item("Mode") = "Mode"
                    AssignmentParams.Item("@param_" & "Mode") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ModifyNumber is an ordinary settable column. No code here increments it when other fields
    ''' change.
    ''' </summary>
    Public Property ModifyNumber() As Integer
        Get
            If Not (IsAffected) Then
                Return m_ModifyNumber
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "ModifyNumber")) Then
                    Throw New ExpressionFoundException("ModifyNumber")
                Else
                    m_ModifyNumber = Value
                    DirtyFields.Item("ModifyNumber") = "ModifyNumber"
                    AssignmentParams.Item("@param_" & "ModifyNumber") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter's parameter is Byte, so Option Strict forces callers to convert wider values
    ''' before the call, and an out-of-range value fails at that conversion, not in this setter.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If Not (IsAffected) Then
                Return m_ReturnType
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "ReturnType")) Then
                    Throw New ExpressionFoundException("ReturnType")
                Else
                    m_ReturnType = Value
                    DirtyFields.Item("ReturnType") = "ReturnType"
                    AssignmentParams.Item("@param_" & "ReturnType") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property SeriesTransID() As Byte
        Get
            If Not (IsAffected) Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "SeriesTransID")) Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                    AssignmentParams.Item("@param_" & "SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PaymentMode is a Boolean column. Assigning False still marks it dirty and records False in
    ''' AssignmentParams, exactly as True does.
    ''' </summary>
    Public Property PaymentMode() As Boolean
        Get
            If Not (IsAffected) Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "PaymentMode")) Then
                    Throw New ExpressionFoundException("PaymentMode")
                Else
                    m_PaymentMode = Value
                    DirtyFields.Item("PaymentMode") = "PaymentMode"
                    AssignmentParams.Item("@param_" & "PaymentMode") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TempSaveTag is a Byte, not a Boolean like DcSaveTag and TransItSaveTag, so it can hold any
    ''' of 256 values and is loaded with CByte.
    ''' </summary>
    Public Property TempSaveTag() As Byte
        Get
            If Not (IsAffected) Then
                Return m_TempSaveTag
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "TempSaveTag")) Then
                    Throw New ExpressionFoundException("TempSaveTag")
                Else
                    m_TempSaveTag = Value
                    DirtyFields.Item("TempSaveTag") = "TempSaveTag"
                    AssignmentParams.Item("@param_" & "TempSaveTag") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property DcSaveTag() As Boolean
        Get
            If Not (IsAffected) Then
                Return m_DcSaveTag
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "DcSaveTag")) Then
                    Throw New ExpressionFoundException("DcSaveTag")
                Else
                    m_DcSaveTag = Value
                    DirtyFields.Item("DcSaveTag") = "DcSaveTag"
                    AssignmentParams.Item("@param_" & "DcSaveTag") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DivisionCode is free text and follows the same Nothing-accepting path as the other strings.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not (IsAffected) Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "DivisionCode")) Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    DirtyFields.Item("DivisionCode") = "DivisionCode"
                    AssignmentParams.Item("@param_" & "DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property TransItSaveTag() As Boolean
        Get
            If Not (IsAffected) Then
                Return m_TransItSaveTag
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "TransItSaveTag")) Then
                    Throw New ExpressionFoundException("TransItSaveTag")
                Else
                    m_TransItSaveTag = Value
                    DirtyFields.Item("TransItSaveTag") = "TransItSaveTag"
                    AssignmentParams.Item("@param_" & "TransItSaveTag") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransNo has its own DirtyFields and AssignmentParams keys, separate from POTransNo.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not (IsAffected) Then
                Return m_TransNo
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "TransNo")) Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    DirtyFields.Item("TransNo") = "TransNo"
                    AssignmentParams.Item("@param_" & "TransNo") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TotalFreeQty is stored independently of Totalquantity. Setting one does not adjust the
    ''' other.
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Not (IsAffected) Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "TotalFreeQty")) Then
                    Throw New ExpressionFoundException("TotalFreeQty")
                Else
                    m_TotalFreeQty = Value
                    DirtyFields.Item("TotalFreeQty") = "TotalFreeQty"
                    AssignmentParams.Item("@param_" & "TotalFreeQty") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    Public Property OverAllMargin() As Double
        Get
            If Not (IsAffected) Then
                Return m_OverAllMargin
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "OverAllMargin")) Then
                    Throw New ExpressionFoundException("OverAllMargin")
                Else
                    m_OverAllMargin = Value
                    DirtyFields.Item("OverAllMargin") = "OverAllMargin"
                    AssignmentParams.Item("@param_" & "OverAllMargin") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PoBased is a plain flag. Setting it does not require or change Ponumber, Podate or
    ''' POTransNo.
    ''' </summary>
    Public Property PoBased() As Boolean
        Get
            If Not (IsAffected) Then
                Return m_PoBased
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "PoBased")) Then
                    Throw New ExpressionFoundException("PoBased")
                Else
                    m_PoBased = Value
                    DirtyFields.Item("PoBased") = "PoBased"
                    AssignmentParams.Item("@param_" & "PoBased") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransactionValidity is written like any other column, so the setter does not check it
    ''' against the other fields.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not (IsAffected) Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "TransactionValidity")) Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                    AssignmentParams.Item("@param_" & "TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
    ''' <summary>
    ''' POTransNo is the last property and the last column read by SetFieldValuesToFieldMembers, so
    ''' the property list and the loader cover the same set of columns in the same order.
    ''' </summary>
    Public Property POTransNo() As String
        Get
            If Not (IsAffected) Then
                Return m_POTransNo
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_" & "POTransNo")) Then
                    Throw New ExpressionFoundException("POTransNo")
                Else
                    m_POTransNo = Value
                    DirtyFields.Item("POTransNo") = "POTransNo"
                    AssignmentParams.Item("@param_" & "POTransNo") = Value
                End If
            Else
                Throw New NoCurrentIndentInfo4HdrModException
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' This overload passes only the connection and the optional transaction to GenericWrapper,
    ''' then names the table.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor runs first, with the same connection and transaction, before
        ' anything in this class executes.
        MyBase.New(Connection, Transaction)
        ' Table is set only after MyBase.New returns, so any work the base constructor does
        ' happens before this table name is in place. Table is later used in the error text built
        ' by SetFieldValuesToFieldMembers.
        Table = "IndentInfo4HdrMod"
    End Sub

    ''' <summary>
    ''' This overload also forwards a condition string and the IsLockRequired flag, which defaults
    ''' to False, to the matching GenericWrapper constructor. This class does not read or check
    ''' either value.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The arguments are forwarded unchanged, so whatever the base constructor does with
        ' Condition and IsLockRequired happens before Table is assigned below.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, the table name is fixed here and must match the
        ' IndentInfo4HdrMod table.
        Table = "IndentInfo4HdrMod"
    End Sub

#Region " Method "
    ''' <summary>
    ''' Copies the reader's current row into the m_ fields, looking up each column by name rather
    ''' than by position, so column order in the result set does not matter. The properties and
    ''' DirtyFields are bypassed, so loading marks nothing dirty. The reader must already be
    ''' positioned on a row. On success it is left open for the caller; on any failure it is closed
    ''' before the exception leaves.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Any exception from here to the last column stops the copy part way through. Fields
        ' assigned before the failing column keep their new values, and later ones keep their old
        ' values.
        Try
            ' A DBNull column is skipped instead of assigned. If this object is loaded twice and
            ' Ponumber is 10 in the first row and null in the second, m_Ponumber still holds 10
            ' afterwards.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Ponumber"))) Then
                ' GetValue returns Object, so Option Strict requires the explicit CInt. CInt
                ' rounds fractional values to the nearest even integer, so 2.5 becomes 2 and 3.5
                ' becomes 4.
                m_Ponumber = CInt(Reader.GetValue(Reader.GetOrdinal("Ponumber")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Podate"))) Then
                ' CDate accepts a DateTime value directly. A string column value is parsed with
                ' the current culture's date rules.
                m_Podate = CDate(Reader.GetValue(Reader.GetOrdinal("Podate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Grnnumber"))) Then
                m_Grnnumber = CInt(Reader.GetValue(Reader.GetOrdinal("Grnnumber")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Grndate"))) Then
                m_Grndate = CDate(Reader.GetValue(Reader.GetOrdinal("Grndate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Suppliercode"))) Then
                ' CStr turns whatever the provider returns into text, so a numeric Suppliercode
                ' column would arrive as its string form.
                m_Suppliercode = CStr(Reader.GetValue(Reader.GetOrdinal("Suppliercode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage"))) Then
                ' CDbl converts Decimal or other numeric column types to Double, which can lose
                ' exactness for values with many decimal digits.
                m_Discountpercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Discountamount"))) Then
                m_Discountamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountamount")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount"))) Then
                m_ProductDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber"))) Then
                m_Invoicenumber = CStr(Reader.GetValue(Reader.GetOrdinal("Invoicenumber")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount"))) Then
                m_Invoiceamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Invoiceamount")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Invoicedate"))) Then
                m_Invoicedate = CDate(Reader.GetValue(Reader.GetOrdinal("Invoicedate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Duedate"))) Then
                m_Duedate = CDate(Reader.GetValue(Reader.GetOrdinal("Duedate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Grossamount"))) Then
                m_Grossamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Grossamount")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Netamount"))) Then
                m_Netamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Netamount")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Nettax"))) Then
                m_Nettax = CDbl(Reader.GetValue(Reader.GetOrdinal("Nettax")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Otherdebits"))) Then
                m_Otherdebits = CDbl(Reader.GetValue(Reader.GetOrdinal("Otherdebits")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Othercredits"))) Then
                m_Othercredits = CDbl(Reader.GetValue(Reader.GetOrdinal("Othercredits")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus"))) Then
                m_Invoicestatus = CStr(Reader.GetValue(Reader.GetOrdinal("Invoicestatus")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate"))) Then
                m_Cancelleddate = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Remarks"))) Then
                m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Transactiontime"))) Then
                m_Transactiontime = CDate(Reader.GetValue(Reader.GetOrdinal("Transactiontime")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("UserName"))) Then
                m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Usercancelled"))) Then
                m_Usercancelled = CStr(Reader.GetValue(Reader.GetOrdinal("Usercancelled")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime"))) Then
                m_Cancelledtime = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries"))) Then
                m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Totalitems"))) Then
                ' Totalitems uses the same CInt rounding, so a fractional value such as 4.5 in
                ' that column loads as 4.
                m_Totalitems = CInt(Reader.GetValue(Reader.GetOrdinal("Totalitems")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Totalquantity"))) Then
                m_Totalquantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Totalquantity")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Locationid"))) Then
                m_Locationid = CInt(Reader.GetValue(Reader.GetOrdinal("Locationid")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Rod"))) Then
                m_Rod = CDbl(Reader.GetValue(Reader.GetOrdinal("Rod")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Mode"))) Then
                m_Mode = CStr(Reader.GetValue(Reader.GetOrdinal("Mode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber"))) Then
                m_ModifyNumber = CInt(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ReturnType"))) Then
                ' CByte throws OverflowException for values outside 0 to 255. For example a
                ' ReturnType of 300 reaches the general Catch below, which closes the reader and
                ' rethrows.
                m_ReturnType = CByte(Reader.GetValue(Reader.GetOrdinal("ReturnType")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID"))) Then
                m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PaymentMode"))) Then
                ' CBool maps numeric zero to False and any other number to True. A string value
                ' must read "True" or "False", or the conversion throws.
                m_PaymentMode = CBool(Reader.GetValue(Reader.GetOrdinal("PaymentMode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag"))) Then
                ' TempSaveTag is loaded with CByte, so it has the same 0 to 255 limit as
                ' ReturnType and SeriesTransID.
                m_TempSaveTag = CByte(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag"))) Then
                ' DcSaveTag, TransItSaveTag, PoBased and TransactionValidity are loaded with
                ' CBool, with the same zero-is-False rule.
                m_DcSaveTag = CBool(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DivisionCode"))) Then
                m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag"))) Then
                m_TransItSaveTag = CBool(Reader.GetValue(Reader.GetOrdinal("TransItSaveTag")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransNo"))) Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty"))) Then
                ' TotalFreeQty and OverAllMargin are loaded with CDbl into Doubles, like the other
                ' amount and quantity columns.
                m_TotalFreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin"))) Then
                m_OverAllMargin = CDbl(Reader.GetValue(Reader.GetOrdinal("OverAllMargin")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PoBased"))) Then
                m_PoBased = CBool(Reader.GetValue(Reader.GetOrdinal("PoBased")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity"))) Then
                m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            ' As the last column read, POTransNo is assigned only if every earlier column was
            ' found and converted.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("POTransNo"))) Then
                m_POTransNo = CStr(Reader.GetValue(Reader.GetOrdinal("POTransNo")))
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the new exception is thrown, so after any failure the
            ' caller holds a closed reader and must not try to read further rows from it.
            Reader.Close()
            ' The original exception's message is placed into the text together with Me.Table, the
            ' name set in the constructors. The original exception is not attached as an inner
            ' exception.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error in CInt, CDate or CByte, also closes
            ' the reader before leaving.
            Reader.Close()
            ' The same exception object is thrown again unchanged, so callers see the original
            ' type, such as InvalidCastException or OverflowException, and not an
            ' ApplicationException.
            Throw ex
        End Try
    End Sub
#End Region
End Class
