' Holds one row of the SupplierAdjDetails table as typed private fields and exposes each one
' through a property with the same guard. Reads and writes are refused while IsAffected is True. A
' write is refused when an expression is already registered for that column. Otherwise a write
' records the column name in DirtyFields and the value under an "@param_" key in AssignmentParams.
' Rows come in through SetFieldValuesToFieldMembers, which copies non-null reader columns straight
' into the fields without touching those change records. The protected constructors pass
' connection, transaction, condition and lock flag to GenericWrapper before naming the table, so
' only subclasses create instances.
Imports Fennoren


''' <summary>
''' Serialization covers the private fields below, all of which are String, Integer, Double,
''' DateTime or Byte; serializing an instance also depends on GenericWrapper's own state being
''' serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSupplierAdjDetail
Inherits GenericWrapper
    ''' <summary>
    ''' Each m_ field backs the property of the same name and is filled from the column of the same
    ''' name by SetFieldValuesToFieldMembers. Before a load or a set, strings hold Nothing, numbers
    ''' zero and dates DateTime.MinValue.
    ''' </summary>
    Private m_SupplierCode As String
    Private m_SeriesTransId As Integer
    Private m_SeriesName As String
    Private m_TransNo As String
    Private m_AdjustmentNumber As Integer
    ''' <summary>
    ''' AdjustmentDate and AdjustmentTime are two independent DateTime fields read from two columns;
    ''' nothing here combines or synchronises them.
    ''' </summary>
    Private m_AdjustmentDate As DateTime
    Private m_AdjustmentTime As DateTime
    Private m_ProductCode As Integer
    Private m_BatchCode As Integer
    Private m_BatchDescription As String
    Private m_ExpiryDate As DateTime
    Private m_Quantity As Double
    Private m_FreeQty As Double
    Private m_AcceptedQuantity As Double
    Private m_AcceptedFreeQty As Double
    Private m_RejectedQty As Double
    Private m_RejectedFreeQty As Double
    Private m_Rate As Double
    Private m_DiscPer As Double
    Private m_DiscAmount As Double
    Private m_OverallDiscount As Double
    Private m_OverallDiscValue As Double
    Private m_GrossAmount As Double
    Private m_VatAmount As Double
    Private m_TotalAmount As Double
    Private m_MRP As Double
    Private m_SalePrice As Double
    Private m_SaleUnit As Double
    Private m_PurchaseTaxCode As Integer
    ''' <summary>
    ''' BatchType and RateMode are Byte fields, so they can only hold 0 to 255, whether the value is
    ''' set through a property or read from a column.
    ''' </summary>
    Private m_BatchType As Byte
    Private m_RateMode As Byte
    Private m_LessPercentage As Double
    Private m_ReferenceNumber As String
    Private m_TerminalNumber As Integer
    Private m_ExpiryBatchCode As Integer
    Private m_Id As Integer
    Private m_ReferenceDate As DateTime
    Private m_Remarks As String
    Private m_SalesTaxCode As Integer
    Private m_PurchasePrice As Double
    Private m_FSF As Double
    Private m_ItemCost As Double
    Private m_GenBatchCode As Integer

    ''' <summary>
    ''' Every property below follows this pattern. The getter returns the field unless IsAffected is
    ''' True. The setter checks IsAffected, then ExpressionParams, and only then writes the field,
    ''' DirtyFields and AssignmentParams. A refused set therefore changes nothing.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            ' IsAffected is inherited state. While it is True, the getter raises
            ' NoCurrentSupplierAdjDetailException instead of returning m_SupplierCode, even though
            ' the field still holds its last value.
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                ' The exception has no argument, so it does not say which property was read; the
                ' stack trace is the only pointer to the failing member.
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The check runs before any write. If "@param_SupplierCode" is already in
                ' ExpressionParams, the exception leaves m_SupplierCode, DirtyFields and
                ' AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    ' ExpressionFoundException carries the bare property name, not the "@param_"
                    ' key that triggered it.
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    ' No comparison with the old value is made, so assigning the value already
                    ' held is still recorded as a change below.
                    m_SupplierCode = Value
                    ' DirtyFields is keyed by the column name and stores the same name as its
                    ' value. Setting SupplierCode twice leaves a single entry, not two.
                    DirtyFields("SupplierCode") = "SupplierCode"
                    ' AssignmentParams uses the same "@param_" key that ExpressionParams was
                    ' checked for. As far as this setter goes, a column carries a plain value or
                    ' an expression, never both. A later set replaces the earlier value under the
                    ' same key.
                    AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    Public Property SeriesTransId() As Integer
        Get
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = Value
                    DirtyFields("SeriesTransId") = "SeriesTransId"
                    AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. Nothing and an empty string are both accepted without any check and handed
    ''' unchanged to AssignmentParams.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a String, so the transaction number keeps exactly the text assigned or read from the
    ''' TransNo column; no trimming, padding or format check occurs here.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentSupplierAdjDetailException()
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
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    Public Property AdjustmentNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_AdjustmentNumber
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentNumber") Then
                    Throw New ExpressionFoundException("AdjustmentNumber")
                Else
                    m_AdjustmentNumber = Value
                    DirtyFields("AdjustmentNumber") = "AdjustmentNumber"
                    AssignmentParams("@param_AdjustmentNumber") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored apart from AdjustmentTime. Changing this property marks only "AdjustmentDate" as
    ''' dirty, so a caller who means to move both must set AdjustmentTime as well.
    ''' </summary>
    Public Property AdjustmentDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_AdjustmentDate
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentDate") Then
                    Throw New ExpressionFoundException("AdjustmentDate")
                Else
                    m_AdjustmentDate = Value
                    DirtyFields("AdjustmentDate") = "AdjustmentDate"
                    AssignmentParams("@param_AdjustmentDate") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A full DateTime, so it carries a date part as well as a time. The value is returned exactly
    ''' as assigned or read; nothing strips or replaces the date portion.
    ''' </summary>
    Public Property AdjustmentTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_AdjustmentTime
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentTime") Then
                    Throw New ExpressionFoundException("AdjustmentTime")
                Else
                    m_AdjustmentTime = Value
                    DirtyFields("AdjustmentTime") = "AdjustmentTime"
                    AssignmentParams("@param_AdjustmentTime") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column with no range check. Negative or zero codes are accepted and recorded like
    ''' any other value.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchCode, ExpiryBatchCode and GenBatchCode are separate columns. Each setter marks only its
    ''' own name, so changing BatchCode leaves the other two unrecorded and unchanged.
    ''' </summary>
    Public Property BatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                Else
                    m_BatchCode = Value
                    DirtyFields("BatchCode") = "BatchCode"
                    AssignmentParams("@param_BatchCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column that is accepted as given, including Nothing, and is not tied to BatchCode by
    ''' any code in this class.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    m_BatchDescription = Value
                    DirtyFields("BatchDescription") = "BatchDescription"
                    AssignmentParams("@param_BatchDescription") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An ExpiryDate that was never set, or whose column was null on load, reads as
    ''' DateTime.MinValue. The getter cannot tell those two cases apart from a real stored minimum
    ''' date.
    ''' </summary>
    Public Property ExpiryDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                Else
                    m_ExpiryDate = Value
                    DirtyFields("ExpiryDate") = "ExpiryDate"
                    AssignmentParams("@param_ExpiryDate") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    Public Property Quantity() As Double
        Get
            If Not IsAffected Then
                Return m_Quantity
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                Else
                    m_Quantity = Value
                    DirtyFields("Quantity") = "Quantity"
                    AssignmentParams("@param_Quantity") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free quantity is tracked in its own column, and nothing here adds it to Quantity or checks
    ''' it against Quantity.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    m_FreeQty = Value
                    DirtyFields("FreeQty") = "FreeQty"
                    AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No relation among Quantity, AcceptedQuantity and RejectedQty is enforced. For example,
    ''' Quantity 10 with AcceptedQuantity 8 and RejectedQty 5 is accepted and recorded as given,
    ''' even though 8 plus 5 exceeds 10.
    ''' </summary>
    Public Property AcceptedQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_AcceptedQuantity
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AcceptedQuantity") Then
                    Throw New ExpressionFoundException("AcceptedQuantity")
                Else
                    m_AcceptedQuantity = Value
                    DirtyFields("AcceptedQuantity") = "AcceptedQuantity"
                    AssignmentParams("@param_AcceptedQuantity") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepted free quantity is independent of FreeQty and AcceptedQuantity here; any Double,
    ''' including a negative one, passes through.
    ''' </summary>
    Public Property AcceptedFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_AcceptedFreeQty
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AcceptedFreeQty") Then
                    Throw New ExpressionFoundException("AcceptedFreeQty")
                Else
                    m_AcceptedFreeQty = Value
                    DirtyFields("AcceptedFreeQty") = "AcceptedFreeQty"
                    AssignmentParams("@param_AcceptedFreeQty") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rejected quantity is not derived from Quantity minus AcceptedQuantity; it keeps whatever
    ''' value is set or loaded.
    ''' </summary>
    Public Property RejectedQty() As Double
        Get
            If Not IsAffected Then
                Return m_RejectedQty
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RejectedQty") Then
                    Throw New ExpressionFoundException("RejectedQty")
                Else
                    m_RejectedQty = Value
                    DirtyFields("RejectedQty") = "RejectedQty"
                    AssignmentParams("@param_RejectedQty") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like RejectedQty, this is stored as given with no check against FreeQty or AcceptedFreeQty.
    ''' </summary>
    Public Property RejectedFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_RejectedFreeQty
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RejectedFreeQty") Then
                    Throw New ExpressionFoundException("RejectedFreeQty")
                Else
                    m_RejectedFreeQty = Value
                    DirtyFields("RejectedFreeQty") = "RejectedFreeQty"
                    AssignmentParams("@param_RejectedFreeQty") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, so decimal amounts such as 0.1 are held in binary floating point with its rounding.
    ''' Double.NaN and infinities are not rejected either.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Not IsAffected Then
                Return m_Rate
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    m_Rate = Value
                    DirtyFields("Rate") = "Rate"
                    AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscPer and DiscAmount are not derived from each other here. With Rate 100 and DiscPer 10,
    ''' DiscAmount stays at whatever it held, such as 0, until it is set too.
    ''' </summary>
    Public Property DiscPer() As Double
        Get
            If Not IsAffected Then
                Return m_DiscPer
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscPer") Then
                    Throw New ExpressionFoundException("DiscPer")
                Else
                    m_DiscPer = Value
                    DirtyFields("DiscPer") = "DiscPer"
                    AssignmentParams("@param_DiscPer") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain stored amount; no code in this class recalculates it when Rate, Quantity or DiscPer
    ''' change.
    ''' </summary>
    Public Property DiscAmount() As Double
        Get
            If Not IsAffected Then
                Return m_DiscAmount
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscAmount") Then
                    Throw New ExpressionFoundException("DiscAmount")
                Else
                    m_DiscAmount = Value
                    DirtyFields("DiscAmount") = "DiscAmount"
                    AssignmentParams("@param_DiscAmount") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OverallDiscount and OverallDiscValue are two separate columns, and setting one never updates
    ''' the other.
    ''' </summary>
    Public Property OverallDiscount() As Double
        Get
            If Not IsAffected Then
                Return m_OverallDiscount
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscount") Then
                    Throw New ExpressionFoundException("OverallDiscount")
                Else
                    m_OverallDiscount = Value
                    DirtyFields("OverallDiscount") = "OverallDiscount"
                    AssignmentParams("@param_OverallDiscount") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored value only; it is not computed from OverallDiscount or GrossAmount anywhere in this
    ''' class.
    ''' </summary>
    Public Property OverallDiscValue() As Double
        Get
            If Not IsAffected Then
                Return m_OverallDiscValue
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscValue") Then
                    Throw New ExpressionFoundException("OverallDiscValue")
                Else
                    m_OverallDiscValue = Value
                    DirtyFields("OverallDiscValue") = "OverallDiscValue"
                    AssignmentParams("@param_OverallDiscValue") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gross amount is neither computed from Quantity and Rate nor checked against them.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If Not IsAffected Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then
                    Throw New ExpressionFoundException("GrossAmount")
                Else
                    m_GrossAmount = Value
                    DirtyFields("GrossAmount") = "GrossAmount"
                    AssignmentParams("@param_GrossAmount") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' VAT amount is stored as given; tax codes on this row do not drive it in this class.
    ''' </summary>
    Public Property VatAmount() As Double
        Get
            If Not IsAffected Then
                Return m_VatAmount
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VatAmount") Then
                    Throw New ExpressionFoundException("VatAmount")
                Else
                    m_VatAmount = Value
                    DirtyFields("VatAmount") = "VatAmount"
                    AssignmentParams("@param_VatAmount") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalAmount is not summed from GrossAmount and VatAmount. Setting GrossAmount 100 and
    ''' VatAmount 5 leaves TotalAmount unchanged until it is set itself.
    ''' </summary>
    Public Property TotalAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TotalAmount
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw New ExpressionFoundException("TotalAmount")
                Else
                    m_TotalAmount = Value
                    DirtyFields("TotalAmount") = "TotalAmount"
                    AssignmentParams("@param_TotalAmount") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRP is a stored Double with no relation enforced to SalePrice or PurchasePrice.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sale price is kept as given; MRP is not used as a ceiling or compared in any way.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    m_SalePrice = Value
                    DirtyFields("SalePrice") = "SalePrice"
                    AssignmentParams("@param_SalePrice") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SaleUnit is a Double, so fractional units such as 0.5 are accepted. Zero is also accepted,
    ''' and nothing here divides by it.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                Else
                    m_SaleUnit = Value
                    DirtyFields("SaleUnit") = "SaleUnit"
                    AssignmentParams("@param_SaleUnit") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer tax code, stored and recorded like the other columns. No lookup or validation of the
    ''' code happens here.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                Else
                    m_PurchaseTaxCode = Value
                    DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    AssignmentParams("@param_PurchaseTaxCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte property. The caller's value must already fit 0 to 255, so converting a larger number
    ''' such as 300 to Byte fails before the setter is entered.
    ''' </summary>
    Public Property BatchType() As Byte
        Get
            If Not IsAffected Then
                Return m_BatchType
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchType") Then
                    Throw New ExpressionFoundException("BatchType")
                Else
                    m_BatchType = Value
                    DirtyFields("BatchType") = "BatchType"
                    AssignmentParams("@param_BatchType") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same Byte limit as BatchType. Any value in range is accepted, with no check on which values
    ''' are meaningful.
    ''' </summary>
    Public Property RateMode() As Byte
        Get
            If Not IsAffected Then
                Return m_RateMode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateMode") Then
                    Throw New ExpressionFoundException("RateMode")
                Else
                    m_RateMode = Value
                    DirtyFields("RateMode") = "RateMode"
                    AssignmentParams("@param_RateMode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double percentage stored as given. A value of 15 and a value of 0.15 are both accepted,
    ''' since nothing here fixes the scale.
    ''' </summary>
    Public Property LessPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_LessPercentage
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LessPercentage") Then
                    Throw New ExpressionFoundException("LessPercentage")
                Else
                    m_LessPercentage = Value
                    DirtyFields("LessPercentage") = "LessPercentage"
                    AssignmentParams("@param_LessPercentage") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free-text reference kept as a String, including Nothing, alongside the separate
    ''' ReferenceDate column.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer terminal number with the same guard and change recording as every other property; no
    ''' range check.
    ''' </summary>
    Public Property TerminalNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else
                    m_TerminalNumber = Value
                    DirtyFields("TerminalNumber") = "TerminalNumber"
                    AssignmentParams("@param_TerminalNumber") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Its own column, separate from BatchCode. The IsDBNull check on load means a null
    ''' ExpiryBatchCode leaves the field at 0 on a fresh object.
    ''' </summary>
    Public Property ExpiryBatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ExpiryBatchCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryBatchCode") Then
                    Throw New ExpressionFoundException("ExpiryBatchCode")
                Else
                    m_ExpiryBatchCode = Value
                    DirtyFields("ExpiryBatchCode") = "ExpiryBatchCode"
                    AssignmentParams("@param_ExpiryBatchCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    Public Property Id() As Integer
        Get
            If Not IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    DirtyFields("Id") = "Id"
                    AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime that reads as DateTime.MinValue when never set or when its column was null on load.
    ''' </summary>
    Public Property ReferenceDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    DirtyFields("ReferenceDate") = "ReferenceDate"
                    AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String remarks with no length limit applied here; whatever length the column allows is not
    ''' checked before the value is recorded.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentSupplierAdjDetailException()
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
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of PurchaseTaxCode; both are plain Integer columns, and setting one never
    ''' changes the other.
    ''' </summary>
    Public Property SalesTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                Else
                    m_SalesTaxCode = Value
                    DirtyFields("SalesTaxCode") = "SalesTaxCode"
                    AssignmentParams("@param_SalesTaxCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Purchase price is a stored Double, not derived from Rate, DiscAmount or ItemCost in this
    ''' class.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    m_PurchasePrice = Value
                    DirtyFields("PurchasePrice") = "PurchasePrice"
                    AssignmentParams("@param_PurchasePrice") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The FSF column is held as a Double with the same guard and recording as the other numeric
    ''' properties.
    ''' </summary>
    Public Property FSF() As Double
        Get
            If Not IsAffected Then
                Return m_FSF
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                Else
                    m_FSF = Value
                    DirtyFields("FSF") = "FSF"
                    AssignmentParams("@param_FSF") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Item cost is stored as given; nothing here computes it from PurchasePrice, quantities or
    ''' discounts.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If Not IsAffected Then
                Return m_ItemCost
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                Else
                    m_ItemCost = Value
                    DirtyFields("ItemCost") = "ItemCost"
                    AssignmentParams("@param_ItemCost") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last of the column properties. GenBatchCode is an Integer with no link to BatchCode or
    ''' ExpiryBatchCode in this class.
    ''' </summary>
    Public Property GenBatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_GenBatchCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GenBatchCode") Then
                    Throw New ExpressionFoundException("GenBatchCode")
                Else
                    m_GenBatchCode = Value
                    DirtyFields("GenBatchCode") = "GenBatchCode"
                    AssignmentParams("@param_GenBatchCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' For a new, unloaded row. Connection and optional Transaction go to GenericWrapper unchanged,
    ''' and all fields keep their type defaults until set.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Runs only after MyBase.New returns, so the base constructor executes before Table is
        ' named. Anything done there cannot see "SupplierAdjDetails".
        Table = "SupplierAdjDetails"
    End Sub

    ''' <summary>
    ''' Adds a Condition string and an IsLockRequired flag, which are passed straight to
    ''' GenericWrapper together with the connection and transaction; IsLockRequired defaults to
    ''' False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, the table name is assigned only after the base constructor
        ' has finished.
        Table = "SupplierAdjDetails"
    End Sub

    ''' <summary>
    ''' Copies the current reader row into the fields by column name, so the column order in the
    ''' query does not matter, but every named column must be present. Fields are written directly,
    ''' bypassing the property guards, DirtyFields and AssignmentParams, so a load itself records no
    ''' pending changes. Subclasses may override it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' The steps run in order. If one column fails, the fields assigned before it keep their
        ' new values and the rest keep their old ones.
        Try
            ' A null column is skipped rather than written. When the same object loads a second
            ' row, a null there keeps the first row's value, not a default.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' CType on the boxed value converts rather than strictly unboxes. A numeric column
                ' therefore becomes its text, while a column already of type String passes through
                ' unchanged.
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentNumber")) Then
                ' For Integer targets, a wider numeric column converts when it fits, for example a
                ' Long of 5 becomes 5. A value such as 3000000000 overflows and ends the load.
                m_AdjustmentNumber = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentDate")) Then
                m_AdjustmentDate = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) Then
                m_AdjustmentTime = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentTime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), DateTime)
            End If
            ' Double targets accept other numeric column types by conversion; a Decimal of 12.5
            ' becomes 12.5 as a Double.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQuantity")) Then
                m_AcceptedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedFreeQty")) Then
                m_AcceptedFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedFreeQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then
                m_RejectedQty = CType(Reader.GetValue(Reader.GetOrdinal("RejectedQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedFreeQty")) Then
                m_RejectedFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("RejectedFreeQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
                m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then
                m_DiscAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscount")) Then
                m_OverallDiscount = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then
                m_OverallDiscValue = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscValue")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
                m_VatAmount = CType(Reader.GetValue(Reader.GetOrdinal("VatAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then
                ' A column value outside 0 to 255, such as 256 in a wider integer column, fails
                ' this Byte conversion and stops the load at BatchType.
                m_BatchType = CType(Reader.GetValue(Reader.GetOrdinal("BatchType")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
                m_RateMode = CType(Reader.GetValue(Reader.GetOrdinal("RateMode")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then
                m_LessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("LessPercentage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryBatchCode")) Then
                m_ExpiryBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryBatchCode")), Integer)
            End If
            ' Id is loaded like any other column, straight into m_Id, without passing through its
            ' setter.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
                m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode")) Then
                m_GenBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("GenBatchCode")), Integer)
            End If
        Catch Ex As Exception
            ' The caught exception object is thrown again unchanged in type, so callers see the
            ' original failure from GetOrdinal, IsDBNull or a conversion.
            Throw Ex
        End Try
    End Sub

End Class
