<Serializable()> _
Public MustInherit Class GenericProcessedPODetail
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Each m_ field starts at its type's default: 0, 0.0, Nothing, Date.MinValue or False. It
    ''' changes only through its property setter or through SetFieldValuesToFieldMembers, because
    ''' SetProperties never writes these fields.
    ''' </summary>
    Private m_SeriesTransId As Integer
    Private m_Series As String
    Private m_SupplierCode As String
    Private m_PONumber As Integer
    ''' <summary>
    ''' PODate and POTime are separate Date fields, each loaded from its own column. Nothing in this
    ''' class combines them or compares them.
    ''' </summary>
    Private m_PODate As Date
    Private m_TransNo As String
    Private m_ProductCode As Integer
    Private m_AutoPoQty As Double
    Private m_OrderedQty As Double
    Private m_FreeQty As Double
    Private m_DiscAmt As Double
    Private m_DiscPer As Double
    ''' <summary>
    ''' BulkQty is the one quantity held as Integer, while LooseQty and bulkwithFraction beside it
    ''' are Double. A fractional BulkQty column value is therefore rounded by CType when it is
    ''' loaded.
    ''' </summary>
    Private m_BulkQty As Integer
    Private m_LooseQty As Double
    Private m_bulkwithFraction As Double
    Private m_Rate As Double
    Private m_PurchaseUnit As Double
    Private m_Purchasetax As Integer
    ''' <summary>
    ''' Gross, Tax and Net are stored as given. No member here computes Net from Gross and Tax, so a
    ''' caller that changes one must set the others itself.
    ''' </summary>
    Private m_Gross As Double
    Private m_Tax As Double
    Private m_Net As Double
    Private m_Id As Integer
    Private m_POTime As Date
    Private m_MRP As Double
    Private m_POId As Integer
    Private m_AutoPoMode As Integer
    Private m_ActualQty As Double
    Private m_ActualFreeQty As Double
    Private m_PendingPoQty As Double
    ''' <summary>
    ''' IsROF defaults to False, so a NULL IsROF column on a fresh object reads as False.
    ''' </summary>
    Private m_IsROF As Boolean
    Private m_PoGroupId As Integer
    Private m_RefPOQty As Double
    Private m_RefROFNos As String
    Private m_PoReferenceNo As String
    Private m_TempPoReferenceNo As String
    ''' <summary>
    ''' PoReferenceDate and TempPoReferenceDate are independent fields. Each holds Date.MinValue
    ''' until it is set or until a non-NULL column is loaded.
    ''' </summary>
    Private m_PoReferenceDate As Date
    Private m_TempPoReferenceDate As Date
    Private m_ProductOrderId As Integer

    ''' <summary>
    ''' Gets or Sets SeriesTransId value
    '''<para>Data Type:System.Int32</para>
    ''' </summary>
    Public Property SeriesTransId As Integer
        Get
            ' While IsAffected is True, every getter throws NoCurrentProcessedPODetailException
            ' instead of returning its field. The same test guards every setter.
            If Not (IsAffected) Then
                Return (m_SeriesTransId)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Integer)
            ' Both checks run before anything is stored. With IsAffected True, or with an
            ' expression already registered under this parameter name, the field and both tables
            ' stay exactly as they were.
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SeriesTransId")) Then
                    ' ExpressionFoundException receives the bare property name, while the lookup
                    ' key just above carries the "@param_" prefix.
                    Throw (New Fennoren.ExpressionFoundException("SeriesTransId"))
                Else
                    ' The field is written first and the two tables after it. Setting the same
                    ' property again writes to the same keys, so each table holds one entry per
                    ' property, carrying the latest value.
                    m_SeriesTransId = value
                    ' DirtyFields maps the property name to itself, while AssignmentParams maps
                    ' the prefixed parameter name to the value. The two stay in step because both
                    ' keys are built from the same literal name.
                    DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                    AssignmentParams.Item("@param_SeriesTransId") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets Series value
    '''<para>Data Type:System.String</para>
    ''' </summary>
    Public Property Series As String
        Get
            If Not (IsAffected) Then
                ' Returns Nothing until a value is set or a non-NULL Series column is loaded.
                Return (m_Series)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Series")) Then
                    Throw (New Fennoren.ExpressionFoundException("Series"))
                Else
                    ' The setter accepts Nothing and empty strings alike. Nothing is stored in the
                    ' field and placed in AssignmentParams unchanged.
                    m_Series = value
                    DirtyFields.Item("Series") = "Series"
                    AssignmentParams.Item("@param_Series") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets SupplierCode value
    '''<para>Data Type:System.String</para>
    ''' </summary>
    Public Property SupplierCode As String
        Get
            If Not (IsAffected) Then
                ' Returns the string exactly as it was loaded or set. No trimming or case change
                ' is applied here or in the reader step.
                Return (m_SupplierCode)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SupplierCode")) Then
                    Throw (New Fennoren.ExpressionFoundException("SupplierCode"))
                Else
                    ' This setter accepts a string of any length. Nothing in this class limits the
                    ' length to what the column can hold.
                    m_SupplierCode = value
                    DirtyFields.Item("SupplierCode") = "SupplierCode"
                    AssignmentParams.Item("@param_SupplierCode") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets PONumber value
    '''<para>Data Type:System.Int32</para>
    ''' </summary>
    Public Property PONumber As Integer
        Get
            If Not (IsAffected) Then
                ' Until it is set or loaded, PONumber reads as 0, which cannot be told apart from
                ' a stored 0.
                Return (m_PONumber)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PONumber")) Then
                    Throw (New Fennoren.ExpressionFoundException("PONumber"))
                Else
                    ' The Integer value is boxed when it is placed in AssignmentParams.
                    m_PONumber = value
                    DirtyFields.Item("PONumber") = "PONumber"
                    AssignmentParams.Item("@param_PONumber") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets PODate value
    '''<para>Data Type:System.DateTime</para>
    ''' </summary>
    Public Property PODate As Date
        Get
            If Not (IsAffected) Then
                ' PODate reads Date.MinValue, which is 1 January of year 1, until it is set or
                ' loaded from a non-NULL column.
                Return (m_PODate)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PODate")) Then
                    Throw (New Fennoren.ExpressionFoundException("PODate"))
                Else
                    ' The full Date is stored, including any time part. No truncation to the day
                    ' happens here.
                    m_PODate = value
                    DirtyFields.Item("PODate") = "PODate"
                    AssignmentParams.Item("@param_PODate") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets TransNo value
    '''<para>Data Type:System.String</para>
    ''' </summary>
    Public Property TransNo As String
        Get
            If Not (IsAffected) Then
                ' TransNo is held as text, so the reader step converts a numeric column to its
                ' string form rather than failing.
                Return (m_TransNo)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransNo")) Then
                    Throw (New Fennoren.ExpressionFoundException("TransNo"))
                Else
                    m_TransNo = value
                    DirtyFields.Item("TransNo") = "TransNo"
                    AssignmentParams.Item("@param_TransNo") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets ProductCode value
    '''<para>Data Type:System.Int32</para>
    ''' </summary>
    Public Property ProductCode As Integer
        Get
            If Not (IsAffected) Then
                ' ProductCode is an Integer, so it reads 0 until it is set or loaded.
                Return (m_ProductCode)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ProductCode")) Then
                    Throw (New Fennoren.ExpressionFoundException("ProductCode"))
                Else
                    ' Storing a ProductCode does not check it against any other field.
                    m_ProductCode = value
                    DirtyFields.Item("ProductCode") = "ProductCode"
                    AssignmentParams.Item("@param_ProductCode") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets AutoPoQty value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property AutoPoQty As Double
        Get
            If Not (IsAffected) Then
                Return (m_AutoPoQty)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AutoPoQty")) Then
                    Throw (New Fennoren.ExpressionFoundException("AutoPoQty"))
                Else
                    ' Quantities have no range check. Negative or fractional values are stored and
                    ' passed on exactly as given.
                    m_AutoPoQty = value
                    DirtyFields.Item("AutoPoQty") = "AutoPoQty"
                    AssignmentParams.Item("@param_AutoPoQty") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets OrderedQty value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property OrderedQty As Double
        Get
            If Not (IsAffected) Then
                Return (m_OrderedQty)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_OrderedQty")) Then
                    Throw (New Fennoren.ExpressionFoundException("OrderedQty"))
                Else
                    ' OrderedQty is independent of AutoPoQty. Setting one does not copy its value
                    ' into the other or adjust it.
                    m_OrderedQty = value
                    DirtyFields.Item("OrderedQty") = "OrderedQty"
                    AssignmentParams.Item("@param_OrderedQty") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets FreeQty value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property FreeQty As Double
        Get
            If Not (IsAffected) Then
                Return (m_FreeQty)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FreeQty")) Then
                    Throw (New Fennoren.ExpressionFoundException("FreeQty"))
                Else
                    ' FreeQty is tracked separately from OrderedQty, and neither value is added to
                    ' the other here.
                    m_FreeQty = value
                    DirtyFields.Item("FreeQty") = "FreeQty"
                    AssignmentParams.Item("@param_FreeQty") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets DiscAmt value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property DiscAmt As Double
        Get
            If Not (IsAffected) Then
                Return (m_DiscAmt)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DiscAmt")) Then
                    Throw (New Fennoren.ExpressionFoundException("DiscAmt"))
                Else
                    ' DiscAmt and DiscPer are set independently. Setting one does not recompute
                    ' the other from Rate or Gross.
                    m_DiscAmt = value
                    DirtyFields.Item("DiscAmt") = "DiscAmt"
                    AssignmentParams.Item("@param_DiscAmt") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets DiscPer value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property DiscPer As Double
        Get
            If Not (IsAffected) Then
                Return (m_DiscPer)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DiscPer")) Then
                    Throw (New Fennoren.ExpressionFoundException("DiscPer"))
                Else
                    ' DiscPer is stored as given. No check holds it within 0 to 100.
                    m_DiscPer = value
                    DirtyFields.Item("DiscPer") = "DiscPer"
                    AssignmentParams.Item("@param_DiscPer") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets BulkQty value
    '''<para>Data Type:System.Int32</para>
    ''' </summary>
    Public Property BulkQty As Integer
        Get
            If Not (IsAffected) Then
                Return (m_BulkQty)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BulkQty")) Then
                    Throw (New Fennoren.ExpressionFoundException("BulkQty"))
                Else
                    ' Only Integer values fit this property. A caller holding a fractional bulk
                    ' quantity must convert it before assigning it.
                    m_BulkQty = value
                    DirtyFields.Item("BulkQty") = "BulkQty"
                    AssignmentParams.Item("@param_BulkQty") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets LooseQty value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property LooseQty As Double
        Get
            If Not (IsAffected) Then
                Return (m_LooseQty)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LooseQty")) Then
                    Throw (New Fennoren.ExpressionFoundException("LooseQty"))
                Else
                    m_LooseQty = value
                    DirtyFields.Item("LooseQty") = "LooseQty"
                    AssignmentParams.Item("@param_LooseQty") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets bulkwithFraction value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property bulkwithFraction As Double
        Get
            If Not (IsAffected) Then
                ' The name starts with a lowercase b, and the DirtyFields key and parameter name
                ' keep that case exactly. GetProperties looks names up case-sensitively, so a key
                ' "BulkWithFraction" would not be found.
                Return (m_bulkwithFraction)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_bulkwithFraction")) Then
                    Throw (New Fennoren.ExpressionFoundException("bulkwithFraction"))
                Else
                    m_bulkwithFraction = value
                    DirtyFields.Item("bulkwithFraction") = "bulkwithFraction"
                    AssignmentParams.Item("@param_bulkwithFraction") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets Rate value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property Rate As Double
        Get
            If Not (IsAffected) Then
                Return (m_Rate)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate")) Then
                    Throw (New Fennoren.ExpressionFoundException("Rate"))
                Else
                    ' Rate is stored as given, and Gross is not recomputed when Rate changes.
                    m_Rate = value
                    DirtyFields.Item("Rate") = "Rate"
                    AssignmentParams.Item("@param_Rate") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets PurchaseUnit value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property PurchaseUnit As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseUnit)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseUnit")) Then
                    Throw (New Fennoren.ExpressionFoundException("PurchaseUnit"))
                Else
                    ' PurchaseUnit is a Double, so a fractional unit value is kept without
                    ' rounding.
                    m_PurchaseUnit = value
                    DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"
                    AssignmentParams.Item("@param_PurchaseUnit") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets Purchasetax value
    '''<para>Data Type:System.Int32</para>
    ''' </summary>
    Public Property Purchasetax As Integer
        Get
            If Not (IsAffected) Then
                ' The name ends with a lowercase t. That case is kept in the DirtyFields key
                ' "Purchasetax" and in the parameter "@param_Purchasetax".
                Return (m_Purchasetax)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Purchasetax")) Then
                    Throw (New Fennoren.ExpressionFoundException("Purchasetax"))
                Else
                    ' Purchasetax is an Integer while Tax is a Double. The two are stored and
                    ' loaded independently, with no derivation between them.
                    m_Purchasetax = value
                    DirtyFields.Item("Purchasetax") = "Purchasetax"
                    AssignmentParams.Item("@param_Purchasetax") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets Gross value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property Gross As Double
        Get
            If Not (IsAffected) Then
                Return (m_Gross)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Gross")) Then
                    Throw (New Fennoren.ExpressionFoundException("Gross"))
                Else
                    m_Gross = value
                    DirtyFields.Item("Gross") = "Gross"
                    AssignmentParams.Item("@param_Gross") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets Tax value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property Tax As Double
        Get
            If Not (IsAffected) Then
                Return (m_Tax)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Tax")) Then
                    Throw (New Fennoren.ExpressionFoundException("Tax"))
                Else
                    ' Tax accepts any Double. Nothing here ties it to Purchasetax or Gross.
                    m_Tax = value
                    DirtyFields.Item("Tax") = "Tax"
                    AssignmentParams.Item("@param_Tax") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets Net value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property Net As Double
        Get
            If Not (IsAffected) Then
                Return (m_Net)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Net")) Then
                    Throw (New Fennoren.ExpressionFoundException("Net"))
                Else
                    ' Net accepts any Double and is not checked against Gross minus discounts plus
                    ' Tax.
                    m_Net = value
                    DirtyFields.Item("Net") = "Net"
                    AssignmentParams.Item("@param_Net") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets Id value
    '''<para>Data Type:System.Int32</para>
    ''' </summary>
    Public Property Id As Integer
        Get
            If Not (IsAffected) Then
                Return (m_Id)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Id")) Then
                    Throw (New Fennoren.ExpressionFoundException("Id"))
                Else
                    ' Id goes through the same setter path as every other column. Assigning it
                    ' marks it dirty and adds "@param_Id" just like any data field.
                    m_Id = value
                    DirtyFields.Item("Id") = "Id"
                    AssignmentParams.Item("@param_Id") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets POTime value
    '''<para>Data Type:System.DateTime</para>
    ''' </summary>
    Public Property POTime As Date
        Get
            If Not (IsAffected) Then
                ' POTime reads Date.MinValue until it is set or loaded, just as PODate does.
                Return (m_POTime)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_POTime")) Then
                    Throw (New Fennoren.ExpressionFoundException("POTime"))
                Else
                    m_POTime = value
                    DirtyFields.Item("POTime") = "POTime"
                    AssignmentParams.Item("@param_POTime") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets MRP value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property MRP As Double
        Get
            If Not (IsAffected) Then
                Return (m_MRP)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_MRP")) Then
                    Throw (New Fennoren.ExpressionFoundException("MRP"))
                Else
                    ' MRP is stored as given. No comparison with Rate is made here.
                    m_MRP = value
                    DirtyFields.Item("MRP") = "MRP"
                    AssignmentParams.Item("@param_MRP") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets POId value
    '''<para>Data Type:System.Int32</para>
    ''' </summary>
    Public Property POId As Integer
        Get
            If Not (IsAffected) Then
                Return (m_POId)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_POId")) Then
                    Throw (New Fennoren.ExpressionFoundException("POId"))
                Else
                    ' POId accepts any Integer and is not checked against PONumber.
                    m_POId = value
                    DirtyFields.Item("POId") = "POId"
                    AssignmentParams.Item("@param_POId") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets AutoPoMode value
    '''<para>Data Type:System.Int32</para>
    ''' </summary>
    Public Property AutoPoMode As Integer
        Get
            If Not (IsAffected) Then
                Return (m_AutoPoMode)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AutoPoMode")) Then
                    Throw (New Fennoren.ExpressionFoundException("AutoPoMode"))
                Else
                    ' The AutoPoMode number is stored without interpretation. This class gives no
                    ' meaning to any particular value.
                    m_AutoPoMode = value
                    DirtyFields.Item("AutoPoMode") = "AutoPoMode"
                    AssignmentParams.Item("@param_AutoPoMode") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets ActualQty value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property ActualQty As Double
        Get
            If Not (IsAffected) Then
                Return (m_ActualQty)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ActualQty")) Then
                    Throw (New Fennoren.ExpressionFoundException("ActualQty"))
                Else
                    ' ActualQty is independent of OrderedQty. Neither value is derived from the
                    ' other here.
                    m_ActualQty = value
                    DirtyFields.Item("ActualQty") = "ActualQty"
                    AssignmentParams.Item("@param_ActualQty") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets ActualFreeQty value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property ActualFreeQty As Double
        Get
            If Not (IsAffected) Then
                Return (m_ActualFreeQty)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ActualFreeQty")) Then
                    Throw (New Fennoren.ExpressionFoundException("ActualFreeQty"))
                Else
                    ' ActualFreeQty mirrors FreeQty only by name. The two fields are never linked
                    ' in this class.
                    m_ActualFreeQty = value
                    DirtyFields.Item("ActualFreeQty") = "ActualFreeQty"
                    AssignmentParams.Item("@param_ActualFreeQty") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets PendingPoQty value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property PendingPoQty As Double
        Get
            If Not (IsAffected) Then
                Return (m_PendingPoQty)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PendingPoQty")) Then
                    Throw (New Fennoren.ExpressionFoundException("PendingPoQty"))
                Else
                    ' PendingPoQty is stored as given. It is not derived from OrderedQty and
                    ' ActualQty in this class.
                    m_PendingPoQty = value
                    DirtyFields.Item("PendingPoQty") = "PendingPoQty"
                    AssignmentParams.Item("@param_PendingPoQty") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets IsROF value
    '''<para>Data Type:System.Boolean</para>
    ''' </summary>
    Public Property IsROF As Boolean
        Get
            If Not (IsAffected) Then
                Return (m_IsROF)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_IsROF")) Then
                    Throw (New Fennoren.ExpressionFoundException("IsROF"))
                Else
                    ' The Boolean is boxed into AssignmentParams just as it was received.
                    m_IsROF = value
                    DirtyFields.Item("IsROF") = "IsROF"
                    AssignmentParams.Item("@param_IsROF") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets PoGroupId value
    '''<para>Data Type:System.Int32</para>
    ''' </summary>
    Public Property PoGroupId As Integer
        Get
            If Not (IsAffected) Then
                Return (m_PoGroupId)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PoGroupId")) Then
                    Throw (New Fennoren.ExpressionFoundException("PoGroupId"))
                Else
                    ' PoGroupId accepts any Integer, including 0, which is also its unset default.
                    m_PoGroupId = value
                    DirtyFields.Item("PoGroupId") = "PoGroupId"
                    AssignmentParams.Item("@param_PoGroupId") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets RefPOQty value
    '''<para>Data Type:System.Double</para>
    ''' </summary>
    Public Property RefPOQty As Double
        Get
            If Not (IsAffected) Then
                Return (m_RefPOQty)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_RefPOQty")) Then
                    Throw (New Fennoren.ExpressionFoundException("RefPOQty"))
                Else
                    ' RefPOQty is a Double stored without any range check.
                    m_RefPOQty = value
                    DirtyFields.Item("RefPOQty") = "RefPOQty"
                    AssignmentParams.Item("@param_RefPOQty") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets RefROFNos value
    '''<para>Data Type:System.String</para>
    ''' </summary>
    Public Property RefROFNos As String
        Get
            If Not (IsAffected) Then
                Return (m_RefROFNos)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_RefROFNos")) Then
                    Throw (New Fennoren.ExpressionFoundException("RefROFNos"))
                Else
                    ' RefROFNos is held as a single string. No splitting or parsing of its
                    ' contents happens here.
                    m_RefROFNos = value
                    DirtyFields.Item("RefROFNos") = "RefROFNos"
                    AssignmentParams.Item("@param_RefROFNos") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets PoReferenceNo value
    '''<para>Data Type:System.String</para>
    ''' </summary>
    Public Property PoReferenceNo As String
        Get
            If Not (IsAffected) Then
                Return (m_PoReferenceNo)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PoReferenceNo")) Then
                    Throw (New Fennoren.ExpressionFoundException("PoReferenceNo"))
                Else
                    ' Setting PoReferenceNo does not copy its value into TempPoReferenceNo, and
                    ' setting TempPoReferenceNo does not copy into PoReferenceNo.
                    m_PoReferenceNo = value
                    DirtyFields.Item("PoReferenceNo") = "PoReferenceNo"
                    AssignmentParams.Item("@param_PoReferenceNo") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets TempPoReferenceNo value
    '''<para>Data Type:System.String</para>
    ''' </summary>
    Public Property TempPoReferenceNo As String
        Get
            If Not (IsAffected) Then
                Return (m_TempPoReferenceNo)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TempPoReferenceNo")) Then
                    Throw (New Fennoren.ExpressionFoundException("TempPoReferenceNo"))
                Else
                    ' The Temp field has its own DirtyFields key and its own parameter name,
                    ' separate from PoReferenceNo.
                    m_TempPoReferenceNo = value
                    DirtyFields.Item("TempPoReferenceNo") = "TempPoReferenceNo"
                    AssignmentParams.Item("@param_TempPoReferenceNo") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets PoReferenceDate value
    '''<para>Data Type:System.DateTime</para>
    ''' </summary>
    Public Property PoReferenceDate As Date
        Get
            If Not (IsAffected) Then
                Return (m_PoReferenceDate)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PoReferenceDate")) Then
                    Throw (New Fennoren.ExpressionFoundException("PoReferenceDate"))
                Else
                    ' The whole Date value is stored, including its time part.
                    m_PoReferenceDate = value
                    DirtyFields.Item("PoReferenceDate") = "PoReferenceDate"
                    AssignmentParams.Item("@param_PoReferenceDate") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets TempPoReferenceDate value
    '''<para>Data Type:System.DateTime</para>
    ''' </summary>
    Public Property TempPoReferenceDate As Date
        Get
            If Not (IsAffected) Then
                Return (m_TempPoReferenceDate)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TempPoReferenceDate")) Then
                    Throw (New Fennoren.ExpressionFoundException("TempPoReferenceDate"))
                Else
                    ' This field is written independently of PoReferenceDate, with no ordering
                    ' check between the two dates.
                    m_TempPoReferenceDate = value
                    DirtyFields.Item("TempPoReferenceDate") = "TempPoReferenceDate"
                    AssignmentParams.Item("@param_TempPoReferenceDate") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets ProductOrderId value
    '''<para>Data Type:System.Int32</para>
    ''' </summary>
    Public Property ProductOrderId As Integer
        Get
            If Not (IsAffected) Then
                Return (m_ProductOrderId)
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ProductOrderId")) Then
                    Throw (New Fennoren.ExpressionFoundException("ProductOrderId"))
                Else
                    ' ProductOrderId is the last of the 38 fields, and it follows the same guarded
                    ' setter path as the others.
                    m_ProductOrderId = value
                    DirtyFields.Item("ProductOrderId") = "ProductOrderId"
                    AssignmentParams.Item("@param_ProductOrderId") = value
                End If
            Else
                Throw (New NoCurrentProcessedPODetailException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both constructors are Protected and the class is MustInherit, so only a derived class can
    ''' create an instance. This form passes only the connection and the optional transaction to the
    ''' base.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, _
                  Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns, so anything the base
        ' constructor does runs before the table name is set.
        Me.Table = "ProcessedPODetail"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are forwarded unchanged to the base constructor.
    ''' This class does not read them itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                 ByVal Connection As IDbConnection, _
                 Optional ByVal Transaction As IDbTransaction = Nothing, _
                 Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProcessedPODetail"
    End Sub

    ''' <summary>
    ''' This method is Overridable, so an override that skips MyBase.SetFieldValuesToFieldMembers
    ''' leaves these fields unloaded. It reads only the reader's current row and never calls Read,
    ''' so the reader must already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name with GetOrdinal, so the order of columns in the query
            ' does not matter. However, all 38 names must be present, because GetOrdinal throws on
            ' a missing name and stops the load partway through.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId"))) Then
                ' CType from the boxed value uses Visual Basic conversion, so a decimal column
                ' value is rounded half to even. For example, 2.5 becomes 2 and 3.5 becomes 4,
                ' rather than the conversion failing.
                m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
            End If
            ' A NULL column skips its assignment, so the field keeps whatever it held before. On a
            ' reused object, a NULL Series leaves the previous row's string in place rather than
            ' setting Nothing.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Series"))) Then
                m_Series = CType(Reader.GetValue(Reader.GetOrdinal("Series")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PONumber"))) Then
                m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PODate"))) Then
                ' A date column arrives as DateTime and passes straight through. A text column
                ' would instead be parsed by Visual Basic date conversion.
                m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransNo"))) Then
                ' A numeric TransNo column becomes its string form. For example, 1005 becomes
                ' "1005".
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AutoPoQty"))) Then
                m_AutoPoQty = CType(Reader.GetValue(Reader.GetOrdinal("AutoPoQty")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("OrderedQty"))) Then
                m_OrderedQty = CType(Reader.GetValue(Reader.GetOrdinal("OrderedQty")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("FreeQty"))) Then
                m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DiscAmt"))) Then
                m_DiscAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmt")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DiscPer"))) Then
                m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BulkQty"))) Then
                ' BulkQty rounds half to even, the same as the other Integer fields. A column
                ' value of 12.5 loads as 12, and 13.5 loads as 14.
                m_BulkQty = CType(Reader.GetValue(Reader.GetOrdinal("BulkQty")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LooseQty"))) Then
                m_LooseQty = CType(Reader.GetValue(Reader.GetOrdinal("LooseQty")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("bulkwithFraction"))) Then
                m_bulkwithFraction = CType(Reader.GetValue(Reader.GetOrdinal("bulkwithFraction")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Rate"))) Then
                m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit"))) Then
                m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Purchasetax"))) Then
                m_Purchasetax = CType(Reader.GetValue(Reader.GetOrdinal("Purchasetax")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Gross"))) Then
                m_Gross = CType(Reader.GetValue(Reader.GetOrdinal("Gross")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Tax"))) Then
                m_Tax = CType(Reader.GetValue(Reader.GetOrdinal("Tax")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Net"))) Then
                m_Net = CType(Reader.GetValue(Reader.GetOrdinal("Net")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Id"))) Then
                ' Id is loaded like any other column. Nothing here uses it as a key or compares it
                ' with the Condition given to the constructor.
                m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("POTime"))) Then
                m_POTime = CType(Reader.GetValue(Reader.GetOrdinal("POTime")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MRP"))) Then
                m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("POId"))) Then
                m_POId = CType(Reader.GetValue(Reader.GetOrdinal("POId")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AutoPoMode"))) Then
                m_AutoPoMode = CType(Reader.GetValue(Reader.GetOrdinal("AutoPoMode")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ActualQty"))) Then
                m_ActualQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualQty")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ActualFreeQty"))) Then
                m_ActualFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualFreeQty")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PendingPoQty"))) Then
                m_PendingPoQty = CType(Reader.GetValue(Reader.GetOrdinal("PendingPoQty")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IsROF"))) Then
                ' The Boolean conversion turns a numeric column into False for 0 and True for any
                ' other number.
                m_IsROF = CType(Reader.GetValue(Reader.GetOrdinal("IsROF")), Boolean)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PoGroupId"))) Then
                m_PoGroupId = CType(Reader.GetValue(Reader.GetOrdinal("PoGroupId")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("RefPOQty"))) Then
                m_RefPOQty = CType(Reader.GetValue(Reader.GetOrdinal("RefPOQty")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("RefROFNos"))) Then
                m_RefROFNos = CType(Reader.GetValue(Reader.GetOrdinal("RefROFNos")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PoReferenceNo"))) Then
                m_PoReferenceNo = CType(Reader.GetValue(Reader.GetOrdinal("PoReferenceNo")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TempPoReferenceNo"))) Then
                m_TempPoReferenceNo = CType(Reader.GetValue(Reader.GetOrdinal("TempPoReferenceNo")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PoReferenceDate"))) Then
                m_PoReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("PoReferenceDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TempPoReferenceDate"))) Then
                m_TempPoReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("TempPoReferenceDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ProductOrderId"))) Then
                ' Loading is complete once this last column succeeds. None of the loaded fields is
                ' added to DirtyFields or AssignmentParams, so a freshly loaded row has no
                ' recorded changes from this method.
                m_ProductOrderId = CType(Reader.GetValue(Reader.GetOrdinal("ProductOrderId")), Integer)
            End If
        Catch ex As Exception
            ' Any failure, whether from GetOrdinal or from a conversion, reaches the caller.
            ' Fields assigned before the failing column keep their new values.
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the property setters, this path checks neither IsAffected nor ExpressionParams and
    ''' leaves every m_ field unchanged. As a result, a getter still returns its earlier value after
    ''' SetProperties names that property.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            ' An empty table adds nothing, and a Nothing table makes the Keys call throw a
            ' NullReferenceException. Keys are not checked against the 38 properties, so any name,
            ' including a misspelt one, is recorded.
            For Each Key As String In PropertyTable.Keys
                ' The DirtyFields key drops any spaces in Key, as the parameter name below does.
                ' Joining empty strings on both sides changes nothing further.
                DirtyFields.Item(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
                ' Example: key "Ordered Qty" with value 5 gives DirtyFields entry "OrderedQty" and
                ' parameter "@param_OrderedQty" with value 5. Two keys that differ only in spaces
                ' produce the same entries. A Nothing value is passed on as the parameter value
                ' without any check.
                AssignmentParams.Item("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
            Next Key
        Catch ex As Exception
            ' Exceptions raised while filling the two tables reach the caller, and entries added
            ' for earlier keys stay in place.
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the values of the caller's Hashtable in place. The caller supplies property names as
    ''' keys and gets back each property's current value under the same key, with any spaces still
    ''' in the key.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' The keys are copied first because PropertyTable is written inside the loop. Replacing
        ' values while enumerating PropertyTable's own Keys would invalidate the enumerator.
        Dim InputHashTable As New Hashtable
        Dim CurrentType As Type
        Dim ThisPropertyInfo As System.Reflection.PropertyInfo
        Dim PropName As String
        Try
            ' Me.GetType returns the runtime derived type, so public properties that a subclass
            ' adds can be read by name as well.
            CurrentType = Me.GetType
            For Each PropName In PropertyTable.Keys
                InputHashTable.Add(PropName, PropertyTable.Item(PropName))
            Next
            For Each PropName In InputHashTable.Keys
                ' GetProperty matches the name case-sensitively once spaces are removed. For
                ' example, "Ordered Qty" finds OrderedQty, but "orderedqty" finds nothing.
                ThisPropertyInfo = CurrentType.GetProperty(Replace(PropName, " ", ""))
                If (Not ThisPropertyInfo Is Nothing) Then
                    ' GetValue runs the property getter, so while IsAffected is True the getter's
                    ' exception reaches the caller wrapped in a TargetInvocationException. For
                    ' example, a table of {"Net": Nothing, "Ordered Qty": 0} comes back with those
                    ' keys holding the current Net and OrderedQty.
                    PropertyTable.Item(PropName) = ThisPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown name stops the loop, and keys enumerated before it already
                    ' hold their new values. The message names ProcessedPODetail even when the
                    ' instance is a derived type.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropName, " ", "") & " in type ProcessedPODetail", Replace(PropName, " ", ""), "ProcessedPODetail")
                End If
            Next
        Catch ex As Exception
            ' Both PropertyNotFoundException and reflection failures pass on to the caller
            ' unchanged.
            Throw (ex)
        End Try
    End Sub
End Class
