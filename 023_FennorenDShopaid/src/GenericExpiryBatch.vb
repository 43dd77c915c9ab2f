' Holds one row of the ExpiryBatches table as typed members and records which members a caller
' changes, together with their new values. SetFieldValuesToFieldMembers copies a data reader's
' current row straight into the private fields. Because it skips the setters, loading leaves
' DirtyFields and AssignmentParams untouched. Each property setter stores the value, records the
' property name in DirtyFields and puts the value in AssignmentParams under "@param_" plus the
' name. Every getter and setter first checks IsAffected and throws NoCurrentExpiryBatchException
' while it is True. A setter also refuses a plain value when ExpressionParams already holds the
' same parameter name.
Option Strict Off

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' MustInherit together with the Protected constructors means instances exist only through a
''' derived class, which supplies any behaviour beyond field storage and change tracking. The
''' Serializable attribute makes the private m_ fields part of a serialized instance, so the current
''' member values travel with it.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericExpiryBatch
    Inherits GenericWrapper
#Region "Properties"
#Region "Non Key Properties"
#Region "BatchCode"
    ''' <summary>
    ''' Backing store for BatchCode. SetFieldValuesToFieldMembers writes this field directly, so a
    ''' value loaded from the reader is not marked dirty, while a value given through the property
    ''' is.
    ''' </summary>
    Private m_BatchCode As System.Int32

    ''' <summary>
    ''' Shows the pattern every property in this class follows: both accessors are blocked while
    ''' IsAffected is True, and the setter stores, marks and parameterises the new value. The marks
    ''' go into members keyed by text, so the string literals here, the column name read in
    ''' SetFieldValuesToFieldMembers and the parameter name must stay in step if the column is
    ''' renamed.
    ''' </summary>
    Public Property BatchCode() As System.Int32
        Get
            ' The read is refused as well as the write, so code that inspects a batch after
            ' IsAffected becomes True must catch NoCurrentExpiryBatchException or test the flag
            ' first.
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Int32)
            ' The IsAffected test comes before the expression test, so while IsAffected is True
            ' the caller gets NoCurrentExpiryBatchException even if an expression is also
            ' registered for this column.
            If Not IsAffected Then
                ' A parameter already held in ExpressionParams means the column has an expression
                ' assigned to it, and a literal for the same column is rejected instead of
                ' replacing it. The check runs before anything is written, so on this exception
                ' the field, DirtyFields and AssignmentParams all keep their earlier state.
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                Else
                    ' The field is updated before the two tracking entries, so the getter returns
                    ' the new value at once, whether or not anything has written it to the
                    ' database.
                    m_BatchCode = value
                    ' Key and value are both the property name. Setting BatchCode twice writes the
                    ' same key again, so the name is recorded once however often the property
                    ' changes. No comparison with the old value is made, so assigning the value
                    ' the field already holds still marks it.
                    DirtyFields("BatchCode") = "BatchCode"
                    ' The parameter name is "@param_" followed by the property name, the same text
                    ' the ExpressionParams check uses. Setting BatchCode to 12 and then 15 leaves
                    ' "@param_BatchCode" holding 15, the last value given.
                    AssignmentParams("@param_BatchCode") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "ProductCode"
    ''' <summary>
    ''' Filled straight from the ProductCode column. On a new instance a DBNull column leaves 0
    ''' here, which the getter cannot tell apart from a stored 0.
    ''' </summary>
    Private m_ProductCode As System.Int32

    ''' <summary>
    ''' Int32 with no range check, so zero and negative codes are stored and passed on unchanged.
    ''' </summary>
    Public Property ProductCode() As System.Int32
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "Stock"
    Private m_Stock As System.Double

    Public Property Stock() As System.Double
        Get
            If Not IsAffected Then
                Return m_Stock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Stock") Then
                    Throw New ExpressionFoundException("Stock")
                Else
                    m_Stock = value
                    DirtyFields("Stock") = "Stock"
                    AssignmentParams("@param_Stock") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "FreeStock"
    Private m_FreeStock As System.Double

    ''' <summary>
    ''' Each stock property touches only its own field and keys. Changing FreeStock does not alter
    ''' Stock, DisStock or any other quantity, and no total across them is kept here.
    ''' </summary>
    Public Property FreeStock() As System.Double
        Get
            If Not IsAffected Then
                Return m_FreeStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStock") Then
                    Throw New ExpressionFoundException("FreeStock")
                Else
                    m_FreeStock = value
                    DirtyFields("FreeStock") = "FreeStock"
                    AssignmentParams("@param_FreeStock") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "DisStock"
    Private m_DisStock As System.Double

    ''' <summary>
    ''' Same guarded setter as the other stock amounts. A value of 0 is a real assignment and is
    ''' marked dirty like any other.
    ''' </summary>
    Public Property DisStock() As System.Double
        Get
            If Not IsAffected Then
                Return m_DisStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DisStock") Then
                    ' The exception carries the bare property name, while the key tested on the
                    ' line above has the "@param_" prefix. Both must change together if the
                    ' property is renamed.
                    Throw New ExpressionFoundException("DisStock")
                Else
                    m_DisStock = value
                    DirtyFields("DisStock") = "DisStock"
                    AssignmentParams("@param_DisStock") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "TemporaryStock"
    Private m_TemporaryStock As System.Double

    ''' <summary>
    ''' Negative and fractional values are stored as given, because nothing in the setter limits the
    ''' range of this Double.
    ''' </summary>
    Public Property TemporaryStock() As System.Double
        Get
            If Not IsAffected Then
                Return m_TemporaryStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TemporaryStock") Then
                    Throw New ExpressionFoundException("TemporaryStock")
                Else
                    m_TemporaryStock = value
                    DirtyFields("TemporaryStock") = "TemporaryStock"
                    AssignmentParams("@param_TemporaryStock") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "DCTemporaryStock"
    Private m_DCTemporaryStock As System.Double

    ''' <summary>
    ''' The text "DCTemporaryStock" appears as the DirtyFields key and value, inside the parameter
    ''' name, in the exception and as the column read by SetFieldValuesToFieldMembers. Every
    ''' occurrence must match for the value to load and be tracked under one name.
    ''' </summary>
    Public Property DCTemporaryStock() As System.Double
        Get
            If Not IsAffected Then
                Return m_DCTemporaryStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then
                    Throw New ExpressionFoundException("DCTemporaryStock")
                Else
                    m_DCTemporaryStock = value
                    DirtyFields("DCTemporaryStock") = "DCTemporaryStock"
                    AssignmentParams("@param_DCTemporaryStock") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "GodownStock"
    Private m_GodownStock As System.Double

    ''' <summary>
    ''' The getter does no conversion or rounding; it returns the Double exactly as last set or
    ''' read.
    ''' </summary>
    Public Property GodownStock() As System.Double
        Get
            If Not IsAffected Then
                Return m_GodownStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GodownStock") Then
                    Throw New ExpressionFoundException("GodownStock")
                Else
                    m_GodownStock = value
                    DirtyFields("GodownStock") = "GodownStock"
                    AssignmentParams("@param_GodownStock") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "VanStock"
    Private m_VanStock As System.Double

    Public Property VanStock() As System.Double
        Get
            If Not IsAffected Then
                Return m_VanStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VanStock") Then
                    Throw New ExpressionFoundException("VanStock")
                Else
                    m_VanStock = value
                    DirtyFields("VanStock") = "VanStock"
                    AssignmentParams("@param_VanStock") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "BatchDescription"
    Private m_BatchDescription As System.String

    ''' <summary>
    ''' String member. The setter accepts Nothing, stores it and also puts Nothing in
    ''' AssignmentParams. The reader skips DBNull, so on a new instance a null column leaves Nothing
    ''' here rather than DBNull.Value.
    ''' </summary>
    Public Property BatchDescription() As System.String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    m_BatchDescription = value
                    DirtyFields("BatchDescription") = "BatchDescription"
                    AssignmentParams("@param_BatchDescription") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "ExpiryDate"
    Private m_ExpiryDate As System.DateTime

    ''' <summary>
    ''' DateTime is a value type and the reader skips DBNull, so on a new instance a batch loaded
    ''' with a null ExpiryDate column reads back as DateTime.MinValue.
    ''' </summary>
    Public Property ExpiryDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                Else
                    m_ExpiryDate = value
                    DirtyFields("ExpiryDate") = "ExpiryDate"
                    AssignmentParams("@param_ExpiryDate") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "PurchaseTaxCode"
    Private m_PurchaseTaxCode As System.Int32

    ''' <summary>
    ''' Stored as an Int32 code. Nothing here looks the code up or checks that it exists.
    ''' </summary>
    Public Property PurchaseTaxCode() As System.Int32
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                Else
                    m_PurchaseTaxCode = value
                    DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    AssignmentParams("@param_PurchaseTaxCode") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "PurchasePrice"
    Private m_PurchasePrice As System.Double

    ''' <summary>
    ''' Kept independently of PurchaseUnit and ItemCost. Setting the price recalculates neither of
    ''' them, and no other price property recalculates this one.
    ''' </summary>
    Public Property PurchasePrice() As System.Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    m_PurchasePrice = value
                    DirtyFields("PurchasePrice") = "PurchasePrice"
                    AssignmentParams("@param_PurchasePrice") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "PurchaseUnit"
    Private m_PurchaseUnit As System.Double

    ''' <summary>
    ''' The Double itself goes into AssignmentParams, not a formatted string, so number-formatting
    ''' settings play no part at this stage.
    ''' </summary>
    Public Property PurchaseUnit() As System.Double
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                Else
                    m_PurchaseUnit = value
                    DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    AssignmentParams("@param_PurchaseUnit") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "SalesTaxCode"
    Private m_SalesTaxCode As System.Int32

    Public Property SalesTaxCode() As System.Int32
        Get
            If Not IsAffected Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                Else
                    m_SalesTaxCode = value
                    DirtyFields("SalesTaxCode") = "SalesTaxCode"
                    AssignmentParams("@param_SalesTaxCode") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "SalePrice"
    Private m_SalePrice As System.Double

    ''' <summary>
    ''' After a set, the getter returns the new price immediately, even if nothing has yet written
    ''' it to the database.
    ''' </summary>
    Public Property SalePrice() As System.Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    m_SalePrice = value
                    DirtyFields("SalePrice") = "SalePrice"
                    AssignmentParams("@param_SalePrice") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "SaleUnit"
    Private m_SaleUnit As System.Double

    ''' <summary>
    ''' A Double like PurchaseUnit and set on its own. No conversion between the two unit values
    ''' happens in this class.
    ''' </summary>
    Public Property SaleUnit() As System.Double
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                Else
                    m_SaleUnit = value
                    DirtyFields("SaleUnit") = "SaleUnit"
                    AssignmentParams("@param_SaleUnit") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "MRP"
    Private m_MRP As System.Double

    Public Property MRP() As System.Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "TaxAmount"
    Private m_TaxAmount As System.Double

    ''' <summary>
    ''' Held as given. Nothing in this class derives TaxAmount from SalePrice, PurchasePrice or
    ''' either tax code, so a caller that changes those must set this as well if the figures are to
    ''' agree.
    ''' </summary>
    Public Property TaxAmount() As System.Double
        Get
            If Not IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    m_TaxAmount = value
                    DirtyFields("TaxAmount") = "TaxAmount"
                    AssignmentParams("@param_TaxAmount") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "SurchargeBeforeTax"
    Private m_SurchargeBeforeTax As System.Double

    ''' <summary>
    ''' Independent of SurchargeAfterTax and TaxAmount. The class applies no order between
    ''' surcharges and tax; it only stores each figure.
    ''' </summary>
    Public Property SurchargeBeforeTax() As System.Double
        Get
            If Not IsAffected Then
                Return m_SurchargeBeforeTax
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
                    Throw New ExpressionFoundException("SurchargeBeforeTax")
                Else
                    m_SurchargeBeforeTax = value
                    DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
                    AssignmentParams("@param_SurchargeBeforeTax") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "SurchargeAfterTax"
    Private m_SurchargeAfterTax As System.Double

    ''' <summary>
    ''' Stored as its own Double. Its value is not combined with SurchargeBeforeTax or TaxAmount
    ''' anywhere here.
    ''' </summary>
    Public Property SurchargeAfterTax() As System.Double
        Get
            If Not IsAffected Then
                Return m_SurchargeAfterTax
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
                    Throw New ExpressionFoundException("SurchargeAfterTax")
                Else
                    m_SurchargeAfterTax = value
                    DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
                    AssignmentParams("@param_SurchargeAfterTax") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "ItemCost"
    Private m_ItemCost As System.Double

    ''' <summary>
    ''' Changing ItemCost leaves every margin property as it was. None of the margin members is
    ''' recalculated when cost or price changes.
    ''' </summary>
    Public Property ItemCost() As System.Double
        Get
            If Not IsAffected Then
                Return m_ItemCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                Else
                    m_ItemCost = value
                    DirtyFields("ItemCost") = "ItemCost"
                    AssignmentParams("@param_ItemCost") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "Margin"
    Private m_Margin As System.Double

    ''' <summary>
    ''' A plain stored Double, not computed on read. The getter returns the last value set or
    ''' loaded, even if ItemCost or SalePrice has moved since.
    ''' </summary>
    Public Property Margin() As System.Double
        Get
            If Not IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    m_Margin = value
                    DirtyFields("Margin") = "Margin"
                    AssignmentParams("@param_Margin") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "MarginOnCost"
    Private m_MarginOnCost As System.Double

    ''' <summary>
    ''' Set separately from Margin and MarginOnSale. The three can disagree in memory because no
    ''' setter keeps them in line.
    ''' </summary>
    Public Property MarginOnCost() As System.Double
        Get
            If Not IsAffected Then
                Return m_MarginOnCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
                    Throw New ExpressionFoundException("MarginOnCost")
                Else
                    m_MarginOnCost = value
                    DirtyFields("MarginOnCost") = "MarginOnCost"
                    AssignmentParams("@param_MarginOnCost") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "MarginOnSale"
    Private m_MarginOnSale As System.Double

    ''' <summary>
    ''' Like the other margin figures, this is marked dirty only when assigned through the property,
    ''' never when read in by SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property MarginOnSale() As System.Double
        Get
            If Not IsAffected Then
                Return m_MarginOnSale
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
                    Throw New ExpressionFoundException("MarginOnSale")
                Else
                    m_MarginOnSale = value
                    DirtyFields("MarginOnSale") = "MarginOnSale"
                    AssignmentParams("@param_MarginOnSale") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "MarginWithoutFreeOnCost"
    Private m_MarginWithoutFreeOnCost As System.Double

    ''' <summary>
    ''' Its value is not tied to FreeStock by any code here. The name is matched literally in
    ''' DirtyFields, in the parameter name and in the column read.
    ''' </summary>
    Public Property MarginWithoutFreeOnCost() As System.Double
        Get
            If Not IsAffected Then
                Return m_MarginWithoutFreeOnCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost") Then
                    Throw New ExpressionFoundException("MarginWithoutFreeOnCost")
                Else
                    m_MarginWithoutFreeOnCost = value
                    DirtyFields("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
                    AssignmentParams("@param_MarginWithoutFreeOnCost") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "MarginWithoutFreeOnSale"
    Private m_MarginWithoutFreeOnSale As System.Double

    ''' <summary>
    ''' Guarded like every other member. An ExpressionFoundException from this setter carries the
    ''' text "MarginWithoutFreeOnSale".
    ''' </summary>
    Public Property MarginWithoutFreeOnSale() As System.Double
        Get
            If Not IsAffected Then
                Return m_MarginWithoutFreeOnSale
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale") Then
                    Throw New ExpressionFoundException("MarginWithoutFreeOnSale")
                Else
                    m_MarginWithoutFreeOnSale = value
                    DirtyFields("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
                    AssignmentParams("@param_MarginWithoutFreeOnSale") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "PreviousMargin"
    Private m_PreviousMargin As System.Double

    ''' <summary>
    ''' Not filled automatically from Margin when Margin changes. A caller that wants the old margin
    ''' kept must copy it here before setting Margin.
    ''' </summary>
    Public Property PreviousMargin() As System.Double
        Get
            If Not IsAffected Then
                Return m_PreviousMargin
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PreviousMargin") Then
                    Throw New ExpressionFoundException("PreviousMargin")
                Else
                    m_PreviousMargin = value
                    DirtyFields("PreviousMargin") = "PreviousMargin"
                    AssignmentParams("@param_PreviousMargin") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "SupplierCode"
    Private m_SupplierCode As System.String

    ''' <summary>
    ''' Unlike the Int32 code properties, this one is a String. When the column holds a number, the
    ''' reader's CType turns it into its text form, so 42 arrives as "42".
    ''' </summary>
    Public Property SupplierCode() As System.String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("@param_SupplierCode") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "InvoiceNumber"
    Private m_InvoiceNumber As System.String

    ''' <summary>
    ''' A String like SupplierCode, while GrnNumber is an Int32. The two document numbers are not
    ''' linked by any code here.
    ''' </summary>
    Public Property InvoiceNumber() As System.String
        Get
            If Not IsAffected Then
                Return m_InvoiceNumber
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceNumber") Then
                    Throw New ExpressionFoundException("InvoiceNumber")
                Else
                    m_InvoiceNumber = value
                    DirtyFields("InvoiceNumber") = "InvoiceNumber"
                    AssignmentParams("@param_InvoiceNumber") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "InvoiceDate"
    Private m_InvoiceDate As System.DateTime

    ''' <summary>
    ''' No check ties InvoiceDate to GrnDate or to the batch dates, so any DateTime is accepted.
    ''' </summary>
    Public Property InvoiceDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_InvoiceDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceDate") Then
                    Throw New ExpressionFoundException("InvoiceDate")
                Else
                    m_InvoiceDate = value
                    DirtyFields("InvoiceDate") = "InvoiceDate"
                    AssignmentParams("@param_InvoiceDate") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "GrnNumber"
    Private m_GrnNumber As System.Int32

    ''' <summary>
    ''' Int32. A column value too large for Int32 makes the reader's CType throw OverflowException,
    ''' which the general Catch handles by closing the reader and rethrowing.
    ''' </summary>
    Public Property GrnNumber() As System.Int32
        Get
            If Not IsAffected Then
                Return m_GrnNumber
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnNumber") Then
                    Throw New ExpressionFoundException("GrnNumber")
                Else
                    m_GrnNumber = value
                    DirtyFields("GrnNumber") = "GrnNumber"
                    AssignmentParams("@param_GrnNumber") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "GrnDate"
    Private m_GrnDate As System.DateTime

    ''' <summary>
    ''' A DateTime value type, so it is never Nothing. An unset date shows as DateTime.MinValue.
    ''' </summary>
    Public Property GrnDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_GrnDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnDate") Then
                    Throw New ExpressionFoundException("GrnDate")
                Else
                    m_GrnDate = value
                    DirtyFields("GrnDate") = "GrnDate"
                    AssignmentParams("@param_GrnDate") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "Rate1"
    Private m_Rate1 As System.Double

    ''' <summary>
    ''' Rate1 and Rate2 are separate Doubles with separate parameter names, and setting one never
    ''' touches the other.
    ''' </summary>
    Public Property Rate1() As System.Double
        Get
            If Not IsAffected Then
                Return m_Rate1
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate1") Then
                    Throw New ExpressionFoundException("Rate1")
                Else
                    m_Rate1 = value
                    DirtyFields("Rate1") = "Rate1"
                    AssignmentParams("@param_Rate1") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "Rate2"
    Private m_Rate2 As System.Double

    ''' <summary>
    ''' Like Rate1, this stays 0 on a new instance when the column is DBNull, so a missing rate and
    ''' a zero rate look the same.
    ''' </summary>
    Public Property Rate2() As System.Double
        Get
            If Not IsAffected Then
                Return m_Rate2
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate2") Then
                    Throw New ExpressionFoundException("Rate2")
                Else
                    m_Rate2 = value
                    DirtyFields("Rate2") = "Rate2"
                    AssignmentParams("@param_Rate2") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "ConsumerOffer"
    Private m_ConsumerOffer As System.Boolean

    ''' <summary>
    ''' Boolean flag. The reader converts the column with CType, so a bit column maps to True or
    ''' False, and a numeric column maps 0 to False and any other number to True.
    ''' </summary>
    Public Property ConsumerOffer() As System.Boolean
        Get
            If Not IsAffected Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
                    Throw New ExpressionFoundException("ConsumerOffer")
                Else
                    m_ConsumerOffer = value
                    DirtyFields("ConsumerOffer") = "ConsumerOffer"
                    AssignmentParams("@param_ConsumerOffer") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "OfferDescription"
    Private m_OfferDescription As System.String

    ''' <summary>
    ''' Not checked against ConsumerOffer, so a description can be kept while the flag is False, and
    ''' the reverse.
    ''' </summary>
    Public Property OfferDescription() As System.String
        Get
            If Not IsAffected Then
                Return m_OfferDescription
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OfferDescription") Then
                    Throw New ExpressionFoundException("OfferDescription")
                Else
                    m_OfferDescription = value
                    DirtyFields("OfferDescription") = "OfferDescription"
                    AssignmentParams("@param_OfferDescription") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "LastReceivedDate"
    Private m_LastReceivedDate As System.DateTime

    ''' <summary>
    ''' The received and sold dates are four separate DateTime members. Nothing here makes sure the
    ''' first dates come before the last ones.
    ''' </summary>
    Public Property LastReceivedDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_LastReceivedDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastReceivedDate") Then
                    Throw New ExpressionFoundException("LastReceivedDate")
                Else
                    m_LastReceivedDate = value
                    DirtyFields("LastReceivedDate") = "LastReceivedDate"
                    AssignmentParams("@param_LastReceivedDate") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "LastSaleDate"
    Private m_LastSaleDate As System.DateTime

    ''' <summary>
    ''' Nothing in this class updates LastSaleDate when stock changes; it holds only what is set or
    ''' loaded.
    ''' </summary>
    Public Property LastSaleDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_LastSaleDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastSaleDate") Then
                    Throw New ExpressionFoundException("LastSaleDate")
                Else
                    m_LastSaleDate = value
                    DirtyFields("LastSaleDate") = "LastSaleDate"
                    AssignmentParams("@param_LastSaleDate") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "FirstRecivedDate"
    Private m_FirstRecivedDate As System.DateTime

    ''' <summary>
    ''' The spelling here is part of the DirtyFields key, the parameter name and the column name.
    ''' The column read must be spelled the same way or the load fails.
    ''' </summary>
    Public Property FirstRecivedDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_FirstRecivedDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstRecivedDate") Then
                    Throw New ExpressionFoundException("FirstRecivedDate")
                Else
                    m_FirstRecivedDate = value
                    DirtyFields("FirstRecivedDate") = "FirstRecivedDate"
                    AssignmentParams("@param_FirstRecivedDate") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "FirstSoldDate"
    Private m_FirstSoldDate As System.DateTime

    Public Property FirstSoldDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_FirstSoldDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstSoldDate") Then
                    Throw New ExpressionFoundException("FirstSoldDate")
                Else
                    m_FirstSoldDate = value
                    DirtyFields("FirstSoldDate") = "FirstSoldDate"
                    AssignmentParams("@param_FirstSoldDate") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "ExciseDuty"
    Private m_ExciseDuty As System.Double

    ''' <summary>
    ''' Stored as a Double with no link to TaxAmount or the tax codes.
    ''' </summary>
    Public Property ExciseDuty() As System.Double
        Get
            If Not IsAffected Then
                Return m_ExciseDuty
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
                    Throw New ExpressionFoundException("ExciseDuty")
                Else
                    m_ExciseDuty = value
                    DirtyFields("ExciseDuty") = "ExciseDuty"
                    AssignmentParams("@param_ExciseDuty") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "RetailPrice"
    Private m_RetailPrice As System.Double

    ''' <summary>
    ''' Kept apart from SalePrice and MRP. Setting RetailPrice does not change RetailMargin.
    ''' </summary>
    Public Property RetailPrice() As System.Double
        Get
            If Not IsAffected Then
                Return m_RetailPrice
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailPrice") Then
                    Throw New ExpressionFoundException("RetailPrice")
                Else
                    m_RetailPrice = value
                    DirtyFields("RetailPrice") = "RetailPrice"
                    AssignmentParams("@param_RetailPrice") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "RetailMargin"
    Private m_RetailMargin As System.Double

    ''' <summary>
    ''' Stored only; it is not derived from RetailPrice and ItemCost.
    ''' </summary>
    Public Property RetailMargin() As System.Double
        Get
            If Not IsAffected Then
                Return m_RetailMargin
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailMargin") Then
                    Throw New ExpressionFoundException("RetailMargin")
                Else
                    m_RetailMargin = value
                    DirtyFields("RetailMargin") = "RetailMargin"
                    AssignmentParams("@param_RetailMargin") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "ManufacturingDate"
    Private m_ManufacturingDate As System.DateTime

    ''' <summary>
    ''' No ordering against ExpiryDate is enforced, so a manufacturing date after the expiry date is
    ''' stored as given.
    ''' </summary>
    Public Property ManufacturingDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_ManufacturingDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
                    Throw New ExpressionFoundException("ManufacturingDate")
                Else
                    m_ManufacturingDate = value
                    DirtyFields("ManufacturingDate") = "ManufacturingDate"
                    AssignmentParams("@param_ManufacturingDate") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "LocationId"
    Private m_LocationId As System.Int32

    ''' <summary>
    ''' An Int32 paired with the String SubLocation. The two are set and tracked separately.
    ''' </summary>
    Public Property LocationId() As System.Int32
        Get
            If Not IsAffected Then
                Return m_LocationId
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New ExpressionFoundException("LocationId")
                Else
                    m_LocationId = value
                    DirtyFields("LocationId") = "LocationId"
                    AssignmentParams("@param_LocationId") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "SubLocation"
    Private m_SubLocation As System.String

    ''' <summary>
    ''' A String, so the setter accepts Nothing or an empty string, and both are recorded as
    ''' changes.
    ''' </summary>
    Public Property SubLocation() As System.String
        Get
            If Not IsAffected Then
                Return m_SubLocation
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubLocation") Then
                    Throw New ExpressionFoundException("SubLocation")
                Else
                    m_SubLocation = value
                    DirtyFields("SubLocation") = "SubLocation"
                    AssignmentParams("@param_SubLocation") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "IsLocked"
    Private m_IsLocked As System.Boolean

    ''' <summary>
    ''' Only a stored Boolean; setting it locks nothing in this class. It is also separate from the
    ''' IsLockRequired argument of the second constructor, which goes straight to the base class.
    ''' </summary>
    Public Property IsLocked() As System.Boolean
        Get
            If Not IsAffected Then
                Return m_IsLocked
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsLocked") Then
                    Throw New ExpressionFoundException("IsLocked")
                Else
                    m_IsLocked = value
                    DirtyFields("IsLocked") = "IsLocked"
                    AssignmentParams("@param_IsLocked") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "ConvFactor"
    Private m_ConvFactor As System.Int32

    ''' <summary>
    ''' Int32, so the reader's CType rounds a fractional column value with banker's rounding: 2.5
    ''' becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Property ConvFactor() As System.Int32
        Get
            If Not IsAffected Then
                Return m_ConvFactor
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConvFactor") Then
                    Throw New ExpressionFoundException("ConvFactor")
                Else
                    m_ConvFactor = value
                    DirtyFields("ConvFactor") = "ConvFactor"
                    AssignmentParams("@param_ConvFactor") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "FSF"
    Private m_FSF As System.Double

    Public Property FSF() As System.Double
        Get
            If Not IsAffected Then
                Return m_FSF
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                Else
                    m_FSF = value
                    DirtyFields("FSF") = "FSF"
                    AssignmentParams("@param_FSF") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "CSTStkValue"
    Private m_CSTStkValue As System.Double

    ''' <summary>
    ''' One of ten stock-value figures. None of them is computed from stock quantities or prices
    ''' here.
    ''' </summary>
    Public Property CSTStkValue() As System.Double
        Get
            If Not IsAffected Then
                Return m_CSTStkValue
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTStkValue") Then
                    Throw New ExpressionFoundException("CSTStkValue")
                Else
                    m_CSTStkValue = value
                    DirtyFields("CSTStkValue") = "CSTStkValue"
                    AssignmentParams("@param_CSTStkValue") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "GrsStkValueatCost"
    Private m_GrsStkValueatCost As System.Double

    ''' <summary>
    ''' The Grs, Tax and Net figures each come in Cost, Sale and Purchase forms. This class keeps
    ''' all nine as separate stored numbers and never derives Net from Grs and Tax.
    ''' </summary>
    Public Property GrsStkValueatCost() As System.Double
        Get
            If Not IsAffected Then
                Return m_GrsStkValueatCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrsStkValueatCost") Then
                    Throw New ExpressionFoundException("GrsStkValueatCost")
                Else
                    m_GrsStkValueatCost = value
                    DirtyFields("GrsStkValueatCost") = "GrsStkValueatCost"
                    AssignmentParams("@param_GrsStkValueatCost") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "GrsStkValueatSale"
    Private m_GrsStkValueatSale As System.Double

    Public Property GrsStkValueatSale() As System.Double
        Get
            If Not IsAffected Then
                Return m_GrsStkValueatSale
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrsStkValueatSale") Then
                    Throw New ExpressionFoundException("GrsStkValueatSale")
                Else
                    m_GrsStkValueatSale = value
                    DirtyFields("GrsStkValueatSale") = "GrsStkValueatSale"
                    AssignmentParams("@param_GrsStkValueatSale") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "GrsStkValueatPurchase"
    Private m_GrsStkValueatPurchase As System.Double

    Public Property GrsStkValueatPurchase() As System.Double
        Get
            If Not IsAffected Then
                Return m_GrsStkValueatPurchase
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase") Then
                    Throw New ExpressionFoundException("GrsStkValueatPurchase")
                Else
                    m_GrsStkValueatPurchase = value
                    DirtyFields("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
                    AssignmentParams("@param_GrsStkValueatPurchase") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "TaxStkValueatCost"
    Private m_TaxStkValueatCost As System.Double

    Public Property TaxStkValueatCost() As System.Double
        Get
            If Not IsAffected Then
                Return m_TaxStkValueatCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxStkValueatCost") Then
                    Throw New ExpressionFoundException("TaxStkValueatCost")
                Else
                    m_TaxStkValueatCost = value
                    DirtyFields("TaxStkValueatCost") = "TaxStkValueatCost"
                    AssignmentParams("@param_TaxStkValueatCost") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "TaxStkValueatSale"
    Private m_TaxStkValueatSale As System.Double

    Public Property TaxStkValueatSale() As System.Double
        Get
            If Not IsAffected Then
                Return m_TaxStkValueatSale
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxStkValueatSale") Then
                    Throw New ExpressionFoundException("TaxStkValueatSale")
                Else
                    m_TaxStkValueatSale = value
                    DirtyFields("TaxStkValueatSale") = "TaxStkValueatSale"
                    AssignmentParams("@param_TaxStkValueatSale") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "TaxStkValueatPurchase"
    Private m_TaxStkValueatPurchase As System.Double

    Public Property TaxStkValueatPurchase() As System.Double
        Get
            If Not IsAffected Then
                Return m_TaxStkValueatPurchase
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase") Then
                    Throw New ExpressionFoundException("TaxStkValueatPurchase")
                Else
                    m_TaxStkValueatPurchase = value
                    DirtyFields("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
                    AssignmentParams("@param_TaxStkValueatPurchase") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "NetStkValueatCost"
    Private m_NetStkValueatCost As System.Double

    ''' <summary>
    ''' Not recalculated when Stock or any price changes. A caller changing quantities must update
    ''' these values itself if they are to stay consistent.
    ''' </summary>
    Public Property NetStkValueatCost() As System.Double
        Get
            If Not IsAffected Then
                Return m_NetStkValueatCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetStkValueatCost") Then
                    Throw New ExpressionFoundException("NetStkValueatCost")
                Else
                    m_NetStkValueatCost = value
                    DirtyFields("NetStkValueatCost") = "NetStkValueatCost"
                    AssignmentParams("@param_NetStkValueatCost") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "NetStkValueatSale"
    Private m_NetStkValueatSale As System.Double

    Public Property NetStkValueatSale() As System.Double
        Get
            If Not IsAffected Then
                Return m_NetStkValueatSale
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetStkValueatSale") Then
                    Throw New ExpressionFoundException("NetStkValueatSale")
                Else
                    m_NetStkValueatSale = value
                    DirtyFields("NetStkValueatSale") = "NetStkValueatSale"
                    AssignmentParams("@param_NetStkValueatSale") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "NetStkValueatPurchase"
    Private m_NetStkValueatPurchase As System.Double

    ''' <summary>
    ''' Last of the stock-value members. Like the rest, it is read from a column of the same name in
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property NetStkValueatPurchase() As System.Double
        Get
            If Not IsAffected Then
                Return m_NetStkValueatPurchase
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetStkValueatPurchase") Then
                    Throw New ExpressionFoundException("NetStkValueatPurchase")
                Else
                    m_NetStkValueatPurchase = value
                    DirtyFields("NetStkValueatPurchase") = "NetStkValueatPurchase"
                    AssignmentParams("@param_NetStkValueatPurchase") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "GenBatchCode"
    Private m_GenBatchCode As System.Int32

    ''' <summary>
    ''' A second Int32 batch number alongside BatchCode; setting one does not set the other.
    ''' </summary>
    Public Property GenBatchCode() As System.Int32
        Get
            If Not IsAffected Then
                Return m_GenBatchCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GenBatchCode") Then
                    Throw New ExpressionFoundException("GenBatchCode")
                Else
                    m_GenBatchCode = value
                    DirtyFields("GenBatchCode") = "GenBatchCode"
                    AssignmentParams("@param_GenBatchCode") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "AdjustmentType"
    Private m_AdjustmentType As System.String

    ''' <summary>
    ''' Free text. No list of allowed values is checked here.
    ''' </summary>
    Public Property AdjustmentType() As System.String
        Get
            If Not IsAffected Then
                Return m_AdjustmentType
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentType") Then
                    Throw New ExpressionFoundException("AdjustmentType")
                Else
                    m_AdjustmentType = value
                    DirtyFields("AdjustmentType") = "AdjustmentType"
                    AssignmentParams("@param_AdjustmentType") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "ReferenceNumber"
    Private m_ReferenceNumber As System.String

    ''' <summary>
    ''' ReferenceNumber, ReferenceDate and ReferenceType are three separate members, and none is
    ''' required when another is set.
    ''' </summary>
    Public Property ReferenceNumber() As System.String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = value
                    DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams("@param_ReferenceNumber") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "ReferenceDate"
    Private m_ReferenceDate As System.DateTime

    Public Property ReferenceDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = value
                    DirtyFields("ReferenceDate") = "ReferenceDate"
                    AssignmentParams("@param_ReferenceDate") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#Region "ReferenceType"
    Private m_ReferenceType As System.String

    ''' <summary>
    ''' Last of the tracked members. A new column added to the class needs a property in this same
    ''' form and a matching read in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property ReferenceType() As System.String
        Get
            If Not IsAffected Then
                Return m_ReferenceType
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceType") Then
                    Throw New ExpressionFoundException("ReferenceType")
                Else
                    m_ReferenceType = value
                    DirtyFields("ReferenceType") = "ReferenceType"
                    AssignmentParams("@param_ReferenceType") = value
                End If
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

#End Region
#End Region
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Builds a batch bound to a connection and an optional transaction. No reader is touched in
    ''' this constructor, so every member keeps its type default until it is set or loaded.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' VB requires MyBase.New to be the first statement, so Table can only be set once the base
        ' constructor has finished.
        MyBase.New(Connection, Transaction)
        ' The table name is also what the missing-column message in SetFieldValuesToFieldMembers
        ' reports.
        Table = "ExpiryBatches"


    End Sub

    ''' <summary>
    ''' Forwards a Condition text and the IsLockRequired flag to GenericWrapper. This class only
    ''' passes them on and does not read either value itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Set here as in the other constructor, so both ways of building an instance end with the
        ' same table name.
        Table = "ExpiryBatches"


    End Sub

#End Region
#Region "Functions"
#Region "Set Field Values To Field Members"
    ''' <summary>
    ''' Copies the reader's current row into the fields, looking up one column by name at a time.
    ''' The reader must already be positioned on a row, because this method never calls Read. Being
    ''' Overridable, it can be replaced in a derived class, for example to read more columns after
    ''' calling MyBase.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' A single Try covers all columns. A failure on one column stops the load, leaving the
        ' columns before it already copied and the rest as they were.
        Try

            ' GetOrdinal throws IndexOutOfRangeException when the named column is absent, and the
            ' first Catch turns that into an ApplicationException. IsDBNull guards the read, so a
            ' null column leaves the field as it was; on a reused instance the previous row's
            ' value would remain.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                ' CType converts the boxed value. With Option Strict Off it accepts any
                ' convertible type, so a numeric column of another width still loads. A value that
                ' cannot be converted throws and lands in the general Catch.
                m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), System.Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), System.Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                m_Stock = CType(Reader.GetValue(Reader.GetOrdinal("Stock")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then
                m_FreeStock = CType(Reader.GetValue(Reader.GetOrdinal("FreeStock")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DisStock")) Then
                m_DisStock = CType(Reader.GetValue(Reader.GetOrdinal("DisStock")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")) Then
                m_TemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("TemporaryStock")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock")) Then
                m_DCTemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GodownStock")) Then
                m_GodownStock = CType(Reader.GetValue(Reader.GetOrdinal("GodownStock")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("VanStock")) Then
                m_VanStock = CType(Reader.GetValue(Reader.GetOrdinal("VanStock")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                ' CType to String turns numbers and dates into text as well, so this read fails
                ' only for values VB cannot convert to String.
                m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), System.String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                ' A DateTime column arrives boxed and unboxes directly. A text column would
                ' instead be parsed using the current culture.
                m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), System.DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                ' Int32 columns unbox directly. Any other numeric type is rounded and checked for
                ' overflow by CType.
                m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), System.Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), System.Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then
                m_SurchargeBeforeTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then
                m_SurchargeAfterTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
                m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), System.Double)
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

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnCost")) Then
                m_MarginWithoutFreeOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnCost")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnSale")) Then
                m_MarginWithoutFreeOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnSale")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousMargin")) Then
                m_PreviousMargin = CType(Reader.GetValue(Reader.GetOrdinal("PreviousMargin")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), System.String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then
                m_InvoiceNumber = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceNumber")), System.String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
                m_InvoiceDate = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")), System.DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
                m_GrnNumber = CType(Reader.GetValue(Reader.GetOrdinal("GrnNumber")), System.Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
                m_GrnDate = CType(Reader.GetValue(Reader.GetOrdinal("GrnDate")), System.DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
                m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
                m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
                m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")), System.Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OfferDescription")) Then
                m_OfferDescription = CType(Reader.GetValue(Reader.GetOrdinal("OfferDescription")), System.String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then
                m_LastReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastReceivedDate")), System.DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then
                m_LastSaleDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSaleDate")), System.DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstRecivedDate")) Then
                m_FirstRecivedDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstRecivedDate")), System.DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate")) Then
                m_FirstSoldDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstSoldDate")), System.DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then
                m_ExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDuty")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then
                m_RetailPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailPrice")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then
                m_RetailMargin = CType(Reader.GetValue(Reader.GetOrdinal("RetailMargin")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then
                m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), System.DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), System.Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), System.String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsLocked")) Then
                m_IsLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsLocked")), System.Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
                m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), System.Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTStkValue")) Then
                m_CSTStkValue = CType(Reader.GetValue(Reader.GetOrdinal("CSTStkValue")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatCost")) Then
                m_GrsStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatCost")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatSale")) Then
                m_GrsStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatSale")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatPurchase")) Then
                m_GrsStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatPurchase")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatCost")) Then
                m_TaxStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatCost")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatSale")) Then
                m_TaxStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatSale")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatPurchase")) Then
                m_TaxStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatPurchase")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatCost")) Then
                m_NetStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatCost")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatSale")) Then
                m_NetStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatSale")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatPurchase")) Then
                m_NetStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatPurchase")), System.Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode")) Then
                m_GenBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("GenBatchCode")), System.Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentType")) Then
                m_AdjustmentType = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentType")), System.String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), System.String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), System.DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceType")) Then
                m_ReferenceType = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceType")), System.String)
            End If

        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the new exception is thrown, so after any failure here
            ' the caller holds a closed reader and cannot read further rows from it.
            Reader.Close()
            ' The caught exception's message is placed where the field name goes, so the text
            ' names the column only as far as the reader's own message does. Table supplies the
            ' table name.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a failed conversion or an overflow, also closes the
            ' reader.
            Reader.Close()
            ' The same exception object is thrown again after the reader is closed, so callers see
            ' the type that the data reader or CType raised.
            Throw ex
        End Try
    End Sub

#End Region


#End Region
End Class
