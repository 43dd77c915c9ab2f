<Serializable()> _
    Public MustInherit Class GenericTempSavedetail4Indent
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Each backing field is written on two paths: by SetFieldValuesToFieldMembers when a row is
    ''' loaded, and by the matching setter. Only the setter path adds entries to DirtyFields and
    ''' AssignmentParams, so values that were only loaded never count as changes.
    ''' </summary>
    Private m_Id As Integer
    ''' <summary>
    ''' String fields start as Nothing. They stay Nothing when the matching column is DBNull,
    ''' because the loader skips null columns instead of storing an empty string.
    ''' </summary>
    Private m_IndentSeries As String
    Private m_IndentNumber As Integer
    ''' <summary>
    ''' IndentDate and IndentTime are both full Date values. Until a non-null column is loaded or a
    ''' setter runs, each holds the default Date, which is midnight on 1 January of year 1.
    ''' </summary>
    Private m_IndentDate As Date
    Private m_IndentTime As Date
    Private m_ProductCode As Integer
    ''' <summary>
    ''' Double and Integer fields start at 0. On a fresh object, a DBNull quantity column therefore
    ''' reads back as 0, the same as a stored zero.
    ''' </summary>
    Private m_IndentQuantity As Double
    Private m_OrderQuantity As Double
    Private m_SentQuantity As Double
    Private m_MRP As Double
    Private m_PurchasePrice As Double
    Private m_PurchaseTaxCode As Integer
    Private m_PurchaseUnit As Integer
    Private m_SalePrice As Double
    Private m_SalesTaxCode As Integer
    Private m_SaleUnit As Integer
    Private m_ItemCost As Double
    Private m_TaxAmount As Double
    Private m_GrossAmount As Double
    Private m_StoreCode As Integer
    Private m_WarehouseCode As Integer
    ''' <summary>
    ''' Starts as False. A DBNull IsProcessed column on a fresh object reads back as False and
    ''' cannot be told apart from a stored False.
    ''' </summary>
    Private m_IsProcessed As Boolean
    Private m_TobesentQuantity As Double
    Private m_BatchDescription As String
    Private m_Attribute1 As String
    Private m_Attribute2 As String
    Private m_Attribute3 As String
    Private m_Attribute4 As String
    Private m_Attribute5 As String
    Private m_BatchId As String
    Private m_AlphaBatchId As String

    ''' <summary>
    ''' Every property below follows the same guarded pattern. The getter returns the field only
    ''' while IsAffected is False. The setter first checks ExpressionParams, then writes the field
    ''' and records the change, in that order.
    ''' </summary>
    Public Property [Id]() As Integer
        Get
            ' Once IsAffected is True, reading any column throws
            ' NoCurrentTempSavedetail4IndentException instead of returning the value last loaded.
            If Not IsAffected Then
                Return m_Id
            End If
            ' This line is reached only when the If above did not return, so the getter never
            ' returns a stale value once IsAffected is set.
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The check comes before any write. A rejected assignment leaves m_Id, DirtyFields
                ' and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_Id") = True Then
                    ' The exception carries the property name, not the parameter key, so the
                    ' message names "Id" rather than "@param_Id".
                    Throw New Fennoren.ExpressionFoundException("Id")
                End If
                m_Id = Value
                ' The key and the value are the same column name. Assigning Id twice targets the
                ' same key, so the column is listed once however often it is set.
                DirtyFields.Item("Id") = "Id"
                ' The key "@param_Id" is the same string tested against ExpressionParams above. A
                ' column set through this setter therefore cannot also carry an expression entry
                ' at that moment. The last assigned value replaces any earlier one under this key.
                AssignmentParams.Item("@param_Id") = Value
            Else
                ' The setter fails the same way as the getter when IsAffected is True, so no
                ' change is recorded after that point.
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter does not check Value. Assigning Nothing stores Nothing in the field and in
    ''' AssignmentParams, and still marks IndentSeries dirty.
    ''' </summary>
    Public Property [IndentSeries]() As String
        Get
            If Not IsAffected Then
                Return m_IndentSeries
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IndentSeries") = True Then
                    Throw New Fennoren.ExpressionFoundException("IndentSeries")
                End If
                m_IndentSeries = Value
                DirtyFields.Item("IndentSeries") = "IndentSeries"
                AssignmentParams.Item("@param_IndentSeries") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted. Zero and negative numbers pass through to AssignmentParams
    ''' unchanged.
    ''' </summary>
    Public Property [IndentNumber]() As Integer
        Get
            If Not IsAffected Then
                Return m_IndentNumber
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IndentNumber") = True Then
                    Throw New Fennoren.ExpressionFoundException("IndentNumber")
                End If
                m_IndentNumber = Value
                DirtyFields.Item("IndentNumber") = "IndentNumber"
                AssignmentParams.Item("@param_IndentNumber") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    Public Property [IndentDate]() As Date
        Get
            If Not IsAffected Then
                Return m_IndentDate
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IndentDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("IndentDate")
                End If
                m_IndentDate = Value
                DirtyFields.Item("IndentDate") = "IndentDate"
                AssignmentParams.Item("@param_IndentDate") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' IndentTime has the same Date type as IndentDate, and nothing strips its date part. Two
    ''' assignments with equal times but different dates give different stored values.
    ''' </summary>
    Public Property [IndentTime]() As Date
        Get
            If Not IsAffected Then
                Return m_IndentTime
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IndentTime") = True Then
                    Throw New Fennoren.ExpressionFoundException("IndentTime")
                End If
                m_IndentTime = Value
                DirtyFields.Item("IndentTime") = "IndentTime"
                AssignmentParams.Item("@param_IndentTime") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no lookup or range check here. Whatever Integer is assigned is recorded as the new
    ''' ProductCode.
    ''' </summary>
    Public Property [ProductCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields.Item("ProductCode") = "ProductCode"
                AssignmentParams.Item("@param_ProductCode") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    Public Property [IndentQuantity]() As Double
        Get
            If Not IsAffected Then
                Return m_IndentQuantity
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IndentQuantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("IndentQuantity")
                End If
                m_IndentQuantity = Value
                DirtyFields.Item("IndentQuantity") = "IndentQuantity"
                AssignmentParams.Item("@param_IndentQuantity") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderQuantity is stored on its own. Nothing in this class compares it with IndentQuantity or
    ''' SentQuantity, so any combination is accepted.
    ''' </summary>
    Public Property [OrderQuantity]() As Double
        Get
            If Not IsAffected Then
                Return m_OrderQuantity
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderQuantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("OrderQuantity")
                End If
                m_OrderQuantity = Value
                DirtyFields.Item("OrderQuantity") = "OrderQuantity"
                AssignmentParams.Item("@param_OrderQuantity") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SentQuantity is not checked against OrderQuantity. For example, 15 sent against 10 ordered
    ''' is recorded without complaint.
    ''' </summary>
    Public Property [SentQuantity]() As Double
        Get
            If Not IsAffected Then
                Return m_SentQuantity
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SentQuantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("SentQuantity")
                End If
                m_SentQuantity = Value
                DirtyFields.Item("SentQuantity") = "SentQuantity"
                AssignmentParams.Item("@param_SentQuantity") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as a Double with no rounding. Assigning 99.999 records 99.999.
    ''' </summary>
    Public Property [MRP]() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") = True Then
                    Throw New Fennoren.ExpressionFoundException("MRP")
                End If
                m_MRP = Value
                DirtyFields.Item("MRP") = "MRP"
                AssignmentParams.Item("@param_MRP") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchasePrice is independent of the tax and unit columns. Changing it does not update
    ''' ItemCost, TaxAmount or GrossAmount.
    ''' </summary>
    Public Property [PurchasePrice]() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") = True Then
                    Throw New Fennoren.ExpressionFoundException("PurchasePrice")
                End If
                m_PurchasePrice = Value
                DirtyFields.Item("PurchasePrice") = "PurchasePrice"
                AssignmentParams.Item("@param_PurchasePrice") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseTaxCode is only an Integer column value. Nothing here resolves it or recomputes
    ''' TaxAmount.
    ''' </summary>
    Public Property [PurchaseTaxCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxCode
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseTaxCode")
                End If
                m_PurchaseTaxCode = Value
                DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
                AssignmentParams.Item("@param_PurchaseTaxCode") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseUnit is stored as given. No conversion between it and SaleUnit happens in this
    ''' class.
    ''' </summary>
    Public Property [PurchaseUnit]() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") = True Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseUnit")
                End If
                m_PurchaseUnit = Value
                DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams.Item("@param_PurchaseUnit") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalePrice is recorded independently of PurchasePrice and MRP. No ordering between the three
    ''' is enforced.
    ''' </summary>
    Public Property [SalePrice]() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") = True Then
                    Throw New Fennoren.ExpressionFoundException("SalePrice")
                End If
                m_SalePrice = Value
                DirtyFields.Item("SalePrice") = "SalePrice"
                AssignmentParams.Item("@param_SalePrice") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like PurchaseTaxCode, SalesTaxCode is recorded as a plain Integer with no lookup.
    ''' </summary>
    Public Property [SalesTaxCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesTaxCode
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("SalesTaxCode")
                End If
                m_SalesTaxCode = Value
                DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
                AssignmentParams.Item("@param_SalesTaxCode") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SaleUnit is stored unchanged. Quantities are not converted when it changes.
    ''' </summary>
    Public Property [SaleUnit]() As Integer
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") = True Then
                    Throw New Fennoren.ExpressionFoundException("SaleUnit")
                End If
                m_SaleUnit = Value
                DirtyFields.Item("SaleUnit") = "SaleUnit"
                AssignmentParams.Item("@param_SaleUnit") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCost is not derived here from a price times a quantity. It holds only what was loaded or
    ''' assigned.
    ''' </summary>
    Public Property [ItemCost]() As Double
        Get
            If Not IsAffected Then
                Return m_ItemCost
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCost") = True Then
                    Throw New Fennoren.ExpressionFoundException("ItemCost")
                End If
                m_ItemCost = Value
                DirtyFields.Item("ItemCost") = "ItemCost"
                AssignmentParams.Item("@param_ItemCost") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxAmount is set directly. Changing a tax code or price elsewhere in this class does not
    ''' recompute it.
    ''' </summary>
    Public Property [TaxAmount]() As Double
        Get
            If Not IsAffected Then
                Return m_TaxAmount
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") = True Then
                    Throw New Fennoren.ExpressionFoundException("TaxAmount")
                End If
                m_TaxAmount = Value
                DirtyFields.Item("TaxAmount") = "TaxAmount"
                AssignmentParams.Item("@param_TaxAmount") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrossAmount is not computed from ItemCost and TaxAmount in this class. For example, setting
    ''' ItemCost to 100 and TaxAmount to 5 leaves GrossAmount unchanged until it is assigned itself.
    ''' </summary>
    Public Property [GrossAmount]() As Double
        Get
            If Not IsAffected Then
                Return m_GrossAmount
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") = True Then
                    Throw New Fennoren.ExpressionFoundException("GrossAmount")
                End If
                m_GrossAmount = Value
                DirtyFields.Item("GrossAmount") = "GrossAmount"
                AssignmentParams.Item("@param_GrossAmount") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' StoreCode and WarehouseCode are separate columns. Setting one does not affect the other.
    ''' </summary>
    Public Property [StoreCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_StoreCode
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StoreCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("StoreCode")
                End If
                m_StoreCode = Value
                DirtyFields.Item("StoreCode") = "StoreCode"
                AssignmentParams.Item("@param_StoreCode") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    Public Property [WarehouseCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_WarehouseCode
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_WarehouseCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("WarehouseCode")
                End If
                m_WarehouseCode = Value
                DirtyFields.Item("WarehouseCode") = "WarehouseCode"
                AssignmentParams.Item("@param_WarehouseCode") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning False still marks IsProcessed dirty and puts False in AssignmentParams, even when
    ''' the field already held False.
    ''' </summary>
    Public Property [IsProcessed]() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsProcessed
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsProcessed") = True Then
                    Throw New Fennoren.ExpressionFoundException("IsProcessed")
                End If
                m_IsProcessed = Value
                DirtyFields.Item("IsProcessed") = "IsProcessed"
                AssignmentParams.Item("@param_IsProcessed") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TobesentQuantity is not derived here from OrderQuantity minus SentQuantity. Each of the
    ''' three is assigned on its own.
    ''' </summary>
    Public Property [TobesentQuantity]() As Double
        Get
            If Not IsAffected Then
                Return m_TobesentQuantity
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TobesentQuantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("TobesentQuantity")
                End If
                m_TobesentQuantity = Value
                DirtyFields.Item("TobesentQuantity") = "TobesentQuantity"
                AssignmentParams.Item("@param_TobesentQuantity") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchDescription is stored separately from BatchId and AlphaBatchId, and nothing keeps them
    ''' consistent.
    ''' </summary>
    Public Property [BatchDescription]() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") = True Then
                    Throw New Fennoren.ExpressionFoundException("BatchDescription")
                End If
                m_BatchDescription = Value
                DirtyFields.Item("BatchDescription") = "BatchDescription"
                AssignmentParams.Item("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    Public Property [Attribute1]() As String
        Get
            If Not IsAffected Then
                Return m_Attribute1
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute1") = True Then
                    Throw New Fennoren.ExpressionFoundException("Attribute1")
                End If
                m_Attribute1 = Value
                DirtyFields.Item("Attribute1") = "Attribute1"
                AssignmentParams.Item("@param_Attribute1") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    Public Property [Attribute2]() As String
        Get
            If Not IsAffected Then
                Return m_Attribute2
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute2") = True Then
                    Throw New Fennoren.ExpressionFoundException("Attribute2")
                End If
                m_Attribute2 = Value
                DirtyFields.Item("Attribute2") = "Attribute2"
                AssignmentParams.Item("@param_Attribute2") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    Public Property [Attribute3]() As String
        Get
            If Not IsAffected Then
                Return m_Attribute3
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute3") = True Then
                    Throw New Fennoren.ExpressionFoundException("Attribute3")
                End If
                m_Attribute3 = Value
                DirtyFields.Item("Attribute3") = "Attribute3"
                AssignmentParams.Item("@param_Attribute3") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    Public Property [Attribute4]() As String
        Get
            If Not IsAffected Then
                Return m_Attribute4
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute4") = True Then
                    Throw New Fennoren.ExpressionFoundException("Attribute4")
                End If
                m_Attribute4 = Value
                DirtyFields.Item("Attribute4") = "Attribute4"
                AssignmentParams.Item("@param_Attribute4") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    Public Property [Attribute5]() As String
        Get
            If Not IsAffected Then
                Return m_Attribute5
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute5") = True Then
                    Throw New Fennoren.ExpressionFoundException("Attribute5")
                End If
                m_Attribute5 = Value
                DirtyFields.Item("Attribute5") = "Attribute5"
                AssignmentParams.Item("@param_Attribute5") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchId is a String, so leading zeros or letters in the value are kept as given.
    ''' </summary>
    Public Property [BatchId]() As String
        Get
            If Not IsAffected Then
                Return m_BatchId
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchId") = True Then
                    Throw New Fennoren.ExpressionFoundException("BatchId")
                End If
                m_BatchId = Value
                DirtyFields.Item("BatchId") = "BatchId"
                AssignmentParams.Item("@param_BatchId") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AlphaBatchId is a separate String column from BatchId. Neither setter reads or changes the
    ''' other.
    ''' </summary>
    Public Property [AlphaBatchId]() As String
        Get
            If Not IsAffected Then
                Return m_AlphaBatchId
            End If
            Throw New NoCurrentTempSavedetail4IndentException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AlphaBatchId") = True Then
                    Throw New Fennoren.ExpressionFoundException("AlphaBatchId")
                End If
                m_AlphaBatchId = Value
                DirtyFields.Item("AlphaBatchId") = "AlphaBatchId"
                AssignmentParams.Item("@param_AlphaBatchId") = Value
            Else
                Throw New NoCurrentTempSavedetail4IndentException()
            End If
        End Set
    End Property

#Region "Constructors"

    ''' <summary>
    ''' Builds the wrapper from a connection and an optional transaction without a Condition. Only a
    ''' derived class can call this, because it is Protected.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, _
                              Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor runs first, so Table is still unassigned while MyBase.New executes.
        MyBase.New(Connection, Transaction)
        ' This table name is what SetFieldValuesToFieldMembers reports when a column is missing.
        Table = "TempSavedetail4Indent"
    End Sub

    ''' <summary>
    ''' Variant that also passes a Condition string and IsLockRequired to the base constructor.
    ''' IsLockRequired defaults to False and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                              ByVal Connection As IDbConnection, _
                              Optional ByVal Transaction As IDbTransaction = Nothing, _
                              Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Table is set after MyBase.New returns, matching the other constructor.
        Table = "TempSavedetail4Indent"
    End Sub

#End Region

    ''' <summary>
    ''' Copies one reader row into the backing fields by column name, bypassing the setters. As a
    ''' result the IsAffected guard is not applied and DirtyFields and AssignmentParams are not
    ''' touched. The reader must already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Assignments run in declaration order. If one column fails, the columns before it have
        ' already been copied into their fields.
        Try
            ' GetOrdinal is looked up by name twice per column, once for IsDBNull and once for
            ' GetValue. A DBNull column leaves the field's previous value in place instead of
            ' resetting it.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Id"))) Then m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IndentSeries"))) Then m_IndentSeries = Reader.GetValue(Reader.GetOrdinal("IndentSeries"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IndentNumber"))) Then m_IndentNumber = Reader.GetValue(Reader.GetOrdinal("IndentNumber"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IndentDate"))) Then m_IndentDate = Reader.GetValue(Reader.GetOrdinal("IndentDate"))
            ' Like IndentDate, the IndentTime column is copied as a full Date, so any date part
            ' the database returns is kept.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IndentTime"))) Then m_IndentTime = Reader.GetValue(Reader.GetOrdinal("IndentTime"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) Then m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            ' Worked example: a DBNull IndentQuantity on a fresh object leaves m_IndentQuantity at
            ' 0, while a stored 7.25 sets it to 7.25.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IndentQuantity"))) Then m_IndentQuantity = Reader.GetValue(Reader.GetOrdinal("IndentQuantity"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity"))) Then m_OrderQuantity = Reader.GetValue(Reader.GetOrdinal("OrderQuantity"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SentQuantity"))) Then m_SentQuantity = Reader.GetValue(Reader.GetOrdinal("SentQuantity"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MRP"))) Then m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice"))) Then m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode"))) Then m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit"))) Then m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SalePrice"))) Then m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode"))) Then m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleUnit"))) Then m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ItemCost"))) Then m_ItemCost = Reader.GetValue(Reader.GetOrdinal("ItemCost"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TaxAmount"))) Then m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("GrossAmount"))) Then m_GrossAmount = Reader.GetValue(Reader.GetOrdinal("GrossAmount"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("StoreCode"))) Then m_StoreCode = Reader.GetValue(Reader.GetOrdinal("StoreCode"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("WarehouseCode"))) Then m_WarehouseCode = Reader.GetValue(Reader.GetOrdinal("WarehouseCode"))
            ' GetValue returns Object, and the assignment converts it implicitly to Boolean. A
            ' column value that cannot convert raises an exception that falls through to the
            ' general handler below.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IsProcessed"))) Then m_IsProcessed = Reader.GetValue(Reader.GetOrdinal("IsProcessed"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TobesentQuantity"))) Then m_TobesentQuantity = Reader.GetValue(Reader.GetOrdinal("TobesentQuantity"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BatchDescription"))) Then m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Attribute1"))) Then m_Attribute1 = Reader.GetValue(Reader.GetOrdinal("Attribute1"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Attribute2"))) Then m_Attribute2 = Reader.GetValue(Reader.GetOrdinal("Attribute2"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Attribute3"))) Then m_Attribute3 = Reader.GetValue(Reader.GetOrdinal("Attribute3"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Attribute4"))) Then m_Attribute4 = Reader.GetValue(Reader.GetOrdinal("Attribute4"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Attribute5"))) Then m_Attribute5 = Reader.GetValue(Reader.GetOrdinal("Attribute5"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BatchId"))) Then m_BatchId = Reader.GetValue(Reader.GetOrdinal("BatchId"))
            ' This is the last column copied. If all of them succeed, the reader is left open for
            ' the caller to close.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AlphaBatchId"))) Then m_AlphaBatchId = Reader.GetValue(Reader.GetOrdinal("AlphaBatchId"))
        Catch IndexOutOfRange As IndexOutOfRangeException
            ' The reader is closed only on these failure paths, before the exception leaves the
            ' method.
            Reader.Close()
            ' The exception message becomes part of the new text and names Table as the table. For
            ' a missing "BatchId" column, the message reads as the field message followed by "does
            ' not exist in table TempSavedetail4Indent".
            Throw New ApplicationException("The Field " & IndexOutOfRange.Message & _
                                            " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error, also closes the reader before the
            ' exception is rethrown to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub


End Class
