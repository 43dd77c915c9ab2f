Option Strict On
Option Explicit On
Option Infer Off
Imports System.Reflection

''' <summary>
''' SerializableAttribute is not inherited, so each derived class needs its own attribute before its
''' instances can go through formatter serialization. The attribute here covers the m_ fields
''' declared in this class.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSalesOrderHeader : Inherits Fennoren.GenericWrapper

#Region " Declarations "

    ''' <summary>
    ''' Like every String member here, this starts as Nothing. A NULL OrderNumber column leaves it
    ''' Nothing, or at the previous row's value, so code that reads the property must handle
    ''' Nothing.
    ''' </summary>
    Private m_OrderNumber As String
    Public Property OrderNumber() As String
        Get
            ' While isAffected is True, both the getter and the setter throw
            ' NoCurrentSalesOrderHeaderException, so no property can be read or written in
            ' that state. The getter never looks at ExpressionParams. It returns the last
            ' loaded or assigned value even when an expression is queued for the field.
            If isAffected = False Then
                Return m_OrderNumber
            Else
                ' The exception carries no field name, unlike ExpressionFoundException, so the
                ' caller cannot tell from it which property was touched. The same exception comes
                ' from every getter and setter in this class.
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                ' This check runs before anything is stored. A refused assignment leaves the
                ' member, DirtyFields and AssignmentParams exactly as they were. A field that
                ' already has an entry in ExpressionParams cannot also take a plain value.
                If ExpressionParams.ContainsKey("@param_OrderNumber") Then Throw New Fennoren.ExpressionFoundException("OrderNumber")
                ' The new value is not compared with the old one. Assigning the value the
                ' field already holds still marks it dirty and records a parameter.
                m_OrderNumber = Value
                ' DirtyFields is used as a set keyed by field name. The indexer overwrites, so
                ' setting the same property twice leaves a single entry.
                DirtyFields("OrderNumber") = "OrderNumber"
                ' The indexer overwrites any earlier value, so only the last assignment made
                ' before saving is kept for this field.
                AssignmentParams.Item("@param_OrderNumber") = Value
            Else
                ' The throw comes before any member, dirty mark or parameter is written, so a
                ' refused assignment leaves the object unchanged.
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' On a fresh instance this Integer reads 0 until it is loaded or set. A NULL column also
    ''' leaves it at 0, or at its previous value, so 0 cannot be told apart from "no value". The
    ''' same holds for every Integer property below.
    ''' </summary>
    Private m_CustomerCode As Integer
    ''' <summary>
    ''' Like every Integer property here, CustomerCode accepts any value, negatives included. No
    ''' range or existence check runs before the value is stored and recorded.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If isAffected = False Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                ' The exception receives the bare name "CustomerCode", while the lookup uses
                ' "@param_CustomerCode". If the property is renamed, both spellings must change
                ' together.
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New Fennoren.ExpressionFoundException("CustomerCode")
                m_CustomerCode = Value
                DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams.Item("@param_CustomerCode") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' This field is loaded from the SalesRepCode column by the same Integer conversion as
    ''' CustomerCode. The two codes are stored independently, and nothing here checks one against
    ''' the other.
    ''' </summary>
    Private m_SalesRepCode As Integer
    Public Property SalesRepCode() As Integer
        Get
            If isAffected = False Then
                Return m_SalesRepCode
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_SalesRepCode") Then Throw New Fennoren.ExpressionFoundException("SalesRepCode")
                ' The member is written before the dirty mark and the parameter. If either later
                ' indexer assignment throws, the getter already returns the new value even though
                ' the change was not fully recorded.
                m_SalesRepCode = Value
                DirtyFields("SalesRepCode") = "SalesRepCode"
                AssignmentParams.Item("@param_SalesRepCode") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' A DateTime property that was never loaded, or whose column was NULL, reads
    ''' DateTime.MinValue rather than Nothing. The same holds for every DateTime property below.
    ''' </summary>
    Private m_OrderDate As DateTime
    ''' <summary>
    ''' The setter keeps the whole DateTime it receives, including the time of day. A value whose
    ''' time part is 14:30 is stored and recorded with 14:30, because nothing cuts it down to a
    ''' date.
    ''' </summary>
    Public Property OrderDate() As DateTime
        Get
            If isAffected = False Then
                Return m_OrderDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                ' Nothing compares OrderDate with DeliveryDate, ReferenceDate or ShiftDate, so any
                ' combination of dates is accepted.
                If ExpressionParams.ContainsKey("@param_OrderDate") Then Throw New Fennoren.ExpressionFoundException("OrderDate")
                m_OrderDate = Value
                DirtyFields("OrderDate") = "OrderDate"
                AssignmentParams.Item("@param_OrderDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_DeliveryDate As DateTime
    ''' <summary>
    ''' DeliveryDate may be set earlier than OrderDate. No ordering between the date properties is
    ''' checked when they are set or loaded.
    ''' </summary>
    Public Property DeliveryDate() As DateTime
        Get
            If isAffected = False Then
                Return m_DeliveryDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_DeliveryDate") Then Throw New Fennoren.ExpressionFoundException("DeliveryDate")
                m_DeliveryDate = Value
                DirtyFields("DeliveryDate") = "DeliveryDate"
                AssignmentParams.Item("@param_DeliveryDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_UserName As String
    ''' <summary>
    ''' UserName accepts Nothing. The setter stores it, marks the field dirty and records Nothing as
    ''' the parameter value, and the getter then returns Nothing.
    ''' </summary>
    Public Property UserName() As String
        Get
            If isAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New Fennoren.ExpressionFoundException("UserName")
                ' Strings are stored as given, with no trimming and no length check. A value such
                ' as "  abc " keeps its spaces in both the member and the recorded parameter.
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams.Item("@param_UserName") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_Status As Integer
    ''' <summary>
    ''' Status is a plain Integer. No set of allowed values is checked here, so any number is stored
    ''' and recorded as it stands.
    ''' </summary>
    Public Property Status() As Integer
        Get
            If isAffected = False Then
                Return m_Status
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_Status") Then Throw New Fennoren.ExpressionFoundException("Status")
                m_Status = Value
                DirtyFields("Status") = "Status"
                AssignmentParams.Item("@param_Status") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' The value is stored exactly as given. Nothing in this class recomputes it from
    ''' TotalItems, TotalQty or the discount fields. As a Double it holds amounts only
    ''' approximately; for example, 0.1 + 0.2 gives 0.30000000000000004.
    ''' </summary>
    Private m_TotalOrderValue As Double
    ''' <summary>
    ''' Double also holds NaN and the two infinities. The setter stores and records them without any
    ''' check, and the getter returns them unchanged.
    ''' </summary>
    Public Property TotalOrderValue() As Double
        Get
            If isAffected = False Then
                Return m_TotalOrderValue
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_TotalOrderValue") Then Throw New Fennoren.ExpressionFoundException("TotalOrderValue")
                m_TotalOrderValue = Value
                DirtyFields("TotalOrderValue") = "TotalOrderValue"
                ' The parameter receives the same Double that was stored, so any representation
                ' error in the value is carried into the recorded parameter too.
                AssignmentParams.Item("@param_TotalOrderValue") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' TotalItems is a Double, like TotalQty, so a value read from the database keeps any
    ''' fractional part instead of being rounded to a whole count.
    ''' </summary>
    Private m_TotalItems As Double
    Public Property TotalItems() As Double
        Get
            If isAffected = False Then
                Return m_TotalItems
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then Throw New Fennoren.ExpressionFoundException("TotalItems")
                ' Nothing keeps TotalItems consistent with TotalQty or with TotalOrderValue. Each
                ' must be set on its own.
                m_TotalItems = Value
                DirtyFields("TotalItems") = "TotalItems"
                AssignmentParams.Item("@param_TotalItems") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_TotalQty As Double
    ''' <summary>
    ''' TotalQty is independent of TotalItems. Setting TotalQty to 7.5, for example, marks only
    ''' "TotalQty" dirty and leaves TotalItems, its member and its parameter untouched.
    ''' </summary>
    Public Property TotalQty() As Double
        Get
            If isAffected = False Then
                Return m_TotalQty
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_TotalQty") Then Throw New Fennoren.ExpressionFoundException("TotalQty")
                m_TotalQty = Value
                DirtyFields("TotalQty") = "TotalQty"
                AssignmentParams.Item("@param_TotalQty") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_OrderMode As Integer
    ''' <summary>
    ''' OrderMode, like PaymentMode and DeliveryType, is a bare Integer with no checked set of
    ''' values.
    ''' </summary>
    Public Property OrderMode() As Integer
        Get
            If isAffected = False Then
                Return m_OrderMode
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderMode") Then Throw New Fennoren.ExpressionFoundException("OrderMode")
                m_OrderMode = Value
                DirtyFields("OrderMode") = "OrderMode"
                AssignmentParams.Item("@param_OrderMode") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_ReferenceNo As String
    ''' <summary>
    ''' ReferenceNo and ReferenceDate are set separately. Assigning one never marks the other dirty,
    ''' so a save can carry a new number with the old date.
    ''' </summary>
    Public Property ReferenceNo() As String
        Get
            If isAffected = False Then
                Return m_ReferenceNo
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReferenceNo") Then Throw New Fennoren.ExpressionFoundException("ReferenceNo")
                m_ReferenceNo = Value
                DirtyFields("ReferenceNo") = "ReferenceNo"
                AssignmentParams.Item("@param_ReferenceNo") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_ReferenceDate As DateTime
    ''' <summary>
    ''' ReferenceDate is loaded from its own column by the same DateTime conversion as the other
    ''' date fields. A NULL there leaves DateTime.MinValue on a fresh instance.
    ''' </summary>
    Public Property ReferenceDate() As DateTime
        Get
            If isAffected = False Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then Throw New Fennoren.ExpressionFoundException("ReferenceDate")
                m_ReferenceDate = Value
                DirtyFields("ReferenceDate") = "ReferenceDate"
                AssignmentParams.Item("@param_ReferenceDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' A Boolean property that was never loaded, or whose column was NULL, reads False. The
    ''' same holds for every Boolean property below.
    ''' </summary>
    Private m_TransactionValidity As Boolean
    ''' <summary>
    ''' The setter records the Boolean exactly as given. Nothing here derives TransactionValidity
    ''' from Status, IsProcessed or any other field.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If isAffected = False Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New Fennoren.ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams.Item("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' This field is loaded by the same Boolean conversion as TransactionValidity, so a numeric
    ''' column value of 2 loads as True.
    ''' </summary>
    Private m_IsProcessed As Boolean
    Public Property IsProcessed() As Boolean
        Get
            If isAffected = False Then
                Return m_IsProcessed
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsProcessed") Then Throw New Fennoren.ExpressionFoundException("IsProcessed")
                m_IsProcessed = Value
                DirtyFields("IsProcessed") = "IsProcessed"
                AssignmentParams.Item("@param_IsProcessed") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' The setter stores the count it is given. Nothing in this class increments PrintCount.
    ''' </summary>
    Private m_PrintCount As Integer
    Public Property PrintCount() As Integer
        Get
            If isAffected = False Then
                Return m_PrintCount
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New Fennoren.ExpressionFoundException("PrintCount")
                ' A lower count is accepted as readily as a higher one. Setting 3 and then 1
                ' leaves 1 stored and recorded.
                m_PrintCount = Value
                DirtyFields("PrintCount") = "PrintCount"
                AssignmentParams.Item("@param_PrintCount") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_LastBillNumber As String
    ''' <summary>
    ''' LastBillNumber and LastBillDate are independent properties, and setting either one leaves
    ''' the other, and its dirty mark, unchanged.
    ''' </summary>
    Public Property LastBillNumber() As String
        Get
            If isAffected = False Then
                Return m_LastBillNumber
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastBillNumber") Then Throw New Fennoren.ExpressionFoundException("LastBillNumber")
                m_LastBillNumber = Value
                DirtyFields("LastBillNumber") = "LastBillNumber"
                AssignmentParams.Item("@param_LastBillNumber") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_LastBillDate As DateTime
    Public Property LastBillDate() As DateTime
        Get
            If isAffected = False Then
                Return m_LastBillDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastBillDate") Then Throw New Fennoren.ExpressionFoundException("LastBillDate")
                m_LastBillDate = Value
                DirtyFields("LastBillDate") = "LastBillDate"
                AssignmentParams.Item("@param_LastBillDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_IsDownloaded As Boolean
    ''' <summary>
    ''' Setting IsDownloaded to True does not fill DownloadedBy or DownloadedOn. Each of the three
    ''' must be assigned on its own to be saved.
    ''' </summary>
    Public Property IsDownloaded() As Boolean
        Get
            If isAffected = False Then
                Return m_IsDownloaded
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsDownloaded") Then Throw New Fennoren.ExpressionFoundException("IsDownloaded")
                m_IsDownloaded = Value
                DirtyFields("IsDownloaded") = "IsDownloaded"
                AssignmentParams.Item("@param_IsDownloaded") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_DownloadedBy As String
    ''' <summary>
    ''' DownloadedBy is a free String, and nothing compares it with UserName.
    ''' </summary>
    Public Property DownloadedBy() As String
        Get
            If isAffected = False Then
                Return m_DownloadedBy
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_DownloadedBy") Then Throw New Fennoren.ExpressionFoundException("DownloadedBy")
                m_DownloadedBy = Value
                DirtyFields("DownloadedBy") = "DownloadedBy"
                AssignmentParams.Item("@param_DownloadedBy") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_DownloadedOn As DateTime
    Public Property DownloadedOn() As DateTime
        Get
            If isAffected = False Then
                Return m_DownloadedOn
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_DownloadedOn") Then Throw New Fennoren.ExpressionFoundException("DownloadedOn")
                m_DownloadedOn = Value
                DirtyFields("DownloadedOn") = "DownloadedOn"
                AssignmentParams.Item("@param_DownloadedOn") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_Remarks As String
    ''' <summary>
    ''' Remarks takes any String, including Nothing and the empty string. No length limit is applied
    ''' before it is recorded.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If isAffected = False Then
                Return m_Remarks
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New Fennoren.ExpressionFoundException("Remarks")
                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_CustomerName As String
    ''' <summary>
    ''' CustomerName, Address, City, Phone and PinCode are stored on the order itself. Changing
    ''' CustomerCode does not refresh them, so they keep whatever values were loaded or set.
    ''' </summary>
    Public Property CustomerName() As String
        Get
            If isAffected = False Then
                Return m_CustomerName
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_CustomerName") Then Throw New Fennoren.ExpressionFoundException("CustomerName")
                m_CustomerName = Value
                DirtyFields("CustomerName") = "CustomerName"
                AssignmentParams.Item("@param_CustomerName") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_Address As String
    Public Property Address() As String
        Get
            If isAffected = False Then
                Return m_Address
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address") Then Throw New Fennoren.ExpressionFoundException("Address")
                m_Address = Value
                DirtyFields("Address") = "Address"
                AssignmentParams.Item("@param_Address") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_City As String
    Public Property City() As String
        Get
            If isAffected = False Then
                Return m_City
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_City") Then Throw New Fennoren.ExpressionFoundException("City")
                m_City = Value
                DirtyFields("City") = "City"
                AssignmentParams.Item("@param_City") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_Phone As String
    ''' <summary>
    ''' Phone is held as text with no format check. Any characters the caller supplies are stored
    ''' and recorded.
    ''' </summary>
    Public Property Phone() As String
        Get
            If isAffected = False Then
                Return m_Phone
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_Phone") Then Throw New Fennoren.ExpressionFoundException("Phone")
                m_Phone = Value
                DirtyFields("Phone") = "Phone"
                AssignmentParams.Item("@param_Phone") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_PinCode As String
    ''' <summary>
    ''' Because PinCode is a String, leading zeros in a value such as "007" are kept in the member
    ''' and in the parameter.
    ''' </summary>
    Public Property PinCode() As String
        Get
            If isAffected = False Then
                Return m_PinCode
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_PinCode") Then Throw New Fennoren.ExpressionFoundException("PinCode")
                m_PinCode = Value
                DirtyFields("PinCode") = "PinCode"
                AssignmentParams.Item("@param_PinCode") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' DeliveryTime is stored and loaded as a column of its own. Nothing in this class combines
    ''' it with DeliveryDate.
    ''' </summary>
    Private m_DeliveryTime As DateTime
    Public Property DeliveryTime() As DateTime
        Get
            If isAffected = False Then
                Return m_DeliveryTime
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_DeliveryTime") Then Throw New Fennoren.ExpressionFoundException("DeliveryTime")
                m_DeliveryTime = Value
                DirtyFields("DeliveryTime") = "DeliveryTime"
                AssignmentParams.Item("@param_DeliveryTime") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_PaymentMode As Integer
    ''' <summary>
    ''' PaymentMode is independent of AdvanceAmount. Neither setter looks at the other field.
    ''' </summary>
    Public Property PaymentMode() As Integer
        Get
            If isAffected = False Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then Throw New Fennoren.ExpressionFoundException("PaymentMode")
                m_PaymentMode = Value
                DirtyFields("PaymentMode") = "PaymentMode"
                AssignmentParams.Item("@param_PaymentMode") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_AdvanceAmount As Double
    ''' <summary>
    ''' Nothing compares AdvanceAmount with TotalOrderValue. An advance larger than the order total
    ''' is stored and recorded as given.
    ''' </summary>
    Public Property AdvanceAmount() As Double
        Get
            If isAffected = False Then
                Return m_AdvanceAmount
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_AdvanceAmount") Then Throw New Fennoren.ExpressionFoundException("AdvanceAmount")
                m_AdvanceAmount = Value
                DirtyFields("AdvanceAmount") = "AdvanceAmount"
                AssignmentParams.Item("@param_AdvanceAmount") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' DiscountAmount and DiscountPercentage are independent, and each setter records only its
    ''' own field. Keeping them consistent is up to the caller; for example, 10 percent of
    ''' 250.00 is 25.00, and both values must be assigned separately.
    ''' </summary>
    Private m_DiscountAmount As Double
    Public Property DiscountAmount() As Double
        Get
            If isAffected = False Then
                Return m_DiscountAmount
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscountAmount") Then Throw New Fennoren.ExpressionFoundException("DiscountAmount")
                m_DiscountAmount = Value
                DirtyFields("DiscountAmount") = "DiscountAmount"
                AssignmentParams.Item("@param_DiscountAmount") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_DiscountPercentage As Double
    ''' <summary>
    ''' The percentage is not limited to the range 0 to 100. A value of 150, or a negative value, is
    ''' accepted and recorded.
    ''' </summary>
    Public Property DiscountPercentage() As Double
        Get
            If isAffected = False Then
                Return m_DiscountPercentage
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscountPercentage") Then Throw New Fennoren.ExpressionFoundException("DiscountPercentage")
                m_DiscountPercentage = Value
                DirtyFields("DiscountPercentage") = "DiscountPercentage"
                AssignmentParams.Item("@param_DiscountPercentage") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_DeliveryType As Integer
    ''' <summary>
    ''' DeliveryType is separate from DeliveryDate and DeliveryTime. Setting it marks only its own
    ''' field dirty.
    ''' </summary>
    Public Property DeliveryType() As Integer
        Get
            If isAffected = False Then
                Return m_DeliveryType
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_DeliveryType") Then Throw New Fennoren.ExpressionFoundException("DeliveryType")
                m_DeliveryType = Value
                DirtyFields("DeliveryType") = "DeliveryType"
                AssignmentParams.Item("@param_DeliveryType") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_TableName As String
    ''' <summary>
    ''' This property holds a column of the order and has nothing to do with the TABLE member set by
    ''' the constructors. Assigning TableName never changes TABLE.
    ''' </summary>
    Public Property TableName() As String
        Get
            If isAffected = False Then
                Return m_TableName
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_TableName") Then Throw New Fennoren.ExpressionFoundException("TableName")
                m_TableName = Value
                DirtyFields("TableName") = "TableName"
                AssignmentParams.Item("@param_TableName") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_TableSeries As String
    ''' <summary>
    ''' TableSeries and TableName are set and loaded separately. No check ties one to the other.
    ''' </summary>
    Public Property TableSeries() As String
        Get
            If isAffected = False Then
                Return m_TableSeries
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_TableSeries") Then Throw New Fennoren.ExpressionFoundException("TableSeries")
                m_TableSeries = Value
                DirtyFields("TableSeries") = "TableSeries"
                AssignmentParams.Item("@param_TableSeries") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_NoOfGuest As Integer
    ''' <summary>
    ''' Zero and negative guest counts are accepted, as for every Integer property in this class.
    ''' </summary>
    Public Property NoOfGuest() As Integer
        Get
            If isAffected = False Then
                Return m_NoOfGuest
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_NoOfGuest") Then Throw New Fennoren.ExpressionFoundException("NoOfGuest")
                m_NoOfGuest = Value
                DirtyFields("NoOfGuest") = "NoOfGuest"
                AssignmentParams.Item("@param_NoOfGuest") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' ModifyCount and OrderModifiedCount are separate columns. Setting one never changes the
    ''' other.
    ''' </summary>
    Private m_ModifyCount As Integer
    Public Property ModifyCount() As Integer
        Get
            If isAffected = False Then
                Return m_ModifyCount
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifyCount") Then Throw New Fennoren.ExpressionFoundException("ModifyCount")
                ' The setter does not increment anything. A caller that wants the next count must
                ' compute it, for example by reading 4 and assigning 5.
                m_ModifyCount = Value
                DirtyFields("ModifyCount") = "ModifyCount"
                AssignmentParams.Item("@param_ModifyCount") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_HallCode As Integer
    ''' <summary>
    ''' HallCode is loaded by the same Integer conversion as the other codes. A NULL column leaves
    ''' it at 0 on a fresh instance.
    ''' </summary>
    Public Property HallCode() As Integer
        Get
            If isAffected = False Then
                Return m_HallCode
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_HallCode") Then Throw New Fennoren.ExpressionFoundException("HallCode")
                m_HallCode = Value
                DirtyFields("HallCode") = "HallCode"
                AssignmentParams.Item("@param_HallCode") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' OrderTime is stored and loaded as a column of its own. Nothing in this class combines it
    ''' with OrderDate.
    ''' </summary>
    Private m_OrderTime As DateTime
    Public Property OrderTime() As DateTime
        Get
            If isAffected = False Then
                Return m_OrderTime
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderTime") Then Throw New Fennoren.ExpressionFoundException("OrderTime")
                m_OrderTime = Value
                DirtyFields("OrderTime") = "OrderTime"
                AssignmentParams.Item("@param_OrderTime") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_CancelledUser As String
    ''' <summary>
    ''' Setting CancelledUser fills neither CancelledDate nor Status. Each of these needs its own
    ''' assignment.
    ''' </summary>
    Public Property CancelledUser() As String
        Get
            If isAffected = False Then
                Return m_CancelledUser
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_CancelledUser") Then Throw New Fennoren.ExpressionFoundException("CancelledUser")
                m_CancelledUser = Value
                DirtyFields("CancelledUser") = "CancelledUser"
                AssignmentParams.Item("@param_CancelledUser") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_CancelledDate As DateTime
    ''' <summary>
    ''' CancelledDate is independent of CancelledUser. Reading it as DateTime.MinValue means only
    ''' that it was never loaded or set, or that its column was NULL.
    ''' </summary>
    Public Property CancelledDate() As DateTime
        Get
            If isAffected = False Then
                Return m_CancelledDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_CancelledDate") Then Throw New Fennoren.ExpressionFoundException("CancelledDate")
                m_CancelledDate = Value
                DirtyFields("CancelledDate") = "CancelledDate"
                AssignmentParams.Item("@param_CancelledDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_LastAccessDate As DateTime
    ''' <summary>
    ''' No getter or setter updates LastAccessDate. It changes only when it is assigned or loaded.
    ''' </summary>
    Public Property LastAccessDate() As DateTime
        Get
            If isAffected = False Then
                Return m_LastAccessDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastAccessDate") Then Throw New Fennoren.ExpressionFoundException("LastAccessDate")
                m_LastAccessDate = Value
                DirtyFields("LastAccessDate") = "LastAccessDate"
                AssignmentParams.Item("@param_LastAccessDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_ServerReferenceNo As String
    ''' <summary>
    ''' ServerReferenceNo and ServerReferenceDate are independent of ReferenceNo and ReferenceDate.
    ''' Setting one pair never touches the other.
    ''' </summary>
    Public Property ServerReferenceNo() As String
        Get
            If isAffected = False Then
                Return m_ServerReferenceNo
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_ServerReferenceNo") Then Throw New Fennoren.ExpressionFoundException("ServerReferenceNo")
                m_ServerReferenceNo = Value
                DirtyFields("ServerReferenceNo") = "ServerReferenceNo"
                AssignmentParams.Item("@param_ServerReferenceNo") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_ServerReferenceDate As DateTime
    Public Property ServerReferenceDate() As DateTime
        Get
            If isAffected = False Then
                Return m_ServerReferenceDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_ServerReferenceDate") Then Throw New Fennoren.ExpressionFoundException("ServerReferenceDate")
                m_ServerReferenceDate = Value
                DirtyFields("ServerReferenceDate") = "ServerReferenceDate"
                AssignmentParams.Item("@param_ServerReferenceDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_IsStore As Boolean
    ''' <summary>
    ''' IsStore is loaded by the same Boolean conversion as the other flags, so a nonzero numeric
    ''' column gives True.
    ''' </summary>
    Public Property IsStore() As Boolean
        Get
            If isAffected = False Then
                Return m_IsStore
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsStore") Then Throw New Fennoren.ExpressionFoundException("IsStore")
                m_IsStore = Value
                DirtyFields("IsStore") = "IsStore"
                AssignmentParams.Item("@param_IsStore") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_OrderModifiedCount As Integer
    ''' <summary>
    ''' OrderModifiedCount is only stored. Like ModifyCount, it is never incremented by any code in
    ''' this class.
    ''' </summary>
    Public Property OrderModifiedCount() As Integer
        Get
            If isAffected = False Then
                Return m_OrderModifiedCount
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderModifiedCount") Then Throw New Fennoren.ExpressionFoundException("OrderModifiedCount")
                m_OrderModifiedCount = Value
                DirtyFields("OrderModifiedCount") = "OrderModifiedCount"
                AssignmentParams.Item("@param_OrderModifiedCount") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_WaitForPrinting As Boolean
    ''' <summary>
    ''' WaitForPrinting is independent of PrintCount. Setting it does not change the count, and
    ''' changing the count does not clear the flag.
    ''' </summary>
    Public Property WaitForPrinting() As Boolean
        Get
            If isAffected = False Then
                Return m_WaitForPrinting
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_WaitForPrinting") Then Throw New Fennoren.ExpressionFoundException("WaitForPrinting")
                m_WaitForPrinting = Value
                DirtyFields("WaitForPrinting") = "WaitForPrinting"
                AssignmentParams.Item("@param_WaitForPrinting") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_TableStatus As Integer
    ''' <summary>
    ''' TableStatus and Status are separate Integer columns. Assigning one neither reads nor changes
    ''' the other.
    ''' </summary>
    Public Property TableStatus() As Integer
        Get
            If isAffected = False Then
                Return m_TableStatus
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_TableStatus") Then Throw New Fennoren.ExpressionFoundException("TableStatus")
                m_TableStatus = Value
                DirtyFields("TableStatus") = "TableStatus"
                AssignmentParams.Item("@param_TableStatus") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' The spelling "Orginal" is used in the property, the DirtyFields key, the parameter key
    ''' and the column name alike. Changing it in only one place breaks the match between them.
    ''' </summary>
    Private m_OrginalKOTDatetime As DateTime
    Public Property OrginalKOTDatetime() As DateTime
        Get
            If isAffected = False Then
                Return m_OrginalKOTDatetime
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrginalKOTDatetime") Then Throw New Fennoren.ExpressionFoundException("OrginalKOTDatetime")
                m_OrginalKOTDatetime = Value
                DirtyFields("OrginalKOTDatetime") = "OrginalKOTDatetime"
                AssignmentParams.Item("@param_OrginalKOTDatetime") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_OrginalKOTNumber As String
    ''' <summary>
    ''' The same "Orginal" spelling applies here. A key passed to GetProperties or SetProperties
    ''' must use it, or the lookup fails or records an unmatched name.
    ''' </summary>
    Public Property OrginalKOTNumber() As String
        Get
            If isAffected = False Then
                Return m_OrginalKOTNumber
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrginalKOTNumber") Then Throw New Fennoren.ExpressionFoundException("OrginalKOTNumber")
                m_OrginalKOTNumber = Value
                DirtyFields("OrginalKOTNumber") = "OrginalKOTNumber"
                AssignmentParams.Item("@param_OrginalKOTNumber") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_ShiftNumber As Integer
    ''' <summary>
    ''' ShiftNumber and ShiftDate are set and loaded separately. Nothing checks that they belong
    ''' together.
    ''' </summary>
    Public Property ShiftNumber() As Integer
        Get
            If isAffected = False Then
                Return m_ShiftNumber
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_ShiftNumber") Then Throw New Fennoren.ExpressionFoundException("ShiftNumber")
                m_ShiftNumber = Value
                DirtyFields("ShiftNumber") = "ShiftNumber"
                AssignmentParams.Item("@param_ShiftNumber") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


    Private m_ShiftDate As DateTime
    ''' <summary>
    ''' ShiftDate keeps its full DateTime, time of day included, just like OrderDate.
    ''' </summary>
    Public Property ShiftDate() As DateTime
        Get
            If isAffected = False Then
                Return m_ShiftDate
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If isAffected = False Then
                If ExpressionParams.ContainsKey("@param_ShiftDate") Then Throw New Fennoren.ExpressionFoundException("ShiftDate")
                m_ShiftDate = Value
                DirtyFields("ShiftDate") = "ShiftDate"
                AssignmentParams.Item("@param_ShiftDate") = Value
            Else
                Throw New NoCurrentSalesOrderHeaderException()
            End If
        End Set
    End Property


#End Region

#Region " Constructors "

    ''' <summary>
    ''' TABLE is assigned only after the base constructor has returned. Anything the base
    ''' constructor does runs before TABLE holds "SalesOrderHeader".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' When no transaction is given, Transaction is Nothing and the base receives Nothing.
        MyBase.New(Connection, Transaction)
        ' Both constructors write the same literal, so every instance names the same table
        ' whichever constructor built it.
        TABLE = "SalesOrderHeader"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base unchanged. As with the
    ''' other constructor, TABLE is set only after the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is handed to the base as text. This class neither inspects nor alters it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' TABLE is a plain assignment. A derived constructor that writes TABLE after calling this
        ' one replaces "SalesOrderHeader".
        TABLE = "SalesOrderHeader"
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Loads the reader's current row straight into the m_ fields, bypassing the setters.
    ''' Loading marks nothing dirty, adds no assignment parameter, and is not blocked by
    ''' isAffected or ExpressionParams. The reader must already be positioned on a row, and the
    ''' result must contain every column named here, because GetOrdinal throws for a missing
    ''' column. An override that does not call this version leaves all these fields unloaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read in declaration order, and each member is overwritten as soon as its
        ' column is read. If a later column is missing or fails to convert, the members before it
        ' already hold the new row and the rest keep their old values.
        Try
            ' A NULL column is skipped, not cleared. On a reused instance the member keeps the
            ' value from the previous row; on a fresh one it keeps the type's default. For
            ' String members, CType turns a non-text column into its text form, so a numeric
            ' 42 becomes "42".
            If Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) = False Then m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), String)
            ' CType from Object to Integer uses Visual Basic conversion. A wider or
            ' non-integral numeric column is accepted and rounded half to even, so 2.5 gives 2
            ' and 3.5 gives 4. A value outside the Integer range throws OverflowException. The
            ' same applies to every Integer column below.
            If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            ' Every column is looked up by name twice, once for IsDBNull and once for GetValue.
            ' Both lookups must find the same column, and the provider's rules decide whether the
            ' name match ignores case.
            If Reader.IsDBNull(Reader.GetOrdinal("SalesRepCode")) = False Then m_SalesRepCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesRepCode")), Integer)
            ' A DateTime column converts directly. A text column is parsed by Visual Basic date
            ' conversion using the current culture, so the same text can load differently under
            ' other regional settings.
            If Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) = False Then m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), DateTime)
            If Reader.IsDBNull(Reader.GetOrdinal("DeliveryDate")) = False Then m_DeliveryDate = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryDate")), DateTime)
            ' UserName is read from its own column. Nothing here checks it against DownloadedBy or
            ' CancelledUser.
            If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("Status")) = False Then m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Integer)
            ' A Decimal column is converted to the nearest Double, so an amount such as 19.99
            ' comes back only approximately.
            If Reader.IsDBNull(Reader.GetOrdinal("TotalOrderValue")) = False Then m_TotalOrderValue = CType(Reader.GetValue(Reader.GetOrdinal("TotalOrderValue")), Double)
            ' An integer column widens exactly to Double. A column holding 12 loads as 12.0 with
            ' no loss.
            If Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) = False Then m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) = False Then m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("OrderMode")) = False Then m_OrderMode = CType(Reader.GetValue(Reader.GetOrdinal("OrderMode")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceNo")) = False Then m_ReferenceNo = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNo")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) = False Then m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), DateTime)
            ' CType to Boolean also accepts a numeric column: any nonzero number gives True
            ' and 0 gives False.
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            ' A text column holding "True" or "False" is parsed. Text that is neither a Boolean
            ' word nor a number throws InvalidCastException and stops the loading at this column.
            If Reader.IsDBNull(Reader.GetOrdinal("IsProcessed")) = False Then m_IsProcessed = CType(Reader.GetValue(Reader.GetOrdinal("IsProcessed")), Boolean)
            ' PrintCount loads exactly as stored, and nothing adds to it during loading.
            If Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) = False Then m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")) = False Then m_LastBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBillNumber")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")) = False Then m_LastBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastBillDate")), DateTime)
            If Reader.IsDBNull(Reader.GetOrdinal("IsDownloaded")) = False Then m_IsDownloaded = CType(Reader.GetValue(Reader.GetOrdinal("IsDownloaded")), Boolean)
            If Reader.IsDBNull(Reader.GetOrdinal("DownloadedBy")) = False Then m_DownloadedBy = CType(Reader.GetValue(Reader.GetOrdinal("DownloadedBy")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("DownloadedOn")) = False Then m_DownloadedOn = CType(Reader.GetValue(Reader.GetOrdinal("DownloadedOn")), DateTime)
            If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("CustomerName")) = False Then m_CustomerName = CType(Reader.GetValue(Reader.GetOrdinal("CustomerName")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("Address")) = False Then m_Address = CType(Reader.GetValue(Reader.GetOrdinal("Address")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("City")) = False Then m_City = CType(Reader.GetValue(Reader.GetOrdinal("City")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("Phone")) = False Then m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("PinCode")) = False Then m_PinCode = CType(Reader.GetValue(Reader.GetOrdinal("PinCode")), String)
            ' If the provider returns a TimeSpan for a time-only column, CType cannot turn it into
            ' a DateTime and throws InvalidCastException here.
            If Reader.IsDBNull(Reader.GetOrdinal("DeliveryTime")) = False Then m_DeliveryTime = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryTime")), DateTime)
            If Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) = False Then m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), Integer)
            ' AdvanceAmount is converted to Double in the same way as TotalOrderValue, so a
            ' decimal amount comes back approximately.
            If Reader.IsDBNull(Reader.GetOrdinal("AdvanceAmount")) = False Then m_AdvanceAmount = CType(Reader.GetValue(Reader.GetOrdinal("AdvanceAmount")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) = False Then m_DiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")), Double)
            ' DiscountPercentage is loaded as stored, and DiscountAmount is not recalculated from
            ' it.
            If Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) = False Then m_DiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPercentage")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("DeliveryType")) = False Then m_DeliveryType = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryType")), Integer)
            ' The TableName column goes into m_TableName only. TABLE is left as the constructor
            ' set it.
            If Reader.IsDBNull(Reader.GetOrdinal("TableName")) = False Then m_TableName = CType(Reader.GetValue(Reader.GetOrdinal("TableName")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("TableSeries")) = False Then m_TableSeries = CType(Reader.GetValue(Reader.GetOrdinal("TableSeries")), String)
            ' NoOfGuest uses the same Integer conversion, so a value of 2.5 in a non-integral
            ' column loads as 2.
            If Reader.IsDBNull(Reader.GetOrdinal("NoOfGuest")) = False Then m_NoOfGuest = CType(Reader.GetValue(Reader.GetOrdinal("NoOfGuest")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("ModifyCount")) = False Then m_ModifyCount = CType(Reader.GetValue(Reader.GetOrdinal("ModifyCount")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("HallCode")) = False Then m_HallCode = CType(Reader.GetValue(Reader.GetOrdinal("HallCode")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("OrderTime")) = False Then m_OrderTime = CType(Reader.GetValue(Reader.GetOrdinal("OrderTime")), DateTime)
            If Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) = False Then m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) = False Then m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), DateTime)
            If Reader.IsDBNull(Reader.GetOrdinal("LastAccessDate")) = False Then m_LastAccessDate = CType(Reader.GetValue(Reader.GetOrdinal("LastAccessDate")), DateTime)
            If Reader.IsDBNull(Reader.GetOrdinal("ServerReferenceNo")) = False Then m_ServerReferenceNo = CType(Reader.GetValue(Reader.GetOrdinal("ServerReferenceNo")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("ServerReferenceDate")) = False Then m_ServerReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ServerReferenceDate")), DateTime)
            If Reader.IsDBNull(Reader.GetOrdinal("IsStore")) = False Then m_IsStore = CType(Reader.GetValue(Reader.GetOrdinal("IsStore")), Boolean)
            If Reader.IsDBNull(Reader.GetOrdinal("OrderModifiedCount")) = False Then m_OrderModifiedCount = CType(Reader.GetValue(Reader.GetOrdinal("OrderModifiedCount")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("WaitForPrinting")) = False Then m_WaitForPrinting = CType(Reader.GetValue(Reader.GetOrdinal("WaitForPrinting")), Boolean)
            If Reader.IsDBNull(Reader.GetOrdinal("TableStatus")) = False Then m_TableStatus = CType(Reader.GetValue(Reader.GetOrdinal("TableStatus")), Integer)
            ' The column name here must carry the same "Orginal" spelling as the property, or
            ' GetOrdinal throws for a missing column.
            If Reader.IsDBNull(Reader.GetOrdinal("OrginalKOTDatetime")) = False Then m_OrginalKOTDatetime = CType(Reader.GetValue(Reader.GetOrdinal("OrginalKOTDatetime")), DateTime)
            If Reader.IsDBNull(Reader.GetOrdinal("OrginalKOTNumber")) = False Then m_OrginalKOTNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrginalKOTNumber")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) = False Then m_ShiftNumber = CType(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")), Integer)
            ' When this last line finishes, every member matches the current row, except those
            ' whose column was NULL, which keep their earlier values.
            If Reader.IsDBNull(Reader.GetOrdinal("ShiftDate")) = False Then m_ShiftDate = CType(Reader.GetValue(Reader.GetOrdinal("ShiftDate")), DateTime)
        Catch Ex As Exception
            ' Throw Ex rethrows the same exception object, but its stack trace then begins at
            ' this method rather than at the reader call that failed.
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks each key of PropertyTable as dirty and records its value as an assignment
    ''' parameter. The m_ fields are not touched, so the getters keep returning the old values
    ''' afterwards. Unlike the property setters, this checks neither isAffected nor
    ''' ExpressionParams, and it does not check that a key names a real property. An empty table
    ''' changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' After SetProperties with the table {"Status": 5} while m_Status holds 2, the Status
        ' getter still reads 2, but "@param_Status" holds 5 and "Status" is dirty.
        Dim PropertyName As String
        ' If PropertyTable is Nothing, reading its Keys throws NullReferenceException, which is
        ' rethrown, and nothing is recorded.
        Try
            ' The loop writes only DirtyFields and AssignmentParams, never PropertyTable, so
            ' enumerating its Keys is not disturbed. Since ExpressionParams is not checked, a name
            ' that already has an expression ends up with an assignment parameter too, a state the
            ' setters refuse to create.
            For Each PropertyName In PropertyTable.Keys
                ' The DirtyFields key and the parameter key both drop any spaces. For example, the
                ' key "Order Number" gives DirtyFields("OrderNumber") and
                ' AssignmentParams("@param_OrderNumber"), as the OrderNumber setter records.
                ' Concatenating with "" leaves the name unchanged.
                DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" & Replace(PropertyName.ToString, " ", "") & ""
                ' Only spaces are removed; every other character stays in the parameter name.
                ' The value is recorded as given, with no conversion to the type of the
                ' matching property.
                AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch Ex As Exception
            ' Nothing is undone on failure. Entries recorded for keys before the failing one stay
            ' in DirtyFields and AssignmentParams.
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills PropertyTable in place. Each key's value is replaced by the current value of the
    ''' public property whose name is the key with spaces removed. Keys are kept as given, so
    ''' the key "Order Number" stays and receives OrderNumber's value. The lookup is
    ''' case-sensitive and uses Me.GetType, so properties declared on the derived type can be
    ''' read as well.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' ByRef would let the method replace the caller's variable, but PropertyTable itself is
        ' never assigned. Only its entries change. If it is Nothing, reading Keys throws
        ' NullReferenceException.
        Dim PropertyName As String
        Dim PropertyInfo As PropertyInfo
        Dim ObjType As Type
        ' TempTable holds a copy of the original keys and values. Only its keys are used
        ' afterwards, to drive the loop that writes into PropertyTable.
        Dim TempTable As New Hashtable
        Try
            ' Me.GetType returns the runtime type, so the name appearing in
            ' PropertyNotFoundException is always "SalesOrderHeader" even when the derived type
            ' has another name.
            ObjType = Me.GetType
            ' The keys are copied first because assigning into PropertyTable while enumerating
            ' its own Keys makes that enumeration throw InvalidOperationException.
            For Each PropertyName In PropertyTable.Keys
                ' Add cannot hit a duplicate, because the keys come from a Hashtable. Keys that
                ' differ only by spaces, such as "Order Number" and "OrderNumber", are both kept,
                ' and both later receive OrderNumber's value.
                TempTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            ' A key naming a property that needs index arguments makes GetValue with Nothing throw
            ' TargetParameterCountException. None of the properties declared in this class take
            ' arguments.
            For Each PropertyName In TempTable.Keys
                ' GetProperty throws AmbiguousMatchException if the type exposes more than one
                ' property with this name.
                PropertyInfo = ObjType.GetProperty(Replace(PropertyName, " ", ""))
                ' Values are read through the getters. While isAffected is True, the getter's
                ' NoCurrentSalesOrderHeaderException therefore arrives wrapped in a
                ' TargetInvocationException. An unknown name throws PropertyNotFoundException,
                ' but by then the values for keys handled earlier have already been replaced.
                ' Because Hashtable enumeration order is unspecified, which keys were already
                ' filled cannot be predicted.
                If PropertyInfo Is Nothing = False Then PropertyTable(PropertyName) = PropertyInfo.GetValue(Me, Nothing) Else Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type SalesOrderHeader", Replace(PropertyName, " ", ""), "SalesOrderHeader")
            Next
        Catch Ex As Exception
            ' As in the other methods, the exception is rethrown from here. PropertyTable is left
            ' partly filled: some keys hold property values and the rest still hold the values the
            ' caller put in.
            Throw Ex
        End Try
    End Sub

#End Region

End Class
