' Holds one row of the salesbasedorder table as an abstract, serializable record built on
' GenericWrapper, with one private field and one public property per column.
' SetFieldValuesToFieldMembers fills the fields from a data reader by matching each column by
' name. Every property getter and setter first checks the inherited IsAffected flag and throws
' NoCurrentsalesbasedorderException when it is set. A setter rejects a column that already has an
' entry in ExpressionParams. Otherwise it stores the value, records the column name in DirtyFields
' and puts the value under an "@param_" key in AssignmentParams, so the inherited state tracks
' which columns changed and what to bind.
Imports Fennoren.Win.ShopaidExceptions
'''<summary>
'''A Class that represents a record in the table salesbasedorder
''' </summary>
<Serializable()> _
Public MustInherit Class Genericsalesbasedorder
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields, one per column. Each starts at its type default (Nothing, 0 or
    ''' Date.MinValue) and keeps that value when the matching column is NULL on load, because
    ''' SetFieldValuesToFieldMembers skips null columns instead of resetting them.
    ''' </summary>
    Private m_SupplierCode As String
    Private m_SupplierName As String
    Private m_ProductCode As Integer
    Private m_ProductName As String
    Private m_UnitDescription As String
    Private m_Quantity As Double
    Private m_Stock As Double
    Private m_OrderQty As Double
    Private m_PhoneNumber As String
    Private m_MobileNumber As String
    ''' <summary>
    ''' Neither Date field can hold NULL. A row with a null LastRecievedDate or LastSaleDate leaves
    ''' Date.MinValue here on a fresh object, or keeps the earlier value if the load method runs
    ''' again on the same object.
    ''' </summary>
    Private m_LastRecievedDate As Date
    Private m_LastSaleDate As Date
    Private m_PreviousMonthSales As Double
    Private m_CurrentMonthSales As Double
    Private m_LastOfferQty As Double
    Private m_LastReceivedQty As Double
    Private m_TemporaryStock As Double
    Private m_Packing As String
    Private m_ExpiryStock As Double
    Private m_PurchaseUnit As Double
    Private m_SaleUnit As Double
    Private m_X As String
    Private m_Savetag As Integer
    Private m_Id As Integer
    Private m_DivisionCode As String
    Private m_DivisionName As String
    Private m_asce As Integer
    Private m_DiscountPercent As Double
    Private m_StripQuantity As Double

    Public Property SupplierCode() As String
        Get
            ' Reads are blocked as well as writes. Once IsAffected is true, the getter throws
            ' NoCurrentsalesbasedorderException instead of returning the cached value, so callers
            ' must check or catch before reading any column.
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value. The check runs before anything is stored, so a rejected assignment
                ' leaves the field, DirtyFields and AssignmentParams unchanged.
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                ' DirtyFields is indexed by the column name, so setting SupplierCode twice leaves
                ' one entry, not two. The entry is made even when the new value equals the old
                ' one, because the setter never compares them.
                DirtyFields("SupplierCode") = "SupplierCode"
                ' The parameter key is "@param_" plus the column name, the same key tested against
                ' ExpressionParams above. Renaming a column means changing the property, both
                ' keys, the DirtyFields name and the reader column name together.
                AssignmentParams("@param_SupplierCode") = Value
            Else
                ' The else branch throws for writes too, so a record with IsAffected set accepts
                ' no changes.
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guard, expression check and tracking as SupplierCode. A Nothing value is stored and
    ''' placed in AssignmentParams as given, since the setter does not test for it.
    ''' </summary>
    Public Property SupplierName() As String
        Get
            If Not IsAffected Then
                Return m_SupplierName
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierName") Then
                    Throw New ExpressionFoundException("SupplierName")
                End If
                m_SupplierName = Value
                DirtyFields("SupplierName") = "SupplierName"
                AssignmentParams("@param_SupplierName") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer-typed column. Values assigned here go into AssignmentParams as Integer, while
    ''' loading converts the reader value through CInt.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property ProductName() As String
        Get
            If Not IsAffected Then
                Return m_ProductName
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductName") Then
                    Throw New ExpressionFoundException("ProductName")
                End If
                m_ProductName = Value
                DirtyFields("ProductName") = "ProductName"
                AssignmentParams("@param_ProductName") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property UnitDescription() As String
        Get
            If Not IsAffected Then
                Return m_UnitDescription
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UnitDescription") Then
                    Throw New ExpressionFoundException("UnitDescription")
                End If
                m_UnitDescription = Value
                DirtyFields("UnitDescription") = "UnitDescription"
                AssignmentParams("@param_UnitDescription") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property Quantity() As Double
        Get
            If Not IsAffected Then
                Return m_Quantity
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                End If
                m_Quantity = Value
                DirtyFields("Quantity") = "Quantity"
                AssignmentParams("@param_Quantity") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No range check is made, so negative or fractional stock values are stored and tracked as
    ''' given.
    ''' </summary>
    Public Property Stock() As Double
        Get
            If Not IsAffected Then
                Return m_Stock
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Stock") Then
                    Throw New ExpressionFoundException("Stock")
                End If
                m_Stock = Value
                DirtyFields("Stock") = "Stock"
                AssignmentParams("@param_Stock") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class relates OrderQty to Quantity, Stock or the sales figures; each is
    ''' stored on its own.
    ''' </summary>
    Public Property OrderQty() As Double
        Get
            If Not IsAffected Then
                Return m_OrderQty
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderQty") Then
                    Throw New ExpressionFoundException("OrderQty")
                End If
                m_OrderQty = Value
                DirtyFields("OrderQty") = "OrderQty"
                AssignmentParams("@param_OrderQty") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Strings are stored without trimming or format checks, and an empty string and Nothing stay
    ''' distinct in the field.
    ''' </summary>
    Public Property PhoneNumber() As String
        Get
            If Not IsAffected Then
                Return m_PhoneNumber
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PhoneNumber") Then
                    Throw New ExpressionFoundException("PhoneNumber")
                End If
                m_PhoneNumber = Value
                DirtyFields("PhoneNumber") = "PhoneNumber"
                AssignmentParams("@param_PhoneNumber") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property MobileNumber() As String
        Get
            If Not IsAffected Then
                Return m_MobileNumber
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MobileNumber") Then
                    Throw New ExpressionFoundException("MobileNumber")
                End If
                m_MobileNumber = Value
                DirtyFields("MobileNumber") = "MobileNumber"
                AssignmentParams("@param_MobileNumber") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property, DirtyFields entry, parameter key and reader column all use the spelling
    ''' LastRecievedDate. They match each other, but not the spelling in LastReceivedQty.
    ''' </summary>
    Public Property LastRecievedDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastRecievedDate
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastRecievedDate") Then
                    Throw New ExpressionFoundException("LastRecievedDate")
                End If
                m_LastRecievedDate = Value
                DirtyFields("LastRecievedDate") = "LastRecievedDate"
                AssignmentParams("@param_LastRecievedDate") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This setter cannot make the column NULL. The closest it can get is Date.MinValue, which is
    ''' also what the field holds before any load.
    ''' </summary>
    Public Property LastSaleDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastSaleDate
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastSaleDate") Then
                    Throw New ExpressionFoundException("LastSaleDate")
                End If
                m_LastSaleDate = Value
                DirtyFields("LastSaleDate") = "LastSaleDate"
                AssignmentParams("@param_LastSaleDate") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PreviousMonthSales and CurrentMonthSales are separate stored columns; the class computes
    ''' neither from dates or other fields.
    ''' </summary>
    Public Property PreviousMonthSales() As Double
        Get
            If Not IsAffected Then
                Return m_PreviousMonthSales
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PreviousMonthSales") Then
                    Throw New ExpressionFoundException("PreviousMonthSales")
                End If
                m_PreviousMonthSales = Value
                DirtyFields("PreviousMonthSales") = "PreviousMonthSales"
                AssignmentParams("@param_PreviousMonthSales") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property CurrentMonthSales() As Double
        Get
            If Not IsAffected Then
                Return m_CurrentMonthSales
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CurrentMonthSales") Then
                    Throw New ExpressionFoundException("CurrentMonthSales")
                End If
                m_CurrentMonthSales = Value
                DirtyFields("CurrentMonthSales") = "CurrentMonthSales"
                AssignmentParams("@param_CurrentMonthSales") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property LastOfferQty() As Double
        Get
            If Not IsAffected Then
                Return m_LastOfferQty
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastOfferQty") Then
                    Throw New ExpressionFoundException("LastOfferQty")
                End If
                m_LastOfferQty = Value
                DirtyFields("LastOfferQty") = "LastOfferQty"
                AssignmentParams("@param_LastOfferQty") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property LastReceivedQty() As Double
        Get
            If Not IsAffected Then
                Return m_LastReceivedQty
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastReceivedQty") Then
                    Throw New ExpressionFoundException("LastReceivedQty")
                End If
                m_LastReceivedQty = Value
                DirtyFields("LastReceivedQty") = "LastReceivedQty"
                AssignmentParams("@param_LastReceivedQty") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property TemporaryStock() As Double
        Get
            If Not IsAffected Then
                Return m_TemporaryStock
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TemporaryStock") Then
                    Throw New ExpressionFoundException("TemporaryStock")
                End If
                m_TemporaryStock = Value
                DirtyFields("TemporaryStock") = "TemporaryStock"
                AssignmentParams("@param_TemporaryStock") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Packing is text, while PurchaseUnit and SaleUnit are numbers, and nothing here derives one
    ''' from the others.
    ''' </summary>
    Public Property Packing() As String
        Get
            If Not IsAffected Then
                Return m_Packing
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Packing") Then
                    Throw New ExpressionFoundException("Packing")
                End If
                m_Packing = Value
                DirtyFields("Packing") = "Packing"
                AssignmentParams("@param_Packing") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property ExpiryStock() As Double
        Get
            If Not IsAffected Then
                Return m_ExpiryStock
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryStock") Then
                    Throw New ExpressionFoundException("ExpiryStock")
                End If
                m_ExpiryStock = Value
                DirtyFields("ExpiryStock") = "ExpiryStock"
                AssignmentParams("@param_ExpiryStock") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseUnit and SaleUnit are plain Double columns. No conversion between them happens here,
    ''' so any unit arithmetic must be done by the code that uses them.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                End If
                m_PurchaseUnit = Value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams("@param_PurchaseUnit") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property SaleUnit() As Double
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                End If
                m_SaleUnit = Value
                DirtyFields("SaleUnit") = "SaleUnit"
                AssignmentParams("@param_SaleUnit") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property X() As String
        Get
            If Not IsAffected Then
                Return m_X
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_X") Then
                    Throw New ExpressionFoundException("X")
                End If
                m_X = Value
                DirtyFields("X") = "X"
                AssignmentParams("@param_X") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property Savetag() As Integer
        Get
            If Not IsAffected Then
                Return m_Savetag
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Savetag") Then
                    Throw New ExpressionFoundException("Savetag")
                End If
                m_Savetag = Value
                DirtyFields("Savetag") = "Savetag"
                AssignmentParams("@param_Savetag") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property Id() As Integer
        Get
            If Not IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                End If
                m_Id = Value
                DirtyFields("Id") = "Id"
                AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DivisionCode and DivisionName are set independently, so nothing keeps a name matching its
    ''' code. SupplierCode and SupplierName work the same way.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property DivisionName() As String
        Get
            If Not IsAffected Then
                Return m_DivisionName
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionName") Then
                    Throw New ExpressionFoundException("DivisionName")
                End If
                m_DivisionName = Value
                DirtyFields("DivisionName") = "DivisionName"
                AssignmentParams("@param_DivisionName") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' asce is lower-case in the property, field, DirtyFields entry, parameter key and reader
    ''' column; keep the casing identical across all five if it changes.
    ''' </summary>
    Public Property asce() As Integer
        Get
            If Not IsAffected Then
                Return m_asce
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_asce") Then
                    Throw New ExpressionFoundException("asce")
                End If
                m_asce = Value
                DirtyFields("asce") = "asce"
                AssignmentParams("@param_asce") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. The setter neither limits the value to a percentage range nor applies it to
    ''' any amount.
    ''' </summary>
    Public Property DiscountPercent() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountPercent
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountPercent") Then
                    Throw New ExpressionFoundException("DiscountPercent")
                End If
                m_DiscountPercent = Value
                DirtyFields("DiscountPercent") = "DiscountPercent"
                AssignmentParams("@param_DiscountPercent") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    Public Property StripQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_StripQuantity
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StripQuantity") Then
                    Throw New ExpressionFoundException("StripQuantity")
                End If
                m_StripQuantity = Value
                DirtyFields("StripQuantity") = "StripQuantity"
                AssignmentParams("@param_StripQuantity") = Value
            Else
                Throw New NoCurrentsalesbasedorderException()
            End If
        End Set
    End Property

    '''<summary>
    ''' Creates a record of the table salesbasedorder
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Base construction runs first. Table is assigned only after MyBase.new returns, so any
        ' code inside the base constructor runs before this table name is set.
        MyBase.new(Connection, Transaction)
        ' Every derived instance gets its table name here, whichever constructor is used.
        MyBase.Table = "salesbasedorder"
    End Sub

    '''<summary>
    ''' Creates a record of the table salesbasedorder
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition and IsLockRequired are passed through unchanged; this class adds only the
        ' table name, set after the base constructor has finished.
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "salesbasedorder"
    End Sub

    '''<summary>
    '''Returns field values returned as a Data Reader to the field members
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        'Catch Block added to take care of Change in FieldNames
        Try
            ' Each column is found by name with GetOrdinal, so column order in the query does not
            ' matter, but every listed column must be present. A missing one makes GetOrdinal
            ' throw IndexOutOfRangeException, which the first catch below handles.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' Values are written straight to the fields, bypassing the setters. Loading
                ' therefore does not check IsAffected or ExpressionParams and adds nothing to
                ' DirtyFields or AssignmentParams.
                m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierName")) Then
                m_SupplierName = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' CInt rounds a fractional value to the nearest integer, sending a .5 to the even
                ' neighbour: 2.5 becomes 2 and 3.5 becomes 4.
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductName")) Then
                m_ProductName = CStr(Reader.GetValue(Reader.GetOrdinal("ProductName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitDescription")) Then
                m_UnitDescription = CStr(Reader.GetValue(Reader.GetOrdinal("UnitDescription")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                ' CDbl accepts numeric types and numeric strings. A value it cannot convert raises
                ' InvalidCastException, which falls through to the general catch below.
                m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                m_Stock = CDbl(Reader.GetValue(Reader.GetOrdinal("Stock")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQty")) Then
                m_OrderQty = CDbl(Reader.GetValue(Reader.GetOrdinal("OrderQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PhoneNumber")) Then
                m_PhoneNumber = CStr(Reader.GetValue(Reader.GetOrdinal("PhoneNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MobileNumber")) Then
                m_MobileNumber = CStr(Reader.GetValue(Reader.GetOrdinal("MobileNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastRecievedDate")) Then
                ' CDate passes a DateTime through unchanged and parses a string using the current
                ' culture's date format.
                m_LastRecievedDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastRecievedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then
                m_LastSaleDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastSaleDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousMonthSales")) Then
                m_PreviousMonthSales = CDbl(Reader.GetValue(Reader.GetOrdinal("PreviousMonthSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CurrentMonthSales")) Then
                m_CurrentMonthSales = CDbl(Reader.GetValue(Reader.GetOrdinal("CurrentMonthSales")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastOfferQty")) Then
                m_LastOfferQty = CDbl(Reader.GetValue(Reader.GetOrdinal("LastOfferQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedQty")) Then
                m_LastReceivedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("LastReceivedQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")) Then
                m_TemporaryStock = CDbl(Reader.GetValue(Reader.GetOrdinal("TemporaryStock")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Packing")) Then
                m_Packing = CStr(Reader.GetValue(Reader.GetOrdinal("Packing")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryStock")) Then
                m_ExpiryStock = CDbl(Reader.GetValue(Reader.GetOrdinal("ExpiryStock")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("SaleUnit")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("X")) Then
                m_X = CStr(Reader.GetValue(Reader.GetOrdinal("X")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Savetag")) Then
                m_Savetag = CInt(Reader.GetValue(Reader.GetOrdinal("Savetag")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' Id is read with the same null check as every other column, so a NULL Id keeps
                ' the earlier value of m_Id.
                m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionName")) Then
                m_DivisionName = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("asce")) Then
                m_asce = CInt(Reader.GetValue(Reader.GetOrdinal("asce")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercent")) Then
                m_DiscountPercent = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountPercent")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StripQuantity")) Then
                m_StripQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("StripQuantity")))
            End If
        Catch iPException As System.IndexOutOfRangeException
            ' The reader is closed only on failure. After a successful load it is left open, so
            ' the caller stays responsible for closing it.
            Reader.Close()
            ' Wraps the lookup failure in an ApplicationException built from fixed text, the
            ' original exception message and MyBase.Table, so the text ends in "does not exist in
            ' table salesbasedorder".
            Throw New ApplicationException("The Field " + iPException.Message + " does not exist in table " + MyBase.Table)
        Catch exception As System.Exception
            ' Any other failure, such as a conversion error, also closes the reader before the
            ' exception leaves the method. Fields copied before the failing column keep their new
            ' values, so a failed load can leave the object partly filled.
            Reader.Close()
            Throw exception
        End Try
    End Sub

End Class
