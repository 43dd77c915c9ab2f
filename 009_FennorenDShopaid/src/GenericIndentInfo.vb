' Maps one row of the IndentInformation table onto typed members and records which members a
' caller has changed. A row enters through SetFieldValuesToFieldMembers, which copies each
' non-null column straight into its backing field and marks nothing as changed. Each property
' setter stores the new value, writes the field name into DirtyFields and puts the value into
' AssignmentParams under an "@param_" key, so the pending change is kept in those two inherited
' collections. Every getter and setter first checks IsAffected and throws
' NoCurrentIndentInfoException while it is True. A setter also refuses a field whose "@param_" key
' is already in ExpressionParams.
Imports System
Imports System.Data
Imports System.Exception

''' <summary>
''' Declared MustInherit, so it is only used through a derived class, and both constructors are
''' Protected to match. Serializable marks the m_ fields below for runtime serialization along with
''' whatever the base carries.
''' </summary>
<Serializable()> Public MustInherit Class GenericIndentInfo : Inherits GenericWrapper

#Region "Field Member Declarations..."
    ''' <summary>
    ''' Backing fields, one per column, named after the column with an m_ prefix. They start at
    ''' their type defaults (0, 0.0, Nothing, DateTime.MinValue, False) and keep those until a
    ''' non-null column or a setter writes them.
    ''' </summary>
    Private m_Ponumber As Integer
    ''' <summary>
    ''' A DateTime cannot hold a null, so a row whose Podate column is null leaves this at its
    ''' earlier value, which is DateTime.MinValue on a fresh instance.
    ''' </summary>
    Private m_Podate As DateTime
    Private m_Grnnumber As Integer
    Private m_Grndate As DateTime
    ''' <summary>
    ''' String fields can stay Nothing when the column is null. Code that reads Suppliercode should
    ''' allow for Nothing as well as an empty string.
    ''' </summary>
    Private m_Suppliercode As String
    Private m_Discountpercentage As Double
    Private m_Discountamount As Double
    Private m_Invoicenumber As String
    Private m_Invoiceamount As Double
    Private m_Invoicedate As DateTime
    Private m_Duedate As DateTime
    Private m_Grossamount As Double
    Private m_Netamount As Double
    Private m_Nettax As Double
    Private m_Otherdebits As Double
    Private m_Othercredits As Double
    Private m_Producttype As Integer
    Private m_Itemsreceived As Integer
    Private m_Invoicestatus As String
    Private m_Cancelleddate As DateTime
    Private m_Remarks As String
    ''' <summary>
    ''' Defaults to False, so a null Returntag column reads back the same as a stored False.
    ''' </summary>
    Private m_Returntag As Boolean
    Private m_Transactiontime As DateTime
    Private m_Invoicetype As Integer
    Private m_UserName As String
    Private m_Usercancelled As String
    Private m_Cancelledtime As DateTime
    Private m_Paymentmode As Integer
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    Private m_Locationid As Integer
    Private m_Taxpayable As Double
    Private m_Secondarylocation As Integer
    Private m_Rod As Double
    ''' <summary>
    ''' Last of the mapped fields. A new column needs a field here, a property below and a matching
    ''' block in SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_Mode As String
#End Region
#Region "Imported Class Property Declarations..."
    ''' <summary>
    ''' Every property in this region follows one pattern, shown here in full. The getter returns
    ''' the backing field. The setter rejects the write when an expression is already bound to the
    ''' same column. Otherwise it stores the value and records it in DirtyFields and
    ''' AssignmentParams.
    ''' </summary>
    Public Property Ponumber As Integer
        Get
            ' While IsAffected is True, a read throws instead of returning whatever m_Ponumber
            ' still holds.
            If Me.IsAffected = False Then
                Return m_Ponumber
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                ' Runs before any state changes, so when ExpressionFoundException is thrown,
                ' m_Ponumber, DirtyFields and AssignmentParams all stay as they were. A column
                ' therefore takes either an expression or a plain value, never both.
                If ExpressionParams.ContainsKey("@param_Ponumber") Then
                    Throw New ExpressionFoundException("Ponumber")
                Else
                    ' Sets the field first and records it second. For example, setting Ponumber =
                    ' 1042 leaves m_Ponumber = 1042, DirtyFields("Ponumber") = "Ponumber" and
                    ' AssignmentParams("@param_Ponumber") = 1042. Setting it again writes under
                    ' the same two keys.
                    m_Ponumber = Value
                    ' DirtyFields is keyed by the bare property name, while AssignmentParams uses
                    ' the "@param_" prefix. Both spellings must match the column name exactly,
                    ' because the ExpressionParams check also uses the prefixed form.
                    DirtyFields("Ponumber") = "Ponumber"
                    AssignmentParams.Item("@param_Ponumber") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The full DateTime value, including the time of day, is stored and queued. The setter applies
    ''' no range check.
    ''' </summary>
    Public Property Podate As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_Podate
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Podate") Then
                    Throw New ExpressionFoundException("Podate")
                Else
                    m_Podate = Value
                    DirtyFields("Podate") = "Podate"
                    AssignmentParams.Item("@param_Podate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is accepted, including zero and negative values. The setter does not check the
    ''' number against Ponumber or any other field.
    ''' </summary>
    Public Property Grnnumber As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Grnnumber
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    Throw New ExpressionFoundException("Grnnumber")
                Else
                    m_Grnnumber = Value
                    DirtyFields("Grnnumber") = "Grnnumber"
                    AssignmentParams.Item("@param_Grnnumber") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Grndate As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_Grndate
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Grndate") Then
                    Throw New ExpressionFoundException("Grndate")
                Else
                    m_Grndate = Value
                    DirtyFields("Grndate") = "Grndate"
                    AssignmentParams.Item("@param_Grndate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The string is stored as given, including Nothing, with no trimming or length check. Any
    ''' limit the column has is met or broken only when the row is written.
    ''' </summary>
    Public Property Suppliercode As String
        Get
            If Me.IsAffected = False Then
                Return m_Suppliercode
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Suppliercode") Then
                    Throw New ExpressionFoundException("Suppliercode")
                Else
                    m_Suppliercode = Value
                    DirtyFields("Suppliercode") = "Suppliercode"
                    AssignmentParams.Item("@param_Suppliercode") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting the percentage does not recompute Discountamount, and setting the amount does not
    ''' touch this. Setting 10 here leaves Discountamount at whatever it held.
    ''' </summary>
    Public Property Discountpercentage As Double
        Get
            If Me.IsAffected = False Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
                    Throw New ExpressionFoundException("Discountpercentage")
                Else
                    m_Discountpercentage = Value
                    DirtyFields("Discountpercentage") = "Discountpercentage"
                    AssignmentParams.Item("@param_Discountpercentage") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Independent of Discountpercentage. A caller that changes one of the pair must set the other
    ''' itself if both should agree.
    ''' </summary>
    Public Property Discountamount As Double
        Get
            If Me.IsAffected = False Then
                Return m_Discountamount
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                Else
                    m_Discountamount = Value
                    DirtyFields("Discountamount") = "Discountamount"
                    AssignmentParams.Item("@param_Discountamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Invoicenumber is a String, while Ponumber and Grnnumber are Integers. Values such as leading
    ''' zeros survive here but not in the Integer fields.
    ''' </summary>
    Public Property Invoicenumber As String
        Get
            If Me.IsAffected = False Then
                Return m_Invoicenumber
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Invoicenumber") Then
                    Throw New ExpressionFoundException("Invoicenumber")
                Else
                    m_Invoicenumber = Value
                    DirtyFields("Invoicenumber") = "Invoicenumber"
                    AssignmentParams.Item("@param_Invoicenumber") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as a Double with no rounding. Amounts like 0.1 keep binary floating-point error when
    ''' they are summed elsewhere.
    ''' </summary>
    Public Property Invoiceamount As Double
        Get
            If Me.IsAffected = False Then
                Return m_Invoiceamount
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Invoiceamount") Then
                    Throw New ExpressionFoundException("Invoiceamount")
                Else
                    m_Invoiceamount = Value
                    DirtyFields("Invoiceamount") = "Invoiceamount"
                    AssignmentParams.Item("@param_Invoiceamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Not checked against Duedate or Podate. A due date earlier than the invoice date is accepted.
    ''' </summary>
    Public Property Invoicedate As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_Invoicedate
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Invoicedate") Then
                    Throw New ExpressionFoundException("Invoicedate")
                Else
                    m_Invoicedate = Value
                    DirtyFields("Invoicedate") = "Invoicedate"
                    AssignmentParams.Item("@param_Invoicedate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like the other DateTime properties, this cannot be set to a null. Leaving a column unset
    ''' means never calling this setter, so it never enters DirtyFields.
    ''' </summary>
    Public Property Duedate As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_Duedate
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Duedate") Then
                    Throw New ExpressionFoundException("Duedate")
                Else
                    m_Duedate = Value
                    DirtyFields("Duedate") = "Duedate"
                    AssignmentParams.Item("@param_Duedate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' None of the amount properties (Grossamount, Netamount, Nettax, Taxpayable, Otherdebits,
    ''' Othercredits, Rod) derives any other. Each holds only what was loaded or last assigned.
    ''' </summary>
    Public Property Grossamount As Double
        Get
            If Me.IsAffected = False Then
                Return m_Grossamount
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Grossamount") Then
                    Throw New ExpressionFoundException("Grossamount")
                Else
                    m_Grossamount = Value
                    DirtyFields("Grossamount") = "Grossamount"
                    AssignmentParams.Item("@param_Grossamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Netamount is not computed from Grossamount and the discounts. Setting Grossamount = 500
    ''' leaves Netamount unchanged.
    ''' </summary>
    Public Property Netamount As Double
        Get
            If Me.IsAffected = False Then
                Return m_Netamount
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Netamount") Then
                    Throw New ExpressionFoundException("Netamount")
                Else
                    m_Netamount = Value
                    DirtyFields("Netamount") = "Netamount"
                    AssignmentParams.Item("@param_Netamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nettax and Taxpayable are separate fields with separate keys. Writing one never updates the
    ''' other.
    ''' </summary>
    Public Property Nettax As Double
        Get
            If Me.IsAffected = False Then
                Return m_Nettax
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Nettax") Then
                    Throw New ExpressionFoundException("Nettax")
                Else
                    m_Nettax = Value
                    DirtyFields("Nettax") = "Nettax"
                    AssignmentParams.Item("@param_Nettax") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Negative values are stored as given. The setter does not enforce which sign a debit or
    ''' credit uses.
    ''' </summary>
    Public Property Otherdebits As Double
        Get
            If Me.IsAffected = False Then
                Return m_Otherdebits
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Otherdebits") Then
                    Throw New ExpressionFoundException("Otherdebits")
                Else
                    m_Otherdebits = Value
                    DirtyFields("Otherdebits") = "Otherdebits"
                    AssignmentParams.Item("@param_Otherdebits") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same independence as Otherdebits. Each is tracked under its own DirtyFields and
    ''' AssignmentParams key.
    ''' </summary>
    Public Property Othercredits As Double
        Get
            If Me.IsAffected = False Then
                Return m_Othercredits
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Othercredits") Then
                    Throw New ExpressionFoundException("Othercredits")
                Else
                    m_Othercredits = Value
                    DirtyFields("Othercredits") = "Othercredits"
                    AssignmentParams.Item("@param_Othercredits") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer code taken as given. No set of allowed values is checked here.
    ''' </summary>
    Public Property Producttype As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Producttype
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Producttype") Then
                    Throw New ExpressionFoundException("Producttype")
                Else
                    m_Producttype = Value
                    DirtyFields("Producttype") = "Producttype"
                    AssignmentParams.Item("@param_Producttype") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Itemsreceived is not compared with Totalitems, so a value larger than the total is accepted.
    ''' </summary>
    Public Property Itemsreceived As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Itemsreceived
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Itemsreceived") Then
                    Throw New ExpressionFoundException("Itemsreceived")
                Else
                    m_Itemsreceived = Value
                    DirtyFields("Itemsreceived") = "Itemsreceived"
                    AssignmentParams.Item("@param_Itemsreceived") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any string is accepted as a status. Nothing here ties a status value to Cancelleddate or
    ''' Usercancelled being set.
    ''' </summary>
    Public Property Invoicestatus As String
        Get
            If Me.IsAffected = False Then
                Return m_Invoicestatus
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Invoicestatus") Then
                    Throw New ExpressionFoundException("Invoicestatus")
                Else
                    m_Invoicestatus = Value
                    DirtyFields("Invoicestatus") = "Invoicestatus"
                    AssignmentParams.Item("@param_Invoicestatus") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cancelleddate and Cancelledtime are separate fields. Setting one does not fill in or adjust
    ''' the other.
    ''' </summary>
    Public Property Cancelleddate As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_Cancelleddate
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
                    Throw New ExpressionFoundException("Cancelleddate")
                Else
                    m_Cancelleddate = Value
                    DirtyFields("Cancelleddate") = "Cancelleddate"
                    AssignmentParams.Item("@param_Cancelleddate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text taken as given. Remarks passes through the same ExpressionParams check as the
    ''' numeric fields.
    ''' </summary>
    Public Property Remarks As String
        Get
            If Me.IsAffected = False Then
                Return m_Remarks
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams.Item("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as a Boolean. Once assigned, both True and False count as changes and are recorded in
    ''' DirtyFields.
    ''' </summary>
    Public Property Returntag As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_Returntag
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Returntag") Then
                    Throw New ExpressionFoundException("Returntag")
                Else
                    m_Returntag = Value
                    DirtyFields("Returntag") = "Returntag"
                    AssignmentParams.Item("@param_Returntag") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter does not stamp the current time. Transactiontime changes only when a caller
    ''' assigns it or a row is loaded.
    ''' </summary>
    Public Property Transactiontime As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    Throw New ExpressionFoundException("Transactiontime")
                Else
                    m_Transactiontime = Value
                    DirtyFields("Transactiontime") = "Transactiontime"
                    AssignmentParams.Item("@param_Transactiontime") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer code like Producttype and Paymentmode, taken without a range check.
    ''' </summary>
    Public Property Invoicetype As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Invoicetype
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Invoicetype") Then
                    Throw New ExpressionFoundException("Invoicetype")
                Else
                    m_Invoicetype = Value
                    DirtyFields("Invoicetype") = "Invoicetype"
                    AssignmentParams.Item("@param_Invoicetype") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Independent of Usercancelled. Each name field is tracked under its own key.
    ''' </summary>
    Public Property UserName As String
        Get
            If Me.IsAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams.Item("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting a name here does not set Cancelleddate or Cancelledtime. A caller recording a
    ''' cancellation must assign each field it needs.
    ''' </summary>
    Public Property Usercancelled As String
        Get
            If Me.IsAffected = False Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then
                    Throw New ExpressionFoundException("Usercancelled")
                Else
                    m_Usercancelled = Value
                    DirtyFields("Usercancelled") = "Usercancelled"
                    AssignmentParams.Item("@param_Usercancelled") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shares only its DateTime type with Cancelleddate. Both must be assigned if both should
    ''' record the cancellation.
    ''' </summary>
    Public Property Cancelledtime As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
                    Throw New ExpressionFoundException("Cancelledtime")
                Else
                    m_Cancelledtime = Value
                    DirtyFields("Cancelledtime") = "Cancelledtime"
                    AssignmentParams.Item("@param_Cancelledtime") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No check links Paymentmode to Duedate or any amount field.
    ''' </summary>
    Public Property Paymentmode As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Paymentmode
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Paymentmode") Then
                    Throw New ExpressionFoundException("Paymentmode")
                Else
                    m_Paymentmode = Value
                    DirtyFields("Paymentmode") = "Paymentmode"
                    AssignmentParams.Item("@param_Paymentmode") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Not recounted from any item list, so the stored count is whatever was last loaded or
    ''' assigned.
    ''' </summary>
    Public Property Totalitems As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Totalitems
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Totalitems") Then
                    Throw New ExpressionFoundException("Totalitems")
                Else
                    m_Totalitems = Value
                    DirtyFields("Totalitems") = "Totalitems"
                    AssignmentParams.Item("@param_Totalitems") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Double, which allows fractional quantities, while Totalitems is an Integer.
    ''' </summary>
    Public Property Totalquantity As Double
        Get
            If Me.IsAffected = False Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then
                    Throw New ExpressionFoundException("Totalquantity")
                Else
                    m_Totalquantity = Value
                    DirtyFields("Totalquantity") = "Totalquantity"
                    AssignmentParams.Item("@param_Totalquantity") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Locationid and Secondarylocation are separate Integers. Neither setter checks that they
    ''' differ.
    ''' </summary>
    Public Property Locationid As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Locationid
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    m_Locationid = Value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams.Item("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Taxpayable is independent of Nettax, as noted for the amount group.
    ''' </summary>
    Public Property Taxpayable As Double
        Get
            If Me.IsAffected = False Then
                Return m_Taxpayable
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Taxpayable") Then
                    Throw New ExpressionFoundException("Taxpayable")
                Else
                    m_Taxpayable = Value
                    DirtyFields("Taxpayable") = "Taxpayable"
                    AssignmentParams.Item("@param_Taxpayable") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Accepts any Integer, including one equal to Locationid.
    ''' </summary>
    Public Property Secondarylocation As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Secondarylocation
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Secondarylocation") Then
                    Throw New ExpressionFoundException("Secondarylocation")
                Else
                    m_Secondarylocation = Value
                    DirtyFields("Secondarylocation") = "Secondarylocation"
                    AssignmentParams.Item("@param_Secondarylocation") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rod is a Double like the amount fields and is derived from none of them.
    ''' </summary>
    Public Property Rod As Double
        Get
            If Me.IsAffected = False Then
                Return m_Rod
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rod") Then
                    Throw New ExpressionFoundException("Rod")
                Else
                    m_Rod = Value
                    DirtyFields("Rod") = "Rod"
                    AssignmentParams.Item("@param_Rod") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Mode is the last mapped property. Like every other property, it throws while IsAffected is
    ''' True.
    ''' </summary>
    Public Property Mode As String
        Get
            If Me.IsAffected = False Then
                Return m_Mode
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Mode") Then
                    Throw New ExpressionFoundException("Mode")
                Else
                    m_Mode = Value
                    DirtyFields("Mode") = "Mode"
                    AssignmentParams.Item("@param_Mode") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so the base constructor runs before the
    ''' table name is set. Code in the derived class sees "IndentInformation" from the point its own
    ''' constructor body starts.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "IndentInformation"
    End Sub
    ''' <summary>
    ''' Passes Condition and False as the base constructor's extra arguments, then sets Table in the
    ''' same order as the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                        ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Condition, Connection, Transaction, False)
        Me.Table = "IndentInformation"
    End Sub
    ''' <summary>
    ''' Reads the reader's current row, so Read must already have returned True. Each column is
    ''' found by name, so column order does not matter, but a missing column makes GetOrdinal throw.
    ''' The method writes the m_ fields directly and bypasses the setters. It therefore skips the
    ''' IsAffected and ExpressionParams checks and adds nothing to DirtyFields or AssignmentParams.
    ''' A freshly loaded row starts with no changes recorded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A null column is skipped, so the field keeps its earlier value rather than being
            ' reset. Reusing an instance for a second row can carry values over from the first
            ' wherever the second row has nulls.
            If Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) = False Then
                ' CInt rounds to the nearest even number on a tie, so a column value of 7.5 loads
                ' as 8 and 6.5 loads as 6. A numeric string such as "12" is parsed.
                m_Ponumber = CInt(Reader.GetValue(Reader.GetOrdinal("Ponumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Podate")) = False Then
                ' CDate converts a DateTime value directly. A string value is parsed using the
                ' current culture's date format.
                m_Podate = CDate(Reader.GetValue(Reader.GetOrdinal("Podate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) = False Then
                m_Grnnumber = CInt(Reader.GetValue(Reader.GetOrdinal("Grnnumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Grndate")) = False Then
                m_Grndate = CDate(Reader.GetValue(Reader.GetOrdinal("Grndate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) = False Then
                ' CStr turns a non-string column into its text form. A numeric supplier code 501
                ' would load as "501".
                m_Suppliercode = CStr(Reader.GetValue(Reader.GetOrdinal("Suppliercode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) = False Then
                ' CDbl widens a Decimal column to Double, so a value with more significant digits
                ' than a Double holds is rounded on load.
                m_Discountpercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) = False Then
                m_Discountamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountamount")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) = False Then
                ' Loaded as text without trimming, so trailing spaces from a fixed-width column
                ' stay in m_Invoicenumber.
                m_Invoicenumber = CStr(Reader.GetValue(Reader.GetOrdinal("Invoicenumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) = False Then
                m_Invoiceamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Invoiceamount")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) = False Then
                ' Like every DateTime column, a null here leaves m_Invoicedate unchanged rather
                ' than clearing it.
                m_Invoicedate = CDate(Reader.GetValue(Reader.GetOrdinal("Invoicedate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Duedate")) = False Then
                m_Duedate = CDate(Reader.GetValue(Reader.GetOrdinal("Duedate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) = False Then
                m_Grossamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Grossamount")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Netamount")) = False Then
                m_Netamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Netamount")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Nettax")) = False Then
                m_Nettax = CDbl(Reader.GetValue(Reader.GetOrdinal("Nettax")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) = False Then
                m_Otherdebits = CDbl(Reader.GetValue(Reader.GetOrdinal("Otherdebits")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) = False Then
                m_Othercredits = CDbl(Reader.GetValue(Reader.GetOrdinal("Othercredits")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Producttype")) = False Then
                ' Uses the same CInt rounding as Ponumber if the column holds a fractional type.
                m_Producttype = CInt(Reader.GetValue(Reader.GetOrdinal("Producttype")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Itemsreceived")) = False Then
                m_Itemsreceived = CInt(Reader.GetValue(Reader.GetOrdinal("Itemsreceived")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) = False Then
                m_Invoicestatus = CStr(Reader.GetValue(Reader.GetOrdinal("Invoicestatus")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) = False Then
                m_Cancelleddate = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then
                m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Returntag")) = False Then
                ' CBool maps any nonzero number to True and zero to False. A string must read
                ' "True" or "False", or the conversion throws and ends the load at this column.
                m_Returntag = CBool(Reader.GetValue(Reader.GetOrdinal("Returntag")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) = False Then
                ' The full stored value, including the time of day, is kept.
                m_Transactiontime = CDate(Reader.GetValue(Reader.GetOrdinal("Transactiontime")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Invoicetype")) = False Then
                m_Invoicetype = CInt(Reader.GetValue(Reader.GetOrdinal("Invoicetype")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then
                m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) = False Then
                m_Usercancelled = CStr(Reader.GetValue(Reader.GetOrdinal("Usercancelled")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) = False Then
                m_Cancelledtime = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Paymentmode")) = False Then
                m_Paymentmode = CInt(Reader.GetValue(Reader.GetOrdinal("Paymentmode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) = False Then
                m_Totalitems = CInt(Reader.GetValue(Reader.GetOrdinal("Totalitems")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) = False Then
                ' Loaded with CDbl, so an integer column of 12 becomes 12.0.
                m_Totalquantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Totalquantity")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Locationid")) = False Then
                m_Locationid = CInt(Reader.GetValue(Reader.GetOrdinal("Locationid")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Taxpayable")) = False Then
                m_Taxpayable = CDbl(Reader.GetValue(Reader.GetOrdinal("Taxpayable")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Secondarylocation")) = False Then
                m_Secondarylocation = CInt(Reader.GetValue(Reader.GetOrdinal("Secondarylocation")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Rod")) = False Then
                ' Same null rule as the amounts above it. A null Rod leaves the previous value,
                ' which is 0.0 on a new instance.
                m_Rod = CDbl(Reader.GetValue(Reader.GetOrdinal("Rod")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Mode")) = False Then
                ' Last column read. After this, every non-null column of the row has been copied.
                m_Mode = CStr(Reader.GetValue(Reader.GetOrdinal("Mode")))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
