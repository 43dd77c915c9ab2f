' Maps the columns of the L_SalesOrderHeader table onto typed private fields, and exposes them
' through properties that check the inherited IsAffected flag on every read and write. A setter
' stores the value, records the column name in DirtyFields and puts the value in AssignmentParams
' under an "@param_<Name>" key. It refuses the write if ExpressionParams already holds that key.
' SetFieldValuesToFieldMembers fills the fields from one reader row without marking anything
' dirty, while SetProperties marks columns dirty from a Hashtable without touching the fields.
' GetProperties reads values back by reflection, turning keys that contain spaces into property
' names, and the protected constructors point the inherited Table member at this table.
Option Strict On

Imports System.Data
''' <summary>
''' Marked serializable, so the private fields below are part of the serialized state; binary
''' serialization also needs the inherited GenericWrapper to be serializable, or it throws for this
''' type.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericL_SalesOrderHeader
Inherits Fennoren.GenericWrapper
#Region "Field Member Declaration"
''' <summary>
''' Each field matches one column read by SetFieldValuesToFieldMembers and keeps its .NET default
''' (Nothing, 0, False or Date.MinValue) until a non-null column value or a setter assigns it.
''' </summary>
Private m_OrderNumber As String
Private m_CustomerCode As Integer
Private m_SalesRepCode As Integer
Private m_OrderDate As Date
Private m_DeliveryDate As Date
Private m_UserName As String
Private m_Status As Integer
''' <summary>
''' Money and quantity columns are held as Double, so a decimal value from the reader is converted
''' to Double by CType on load.
''' </summary>
Private m_TotalOrderValue As Double
Private m_TotalItems As Double
Private m_TotalQty As Double
Private m_OrderMode As Integer
Private m_ReferenceNo As String
Private m_ReferenceDate As Date
''' <summary>
''' Boolean fields load through CType, so a numeric column value converts with zero giving False and
''' any other number giving True.
''' </summary>
Private m_TransactionValidity As Boolean
Private m_IsProcessed As Boolean
Private m_PrintCount As Integer
Private m_LastBillNumber As String
Private m_LastBillDate As Date
Private m_IsDownloaded As Boolean
Private m_DownloadedBy As String
Private m_DownloadedOn As Date
Private m_Remarks As String
Private m_CustomerName As String
Private m_Address As String
Private m_City As String
Private m_Phone As String
Private m_PinCode As String
Private m_DeliveryTime As Date
Private m_PaymentMode As Integer
Private m_AdvanceAmount As Double
Private m_DiscountAmount As Double
Private m_DiscountPercentage As Double
Private m_DeliveryType As Integer
''' <summary>
''' Holds the TableName column value; it is separate from the inherited Table member that the
''' constructors set to the database table name.
''' </summary>
Private m_TableName As String
Private m_TableSeries As String
Private m_NoOfGuest As Integer
Private m_ModifyCount As Integer
Private m_HallCode As Integer
Private m_OrderTime As Date
Private m_OrgCode As Integer
Private m_CancelledUser As String
Private m_CancelledDate As Date
Private m_LastAccessDate As Date
Private m_ServerReferenceNo As String
Private m_ServerReferenceDate As Date
Private m_MachineName As String
Private m_OrderGivenBy As String
#End Region

#Region "Properties"
''' <summary>
''' Every property follows one pattern: the getter returns the field only while IsAffected is False
''' and otherwise throws NoCurrentL_SalesOrderHeaderException, so a read fails instead of returning
''' the field once the flag is set.
''' </summary>
Public Property OrderNumber() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_OrderNumber
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        ' The setter checks IsAffected first as well, so for a flagged instance neither the
        ' expression check nor any bookkeeping runs.
        If Not _
           Me.IsAffected Then
            ' A pending expression for the same column makes a plain value assignment an error;
            ' the check runs before anything changes, so a rejected write leaves the field,
            ' DirtyFields and AssignmentParams as they were.
            If ExpressionParams.ContainsKey("@param_OrderNumber") = True Then
                Throw New ExpressionFoundException( _
                      "OrderNumber")
            End If
            ' These three writes keep the field, the dirty set and the parameter map in step;
            ' assigning the same value again still marks the column dirty.
            m_OrderNumber = Value
            ' DirtyFields is indexed by the bare property name and maps it to itself, so repeat
            ' assignments leave one entry per column.
            DirtyFields("OrderNumber") = "OrderNumber"
            ' The key is the property name with "@param_" in front, the same key tested against
            ' ExpressionParams above; a second assignment overwrites the earlier value instead of
            ' adding another entry.
            AssignmentParams("@param_OrderNumber") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' Integer columns load through CType from the reader value, and a database null leaves the field
''' at 0 on a new instance or at whatever an earlier load put there.
''' </summary>
Public Property CustomerCode() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_CustomerCode
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_CustomerCode") = True Then
                Throw New ExpressionFoundException( _
                      "CustomerCode")
            End If
            m_CustomerCode = Value
            DirtyFields("CustomerCode") = "CustomerCode"
            AssignmentParams("@param_CustomerCode") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' The value placed in AssignmentParams is the Integer argument itself, not a string form of it, so
''' the parameter keeps the property's type.
''' </summary>
Public Property SalesRepCode() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_SalesRepCode
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_SalesRepCode") = True Then
                Throw New ExpressionFoundException( _
                      "SalesRepCode")
            End If
            m_SalesRepCode = Value
            DirtyFields("SalesRepCode") = "SalesRepCode"
            AssignmentParams("@param_SalesRepCode") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' A Date field that was never loaded or set reads back as Date.MinValue (midnight, 1 January of
''' year 1), which the class cannot tell apart from a real stored value.
''' </summary>
Public Property OrderDate() As Date
    Get
        If Not _
           Me.IsAffected Then
            Return m_OrderDate
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Date)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_OrderDate") = True Then
                Throw New ExpressionFoundException( _
                      "OrderDate")
            End If
            m_OrderDate = Value
            DirtyFields("OrderDate") = "OrderDate"
            AssignmentParams("@param_OrderDate") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' A null DeliveryDate column is skipped on load, so on a fresh instance a row with no delivery
''' date reads as Date.MinValue.
''' </summary>
Public Property DeliveryDate() As Date
    Get
        If Not _
           Me.IsAffected Then
            Return m_DeliveryDate
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Date)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_DeliveryDate") = True Then
                Throw New ExpressionFoundException( _
                      "DeliveryDate")
            End If
            m_DeliveryDate = Value
            DirtyFields("DeliveryDate") = "DeliveryDate"
            AssignmentParams("@param_DeliveryDate") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' String fields read back as Nothing until they are loaded or set; assigning Nothing is accepted
''' and stored in AssignmentParams as Nothing.
''' </summary>
Public Property UserName() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_UserName
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_UserName") = True Then
                Throw New ExpressionFoundException( _
                      "UserName")
            End If
            m_UserName = Value
            DirtyFields("UserName") = "UserName"
            AssignmentParams("@param_UserName") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' Status is a plain Integer with no range check; any value passes the setter and goes to
''' AssignmentParams as given.
''' </summary>
Public Property Status() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_Status
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_Status") = True Then
                Throw New ExpressionFoundException( _
                      "Status")
            End If
            m_Status = Value
            DirtyFields("Status") = "Status"
            AssignmentParams("@param_Status") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' No check ties this total to TotalItems, TotalQty or the discount fields; each one is assigned
''' and marked dirty on its own.
''' </summary>
Public Property TotalOrderValue() As Double
    Get
        If Not _
           Me.IsAffected Then
            Return m_TotalOrderValue
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Double)
        If Not _
           Me.IsAffected Then
            ' An entry named "@param_TotalOrderValue" in ExpressionParams blocks this setter with
            ' an ExpressionFoundException that carries "TotalOrderValue".
            If ExpressionParams.ContainsKey("@param_TotalOrderValue") = True Then
                Throw New ExpressionFoundException( _
                      "TotalOrderValue")
            End If
            m_TotalOrderValue = Value
            DirtyFields("TotalOrderValue") = "TotalOrderValue"
            AssignmentParams("@param_TotalOrderValue") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' TotalItems is a Double rather than an Integer, so fractional counts are accepted and loaded
''' without rounding.
''' </summary>
Public Property TotalItems() As Double
    Get
        If Not _
           Me.IsAffected Then
            Return m_TotalItems
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Double)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_TotalItems") = True Then
                Throw New ExpressionFoundException( _
                      "TotalItems")
            End If
            m_TotalItems = Value
            DirtyFields("TotalItems") = "TotalItems"
            AssignmentParams("@param_TotalItems") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' Like the other totals, the quantity is stored exactly as given; nothing in this class derives it
''' from other fields.
''' </summary>
Public Property TotalQty() As Double
    Get
        If Not _
           Me.IsAffected Then
            Return m_TotalQty
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Double)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_TotalQty") = True Then
                Throw New ExpressionFoundException( _
                      "TotalQty")
            End If
            m_TotalQty = Value
            DirtyFields("TotalQty") = "TotalQty"
            AssignmentParams("@param_TotalQty") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' OrderMode, PaymentMode and DeliveryType are integer codes; the class stores them without
''' checking them against any set of allowed values.
''' </summary>
Public Property OrderMode() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_OrderMode
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_OrderMode") = True Then
                Throw New ExpressionFoundException( _
                      "OrderMode")
            End If
            m_OrderMode = Value
            DirtyFields("OrderMode") = "OrderMode"
            AssignmentParams("@param_OrderMode") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' ReferenceNo and ReferenceDate are separate properties; setting one does not mark the other
''' dirty.
''' </summary>
Public Property ReferenceNo() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_ReferenceNo
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_ReferenceNo") = True Then
                Throw New ExpressionFoundException( _
                      "ReferenceNo")
            End If
            m_ReferenceNo = Value
            DirtyFields("ReferenceNo") = "ReferenceNo"
            AssignmentParams("@param_ReferenceNo") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property ReferenceDate() As Date
    Get
        If Not _
           Me.IsAffected Then
            Return m_ReferenceDate
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Date)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_ReferenceDate") = True Then
                Throw New ExpressionFoundException( _
                      "ReferenceDate")
            End If
            m_ReferenceDate = Value
            DirtyFields("ReferenceDate") = "ReferenceDate"
            AssignmentParams("@param_ReferenceDate") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' A null Boolean column leaves this field at False on a fresh instance, so False here can mean
''' either a stored False or no value.
''' </summary>
Public Property TransactionValidity() As Boolean
    Get
        If Not _
           Me.IsAffected Then
            Return m_TransactionValidity
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_TransactionValidity") = True Then
                Throw New ExpressionFoundException( _
                      "TransactionValidity")
            End If
            m_TransactionValidity = Value
            DirtyFields("TransactionValidity") = "TransactionValidity"
            AssignmentParams("@param_TransactionValidity") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' Setting IsProcessed changes only this field and its two map entries; no other field changes
''' along with it.
''' </summary>
Public Property IsProcessed() As Boolean
    Get
        If Not _
           Me.IsAffected Then
            Return m_IsProcessed
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_IsProcessed") = True Then
                Throw New ExpressionFoundException( _
                      "IsProcessed")
            End If
            m_IsProcessed = Value
            DirtyFields("IsProcessed") = "IsProcessed"
            AssignmentParams("@param_IsProcessed") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' PrintCount has no increment helper; to count a print a caller reads it, adds one and assigns it
''' back, for example reading 2 and assigning 3, which also marks the column dirty.
''' </summary>
Public Property PrintCount() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_PrintCount
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_PrintCount") = True Then
                Throw New ExpressionFoundException( _
                      "PrintCount")
            End If
            m_PrintCount = Value
            DirtyFields("PrintCount") = "PrintCount"
            AssignmentParams("@param_PrintCount") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' LastBillNumber and LastBillDate are set separately, so a caller that updates both must assign
''' both for both columns to be marked dirty.
''' </summary>
Public Property LastBillNumber() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_LastBillNumber
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_LastBillNumber") = True Then
                Throw New ExpressionFoundException( _
                      "LastBillNumber")
            End If
            m_LastBillNumber = Value
            DirtyFields("LastBillNumber") = "LastBillNumber"
            AssignmentParams("@param_LastBillNumber") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property LastBillDate() As Date
    Get
        If Not _
           Me.IsAffected Then
            Return m_LastBillDate
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Date)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_LastBillDate") = True Then
                Throw New ExpressionFoundException( _
                      "LastBillDate")
            End If
            m_LastBillDate = Value
            DirtyFields("LastBillDate") = "LastBillDate"
            AssignmentParams("@param_LastBillDate") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' IsDownloaded, DownloadedBy and DownloadedOn are three separate columns; setting the flag leaves
''' the other two unchanged in their fields and in DirtyFields.
''' </summary>
Public Property IsDownloaded() As Boolean
    Get
        If Not _
           Me.IsAffected Then
            Return m_IsDownloaded
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_IsDownloaded") = True Then
                Throw New ExpressionFoundException( _
                      "IsDownloaded")
            End If
            m_IsDownloaded = Value
            DirtyFields("IsDownloaded") = "IsDownloaded"
            AssignmentParams("@param_IsDownloaded") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property DownloadedBy() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_DownloadedBy
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_DownloadedBy") = True Then
                Throw New ExpressionFoundException( _
                      "DownloadedBy")
            End If
            m_DownloadedBy = Value
            DirtyFields("DownloadedBy") = "DownloadedBy"
            AssignmentParams("@param_DownloadedBy") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property DownloadedOn() As Date
    Get
        If Not _
           Me.IsAffected Then
            Return m_DownloadedOn
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Date)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_DownloadedOn") = True Then
                Throw New ExpressionFoundException( _
                      "DownloadedOn")
            End If
            m_DownloadedOn = Value
            DirtyFields("DownloadedOn") = "DownloadedOn"
            AssignmentParams("@param_DownloadedOn") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' Remarks accepts any string; nothing here trims it or limits its length before it reaches
''' AssignmentParams.
''' </summary>
Public Property Remarks() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_Remarks
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_Remarks") = True Then
                Throw New ExpressionFoundException( _
                      "Remarks")
            End If
            m_Remarks = Value
            DirtyFields("Remarks") = "Remarks"
            AssignmentParams("@param_Remarks") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' The customer text fields are plain strings stored on the header and are independent of
''' CustomerCode; changing the code does not refresh them.
''' </summary>
Public Property CustomerName() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_CustomerName
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_CustomerName") = True Then
                Throw New ExpressionFoundException( _
                      "CustomerName")
            End If
            m_CustomerName = Value
            DirtyFields("CustomerName") = "CustomerName"
            AssignmentParams("@param_CustomerName") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property Address() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_Address
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_Address") = True Then
                Throw New ExpressionFoundException( _
                      "Address")
            End If
            m_Address = Value
            DirtyFields("Address") = "Address"
            AssignmentParams("@param_Address") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property City() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_City
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_City") = True Then
                Throw New ExpressionFoundException( _
                      "City")
            End If
            m_City = Value
            DirtyFields("City") = "City"
            AssignmentParams("@param_City") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property Phone() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_Phone
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_Phone") = True Then
                Throw New ExpressionFoundException( _
                      "Phone")
            End If
            m_Phone = Value
            DirtyFields("Phone") = "Phone"
            AssignmentParams("@param_Phone") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' PinCode and Phone are strings, so leading zeros survive both loading and assignment.
''' </summary>
Public Property PinCode() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_PinCode
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_PinCode") = True Then
                Throw New ExpressionFoundException( _
                      "PinCode")
            End If
            m_PinCode = Value
            DirtyFields("PinCode") = "PinCode"
            AssignmentParams("@param_PinCode") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' DeliveryTime is a Date of its own, separate from DeliveryDate; the two are loaded and set
''' independently, and nothing combines them.
''' </summary>
Public Property DeliveryTime() As Date
    Get
        If Not _
           Me.IsAffected Then
            Return m_DeliveryTime
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Date)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_DeliveryTime") = True Then
                Throw New ExpressionFoundException( _
                      "DeliveryTime")
            End If
            m_DeliveryTime = Value
            DirtyFields("DeliveryTime") = "DeliveryTime"
            AssignmentParams("@param_DeliveryTime") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property PaymentMode() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_PaymentMode
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_PaymentMode") = True Then
                Throw New ExpressionFoundException( _
                      "PaymentMode")
            End If
            m_PaymentMode = Value
            DirtyFields("PaymentMode") = "PaymentMode"
            AssignmentParams("@param_PaymentMode") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' AdvanceAmount, DiscountAmount and DiscountPercentage are stored as given; nothing checks that a
''' percentage and an amount agree, for example 10 percent of 500 against an amount of 50.
''' </summary>
Public Property AdvanceAmount() As Double
    Get
        If Not _
           Me.IsAffected Then
            Return m_AdvanceAmount
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Double)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_AdvanceAmount") = True Then
                Throw New ExpressionFoundException( _
                      "AdvanceAmount")
            End If
            m_AdvanceAmount = Value
            DirtyFields("AdvanceAmount") = "AdvanceAmount"
            AssignmentParams("@param_AdvanceAmount") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property DiscountAmount() As Double
    Get
        If Not _
           Me.IsAffected Then
            Return m_DiscountAmount
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Double)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_DiscountAmount") = True Then
                Throw New ExpressionFoundException( _
                      "DiscountAmount")
            End If
            m_DiscountAmount = Value
            DirtyFields("DiscountAmount") = "DiscountAmount"
            AssignmentParams("@param_DiscountAmount") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property DiscountPercentage() As Double
    Get
        If Not _
           Me.IsAffected Then
            Return m_DiscountPercentage
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Double)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_DiscountPercentage") = True Then
                Throw New ExpressionFoundException( _
                      "DiscountPercentage")
            End If
            m_DiscountPercentage = Value
            DirtyFields("DiscountPercentage") = "DiscountPercentage"
            AssignmentParams("@param_DiscountPercentage") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property DeliveryType() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_DeliveryType
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_DeliveryType") = True Then
                Throw New ExpressionFoundException( _
                      "DeliveryType")
            End If
            m_DeliveryType = Value
            DirtyFields("DeliveryType") = "DeliveryType"
            AssignmentParams("@param_DeliveryType") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' Returns the TableName column value held in m_TableName; the inherited Table member set by the
''' constructors is not affected by this property.
''' </summary>
Public Property TableName() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_TableName
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_TableName") = True Then
                Throw New ExpressionFoundException( _
                      "TableName")
            End If
            m_TableName = Value
            DirtyFields("TableName") = "TableName"
            AssignmentParams("@param_TableName") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property TableSeries() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_TableSeries
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_TableSeries") = True Then
                Throw New ExpressionFoundException( _
                      "TableSeries")
            End If
            m_TableSeries = Value
            DirtyFields("TableSeries") = "TableSeries"
            AssignmentParams("@param_TableSeries") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' NoOfGuest takes any Integer, including zero or negative counts, without complaint.
''' </summary>
Public Property NoOfGuest() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_NoOfGuest
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_NoOfGuest") = True Then
                Throw New ExpressionFoundException( _
                      "NoOfGuest")
            End If
            m_NoOfGuest = Value
            DirtyFields("NoOfGuest") = "NoOfGuest"
            AssignmentParams("@param_NoOfGuest") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' ModifyCount does not go up by itself when other setters run; a caller must assign it like any
''' other column.
''' </summary>
Public Property ModifyCount() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_ModifyCount
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_ModifyCount") = True Then
                Throw New ExpressionFoundException( _
                      "ModifyCount")
            End If
            m_ModifyCount = Value
            DirtyFields("ModifyCount") = "ModifyCount"
            AssignmentParams("@param_ModifyCount") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property HallCode() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_HallCode
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_HallCode") = True Then
                Throw New ExpressionFoundException( _
                      "HallCode")
            End If
            m_HallCode = Value
            DirtyFields("HallCode") = "HallCode"
            AssignmentParams("@param_HallCode") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' OrderTime, like OrderDate, is a full Date value; each is loaded and assigned on its own.
''' </summary>
Public Property OrderTime() As Date
    Get
        If Not _
           Me.IsAffected Then
            Return m_OrderTime
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Date)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_OrderTime") = True Then
                Throw New ExpressionFoundException( _
                      "OrderTime")
            End If
            m_OrderTime = Value
            DirtyFields("OrderTime") = "OrderTime"
            AssignmentParams("@param_OrderTime") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' An out-of-range numeric column value for an Integer field such as this one makes CType throw
''' OverflowException during SetFieldValuesToFieldMembers.
''' </summary>
Public Property OrgCode() As Integer
    Get
        If Not _
           Me.IsAffected Then
            Return m_OrgCode
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_OrgCode") = True Then
                Throw New ExpressionFoundException( _
                      "OrgCode")
            End If
            m_OrgCode = Value
            DirtyFields("OrgCode") = "OrgCode"
            AssignmentParams("@param_OrgCode") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' CancelledUser and CancelledDate have no link to Status; setting them does not change Status, and
''' setting Status does not fill them.
''' </summary>
Public Property CancelledUser() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_CancelledUser
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_CancelledUser") = True Then
                Throw New ExpressionFoundException( _
                      "CancelledUser")
            End If
            m_CancelledUser = Value
            DirtyFields("CancelledUser") = "CancelledUser"
            AssignmentParams("@param_CancelledUser") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property CancelledDate() As Date
    Get
        If Not _
           Me.IsAffected Then
            Return m_CancelledDate
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Date)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_CancelledDate") = True Then
                Throw New ExpressionFoundException( _
                      "CancelledDate")
            End If
            m_CancelledDate = Value
            DirtyFields("CancelledDate") = "CancelledDate"
            AssignmentParams("@param_CancelledDate") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' Reading properties does not update LastAccessDate; it changes only through loading or its own
''' setter.
''' </summary>
Public Property LastAccessDate() As Date
    Get
        If Not _
           Me.IsAffected Then
            Return m_LastAccessDate
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Date)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_LastAccessDate") = True Then
                Throw New ExpressionFoundException( _
                      "LastAccessDate")
            End If
            m_LastAccessDate = Value
            DirtyFields("LastAccessDate") = "LastAccessDate"
            AssignmentParams("@param_LastAccessDate") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' ServerReferenceNo and ServerReferenceDate are separate from ReferenceNo and ReferenceDate and
''' get their own DirtyFields entries.
''' </summary>
Public Property ServerReferenceNo() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_ServerReferenceNo
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_ServerReferenceNo") = True Then
                Throw New ExpressionFoundException( _
                      "ServerReferenceNo")
            End If
            m_ServerReferenceNo = Value
            DirtyFields("ServerReferenceNo") = "ServerReferenceNo"
            AssignmentParams("@param_ServerReferenceNo") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
Public Property ServerReferenceDate() As Date
    Get
        If Not _
           Me.IsAffected Then
            Return m_ServerReferenceDate
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As Date)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_ServerReferenceDate") = True Then
                Throw New ExpressionFoundException( _
                      "ServerReferenceDate")
            End If
            m_ServerReferenceDate = Value
            DirtyFields("ServerReferenceDate") = "ServerReferenceDate"
            AssignmentParams("@param_ServerReferenceDate") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' MachineName holds only what was loaded or assigned; the class never fills it from the
''' environment.
''' </summary>
Public Property MachineName() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_MachineName
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_MachineName") = True Then
                Throw New ExpressionFoundException( _
                      "MachineName")
            End If
            m_MachineName = Value
            DirtyFields("MachineName") = "MachineName"
            AssignmentParams("@param_MachineName") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
''' <summary>
''' OrderGivenBy is the last column in the load order below; a new column needs a field, a property
''' like this one and a matching reader block.
''' </summary>
Public Property OrderGivenBy() As String
    Get
        If Not _
           Me.IsAffected Then
            Return m_OrderGivenBy
        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not _
           Me.IsAffected Then
            If ExpressionParams.ContainsKey("@param_OrderGivenBy") = True Then
                Throw New ExpressionFoundException( _
                      "OrderGivenBy")
            End If
            m_OrderGivenBy = Value
            DirtyFields("OrderGivenBy") = "OrderGivenBy"
            AssignmentParams("@param_OrderGivenBy") = Value

        Else
            Throw New NoCurrentL_SalesOrderHeaderException()
        End If
    End Set
End Property
#End Region

#Region "Constructors"
''' <summary>
''' Used when no condition is given: the base type receives only the connection and the optional
''' transaction. Table is assigned after the base constructor returns, because MyBase.New must be
''' the first statement.
''' </summary>
Protected Sub New( _
               ByVal Connection As System.Data.IDbConnection, _
               Optional ByVal Transaction _
                  As System.Data.IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ' Both constructors set Table to the same literal, so every derived class addresses
    ' L_SalesOrderHeader whichever overload it calls.
    Table = "L_SalesOrderHeader"
End Sub
''' <summary>
''' Passes the condition string and the lock flag to the base constructor unchanged; the transaction
''' defaults to Nothing and the lock flag to False.
''' </summary>
Protected Sub New( _
               ByVal Condition As String, _
               ByVal Connection As System.Data.IDbConnection, _
               Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
               Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ' Set after MyBase.New, so code running inside the base constructor executes before Table
    ' holds this name.
    Table = "L_SalesOrderHeader"
End Sub
#End Region

#Region "Methods"


''' <summary>
''' Copies the current row of Reader into the private fields, column by column. The reader must
''' already sit on a row and carry every named column, because GetOrdinal throws for a name it does
''' not find.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers( _
                ByVal Reader As System.Data.IDataReader)
    ' The fields are written directly, so IsAffected and ExpressionParams are not checked, and
    ' nothing from this load appears in DirtyFields or AssignmentParams.
    Try
        ' Each column is looked up by name twice, once for the null test and once for the value. A
        ' null column is skipped, so the field keeps whatever it held before, such as 0 on a new
        ' instance or a value from an earlier load.
        If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then
            m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
            ' CType converts the boxed reader value between compatible numeric types, for example
            ' a 16-bit value of 5 becomes Integer 5; a value that cannot convert throws
            ' InvalidCastException and stops the load partway.
            m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCode")) Then
            m_SalesRepCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesRepCode")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
            m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), Date)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryDate")) Then
            m_DeliveryDate = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryDate")), Date)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
            m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
            m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("TotalOrderValue")) Then
            ' A decimal column value such as 1250.50 becomes the Double 1250.5 here.
            m_TotalOrderValue = CType(Reader.GetValue(Reader.GetOrdinal("TotalOrderValue")), Double)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
            m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Double)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
            m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), Double)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("OrderMode")) Then
            m_OrderMode = CType(Reader.GetValue(Reader.GetOrdinal("OrderMode")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNo")) Then
            m_ReferenceNo = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNo")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
            m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
            m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("IsProcessed")) Then
            m_IsProcessed = CType(Reader.GetValue(Reader.GetOrdinal("IsProcessed")), Boolean)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
            m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")) Then
            m_LastBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBillNumber")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")) Then
            m_LastBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastBillDate")), Date)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("IsDownloaded")) Then
            m_IsDownloaded = CType(Reader.GetValue(Reader.GetOrdinal("IsDownloaded")), Boolean)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("DownloadedBy")) Then
            m_DownloadedBy = CType(Reader.GetValue(Reader.GetOrdinal("DownloadedBy")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("DownloadedOn")) Then
            m_DownloadedOn = CType(Reader.GetValue(Reader.GetOrdinal("DownloadedOn")), Date)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
            m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerName")) Then
            m_CustomerName = CType(Reader.GetValue(Reader.GetOrdinal("CustomerName")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Address")) Then
            m_Address = CType(Reader.GetValue(Reader.GetOrdinal("Address")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("City")) Then
            m_City = CType(Reader.GetValue(Reader.GetOrdinal("City")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
            m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("PinCode")) Then
            m_PinCode = CType(Reader.GetValue(Reader.GetOrdinal("PinCode")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryTime")) Then
            m_DeliveryTime = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryTime")), Date)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
            m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("AdvanceAmount")) Then
            m_AdvanceAmount = CType(Reader.GetValue(Reader.GetOrdinal("AdvanceAmount")), Double)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then
            m_DiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")), Double)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) Then
            m_DiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPercentage")), Double)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryType")) Then
            m_DeliveryType = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryType")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("TableName")) Then
            m_TableName = CType(Reader.GetValue(Reader.GetOrdinal("TableName")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("TableSeries")) Then
            m_TableSeries = CType(Reader.GetValue(Reader.GetOrdinal("TableSeries")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfGuest")) Then
            m_NoOfGuest = CType(Reader.GetValue(Reader.GetOrdinal("NoOfGuest")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyCount")) Then
            m_ModifyCount = CType(Reader.GetValue(Reader.GetOrdinal("ModifyCount")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("HallCode")) Then
            m_HallCode = CType(Reader.GetValue(Reader.GetOrdinal("HallCode")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("OrderTime")) Then
            m_OrderTime = CType(Reader.GetValue(Reader.GetOrdinal("OrderTime")), Date)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode")) Then
            m_OrgCode = CType(Reader.GetValue(Reader.GetOrdinal("OrgCode")), Integer)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
            m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
            m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), Date)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("LastAccessDate")) Then
            m_LastAccessDate = CType(Reader.GetValue(Reader.GetOrdinal("LastAccessDate")), Date)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("ServerReferenceNo")) Then
            m_ServerReferenceNo = CType(Reader.GetValue(Reader.GetOrdinal("ServerReferenceNo")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("ServerReferenceDate")) Then
            m_ServerReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ServerReferenceDate")), Date)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("MachineName")) Then
            m_MachineName = CType(Reader.GetValue(Reader.GetOrdinal("MachineName")), String)
        End If
        If Not Reader.IsDBNull(Reader.GetOrdinal("OrderGivenBy")) Then
            ' Fields before a failing column keep their newly loaded values and the fields after
            ' it keep their old ones, because earlier assignments are not undone.
            m_OrderGivenBy = CType(Reader.GetValue(Reader.GetOrdinal("OrderGivenBy")), String)
        End If
    Catch Ex As Exception
        ' Rethrows the caught exception object, so callers see the same exception type that the
        ' reader or the conversion raised.
        Throw Ex
    End Try
End Sub

''' <summary>
''' Marks columns as changed from a Hashtable of column names and values without going through the
''' properties. The m_ fields are not updated, so getters keep returning the old values, and neither
''' IsAffected nor ExpressionParams is checked.
''' </summary>
Sub SetProperties(ByVal PropertyTable As Hashtable)
    Try
        Dim Key As String
        ' Keys come out in the Hashtable's own order, not in insertion order. Keys such as "Order
        ' Number" and "OrderNumber" collapse onto one entry, and whichever is enumerated last
        ' wins.
        For Each Key In PropertyTable.Keys

            ' DirtyFields gets the key with its spaces removed, as does the parameter name below.
            ' With the key "Order Number" the entries are DirtyFields("OrderNumber") and
            ' AssignmentParams("@param_OrderNumber"), the same names the property setters use.
            DirtyFields(Replace(Key.ToString, " ", "")) = Replace(Key.ToString, " ", "")

            ' Values are stored as given, with no conversion to the property's type, so a string
            ' "5" for CustomerCode stays a string. A key that matches no property is accepted too.
            AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) _
                                = PropertyTable(Key)

        Next
    Catch Ex As Exception
        ' If a map write throws, the keys handled before it stay recorded in DirtyFields and
        ' AssignmentParams.
        Throw Ex
    End Try
End Sub
''' <summary>
''' Replaces the values of the given Hashtable in place while keeping its keys. Each key, with
''' spaces removed, names a public property found by reflection, whose current value becomes the
''' entry, e.g. "Total Order Value" keeps its spaces as a key but gets the TotalOrderValue Double.
''' </summary>
Sub GetProperties( _
    ByRef PropertyTable As Hashtable)
    Dim Key As String
    ' Keys are copied into a separate table first, because assigning PropertyTable(Key) while
    ' enumerating PropertyTable.Keys would invalidate that enumerator and throw
    ' InvalidOperationException.
    Dim Properties As New Hashtable
    Try
        Dim ClassType As Type
        ' Me.GetType() returns the derived class, so public properties declared there or in base
        ' types resolve as well as the ones in this file.
        ClassType = Me.GetType()
        Dim Prop As Reflection.PropertyInfo
        ' If PropertyTable is Nothing, this loop throws NullReferenceException before any lookup
        ' happens.
        For Each Key In PropertyTable.Keys
            ' Only the keys of this copy are used afterwards; the copied values are never read.
            Properties.Add(Key, PropertyTable(Key))
        Next
        For Each Key In Properties.Keys
            Prop = _
            ClassType.GetProperty(Replace(Key, " ", ""))
            If Not Prop Is Nothing Then
                ' GetValue runs the property getter, so with IsAffected set this throws, and
                ' reflection wraps the NoCurrentL_SalesOrderHeaderException in a
                ' TargetInvocationException.
                PropertyTable(Key) = Prop.GetValue(Me, Nothing)
            Else
                ' The error reports the stripped name and the fixed type name L_SalesOrderHeader,
                ' not the derived class; entries handled before this key already hold their new
                ' values.
                Throw New PropertyNotFoundException _
                ("Property Not Found : " & Replace(Key, " ", "") & " in type L_SalesOrderHeader", Replace(Key, " ", ""), "L_SalesOrderHeader")
            End If
        Next
    Catch Ex As Exception
        Throw Ex
    End Try
End Sub
#End Region
End Class
