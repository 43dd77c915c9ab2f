' Maps one row of the H_Purchasetrans table onto typed members and keeps a record of which members
' callers change. SetFieldValuesToFieldMembers copies each non-null column of a data reader
' straight into its backing field and bypasses all change tracking. Each property setter does
' more: it writes its field, records the property name in DirtyFields and stores the new value
' under an "@param_" key in AssignmentParams, both inherited from GenericWrapper. Every getter and
' setter first checks the inherited IsAffected flag. Each setter also refuses a field whose
' "@param_" key is already in ExpressionParams. The class is MustInherit, so a subclass must
' construct it with a connection, and construction fixes the inherited Table name.
Option Strict Off
Option Explicit On

Imports System
Imports Fennoren
Imports IDB = System.Data

''' <summary>
''' Serializable, so serializers that honour the attribute can write these private members.
''' MustInherit with only Protected constructors, so code outside the hierarchy gets instances only
''' through a subclass.
''' </summary>
<Serializable()> Public MustInherit Class GenericH_Purchasetrans : Inherits GenericWrapper

#Region "Member Variables"

    ''' <summary>
    ''' Backing store, one member per H_Purchasetrans column. Both the property setters and
    ''' SetFieldValuesToFieldMembers write these directly. Until one of them does, each member holds
    ''' its type's default: 0 for numbers, False for Boolean, Nothing for String, Date.MinValue for
    ''' Date.
    ''' </summary>
    Private m_ID As Integer
    Private m_Grnnumber As Integer
    ''' <summary>
    ''' Date members such as this one start at Date.MinValue, which is midnight on 1 January of year
    ''' 1. A null column never replaces that default.
    ''' </summary>
    Private m_Grndate As Date
    Private m_Batchcode As Integer
    Private m_Productcode As Integer
    Private m_Stockreceived As Double
    Private m_Purchaseunit As Double
    Private m_Purchaseprice As Double
    Private m_Saleunit As Double
    Private m_Saleprice As Double
    Private m_Totalamount As Double
    Private m_Totaltax As Double
    Private m_TotalNet As Double
    Private m_Batchdescription As String
    Private m_TaxStatus As String
    Private m_Purchasetaxcode As Integer
    Private m_Salestaxcode As Integer
    Private m_Schedulecode As Integer
    Private m_Taxid As Integer
    Private m_Expirydate As Date
    Private m_Itemcost As Double
    Private m_Taxamount As Double
    Private m_MRP As Double
    Private m_Surchargebeforetax As Double
    Private m_Surchargeaftertax As Double
    Private m_Margin As Double
    Private m_MarginOnCost As Double
    Private m_MarginOnSale As Double
    Private m_DiscountAmount As Double
    Private m_DueQty As Double
    Private m_ExiseDuty As Double
    Private m_Lastreceiveddate As Date
    Private m_LastGRNNo As Integer
    Private m_Locationid As Integer
    Private m_Invstatus As String
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' The only Single among the amount fields. Its column is narrowed to Single on load, so it
    ''' keeps about seven significant digits where the Double fields keep about fifteen.
    ''' </summary>
    Private m_Cstamount As Single
    Private m_TaxonMRP As Double
    Private m_Tngstamount As Double
    Private m_SconST As Double
    Private m_Averagediscount As Double
    Private m_POId As Integer
    ''' <summary>
    ''' Declared Integer, although the other quantity and rate members are Double, so fractional
    ''' conversion factors cannot be held here.
    ''' </summary>
    Private m_ConvFactor As Integer
    Private m_FreeQty As Double
    Private m_RetailPrice As Double
    Private m_ConsumerOffer As String
    Private m_SubLocation As String
    Private m_FSF As Double
    Private m_MfrDate As Date
    ''' <summary>
    ''' Byte members such as this one hold only 0 to 255. A column value outside that range makes
    ''' loading throw instead of truncating.
    ''' </summary>
    Private m_ReturnType As Byte
    Private m_SeriesTransID As Byte
    ''' <summary>
    ''' These Boolean members default to False, so a fresh instance cannot tell "never loaded" from
    ''' a stored False.
    ''' </summary>
    Private m_StockAdjust As Boolean
    Private m_StockNotAffected As Boolean
    Private m_StatisticUpdated As Boolean
    Private m_MainProductCode As Integer
    Private m_FreeProductCode As Integer
    Private m_FreeProductGroupId As Integer
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As Date
    Private m_TransactionTime As Date
    Private m_TransactionValidity As Boolean
    Private m_TransNo As String
    Private m_ManufacturerCode As String
    Private m_DivisionCode As String
    Private m_SupplierCode As String
    Private m_BulkQty As Double
    Private m_LooseQty As Double
    Private m_FreeTag As Integer
    Private m_SchemeTag As Integer
    Private m_FreeVat As Double
    Private m_Rate1 As Double
    Private m_Rate2 As Double
    Private m_UserName As String
    Private m_IsStatisticsUpdated As Boolean
    Private m_MRPTotal As Double
    Private m_RetailMargin As Double
    Private m_RackCode As Integer
    Private m_FreeSchemeCode As Integer
    Private m_ProductDiscPercent As Double
    Private m_ReferenceType As String
    Private m_OrderQuantity As Double
    Private m_SplitLevel As Byte
    Private m_BatchLocked As Byte
    Private m_BatchReleasedDate As Date
    Private m_BatchReleasedUser As String
#End Region

#Region "Public Properties"


    ''' <summary>
    ''' ID is settable like every other column here. Nothing in this class keeps it read-only or
    ''' ties it to the row the wrapper was loaded from. A changed ID is tracked in DirtyFields and
    ''' AssignmentParams the same way as any amount field.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' The getter checks only IsAffected and ignores ExpressionParams. A field bound to an
            ' expression can therefore still be read; it returns whatever m_ID last held from the
            ' reader or an earlier set.
            If IsAffected = False Then
                Return m_ID
            Else
                ' Getters and setters share this exception, so once IsAffected is True, neither
                ' reading nor writing any property of this class succeeds.
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter's steps run in a fixed order: check IsAffected, check ExpressionParams,
            ' write the member, then record the change. Both refusals throw before anything is
            ' written.
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_ID") Then
                    ' Because this throw happens before m_ID is assigned, a caught
                    ' ExpressionFoundException leaves m_ID, DirtyFields and AssignmentParams
                    ' exactly as they were. A rejected assignment has no partial effect.
                    Throw New ExpressionFoundException("ID")
                End If
                m_ID = Value
                ' The entry is keyed and valued by the property name, the same literal the reader
                ' uses as the column name. Setting ID twice, say to 5 and then 7, writes under the
                ' one key "ID" both times.
                DirtyFields("ID") = "ID"
                ' The parameter name is "@param_" plus the property name, the same string the
                ' guard above looks up in ExpressionParams. Setting ID to 5 and then 7 writes
                ' under "@param_ID" each time, so the last assignment is the value given for that
                ' key.
                AssignmentParams.Item("@param_ID") = Value
            Else
                ' Reached when IsAffected is True. The new value is dropped and nothing is
                ' recorded, just as the getter's matching branch returns nothing.
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer backed by m_Grnnumber. A fresh instance reads 0 whether the column was null or
    ''' simply never loaded. LastGRNNo further down is a separate column with its own tracking, so
    ''' changing one leaves the other alone.
    ''' </summary>
    Public Property Grnnumber() As Integer
        Get
            If IsAffected = False Then
                Return m_Grnnumber
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    Throw New ExpressionFoundException("Grnnumber")
                End If
                m_Grnnumber = Value
                DirtyFields("Grnnumber") = "Grnnumber"
                AssignmentParams.Item("@param_Grnnumber") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns Date.MinValue until a value is read or assigned. The reader skips a null Grndate
    ''' column, so a fresh instance reports the same value for "null in the table" and "never
    ''' loaded".
    ''' </summary>
    Public Property Grndate() As Date
        Get
            If IsAffected = False Then
                Return m_Grndate
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Grndate") Then
                    Throw New ExpressionFoundException("Grndate")
                End If
                m_Grndate = Value
                DirtyFields("Grndate") = "Grndate"
                AssignmentParams.Item("@param_Grndate") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer. The reader converts the column with CType, so a numeric column holding 2.5 arrives
    ''' as 2 under Visual Basic's round-half-to-even rule, and 3.5 arrives as 4.
    ''' </summary>
    Public Property Batchcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Batchcode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Batchcode") Then
                    Throw New ExpressionFoundException("Batchcode")
                End If
                m_Batchcode = Value
                DirtyFields("Batchcode") = "Batchcode"
                AssignmentParams.Item("@param_Batchcode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer, independent of MainProductCode and FreeProductCode below. Setting any of the three
    ''' records only its own name in DirtyFields, and nothing here keeps them consistent with each
    ''' other.
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Productcode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                End If
                m_Productcode = Value
                DirtyFields("Productcode") = "Productcode"
                AssignmentParams.Item("@param_Productcode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. A decimal column value such as 12.50 arrives as 12.5. Arithmetic on these values
    ''' carries binary rounding (0.1 + 0.2 gives 0.30000000000000004), so exact equality tests on
    ''' quantities computed from this property can fail.
    ''' </summary>
    Public Property Stockreceived() As Double
        Get
            If IsAffected = False Then
                Return m_Stockreceived
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Stockreceived") Then
                    Throw New ExpressionFoundException("Stockreceived")
                End If
                m_Stockreceived = Value
                DirtyFields("Stockreceived") = "Stockreceived"
                AssignmentParams.Item("@param_Stockreceived") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    Public Property Purchaseunit() As Double
        Get
            If IsAffected = False Then
                Return m_Purchaseunit
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Purchaseunit") Then
                    Throw New ExpressionFoundException("Purchaseunit")
                End If
                m_Purchaseunit = Value
                DirtyFields("Purchaseunit") = "Purchaseunit"
                AssignmentParams.Item("@param_Purchaseunit") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. Nothing in the class recomputes Totalamount, Totaltax, TotalNet, Itemcost or the
    ''' margin members when the price changes. Each must be assigned on its own, and each is tracked
    ''' as its own dirty field.
    ''' </summary>
    Public Property Purchaseprice() As Double
        Get
            If IsAffected = False Then
                Return m_Purchaseprice
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Purchaseprice") Then
                    Throw New ExpressionFoundException("Purchaseprice")
                End If
                m_Purchaseprice = Value
                DirtyFields("Purchaseprice") = "Purchaseprice"
                AssignmentParams.Item("@param_Purchaseprice") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, stored and tracked independently of Purchaseunit and ConvFactor. The class applies
    ''' no conversion between these three values.
    ''' </summary>
    Public Property Saleunit() As Double
        Get
            If IsAffected = False Then
                Return m_Saleunit
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Saleunit") Then
                    Throw New ExpressionFoundException("Saleunit")
                End If
                m_Saleunit = Value
                DirtyFields("Saleunit") = "Saleunit"
                AssignmentParams.Item("@param_Saleunit") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double with no range check. Zero, negative, NaN or infinite prices are stored and placed in
    ''' AssignmentParams exactly as given.
    ''' </summary>
    Public Property Saleprice() As Double
        Get
            If IsAffected = False Then
                Return m_Saleprice
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Saleprice") Then
                    Throw New ExpressionFoundException("Saleprice")
                End If
                m_Saleprice = Value
                DirtyFields("Saleprice") = "Saleprice"
                AssignmentParams.Item("@param_Saleprice") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double holding whatever was read or assigned. It is not derived from any quantity or price
    ''' inside this class, so changing Stockreceived or Purchaseprice leaves it unchanged.
    ''' </summary>
    Public Property Totalamount() As Double
        Get
            If IsAffected = False Then
                Return m_Totalamount
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Totalamount") Then
                    Throw New ExpressionFoundException("Totalamount")
                End If
                m_Totalamount = Value
                DirtyFields("Totalamount") = "Totalamount"
                AssignmentParams.Item("@param_Totalamount") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. Taxamount, TaxonMRP, FreeVat and Cstamount are separate members, and no code here
    ''' keeps Totaltax equal to any combination of them.
    ''' </summary>
    Public Property Totaltax() As Double
        Get
            If IsAffected = False Then
                Return m_Totaltax
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Totaltax") Then
                    Throw New ExpressionFoundException("Totaltax")
                End If
                m_Totaltax = Value
                DirtyFields("Totaltax") = "Totaltax"
                AssignmentParams.Item("@param_Totaltax") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double loaded as stored, with no recalculation from Totalamount and Totaltax. For example,
    ''' 100 and 12 do not make this 112 unless a caller assigns 112.
    ''' </summary>
    Public Property TotalNet() As Double
        Get
            If IsAffected = False Then
                Return m_TotalNet
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw New ExpressionFoundException("TotalNet")
                End If
                m_TotalNet = Value
                DirtyFields("TotalNet") = "TotalNet"
                AssignmentParams.Item("@param_TotalNet") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String. It reads Nothing, not an empty string, until assigned, because a String member
    ''' starts as Nothing and null columns are skipped. Assigning Nothing is allowed and is recorded
    ''' as a change like any other value.
    ''' </summary>
    Public Property Batchdescription() As String
        Get
            If IsAffected = False Then
                Return m_Batchdescription
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Batchdescription") Then
                    Throw New ExpressionFoundException("Batchdescription")
                End If
                m_Batchdescription = Value
                DirtyFields("Batchdescription") = "Batchdescription"
                AssignmentParams.Item("@param_Batchdescription") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String stored as given, with no trimming or case folding, so "A" and "a " would be two
    ''' different values in AssignmentParams.
    ''' </summary>
    Public Property TaxStatus() As String
        Get
            If IsAffected = False Then
                Return m_TaxStatus
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_TaxStatus") Then
                    Throw New ExpressionFoundException("TaxStatus")
                End If
                m_TaxStatus = Value
                DirtyFields("TaxStatus") = "TaxStatus"
                AssignmentParams.Item("@param_TaxStatus") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer, separate from Salestaxcode and Taxid. A null column and an explicit 0 both read as
    ''' 0, and the class does not check the code against anything.
    ''' </summary>
    Public Property Purchasetaxcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Purchasetaxcode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Purchasetaxcode") Then
                    Throw New ExpressionFoundException("Purchasetaxcode")
                End If
                m_Purchasetaxcode = Value
                DirtyFields("Purchasetaxcode") = "Purchasetaxcode"
                AssignmentParams.Item("@param_Purchasetaxcode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer. If the column is a wider integer type holding more than 2,147,483,647, the reader's
    ''' CType throws OverflowException and loading stops at this column.
    ''' </summary>
    Public Property Salestaxcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Salestaxcode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Salestaxcode") Then
                    Throw New ExpressionFoundException("Salestaxcode")
                End If
                m_Salestaxcode = Value
                DirtyFields("Salestaxcode") = "Salestaxcode"
                AssignmentParams.Item("@param_Salestaxcode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    Public Property Schedulecode() As Integer
        Get
            If IsAffected = False Then
                Return m_Schedulecode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Schedulecode") Then
                    Throw New ExpressionFoundException("Schedulecode")
                End If
                m_Schedulecode = Value
                DirtyFields("Schedulecode") = "Schedulecode"
                AssignmentParams.Item("@param_Schedulecode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    Public Property Taxid() As Integer
        Get
            If IsAffected = False Then
                Return m_Taxid
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Taxid") Then
                    Throw New ExpressionFoundException("Taxid")
                End If
                m_Taxid = Value
                DirtyFields("Taxid") = "Taxid"
                AssignmentParams.Item("@param_Taxid") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date. The reader goes through CType, so a text column holding a date string is parsed with
    ''' the current culture's rules. A string that does not parse throws InvalidCastException during
    ''' loading.
    ''' </summary>
    Public Property Expirydate() As Date
        Get
            If IsAffected = False Then
                Return m_Expirydate
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Expirydate") Then
                    Throw New ExpressionFoundException("Expirydate")
                End If
                m_Expirydate = Value
                DirtyFields("Expirydate") = "Expirydate"
                AssignmentParams.Item("@param_Expirydate") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, unrelated in code to Purchaseprice and ConvFactor. Setting Itemcost touches only
    ''' m_Itemcost and its own keys.
    ''' </summary>
    Public Property Itemcost() As Double
        Get
            If IsAffected = False Then
                Return m_Itemcost
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Itemcost") Then
                    Throw New ExpressionFoundException("Itemcost")
                End If
                m_Itemcost = Value
                DirtyFields("Itemcost") = "Itemcost"
                AssignmentParams.Item("@param_Itemcost") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, distinct from Totaltax. Each is loaded from its own column by name and tracked under
    ''' its own key.
    ''' </summary>
    Public Property Taxamount() As Double
        Get
            If IsAffected = False Then
                Return m_Taxamount
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Taxamount") Then
                    Throw New ExpressionFoundException("Taxamount")
                End If
                m_Taxamount = Value
                DirtyFields("Taxamount") = "Taxamount"
                AssignmentParams.Item("@param_Taxamount") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. MRPTotal and TaxonMRP are separate members, and neither is recomputed when MRP
    ''' changes.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If IsAffected = False Then
                Return m_MRP
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                End If
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams.Item("@param_MRP") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. It and Surchargeaftertax are stored independently, with no ordering or sum enforced
    ''' between them.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
        Get
            If IsAffected = False Then
                Return m_Surchargebeforetax
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
                    Throw New ExpressionFoundException("Surchargebeforetax")
                End If
                m_Surchargebeforetax = Value
                DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
                AssignmentParams.Item("@param_Surchargebeforetax") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    Public Property Surchargeaftertax() As Double
        Get
            If IsAffected = False Then
                Return m_Surchargeaftertax
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
                    Throw New ExpressionFoundException("Surchargeaftertax")
                End If
                m_Surchargeaftertax = Value
                DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
                AssignmentParams.Item("@param_Surchargeaftertax") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    Public Property Margin() As Double
        Get
            If IsAffected = False Then
                Return m_Margin
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                End If
                m_Margin = Value
                DirtyFields("Margin") = "Margin"
                AssignmentParams.Item("@param_Margin") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. Setting it does not change Margin or MarginOnSale, and it does not check that a cost
    ''' price exists.
    ''' </summary>
    Public Property MarginOnCost() As Double
        Get
            If IsAffected = False Then
                Return m_MarginOnCost
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
                    Throw New ExpressionFoundException("MarginOnCost")
                End If
                m_MarginOnCost = Value
                DirtyFields("MarginOnCost") = "MarginOnCost"
                AssignmentParams.Item("@param_MarginOnCost") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. Like the other margin members it accepts any value, including negatives, without
    ''' validation.
    ''' </summary>
    Public Property MarginOnSale() As Double
        Get
            If IsAffected = False Then
                Return m_MarginOnSale
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
                    Throw New ExpressionFoundException("MarginOnSale")
                End If
                m_MarginOnSale = Value
                DirtyFields("MarginOnSale") = "MarginOnSale"
                AssignmentParams.Item("@param_MarginOnSale") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. ProductDiscPercent and Averagediscount are kept separately, so the class never
    ''' converts between a discount amount and a percentage.
    ''' </summary>
    Public Property DiscountAmount() As Double
        Get
            If IsAffected = False Then
                Return m_DiscountAmount
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_DiscountAmount") Then
                    Throw New ExpressionFoundException("DiscountAmount")
                End If
                m_DiscountAmount = Value
                DirtyFields("DiscountAmount") = "DiscountAmount"
                AssignmentParams.Item("@param_DiscountAmount") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double quantity with no non-negative check. A value such as -3 is stored and queued in
    ''' AssignmentParams as given.
    ''' </summary>
    Public Property DueQty() As Double
        Get
            If IsAffected = False Then
                Return m_DueQty
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_DueQty") Then
                    Throw New ExpressionFoundException("DueQty")
                End If
                m_DueQty = Value
                DirtyFields("DueQty") = "DueQty"
                AssignmentParams.Item("@param_DueQty") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. The name is spelled "ExiseDuty" throughout, and the setter keys and the reader's
    ''' column lookup must keep that exact spelling to stay aligned.
    ''' </summary>
    Public Property ExiseDuty() As Double
        Get
            If IsAffected = False Then
                Return m_ExiseDuty
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_ExiseDuty") Then
                    Throw New ExpressionFoundException("ExiseDuty")
                End If
                m_ExiseDuty = Value
                DirtyFields("ExiseDuty") = "ExiseDuty"
                AssignmentParams.Item("@param_ExiseDuty") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date, independent of Grndate. It reads Date.MinValue until assigned, and assigning Grndate
    ''' does not update it.
    ''' </summary>
    Public Property Lastreceiveddate() As Date
        Get
            If IsAffected = False Then
                Return m_Lastreceiveddate
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Lastreceiveddate") Then
                    Throw New ExpressionFoundException("Lastreceiveddate")
                End If
                m_Lastreceiveddate = Value
                DirtyFields("Lastreceiveddate") = "Lastreceiveddate"
                AssignmentParams.Item("@param_Lastreceiveddate") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer, separate from Grnnumber. No code here copies one into the other.
    ''' </summary>
    Public Property LastGRNNo() As Integer
        Get
            If IsAffected = False Then
                Return m_LastGRNNo
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_LastGRNNo") Then
                    Throw New ExpressionFoundException("LastGRNNo")
                End If
                m_LastGRNNo = Value
                DirtyFields("LastGRNNo") = "LastGRNNo"
                AssignmentParams.Item("@param_LastGRNNo") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer. SubLocation (String) and RackCode (Integer) are tracked separately, so moving stock
    ''' needs each changed field set on its own.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If IsAffected = False Then
                Return m_Locationid
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                End If
                m_Locationid = Value
                DirtyFields("Locationid") = "Locationid"
                AssignmentParams.Item("@param_Locationid") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String stored verbatim. Nothing until assigned or read from a non-null column.
    ''' </summary>
    Public Property Invstatus() As String
        Get
            If IsAffected = False Then
                Return m_Invstatus
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Invstatus") Then
                    Throw New ExpressionFoundException("Invstatus")
                End If
                m_Invstatus = Value
                DirtyFields("Invstatus") = "Invstatus"
                AssignmentParams.Item("@param_Invstatus") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String. SeriesTransID below is a Byte, and nothing here ties the two together.
    ''' </summary>
    Public Property InvoiceSeries() As String
        Get
            If IsAffected = False Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                End If
                m_InvoiceSeries = Value
                DirtyFields("InvoiceSeries") = "InvoiceSeries"
                AssignmentParams.Item("@param_InvoiceSeries") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The only Single-typed property. It keeps about seven significant digits, so 1234567.89
    ''' passed in as a Double is narrowed (Option Strict Off permits it) to 1234567.875.
    ''' AssignmentParams then receives that Single, not the original Double.
    ''' </summary>
    Public Property Cstamount() As Single
        Get
            If IsAffected = False Then
                Return m_Cstamount
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Single)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Cstamount") Then
                    Throw New ExpressionFoundException("Cstamount")
                End If
                m_Cstamount = Value
                DirtyFields("Cstamount") = "Cstamount"
                AssignmentParams.Item("@param_Cstamount") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double with the shared guard, independent of MRP and Totaltax.
    ''' </summary>
    Public Property TaxonMRP() As Double
        Get
            If IsAffected = False Then
                Return m_TaxonMRP
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_TaxonMRP") Then
                    Throw New ExpressionFoundException("TaxonMRP")
                End If
                m_TaxonMRP = Value
                DirtyFields("TaxonMRP") = "TaxonMRP"
                AssignmentParams.Item("@param_TaxonMRP") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    Public Property Tngstamount() As Double
        Get
            If IsAffected = False Then
                Return m_Tngstamount
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Tngstamount") Then
                    Throw New ExpressionFoundException("Tngstamount")
                End If
                m_Tngstamount = Value
                DirtyFields("Tngstamount") = "Tngstamount"
                AssignmentParams.Item("@param_Tngstamount") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double stored as given; the class derives nothing from it.
    ''' </summary>
    Public Property SconST() As Double
        Get
            If IsAffected = False Then
                Return m_SconST
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_SconST") Then
                    Throw New ExpressionFoundException("SconST")
                End If
                m_SconST = Value
                DirtyFields("SconST") = "SconST"
                AssignmentParams.Item("@param_SconST") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, unrelated in code to DiscountAmount or ProductDiscPercent.
    ''' </summary>
    Public Property Averagediscount() As Double
        Get
            If IsAffected = False Then
                Return m_Averagediscount
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Averagediscount") Then
                    Throw New ExpressionFoundException("Averagediscount")
                End If
                m_Averagediscount = Value
                DirtyFields("Averagediscount") = "Averagediscount"
                AssignmentParams.Item("@param_Averagediscount") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer. A fresh instance reads 0 for both a null column and an unset member, so 0 cannot be
    ''' told apart from "no value".
    ''' </summary>
    Public Property POId() As Integer
        Get
            If IsAffected = False Then
                Return m_POId
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_POId") Then
                    Throw New ExpressionFoundException("POId")
                End If
                m_POId = Value
                DirtyFields("POId") = "POId"
                AssignmentParams.Item("@param_POId") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer, unlike the Double quantities. A fractional value reaching this setter through
    ''' Option Strict Off narrowing is rounded half to even, so 2.5 stores 2 and 3.5 stores 4.
    ''' </summary>
    Public Property ConvFactor() As Integer
        Get
            If IsAffected = False Then
                Return m_ConvFactor
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_ConvFactor") Then
                    Throw New ExpressionFoundException("ConvFactor")
                End If
                m_ConvFactor = Value
                DirtyFields("ConvFactor") = "ConvFactor"
                AssignmentParams.Item("@param_ConvFactor") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. FreeTag, FreeProductCode and FreeVat are separate members, and no code here keeps
    ''' them consistent with FreeQty.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If IsAffected = False Then
                Return m_FreeQty
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                End If
                m_FreeQty = Value
                DirtyFields("FreeQty") = "FreeQty"
                AssignmentParams.Item("@param_FreeQty") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. It is distinct from Saleprice and MRP, and none of the three is derived from
    ''' another.
    ''' </summary>
    Public Property RetailPrice() As Double
        Get
            If IsAffected = False Then
                Return m_RetailPrice
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_RetailPrice") Then
                    Throw New ExpressionFoundException("RetailPrice")
                End If
                m_RetailPrice = Value
                DirtyFields("RetailPrice") = "RetailPrice"
                AssignmentParams.Item("@param_RetailPrice") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String stored verbatim; reads Nothing until assigned.
    ''' </summary>
    Public Property ConsumerOffer() As String
        Get
            If IsAffected = False Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
                    Throw New ExpressionFoundException("ConsumerOffer")
                End If
                m_ConsumerOffer = Value
                DirtyFields("ConsumerOffer") = "ConsumerOffer"
                AssignmentParams.Item("@param_ConsumerOffer") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String, whereas Locationid is an Integer. Each is guarded and tracked on its own.
    ''' </summary>
    Public Property SubLocation() As String
        Get
            If IsAffected = False Then
                Return m_SubLocation
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_SubLocation") Then
                    Throw New ExpressionFoundException("SubLocation")
                End If
                m_SubLocation = Value
                DirtyFields("SubLocation") = "SubLocation"
                AssignmentParams.Item("@param_SubLocation") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    Public Property FSF() As Double
        Get
            If IsAffected = False Then
                Return m_FSF
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                End If
                m_FSF = Value
                DirtyFields("FSF") = "FSF"
                AssignmentParams.Item("@param_FSF") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date. Nothing checks it against Expirydate, so a manufacturing date after the expiry date is
    ''' accepted.
    ''' </summary>
    Public Property MfrDate() As Date
        Get
            If IsAffected = False Then
                Return m_MfrDate
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_MfrDate") Then
                    Throw New ExpressionFoundException("MfrDate")
                End If
                m_MfrDate = Value
                DirtyFields("MfrDate") = "MfrDate"
                AssignmentParams.Item("@param_MfrDate") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte, so only 0 to 255. A larger value narrowed from Integer by a caller, such as 300,
    ''' throws OverflowException before this setter runs. The reader's CType also throws on an
    ''' out-of-range column value.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If IsAffected = False Then
                Return m_ReturnType
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_ReturnType") Then
                    Throw New ExpressionFoundException("ReturnType")
                End If
                m_ReturnType = Value
                DirtyFields("ReturnType") = "ReturnType"
                AssignmentParams.Item("@param_ReturnType") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte with the same 0 to 255 limit as ReturnType. InvoiceSeries is the separate String
    ''' member.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If IsAffected = False Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams.Item("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean. On load, CType turns a numeric column value into True when it is nonzero and False
    ''' when it is 0.
    ''' </summary>
    Public Property StockAdjust() As Boolean
        Get
            If IsAffected = False Then
                Return m_StockAdjust
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_StockAdjust") Then
                    Throw New ExpressionFoundException("StockAdjust")
                End If
                m_StockAdjust = Value
                DirtyFields("StockAdjust") = "StockAdjust"
                AssignmentParams.Item("@param_StockAdjust") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean, independent of StockAdjust. Both may be True at once, since the class enforces no
    ''' relation between them.
    ''' </summary>
    Public Property StockNotAffected() As Boolean
        Get
            If IsAffected = False Then
                Return m_StockNotAffected
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_StockNotAffected") Then
                    Throw New ExpressionFoundException("StockNotAffected")
                End If
                m_StockNotAffected = Value
                DirtyFields("StockNotAffected") = "StockNotAffected"
                AssignmentParams.Item("@param_StockNotAffected") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean. It is distinct from IsStatisticsUpdated further down; the two names differ
    ''' slightly, and each maps to its own column and keys.
    ''' </summary>
    Public Property StatisticUpdated() As Boolean
        Get
            If IsAffected = False Then
                Return m_StatisticUpdated
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_StatisticUpdated") Then
                    Throw New ExpressionFoundException("StatisticUpdated")
                End If
                m_StatisticUpdated = Value
                DirtyFields("StatisticUpdated") = "StatisticUpdated"
                AssignmentParams.Item("@param_StatisticUpdated") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer, independent of Productcode. Nothing copies one to the other.
    ''' </summary>
    Public Property MainProductCode() As Integer
        Get
            If IsAffected = False Then
                Return m_MainProductCode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_MainProductCode") Then
                    Throw New ExpressionFoundException("MainProductCode")
                End If
                m_MainProductCode = Value
                DirtyFields("MainProductCode") = "MainProductCode"
                AssignmentParams.Item("@param_MainProductCode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer. It is neither checked against FreeProductGroupId nor required to be non-zero when
    ''' FreeQty is set.
    ''' </summary>
    Public Property FreeProductCode() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeProductCode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
                    Throw New ExpressionFoundException("FreeProductCode")
                End If
                m_FreeProductCode = Value
                DirtyFields("FreeProductCode") = "FreeProductCode"
                AssignmentParams.Item("@param_FreeProductCode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer stored and tracked on its own key.
    ''' </summary>
    Public Property FreeProductGroupId() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeProductGroupId
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_FreeProductGroupId") Then
                    Throw New ExpressionFoundException("FreeProductGroupId")
                End If
                m_FreeProductGroupId = Value
                DirtyFields("FreeProductGroupId") = "FreeProductGroupId"
                AssignmentParams.Item("@param_FreeProductGroupId") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String stored verbatim; it has no link to ReferenceDate or ReferenceType beyond being in the
    ''' same row.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If IsAffected = False Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                End If
                m_ReferenceNumber = Value
                DirtyFields("ReferenceNumber") = "ReferenceNumber"
                AssignmentParams.Item("@param_ReferenceNumber") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date. Date.MinValue until read or assigned.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If IsAffected = False Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                End If
                m_ReferenceDate = Value
                DirtyFields("ReferenceDate") = "ReferenceDate"
                AssignmentParams.Item("@param_ReferenceDate") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date. The reader loads the full DateTime, so the time of day survives, whereas a caller
    ''' comparing only dates must strip it.
    ''' </summary>
    Public Property TransactionTime() As Date
        Get
            If IsAffected = False Then
                Return m_TransactionTime
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_TransactionTime") Then
                    Throw New ExpressionFoundException("TransactionTime")
                End If
                m_TransactionTime = Value
                DirtyFields("TransactionTime") = "TransactionTime"
                AssignmentParams.Item("@param_TransactionTime") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean that reads False until assigned or loaded from a non-null column.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If IsAffected = False Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams.Item("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String, distinct from the Integer ID and Grnnumber, so leading zeros such as "007" are
    ''' preserved.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If IsAffected = False Then
                Return m_TransNo
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams.Item("@param_TransNo") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String code, where Productcode is an Integer. A value like "012" keeps its leading zero
    ''' here.
    ''' </summary>
    Public Property ManufacturerCode() As String
        Get
            If IsAffected = False Then
                Return m_ManufacturerCode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                End If
                m_ManufacturerCode = Value
                DirtyFields("ManufacturerCode") = "ManufacturerCode"
                AssignmentParams.Item("@param_ManufacturerCode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String stored verbatim; reads Nothing until assigned.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If IsAffected = False Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams.Item("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    Public Property SupplierCode() As String
        Get
            If IsAffected = False Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams.Item("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. Nothing here makes BulkQty and LooseQty add up to Stockreceived or any other
    ''' quantity.
    ''' </summary>
    Public Property BulkQty() As Double
        Get
            If IsAffected = False Then
                Return m_BulkQty
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_BulkQty") Then
                    Throw New ExpressionFoundException("BulkQty")
                End If
                m_BulkQty = Value
                DirtyFields("BulkQty") = "BulkQty"
                AssignmentParams.Item("@param_BulkQty") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, tracked independently of BulkQty.
    ''' </summary>
    Public Property LooseQty() As Double
        Get
            If IsAffected = False Then
                Return m_LooseQty
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_LooseQty") Then
                    Throw New ExpressionFoundException("LooseQty")
                End If
                m_LooseQty = Value
                DirtyFields("LooseQty") = "LooseQty"
                AssignmentParams.Item("@param_LooseQty") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer, despite the name suggesting a flag. Any Integer is accepted, not only 0 or 1.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeTag
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_FreeTag") Then
                    Throw New ExpressionFoundException("FreeTag")
                End If
                m_FreeTag = Value
                DirtyFields("FreeTag") = "FreeTag"
                AssignmentParams.Item("@param_FreeTag") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer with the same unrestricted range as FreeTag.
    ''' </summary>
    Public Property SchemeTag() As Integer
        Get
            If IsAffected = False Then
                Return m_SchemeTag
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_SchemeTag") Then
                    Throw New ExpressionFoundException("SchemeTag")
                End If
                m_SchemeTag = Value
                DirtyFields("SchemeTag") = "SchemeTag"
                AssignmentParams.Item("@param_SchemeTag") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. It is not derived from FreeQty or any tax code in this class.
    ''' </summary>
    Public Property FreeVat() As Double
        Get
            If IsAffected = False Then
                Return m_FreeVat
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_FreeVat") Then
                    Throw New ExpressionFoundException("FreeVat")
                End If
                m_FreeVat = Value
                DirtyFields("FreeVat") = "FreeVat"
                AssignmentParams.Item("@param_FreeVat") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. Rate1 and Rate2 are independent members with no relation enforced.
    ''' </summary>
    Public Property Rate1() As Double
        Get
            If IsAffected = False Then
                Return m_Rate1
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Rate1") Then
                    Throw New ExpressionFoundException("Rate1")
                End If
                m_Rate1 = Value
                DirtyFields("Rate1") = "Rate1"
                AssignmentParams.Item("@param_Rate1") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    Public Property Rate2() As Double
        Get
            If IsAffected = False Then
                Return m_Rate2
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_Rate2") Then
                    Throw New ExpressionFoundException("Rate2")
                End If
                m_Rate2 = Value
                DirtyFields("Rate2") = "Rate2"
                AssignmentParams.Item("@param_Rate2") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String stored verbatim. The class does not fill it in automatically when other fields
    ''' change.
    ''' </summary>
    Public Property UserName() As String
        Get
            If IsAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams.Item("@param_UserName") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean, separate from StatisticUpdated above. Setting one never changes the other.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsStatisticsUpdated
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
                    Throw New ExpressionFoundException("IsStatisticsUpdated")
                End If
                m_IsStatisticsUpdated = Value
                DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                AssignmentParams.Item("@param_IsStatisticsUpdated") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. It is not recomputed from MRP and any quantity.
    ''' </summary>
    Public Property MRPTotal() As Double
        Get
            If IsAffected = False Then
                Return m_MRPTotal
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_MRPTotal") Then
                    Throw New ExpressionFoundException("MRPTotal")
                End If
                m_MRPTotal = Value
                DirtyFields("MRPTotal") = "MRPTotal"
                AssignmentParams.Item("@param_MRPTotal") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double, one of the four independent margin members.
    ''' </summary>
    Public Property RetailMargin() As Double
        Get
            If IsAffected = False Then
                Return m_RetailMargin
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_RetailMargin") Then
                    Throw New ExpressionFoundException("RetailMargin")
                End If
                m_RetailMargin = Value
                DirtyFields("RetailMargin") = "RetailMargin"
                AssignmentParams.Item("@param_RetailMargin") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer, tracked apart from Locationid and SubLocation.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If IsAffected = False Then
                Return m_RackCode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                End If
                m_RackCode = Value
                DirtyFields("RackCode") = "RackCode"
                AssignmentParams.Item("@param_RackCode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer. It is not checked against SchemeTag or FreeProductCode.
    ''' </summary>
    Public Property FreeSchemeCode() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeSchemeCode
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_FreeSchemeCode") Then
                    Throw New ExpressionFoundException("FreeSchemeCode")
                End If
                m_FreeSchemeCode = Value
                DirtyFields("FreeSchemeCode") = "FreeSchemeCode"
                AssignmentParams.Item("@param_FreeSchemeCode") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double with no 0 to 100 bound, so 150 or -5 is stored as given.
    ''' </summary>
    Public Property ProductDiscPercent() As Double
        Get
            If IsAffected = False Then
                Return m_ProductDiscPercent
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_ProductDiscPercent") Then
                    Throw New ExpressionFoundException("ProductDiscPercent")
                End If
                m_ProductDiscPercent = Value
                DirtyFields("ProductDiscPercent") = "ProductDiscPercent"
                AssignmentParams.Item("@param_ProductDiscPercent") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String stored verbatim. ReferenceNumber and ReferenceDate are tracked separately.
    ''' </summary>
    Public Property ReferenceType() As String
        Get
            If IsAffected = False Then
                Return m_ReferenceType
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_ReferenceType") Then
                    Throw New ExpressionFoundException("ReferenceType")
                End If
                m_ReferenceType = Value
                DirtyFields("ReferenceType") = "ReferenceType"
                AssignmentParams.Item("@param_ReferenceType") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double. DueQty is not derived from it and Stockreceived, so a change here does not adjust
    ''' DueQty.
    ''' </summary>
    Public Property OrderQuantity() As Double
        Get
            If IsAffected = False Then
                Return m_OrderQuantity
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_OrderQuantity") Then
                    Throw New ExpressionFoundException("OrderQuantity")
                End If
                m_OrderQuantity = Value
                DirtyFields("OrderQuantity") = "OrderQuantity"
                AssignmentParams.Item("@param_OrderQuantity") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte, limited to 0 to 255 like the other Byte members.
    ''' </summary>
    Public Property SplitLevel() As Byte
        Get
            If IsAffected = False Then
                Return m_SplitLevel
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_SplitLevel") Then
                    Throw New ExpressionFoundException("SplitLevel")
                End If
                m_SplitLevel = Value
                DirtyFields("SplitLevel") = "SplitLevel"
                AssignmentParams.Item("@param_SplitLevel") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte rather than Boolean, so any value from 0 to 255 is stored, not just 0 and 1.
    ''' </summary>
    Public Property BatchLocked() As Byte
        Get
            If IsAffected = False Then
                Return m_BatchLocked
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_BatchLocked") Then
                    Throw New ExpressionFoundException("BatchLocked")
                End If
                m_BatchLocked = Value
                DirtyFields("BatchLocked") = "BatchLocked"
                AssignmentParams.Item("@param_BatchLocked") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date. It reads Date.MinValue until set and is not filled in automatically when BatchLocked
    ''' changes.
    ''' </summary>
    Public Property BatchReleasedDate() As Date
        Get
            If IsAffected = False Then
                Return m_BatchReleasedDate
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
                    Throw New ExpressionFoundException("BatchReleasedDate")
                End If
                m_BatchReleasedDate = Value
                DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
                AssignmentParams.Item("@param_BatchReleasedDate") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property
    Public Property BatchReleasedUser() As String
        Get
            If IsAffected = False Then
                Return m_BatchReleasedUser
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                'Do not allow field update if included in the expressions
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
                    Throw New ExpressionFoundException("BatchReleasedUser")
                End If
                m_BatchReleasedUser = Value
                DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
                AssignmentParams.Item("@param_BatchReleasedUser") = Value
            Else
                Throw New NoCurrentH_PurchaseTransException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Builds a wrapper from a connection and an optional transaction only. The base constructor
    ''' runs first, so whatever it does happens before Table holds "H_Purchasetrans".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDB.IDbConnection, Optional ByVal Transaction As IDB.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Both constructors assign this same literal after their base call, so every instance ends
        ' up pointing at H_Purchasetrans.
        Table = "H_Purchasetrans"
    End Sub

    ''' <summary>
    ''' Also forwards a Condition string and an IsLockRequired flag (False unless given) to the base
    ''' constructor unchanged. This class neither inspects nor validates either argument.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDB.IDbConnection, Optional ByVal Transaction As IDB.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Assigned only after MyBase.New returns, so the base constructor's work with Condition
        ' has already run before Table holds this name.
        Table = "H_Purchasetrans"
    End Sub
#End Region

#Region "Member Functions"
    ''' <summary>
    ''' Copies the current row of Reader into the backing members by column name. The caller must
    ''' already have the reader on a row, for example after Read returned True, and every listed
    ''' column must be in the result set. Because it writes members directly, it skips the
    ''' IsAffected and ExpressionParams checks and leaves DirtyFields and AssignmentParams
    ''' untouched, so loaded values are not recorded as changes. Overridable, so a subclass may
    ''' replace or extend it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDB.IDataReader)
        ' A missing column or failed conversion stops loading at that column. Members before it
        ' already hold the new row, members after it keep their old values, and the exception is
        ' passed on to the caller.
        Try
            ' Each column follows the same steps: look up its ordinal, skip it if DBNull,
            ' otherwise convert with CType. A null column leaves the member unchanged, so if one
            ' instance loads two rows, a column null in the second keeps the first row's value
            ' instead of resetting.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' GetValue returns the provider's boxed value, and CType under Option Strict Off
                ' converts it at run time. An Int16 or Decimal column therefore fits Int32 as long
                ' as the value is in range.
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then
                m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then
                ' A Date column must hold a DateTime or a parsable date string; any other type
                ' throws InvalidCastException here.
                m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then
                m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
                m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stockreceived")) Then
                ' A Decimal or Single column widens to Double here; for example, a Decimal 12.50
                ' becomes 12.5.
                m_Stockreceived = CType(Reader.GetValue(Reader.GetOrdinal("Stockreceived")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then
                m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseprice")) Then
                m_Purchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseprice")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then
                m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleprice")) Then
                m_Saleprice = CType(Reader.GetValue(Reader.GetOrdinal("Saleprice")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalamount")) Then
                m_Totalamount = CType(Reader.GetValue(Reader.GetOrdinal("Totalamount")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totaltax")) Then
                m_Totaltax = CType(Reader.GetValue(Reader.GetOrdinal("Totaltax")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
                m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then
                ' String conversion also accepts non-text columns; a numeric 42, for instance,
                ' becomes "42".
                m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStatus")) Then
                m_TaxStatus = CType(Reader.GetValue(Reader.GetOrdinal("TaxStatus")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode")) Then
                m_Purchasetaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then
                m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then
                m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then
                ' A column name missing from the result makes GetOrdinal throw
                ' IndexOutOfRangeException, which aborts loading at that point.
                m_Taxid = CType(Reader.GetValue(Reader.GetOrdinal("Taxid")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then
                m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then
                m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then
                m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then
                m_Surchargebeforetax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then
                m_Surchargeaftertax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then
                m_MarginOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then
                m_MarginOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then
                m_DiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueQty")) Then
                m_DueQty = CType(Reader.GetValue(Reader.GetOrdinal("DueQty")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) Then
                m_ExiseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExiseDuty")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastreceiveddate")) Then
                m_Lastreceiveddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastreceiveddate")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNNo")) Then
                m_LastGRNNo = CType(Reader.GetValue(Reader.GetOrdinal("LastGRNNo")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invstatus")) Then
                m_Invstatus = CType(Reader.GetValue(Reader.GetOrdinal("Invstatus")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
                m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cstamount")) Then
                ' Narrowed to Single, so a stored 1234567.89 becomes 1234567.875 in m_Cstamount.
                m_Cstamount = CType(Reader.GetValue(Reader.GetOrdinal("Cstamount")), System.Single)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) Then
                m_TaxonMRP = CType(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) Then
                m_Tngstamount = CType(Reader.GetValue(Reader.GetOrdinal("Tngstamount")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) Then
                m_SconST = CType(Reader.GetValue(Reader.GetOrdinal("SconST")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Averagediscount")) Then
                m_Averagediscount = CType(Reader.GetValue(Reader.GetOrdinal("Averagediscount")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then
                m_POId = CType(Reader.GetValue(Reader.GetOrdinal("POId")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
                ' A fractional column value is rounded half to even into the Integer, so 2.5 loads
                ' as 2.
                m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then
                m_RetailPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailPrice")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
                m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MfrDate")) Then
                m_MfrDate = CType(Reader.GetValue(Reader.GetOrdinal("MfrDate")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then
                ' A column value above 255 or below 0 throws OverflowException instead of wrapping
                ' around.
                m_ReturnType = CType(Reader.GetValue(Reader.GetOrdinal("ReturnType")), System.Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), System.Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockAdjust")) Then
                ' A numeric column value converts to True when nonzero and to False when 0.
                m_StockAdjust = CType(Reader.GetValue(Reader.GetOrdinal("StockAdjust")), System.Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) Then
                m_StockNotAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockNotAffected")), System.Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StatisticUpdated")) Then
                m_StatisticUpdated = CType(Reader.GetValue(Reader.GetOrdinal("StatisticUpdated")), System.Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) Then
                m_MainProductCode = CType(Reader.GetValue(Reader.GetOrdinal("MainProductCode")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then
                m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId")) Then
                m_FreeProductGroupId = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionTime")) Then
                ' The whole DateTime is kept, including the time of day.
                m_TransactionTime = CType(Reader.GetValue(Reader.GetOrdinal("TransactionTime")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), System.Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
                m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then
                m_BulkQty = CType(Reader.GetValue(Reader.GetOrdinal("BulkQty")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then
                m_LooseQty = CType(Reader.GetValue(Reader.GetOrdinal("LooseQty")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then
                m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeTag")) Then
                m_SchemeTag = CType(Reader.GetValue(Reader.GetOrdinal("SchemeTag")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVat")) Then
                m_FreeVat = CType(Reader.GetValue(Reader.GetOrdinal("FreeVat")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
                m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
                m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then
                m_IsStatisticsUpdated = CType(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")), System.Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) Then
                m_MRPTotal = CType(Reader.GetValue(Reader.GetOrdinal("MRPTotal")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then
                m_RetailMargin = CType(Reader.GetValue(Reader.GetOrdinal("RetailMargin")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeCode")) Then
                m_FreeSchemeCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeSchemeCode")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscPercent")) Then
                m_ProductDiscPercent = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscPercent")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceType")) Then
                m_ReferenceType = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceType")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then
                m_OrderQuantity = CType(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")), System.Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitLevel")) Then
                m_SplitLevel = CType(Reader.GetValue(Reader.GetOrdinal("SplitLevel")), System.Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) Then
                m_BatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("BatchLocked")), System.Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then
                m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then
                ' Last column read. If every lookup and conversion succeeds, all members now
                ' reflect the reader's current row, except those whose columns were null.
                m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), System.String)
            End If
        Catch ex As Exception
            ' Rethrows the caught exception object, so callers still see its original type, such
            ' as IndexOutOfRangeException, InvalidCastException or OverflowException.
            Throw ex
        End Try
    End Sub
#End Region

End Class
