#Region "Imports"

Imports System.Data

#End Region
''' <summary>
''' Base for the ProductTrans row object: one row holds a product's figures for MonthOfStatistics.
''' Every property uses the same guard-then-record pattern, and SetFieldValuesToFieldMembers fills
''' the same members straight from a reader. SerializableAttribute is not inherited, so a derived
''' class needs its own attribute before it can be serialized. When it is, the m_ fields declared
''' here are serialized with it.
''' </summary>
<Serializable()> Public MustInherit Class GenericProductTrans

    Inherits GenericWrapper

#Region "Constructors"

    ''' <summary>
    ''' To construct a new instance of GenericProductTrans 
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        'Set the referred table for this object
        MyBase.New(Connection, Transaction)
        ' VB requires MyBase.New to be the first statement, so Table is set only after the base
        ' constructor has returned. Anything the base does during construction sees Table before
        ' it names ProductTrans.
        Me.Table = "ProductTrans"

    End Sub

    ''' <summary>
    ''' To construct a new instance of GenericProductTrans for the specified expression
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False)

        'Set the referred table for this object
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Same order as the connection-only constructor: Condition, Transaction and IsLockRequired
        ' reach the base before Table is assigned here. IsLockRequired defaults to False, so a
        ' caller gets no lock unless it passes True.
        Me.Table = "ProductTrans"

    End Sub

#End Region

#Region "Properties"
  
        Private m_ProductCode As Integer
    ''' <summary>
    '''  Gets/sets ProductCode of the current GenericProductTrans object 
    '''  Data type:	        Integer
    '''  field length:	    4
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            ' Every getter checks IsAffected first. Once it is True, reading any property throws
            ' NoCurrentProductTransException instead of returning the member.
            If Not (Me.IsAffected) Then
                ' On an object that was neither loaded nor assigned this returns 0, which a caller
                ' cannot tell apart from a ProductCode of 0 actually stored in the row.
                Return m_ProductCode
            Else
                ' The getter never consults ExpressionParams. A field bound through an expression
                ' reads back the member as last loaded or assigned, not the expression.
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Integer)
            ' The setter makes the same IsAffected check before anything else. A refused write
            ' therefore changes neither the member nor the change tracking.
            If Not (Me.IsAffected) Then
                ' A field already bound through ExpressionParams cannot also take a literal value,
                ' because both dictionaries use the same "@param_" key. Only this direction is
                ' checked here: a later expression binding is not tested against AssignmentParams.
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    ' Thrown before the member is touched, so the object keeps its previous
                    ' ProductCode and no dirty mark is added.
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    ' The member, DirtyFields and AssignmentParams are updated together. Dropping
                    ' either of the last two would let the getter return a value that the change
                    ' tracking does not hold.
                    m_ProductCode = value
                    ' The key and the value are both the field name. Setting the same property
                    ' twice leaves a single entry, and assigning the value it already holds still
                    ' marks it dirty.
                    DirtyFields("ProductCode") = "ProductCode"
                    ' Indexer assignment overwrites, so only the last value set is kept. The key
                    ' is "@param_" followed by the property name, for example
                    ' "@param_ProductCode".
                    AssignmentParams("@param_ProductCode") = value
                End If
            Else
                ' The setter raises the same exception type as the getter, so a single Catch for
                ' NoCurrentProductTransException covers both a refused read and a refused write of
                ' ProductCode.
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Stored with the full date and time as given. The setter does not normalise it to a month
        ''' boundary, and a never-set value is Date.MinValue.
        ''' </summary>
        Private m_MonthOfStatistics As Date
    ''' <summary>
    '''  Gets/sets MonthOfStatistics of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property MonthOfStatistics() As Date
        Get
            If Not (Me.IsAffected) Then
                ' For example, a month set to the first of a month at 10:30 does not equal one set
                ' to the first of the same month at midnight. An equality test against this getter
                ' compares the time part as well.
                Return m_MonthOfStatistics
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
                    Throw New ExpressionFoundException("MonthOfStatistics")
                Else
                    ' Date.MinValue is accepted here like any other Date and is recorded as a
                    ' change, although it is also what the member holds before any load or
                    ' assignment.
                    m_MonthOfStatistics = value
                    DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
                    ' The Date goes into AssignmentParams exactly as passed, including any time of
                    ' day.
                    AssignmentParams("@param_MonthOfStatistics") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' OpeningStock starts at 0.0. The setter accepts any Double, including negatives, NaN and
        ''' the infinities, with no range check or rounding. Whatever is assigned is exactly what
        ''' the member, DirtyFields and AssignmentParams end up holding.
        ''' </summary>
        Private m_OpeningStock As Double
    ''' <summary>
    '''  Gets/sets OpeningStock of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property OpeningStock() As Double
        Get
            If Not (Me.IsAffected) Then
                ' Nothing rounds the Double on the way in or out. A value assigned as 0.1 + 0.2
                ' reads back as 0.30000000000000004, so comparisons of stock figures must allow
                ' for binary rounding.
                Return m_OpeningStock
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OpeningStock") Then
                    Throw New ExpressionFoundException("OpeningStock")
                Else
                    ' An Integer argument such as 5 widens to the Double 5.0 before it reaches
                    ' this member, so AssignmentParams receives a boxed Double rather than a boxed
                    ' Integer.
                    m_OpeningStock = value
                    DirtyFields("OpeningStock") = "OpeningStock"
                    AssignmentParams("@param_OpeningStock") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Stored independently of OpeningStock. No code in this class multiplies, divides or
        ''' cross-checks the two, so changing OpeningStock from 5 to 8 leaves OpeningStockValue at
        ''' whatever it held.
        ''' </summary>
        Private m_OpeningStockValue As Double
    ''' <summary>
    '''  Gets/sets OpeningStockValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property OpeningStockValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_OpeningStockValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OpeningStockValue") Then
                    Throw New ExpressionFoundException("OpeningStockValue")
                Else
                    ' Two assignments in a row, 100 and then 120, leave this member at 120 and
                    ' AssignmentParams("@param_OpeningStockValue") at 120. The earlier 100 is kept
                    ' nowhere in this class.
                    m_OpeningStockValue = value
                    DirtyFields("OpeningStockValue") = "OpeningStockValue"
                    AssignmentParams("@param_OpeningStockValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A plain Double with no link to OpeningStockValue, and assigning the value does not
        ''' recompute this member. A reader row whose OpeningStockVAT is NULL keeps the old figure
        ''' even when OpeningStockValue is refreshed in the same load.
        ''' </summary>
        Private m_OpeningStockVAT As Double
    ''' <summary>
    '''  Gets/sets OpeningStockVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property OpeningStockVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_OpeningStockVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                ' The guard looks for the exact key "@param_OpeningStockVAT". A binding stored
                ' under any other spelling would not block this setter, so this key text must
                ' match what is put into ExpressionParams character for character.
                If ExpressionParams.ContainsKey("@param_OpeningStockVAT") Then
                    Throw New ExpressionFoundException("OpeningStockVAT")
                Else
                    m_OpeningStockVAT = value
                    DirtyFields("OpeningStockVAT") = "OpeningStockVAT"
                    AssignmentParams("@param_OpeningStockVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Starts at 0.0 and changes only through this property's setter or a non-NULL
        ''' PurchaseQuantity column. An explicit assignment of 0.0 still adds a dirty mark, so an
        ''' explicit zero and an untouched field are tracked differently.
        ''' </summary>
        Private m_PurchaseQuantity As Double
    ''' <summary>
    '''  Gets/sets PurchaseQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PurchaseQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PurchaseQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PurchaseQuantity") Then
                    Throw New ExpressionFoundException("PurchaseQuantity")
                Else
                    m_PurchaseQuantity = value
                    DirtyFields("PurchaseQuantity") = "PurchaseQuantity"
                    AssignmentParams("@param_PurchaseQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double with no fixed decimal scale. An amount such as 19.99 is held as the nearest
        ''' binary Double, and nothing here rounds it to two places before it is stored, tracked or
        ''' returned.
        ''' </summary>
        Private m_PurchaseValue As Double
    ''' <summary>
    '''  Gets/sets PurchaseValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PurchaseValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PurchaseValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PurchaseValue") Then
                    Throw New ExpressionFoundException("PurchaseValue")
                Else
                    m_PurchaseValue = value
                    DirtyFields("PurchaseValue") = "PurchaseValue"
                    AssignmentParams("@param_PurchaseValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' No member in this class derives PurchaseVAT from PurchaseValue or from any rate. It
        ''' holds only what the setter assigned or the PurchaseVAT column supplied.
        ''' </summary>
        Private m_PurchaseVAT As Double
    ''' <summary>
    '''  Gets/sets PurchaseVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PurchaseVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PurchaseVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PurchaseVAT") Then
                    Throw New ExpressionFoundException("PurchaseVAT")
                Else
                    m_PurchaseVAT = value
                    DirtyFields("PurchaseVAT") = "PurchaseVAT"
                    AssignmentParams("@param_PurchaseVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Kept apart from PurchaseQuantity, so assigning one never adjusts the other. The setter
        ''' takes negative figures such as -2.0 as readily as positive ones.
        ''' </summary>
        Private m_PurchaseReturnQuantity As Double
    ''' <summary>
    '''  Gets/sets PurchaseReturnQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PurchaseReturnQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PurchaseReturnQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PurchaseReturnQuantity") Then
                    Throw New ExpressionFoundException("PurchaseReturnQuantity")
                Else
                    m_PurchaseReturnQuantity = value
                    DirtyFields("PurchaseReturnQuantity") = "PurchaseReturnQuantity"
                    AssignmentParams("@param_PurchaseReturnQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' The setter applies no sign rule, so -15.5 and 15.5 are both stored, marked dirty and
        ''' passed to AssignmentParams exactly as given.
        ''' </summary>
        Private m_PurchaseReturnValue As Double
    ''' <summary>
    '''  Gets/sets PurchaseReturnValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PurchaseReturnValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PurchaseReturnValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PurchaseReturnValue") Then
                    Throw New ExpressionFoundException("PurchaseReturnValue")
                Else
                    m_PurchaseReturnValue = value
                    DirtyFields("PurchaseReturnValue") = "PurchaseReturnValue"
                    AssignmentParams("@param_PurchaseReturnValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Read and written only through PurchaseReturnVAT and the PurchaseReturnVAT column. The
        ''' PurchaseReturnValue setter leaves it untouched.
        ''' </summary>
        Private m_PurchaseReturnVAT As Double
    ''' <summary>
    '''  Gets/sets PurchaseReturnVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PurchaseReturnVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PurchaseReturnVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PurchaseReturnVAT") Then
                    Throw New ExpressionFoundException("PurchaseReturnVAT")
                Else
                    m_PurchaseReturnVAT = value
                    DirtyFields("PurchaseReturnVAT") = "PurchaseReturnVAT"
                    AssignmentParams("@param_PurchaseReturnVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' This class computes no relation between this member, PurchaseQuantity and
        ''' PurchaseReturnQuantity. After assigning PurchaseQuantity 10 and PurchaseReturnQuantity
        ''' 3, this member still reads back what was loaded or set for it, which is 0.0 on a fresh
        ''' object.
        ''' </summary>
        Private m_PurchaseQuantityWithoutReturn As Double
    ''' <summary>
    '''  Gets/sets PurchaseQuantityWithoutReturn of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PurchaseQuantityWithoutReturn() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PurchaseQuantityWithoutReturn
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PurchaseQuantityWithoutReturn") Then
                    Throw New ExpressionFoundException("PurchaseQuantityWithoutReturn")
                Else
                    m_PurchaseQuantityWithoutReturn = value
                    DirtyFields("PurchaseQuantityWithoutReturn") = "PurchaseQuantityWithoutReturn"
                    AssignmentParams("@param_PurchaseQuantityWithoutReturn") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Likewise independent of PurchaseValue and PurchaseReturnValue. If either of those
        ''' changes and this figure must follow, it has to be assigned separately.
        ''' </summary>
        Private m_PurchaseValueWithoutReturn As Double
    ''' <summary>
    '''  Gets/sets PurchaseValueWithoutReturn of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PurchaseValueWithoutReturn() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PurchaseValueWithoutReturn
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PurchaseValueWithoutReturn") Then
                    Throw New ExpressionFoundException("PurchaseValueWithoutReturn")
                Else
                    m_PurchaseValueWithoutReturn = value
                    DirtyFields("PurchaseValueWithoutReturn") = "PurchaseValueWithoutReturn"
                    AssignmentParams("@param_PurchaseValueWithoutReturn") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' The VAT figure is independent in the same way. Setting PurchaseVAT or PurchaseReturnVAT
        ''' marks only those fields dirty, never this one.
        ''' </summary>
        Private m_PurchaseVATWithoutReturn As Double
    ''' <summary>
    '''  Gets/sets PurchaseVATWithoutReturn of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PurchaseVATWithoutReturn() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PurchaseVATWithoutReturn
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PurchaseVATWithoutReturn") Then
                    Throw New ExpressionFoundException("PurchaseVATWithoutReturn")
                Else
                    m_PurchaseVATWithoutReturn = value
                    DirtyFields("PurchaseVATWithoutReturn") = "PurchaseVATWithoutReturn"
                    AssignmentParams("@param_PurchaseVATWithoutReturn") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Starts at 0.0. Assigning Double.NaN is not rejected: it is stored, marked dirty and
        ''' placed in AssignmentParams. Afterwards a test such as SaleQuantity = SaleQuantity
        ''' evaluates to False.
        ''' </summary>
        Private m_SaleQuantity As Double
    ''' <summary>
    '''  Gets/sets SaleQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SaleQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SaleQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SaleQuantity") Then
                    Throw New ExpressionFoundException("SaleQuantity")
                Else
                    m_SaleQuantity = value
                    DirtyFields("SaleQuantity") = "SaleQuantity"
                    AssignmentParams("@param_SaleQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double with no currency scale, filled from the SaleValue column or its setter. It is
        ''' not computed from SaleQuantity and a price.
        ''' </summary>
        Private m_SaleValue As Double
    ''' <summary>
    '''  Gets/sets SaleValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SaleValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SaleValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                ' Suppose ExpressionParams already holds "@param_SaleValue". Assigning SaleValue =
                ' 50 then throws on the next line, and m_SaleValue keeps its earlier figure, for
                ' example 40, with no new dirty mark.
                If ExpressionParams.ContainsKey("@param_SaleValue") Then
                    Throw New ExpressionFoundException("SaleValue")
                Else
                    m_SaleValue = value
                    DirtyFields("SaleValue") = "SaleValue"
                    AssignmentParams("@param_SaleValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Holds only its own assignments and column value, and no code here keeps it in step with
        ''' SaleValue.
        ''' </summary>
        Private m_SaleVAT As Double
    ''' <summary>
    '''  Gets/sets SaleVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SaleVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SaleVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SaleVAT") Then
                    Throw New ExpressionFoundException("SaleVAT")
                Else
                    m_SaleVAT = value
                    DirtyFields("SaleVAT") = "SaleVAT"
                    AssignmentParams("@param_SaleVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Accepts any Double because no setter compares fields. A return figure larger than
        ''' SaleQuantity, such as 12 against 10, is stored without complaint.
        ''' </summary>
        Private m_SaleReturnQuantity As Double
    ''' <summary>
    '''  Gets/sets SaleReturnQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SaleReturnQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SaleReturnQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SaleReturnQuantity") Then
                    Throw New ExpressionFoundException("SaleReturnQuantity")
                Else
                    m_SaleReturnQuantity = value
                    DirtyFields("SaleReturnQuantity") = "SaleReturnQuantity"
                    AssignmentParams("@param_SaleReturnQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent Double member, and the SaleReturnQuantity setter does not touch it.
        ''' </summary>
        Private m_SaleReturnValue As Double
    ''' <summary>
    '''  Gets/sets SaleReturnValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SaleReturnValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SaleReturnValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SaleReturnValue") Then
                    Throw New ExpressionFoundException("SaleReturnValue")
                Else
                    m_SaleReturnValue = value
                    DirtyFields("SaleReturnValue") = "SaleReturnValue"
                    AssignmentParams("@param_SaleReturnValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Independent of SaleReturnValue in the same way as the other VAT members in this class.
        ''' </summary>
        Private m_SaleReturnVAT As Double
    ''' <summary>
    '''  Gets/sets SaleReturnVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SaleReturnVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SaleReturnVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SaleReturnVAT") Then
                    Throw New ExpressionFoundException("SaleReturnVAT")
                Else
                    m_SaleReturnVAT = value
                    DirtyFields("SaleReturnVAT") = "SaleReturnVAT"
                    AssignmentParams("@param_SaleReturnVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Not derived from SaleQuantity and SaleReturnQuantity. With those set to 10 and 2, this
        ''' member still reads 0.0 on a fresh object until something assigns it.
        ''' </summary>
        Private m_SaleQuantityWithoutReturn As Double
    ''' <summary>
    '''  Gets/sets SaleQuantityWithoutReturn of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SaleQuantityWithoutReturn() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SaleQuantityWithoutReturn
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SaleQuantityWithoutReturn") Then
                    Throw New ExpressionFoundException("SaleQuantityWithoutReturn")
                Else
                    m_SaleQuantityWithoutReturn = value
                    DirtyFields("SaleQuantityWithoutReturn") = "SaleQuantityWithoutReturn"
                    AssignmentParams("@param_SaleQuantityWithoutReturn") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Follows the same rule as the quantity above. A change to SaleValue or SaleReturnValue
        ''' leaves this member as it was.
        ''' </summary>
        Private m_SaleValueWithoutReturn As Double
    ''' <summary>
    '''  Gets/sets SaleValueWithoutReturn of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SaleValueWithoutReturn() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SaleValueWithoutReturn
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SaleValueWithoutReturn") Then
                    Throw New ExpressionFoundException("SaleValueWithoutReturn")
                Else
                    m_SaleValueWithoutReturn = value
                    DirtyFields("SaleValueWithoutReturn") = "SaleValueWithoutReturn"
                    AssignmentParams("@param_SaleValueWithoutReturn") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Nothing here ties it to SaleVAT or SaleReturnVAT, so it changes only through its own
        ''' setter or column.
        ''' </summary>
        Private m_SaleVATWithoutReturn As Double
    ''' <summary>
    '''  Gets/sets SaleVATWithoutReturn of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SaleVATWithoutReturn() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SaleVATWithoutReturn
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SaleVATWithoutReturn") Then
                    Throw New ExpressionFoundException("SaleVATWithoutReturn")
                Else
                    m_SaleVATWithoutReturn = value
                    DirtyFields("SaleVATWithoutReturn") = "SaleVATWithoutReturn"
                    AssignmentParams("@param_SaleVATWithoutReturn") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Adjustment figures may be assigned with either sign. Nothing clamps them, so -4.0 is
        ''' stored as -4.0 and read back unchanged.
        ''' </summary>
        Private m_AdjustmentQuantity As Double
    ''' <summary>
    '''  Gets/sets AdjustmentQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property AdjustmentQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_AdjustmentQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AdjustmentQuantity") Then
                    Throw New ExpressionFoundException("AdjustmentQuantity")
                Else
                    m_AdjustmentQuantity = value
                    DirtyFields("AdjustmentQuantity") = "AdjustmentQuantity"
                    AssignmentParams("@param_AdjustmentQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        Private m_AdjustmentValue As Double
    ''' <summary>
    '''  Gets/sets AdjustmentValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property AdjustmentValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_AdjustmentValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AdjustmentValue") Then
                    Throw New ExpressionFoundException("AdjustmentValue")
                Else
                    m_AdjustmentValue = value
                    DirtyFields("AdjustmentValue") = "AdjustmentValue"
                    AssignmentParams("@param_AdjustmentValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Another independent Double. A row with AdjustmentVAT NULL leaves the member at its
        ''' previous value.
        ''' </summary>
        Private m_AdjustmentVAT As Double
    ''' <summary>
    '''  Gets/sets AdjustmentVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property AdjustmentVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_AdjustmentVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AdjustmentVAT") Then
                    Throw New ExpressionFoundException("AdjustmentVAT")
                Else
                    m_AdjustmentVAT = value
                    DirtyFields("AdjustmentVAT") = "AdjustmentVAT"
                    AssignmentParams("@param_AdjustmentVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' TemporaryStock is a plain stored Double, separate from DCTemporaryStock and
        ''' TemporaryStockValue. None of the three setters reads or changes the others.
        ''' </summary>
        Private m_TemporaryStock As Double
    ''' <summary>
    '''  Gets/sets TemporaryStock of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property TemporaryStock() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_TemporaryStock
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TemporaryStock") Then
                    Throw New ExpressionFoundException("TemporaryStock")
                Else
                    m_TemporaryStock = value
                    DirtyFields("TemporaryStock") = "TemporaryStock"
                    AssignmentParams("@param_TemporaryStock") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Starts at 0.0 and changes only through its own setter or the TransferInQuantity column.
        ''' </summary>
        Private m_TransferInQuantity As Double
    ''' <summary>
    '''  Gets/sets TransferInQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property TransferInQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_TransferInQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransferInQuantity") Then
                    Throw New ExpressionFoundException("TransferInQuantity")
                Else
                    m_TransferInQuantity = value
                    DirtyFields("TransferInQuantity") = "TransferInQuantity"
                    AssignmentParams("@param_TransferInQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double with no rounding, so a value like 250.125 keeps all the digits a Double can
        ''' hold.
        ''' </summary>
        Private m_TransferInValue As Double
    ''' <summary>
    '''  Gets/sets TransferInValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property TransferInValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_TransferInValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransferInValue") Then
                    Throw New ExpressionFoundException("TransferInValue")
                Else
                    m_TransferInValue = value
                    DirtyFields("TransferInValue") = "TransferInValue"
                    AssignmentParams("@param_TransferInValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Stored as given and not computed from TransferInValue.
        ''' </summary>
        Private m_TransferInVAT As Double
    ''' <summary>
    '''  Gets/sets TransferInVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property TransferInVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_TransferInVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransferInVAT") Then
                    Throw New ExpressionFoundException("TransferInVAT")
                Else
                    m_TransferInVAT = value
                    DirtyFields("TransferInVAT") = "TransferInVAT"
                    AssignmentParams("@param_TransferInVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Independent of TransferInQuantity. Assigning both adds two separate dirty marks, and
        ''' setting one never changes the other.
        ''' </summary>
        Private m_TransferOutQuantity As Double
    ''' <summary>
    '''  Gets/sets TransferOutQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property TransferOutQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_TransferOutQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransferOutQuantity") Then
                    Throw New ExpressionFoundException("TransferOutQuantity")
                Else
                    m_TransferOutQuantity = value
                    DirtyFields("TransferOutQuantity") = "TransferOutQuantity"
                    AssignmentParams("@param_TransferOutQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double member filled from the TransferOutValue column or from its setter, with no
        ''' derivation from TransferOutQuantity.
        ''' </summary>
        Private m_TransferOutValue As Double
    ''' <summary>
    '''  Gets/sets TransferOutValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property TransferOutValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_TransferOutValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransferOutValue") Then
                    Throw New ExpressionFoundException("TransferOutValue")
                Else
                    m_TransferOutValue = value
                    DirtyFields("TransferOutValue") = "TransferOutValue"
                    AssignmentParams("@param_TransferOutValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Follows the same pattern as TransferInVAT, with no derivation from the matching value
        ''' figure.
        ''' </summary>
        Private m_TransferOutVAT As Double
    ''' <summary>
    '''  Gets/sets TransferOutVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property TransferOutVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_TransferOutVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransferOutVAT") Then
                    Throw New ExpressionFoundException("TransferOutVAT")
                Else
                    m_TransferOutVAT = value
                    DirtyFields("TransferOutVAT") = "TransferOutVAT"
                    AssignmentParams("@param_TransferOutVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' DiscountStock is stored on its own. The class does not relate it to
        ''' OpeningDiscountStock, DiscountStockPurchase or DiscountStockSales.
        ''' </summary>
        Private m_DiscountStock As Double
    ''' <summary>
    '''  Gets/sets DiscountStock of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property DiscountStock() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_DiscountStock
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DiscountStock") Then
                    Throw New ExpressionFoundException("DiscountStock")
                Else
                    m_DiscountStock = value
                    DirtyFields("DiscountStock") = "DiscountStock"
                    ' The value goes into AssignmentParams boxed as a Double. Code reading the
                    ' dictionary must unbox it as Double even when the caller passed a whole
                    ' number.
                    AssignmentParams("@param_DiscountStock") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' The SalesDC group keeps three separate Doubles for quantity, value and VAT, each with
        ''' its own dirty mark. Updating one does not mark the others.
        ''' </summary>
        Private m_SalesDCIssuedQuantity As Double
    ''' <summary>
    '''  Gets/sets SalesDCIssuedQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SalesDCIssuedQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SalesDCIssuedQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SalesDCIssuedQuantity") Then
                    Throw New ExpressionFoundException("SalesDCIssuedQuantity")
                Else
                    m_SalesDCIssuedQuantity = value
                    DirtyFields("SalesDCIssuedQuantity") = "SalesDCIssuedQuantity"
                    AssignmentParams("@param_SalesDCIssuedQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Stored as assigned or read, and not computed from SalesDCIssuedQuantity.
        ''' </summary>
        Private m_SalesDCIssuedValue As Double
    ''' <summary>
    '''  Gets/sets SalesDCIssuedValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SalesDCIssuedValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SalesDCIssuedValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SalesDCIssuedValue") Then
                    Throw New ExpressionFoundException("SalesDCIssuedValue")
                Else
                    m_SalesDCIssuedValue = value
                    DirtyFields("SalesDCIssuedValue") = "SalesDCIssuedValue"
                    AssignmentParams("@param_SalesDCIssuedValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent VAT figure for the SalesDCIssued group.
        ''' </summary>
        Private m_SalesDCIssuedVAT As Double
    ''' <summary>
    '''  Gets/sets SalesDCIssuedVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SalesDCIssuedVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SalesDCIssuedVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SalesDCIssuedVAT") Then
                    Throw New ExpressionFoundException("SalesDCIssuedVAT")
                Else
                    m_SalesDCIssuedVAT = value
                    DirtyFields("SalesDCIssuedVAT") = "SalesDCIssuedVAT"
                    AssignmentParams("@param_SalesDCIssuedVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' The received figures are tracked apart from the issued ones above. Setting
        ''' SalesDCReceivedQuantity leaves SalesDCIssuedQuantity untouched.
        ''' </summary>
        Private m_SalesDCReceivedQuantity As Double
    ''' <summary>
    '''  Gets/sets SalesDCReceivedQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SalesDCReceivedQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SalesDCReceivedQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SalesDCReceivedQuantity") Then
                    Throw New ExpressionFoundException("SalesDCReceivedQuantity")
                Else
                    m_SalesDCReceivedQuantity = value
                    DirtyFields("SalesDCReceivedQuantity") = "SalesDCReceivedQuantity"
                    AssignmentParams("@param_SalesDCReceivedQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A plain Double with no rounding or range check.
        ''' </summary>
        Private m_SalesDCReceivedValue As Double
    ''' <summary>
    '''  Gets/sets SalesDCReceivedValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SalesDCReceivedValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SalesDCReceivedValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SalesDCReceivedValue") Then
                    Throw New ExpressionFoundException("SalesDCReceivedValue")
                Else
                    m_SalesDCReceivedValue = value
                    DirtyFields("SalesDCReceivedValue") = "SalesDCReceivedValue"
                    AssignmentParams("@param_SalesDCReceivedValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent VAT figure for the SalesDCReceived group.
        ''' </summary>
        Private m_SalesDCReceivedVAT As Double
    ''' <summary>
    '''  Gets/sets SalesDCReceivedVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property SalesDCReceivedVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_SalesDCReceivedVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SalesDCReceivedVAT") Then
                    Throw New ExpressionFoundException("SalesDCReceivedVAT")
                Else
                    m_SalesDCReceivedVAT = value
                    DirtyFields("SalesDCReceivedVAT") = "SalesDCReceivedVAT"
                    AssignmentParams("@param_SalesDCReceivedVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        Private m_DCIssuedQuantity As Double
    ''' <summary>
    '''  Gets/sets DCIssuedQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property DCIssuedQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_DCIssuedQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCIssuedQuantity") Then
                    Throw New ExpressionFoundException("DCIssuedQuantity")
                Else
                    m_DCIssuedQuantity = value
                    DirtyFields("DCIssuedQuantity") = "DCIssuedQuantity"
                    AssignmentParams("@param_DCIssuedQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Stored as given and not derived from DCIssuedQuantity.
        ''' </summary>
        Private m_DCIssuedValue As Double
    ''' <summary>
    '''  Gets/sets DCIssuedValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property DCIssuedValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_DCIssuedValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCIssuedValue") Then
                    Throw New ExpressionFoundException("DCIssuedValue")
                Else
                    m_DCIssuedValue = value
                    DirtyFields("DCIssuedValue") = "DCIssuedValue"
                    AssignmentParams("@param_DCIssuedValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent VAT figure for the DCIssued group.
        ''' </summary>
        Private m_DCIssuedVAT As Double
    ''' <summary>
    '''  Gets/sets DCIssuedVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property DCIssuedVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_DCIssuedVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCIssuedVAT") Then
                    Throw New ExpressionFoundException("DCIssuedVAT")
                Else
                    m_DCIssuedVAT = value
                    DirtyFields("DCIssuedVAT") = "DCIssuedVAT"
                    AssignmentParams("@param_DCIssuedVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Starts at 0.0 and is tracked apart from DCIssuedQuantity.
        ''' </summary>
        Private m_DCReceivedQuantity As Double
    ''' <summary>
    '''  Gets/sets DCReceivedQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property DCReceivedQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_DCReceivedQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCReceivedQuantity") Then
                    Throw New ExpressionFoundException("DCReceivedQuantity")
                Else
                    m_DCReceivedQuantity = value
                    DirtyFields("DCReceivedQuantity") = "DCReceivedQuantity"
                    AssignmentParams("@param_DCReceivedQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A plain Double filled only from the DCReceivedValue column or its setter.
        ''' </summary>
        Private m_DCReceivedValue As Double
    ''' <summary>
    '''  Gets/sets DCReceivedValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property DCReceivedValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_DCReceivedValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCReceivedValue") Then
                    Throw New ExpressionFoundException("DCReceivedValue")
                Else
                    m_DCReceivedValue = value
                    DirtyFields("DCReceivedValue") = "DCReceivedValue"
                    AssignmentParams("@param_DCReceivedValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent VAT figure for the DCReceived group.
        ''' </summary>
        Private m_DCReceivedVAT As Double
    ''' <summary>
    '''  Gets/sets DCReceivedVAT of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property DCReceivedVAT() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_DCReceivedVAT
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCReceivedVAT") Then
                    Throw New ExpressionFoundException("DCReceivedVAT")
                Else
                    m_DCReceivedVAT = value
                    DirtyFields("DCReceivedVAT") = "DCReceivedVAT"
                    AssignmentParams("@param_DCReceivedVAT") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Separate from TemporaryStock. The two share no code, so nothing in this class keeps them
        ''' consistent.
        ''' </summary>
        Private m_DCTemporaryStock As Double
    ''' <summary>
    '''  Gets/sets DCTemporaryStock of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property DCTemporaryStock() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_DCTemporaryStock
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then
                    Throw New ExpressionFoundException("DCTemporaryStock")
                Else
                    m_DCTemporaryStock = value
                    DirtyFields("DCTemporaryStock") = "DCTemporaryStock"
                    AssignmentParams("@param_DCTemporaryStock") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An Integer member, default 0, and the setter takes any Int32, negatives included. A Long
        ''' must be narrowed before it can be passed, and a value above Int32.MaxValue throws
        ''' OverflowException in that conversion before the setter runs.
        ''' </summary>
        Private m_PendingPOCount As Integer
    ''' <summary>
    '''  Gets/sets PendingPOCount of the current GenericProductTrans object 
    '''  Data type:	        Integer
    '''  field length:	    4
    ''' </summary>
    Public Property PendingPOCount() As Integer
        Get
            If Not (Me.IsAffected) Then
                Return m_PendingPOCount
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PendingPOCount") Then
                    Throw New ExpressionFoundException("PendingPOCount")
                Else
                    ' With Option Strict Off, a Double passed to this Integer setter is rounded
                    ' half to even on the way in. For example, 2.5 is stored as 2 and 3.5 as 4.
                    m_PendingPOCount = value
                    DirtyFields("PendingPOCount") = "PendingPOCount"
                    ' The count is boxed as an Integer here, unlike the Double fields, so
                    ' AssignmentParams holds more than one numeric type.
                    AssignmentParams("@param_PendingPOCount") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Tracked separately from PendingPOCount. Setting the count to 3 does not change this
        ''' quantity, and neither setter checks the other.
        ''' </summary>
        Private m_PendingPOQuantity As Double
    ''' <summary>
    '''  Gets/sets PendingPOQuantity of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PendingPOQuantity() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PendingPOQuantity
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PendingPOQuantity") Then
                    Throw New ExpressionFoundException("PendingPOQuantity")
                Else
                    m_PendingPOQuantity = value
                    DirtyFields("PendingPOQuantity") = "PendingPOQuantity"
                    AssignmentParams("@param_PendingPOQuantity") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member defaulting to Date.MinValue, which it keeps until a non-NULL LastBillDate
        ''' column or the setter replaces it.
        ''' </summary>
        Private m_LastBillDate As Date
    ''' <summary>
    '''  Gets/sets LastBillDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastBillDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastBillDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastBillDate") Then
                    Throw New ExpressionFoundException("LastBillDate")
                Else
                    ' The setter accepts Date.MinValue like any other date. Assigning it marks
                    ' LastBillDate dirty even though a fresh object already held that value.
                    m_LastBillDate = value
                    DirtyFields("LastBillDate") = "LastBillDate"
                    AssignmentParams("@param_LastBillDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member, Nothing until loaded or set. The setter does no trimming, length check
        ''' or null check, so " 12 " keeps its spaces.
        ''' </summary>
        Private m_LastBillNumber As String
    ''' <summary>
    '''  Gets/sets LastBillNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastBillNumber() As String
        Get
            If Not (Me.IsAffected) Then
                ' Returns the stored String reference. Strings are immutable, so nothing done with
                ' the returned value can change this member.
                Return m_LastBillNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastBillNumber") Then
                    Throw New ExpressionFoundException("LastBillNumber")
                Else
                    m_LastBillNumber = value
                    DirtyFields("LastBillNumber") = "LastBillNumber"
                    ' Passing Nothing stores a Nothing entry under "@param_LastBillNumber". The
                    ' key is present even though its value is empty.
                    AssignmentParams("@param_LastBillNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' The date and number for the last sales return are separate members with separate dirty
        ''' marks. Setting only LastSalesReturnDate leaves LastSalesReturnNumber untouched and
        ''' untracked.
        ''' </summary>
        Private m_LastSalesReturnDate As Date
    ''' <summary>
    '''  Gets/sets LastSalesReturnDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastSalesReturnDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastSalesReturnDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastSalesReturnDate") Then
                    Throw New ExpressionFoundException("LastSalesReturnDate")
                Else
                    m_LastSalesReturnDate = value
                    DirtyFields("LastSalesReturnDate") = "LastSalesReturnDate"
                    AssignmentParams("@param_LastSalesReturnDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member defaulting to Nothing. An empty string assigned here is stored and
        ''' tracked as a change, distinct from Nothing.
        ''' </summary>
        Private m_LastSalesReturnNumber As String
    ''' <summary>
    '''  Gets/sets LastSalesReturnNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastSalesReturnNumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastSalesReturnNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastSalesReturnNumber") Then
                    Throw New ExpressionFoundException("LastSalesReturnNumber")
                Else
                    m_LastSalesReturnNumber = value
                    DirtyFields("LastSalesReturnNumber") = "LastSalesReturnNumber"
                    AssignmentParams("@param_LastSalesReturnNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member defaulting to Date.MinValue, and the time of day passed to the setter is
        ''' kept.
        ''' </summary>
        Private m_LastGRNDate As Date
    ''' <summary>
    '''  Gets/sets LastGRNDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastGRNDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastGRNDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastGRNDate") Then
                    Throw New ExpressionFoundException("LastGRNDate")
                Else
                    m_LastGRNDate = value
                    DirtyFields("LastGRNDate") = "LastGRNDate"
                    AssignmentParams("@param_LastGRNDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member, and nothing checks that it is set together with LastGRNDate.
        ''' </summary>
        Private m_LastGRNNumber As String
    ''' <summary>
    '''  Gets/sets LastGRNNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastGRNNumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastGRNNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastGRNNumber") Then
                    Throw New ExpressionFoundException("LastGRNNumber")
                Else
                    m_LastGRNNumber = value
                    DirtyFields("LastGRNNumber") = "LastGRNNumber"
                    AssignmentParams("@param_LastGRNNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member that stays Date.MinValue until it is assigned or loaded.
        ''' </summary>
        Private m_LastPurchaseReturnDate As Date
    ''' <summary>
    '''  Gets/sets LastPurchaseReturnDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastPurchaseReturnDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastPurchaseReturnDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastPurchaseReturnDate") Then
                    Throw New ExpressionFoundException("LastPurchaseReturnDate")
                Else
                    m_LastPurchaseReturnDate = value
                    DirtyFields("LastPurchaseReturnDate") = "LastPurchaseReturnDate"
                    AssignmentParams("@param_LastPurchaseReturnDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member paired by name with LastPurchaseReturnDate but updated independently of
        ''' it.
        ''' </summary>
        Private m_LastPurchaseReturnNumber As String
    ''' <summary>
    '''  Gets/sets LastPurchaseReturnNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastPurchaseReturnNumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastPurchaseReturnNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastPurchaseReturnNumber") Then
                    Throw New ExpressionFoundException("LastPurchaseReturnNumber")
                Else
                    m_LastPurchaseReturnNumber = value
                    DirtyFields("LastPurchaseReturnNumber") = "LastPurchaseReturnNumber"
                    AssignmentParams("@param_LastPurchaseReturnNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member. Its setter does not compare the new date with the old, so an earlier date
        ''' can replace a later one.
        ''' </summary>
        Private m_LastAdjustmentDate As Date
    ''' <summary>
    '''  Gets/sets LastAdjustmentDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastAdjustmentDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastAdjustmentDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastAdjustmentDate") Then
                    Throw New ExpressionFoundException("LastAdjustmentDate")
                Else
                    m_LastAdjustmentDate = value
                    DirtyFields("LastAdjustmentDate") = "LastAdjustmentDate"
                    AssignmentParams("@param_LastAdjustmentDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member stored exactly as passed, including case and surrounding spaces.
        ''' </summary>
        Private m_LastAdjustmentNumber As String
    ''' <summary>
    '''  Gets/sets LastAdjustmentNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastAdjustmentNumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastAdjustmentNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastAdjustmentNumber") Then
                    Throw New ExpressionFoundException("LastAdjustmentNumber")
                Else
                    m_LastAdjustmentNumber = value
                    DirtyFields("LastAdjustmentNumber") = "LastAdjustmentNumber"
                    AssignmentParams("@param_LastAdjustmentNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member defaulting to Date.MinValue. It is replaced only by its own setter or a
        ''' non-NULL LastTransferInDate column.
        ''' </summary>
        Private m_LastTransferInDate As Date
    ''' <summary>
    '''  Gets/sets LastTransferInDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastTransferInDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastTransferInDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastTransferInDate") Then
                    Throw New ExpressionFoundException("LastTransferInDate")
                Else
                    m_LastTransferInDate = value
                    DirtyFields("LastTransferInDate") = "LastTransferInDate"
                    AssignmentParams("@param_LastTransferInDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        Private m_LastTransferInNumber As String
    ''' <summary>
    '''  Gets/sets LastTransferInNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastTransferInNumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastTransferInNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastTransferInNumber") Then
                    Throw New ExpressionFoundException("LastTransferInNumber")
                Else
                    m_LastTransferInNumber = value
                    DirtyFields("LastTransferInNumber") = "LastTransferInNumber"
                    AssignmentParams("@param_LastTransferInNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member whose setter accepts any Date, Date.MaxValue included.
        ''' </summary>
        Private m_LastTransferOutDate As Date
    ''' <summary>
    '''  Gets/sets LastTransferOutDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastTransferOutDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastTransferOutDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastTransferOutDate") Then
                    Throw New ExpressionFoundException("LastTransferOutDate")
                Else
                    m_LastTransferOutDate = value
                    DirtyFields("LastTransferOutDate") = "LastTransferOutDate"
                    AssignmentParams("@param_LastTransferOutDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member that stays Nothing until it is assigned or loaded.
        ''' </summary>
        Private m_LastTransferOutNumber As String
    ''' <summary>
    '''  Gets/sets LastTransferOutNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastTransferOutNumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastTransferOutNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastTransferOutNumber") Then
                    Throw New ExpressionFoundException("LastTransferOutNumber")
                Else
                    m_LastTransferOutNumber = value
                    DirtyFields("LastTransferOutNumber") = "LastTransferOutNumber"
                    AssignmentParams("@param_LastTransferOutNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member for the DC issue pair, independent of LastSalesDCIssuedDate further down.
        ''' </summary>
        Private m_LastDCIssuedDate As Date
    ''' <summary>
    '''  Gets/sets LastDCIssuedDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastDCIssuedDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastDCIssuedDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastDCIssuedDate") Then
                    Throw New ExpressionFoundException("LastDCIssuedDate")
                Else
                    m_LastDCIssuedDate = value
                    DirtyFields("LastDCIssuedDate") = "LastDCIssuedDate"
                    AssignmentParams("@param_LastDCIssuedDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member, distinct from LastSalesDCIssuedNumber despite the similar name.
        ''' </summary>
        Private m_LastDCIssuedNumber As String
    ''' <summary>
    '''  Gets/sets LastDCIssuedNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastDCIssuedNumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastDCIssuedNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastDCIssuedNumber") Then
                    Throw New ExpressionFoundException("LastDCIssuedNumber")
                Else
                    m_LastDCIssuedNumber = value
                    DirtyFields("LastDCIssuedNumber") = "LastDCIssuedNumber"
                    AssignmentParams("@param_LastDCIssuedNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member with no ordering check against LastDCIssuedDate.
        ''' </summary>
        Private m_LastDCReceivedDate As Date
    ''' <summary>
    '''  Gets/sets LastDCReceivedDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastDCReceivedDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastDCReceivedDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastDCReceivedDate") Then
                    Throw New ExpressionFoundException("LastDCReceivedDate")
                Else
                    m_LastDCReceivedDate = value
                    DirtyFields("LastDCReceivedDate") = "LastDCReceivedDate"
                    AssignmentParams("@param_LastDCReceivedDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member defaulting to Nothing, with no link to LastDCReceivedDate.
        ''' </summary>
        Private m_LastDCReceivedNumber As String
    ''' <summary>
    '''  Gets/sets LastDCReceivedNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastDCReceivedNumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastDCReceivedNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastDCReceivedNumber") Then
                    Throw New ExpressionFoundException("LastDCReceivedNumber")
                Else
                    m_LastDCReceivedNumber = value
                    DirtyFields("LastDCReceivedNumber") = "LastDCReceivedNumber"
                    AssignmentParams("@param_LastDCReceivedNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member, and setting it does not touch PendingPOCount or PendingPOQuantity.
        ''' </summary>
        Private m_LastPODate As Date
    ''' <summary>
    '''  Gets/sets LastPODate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastPODate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastPODate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastPODate") Then
                    Throw New ExpressionFoundException("LastPODate")
                Else
                    m_LastPODate = value
                    DirtyFields("LastPODate") = "LastPODate"
                    AssignmentParams("@param_LastPODate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member stored as passed, with no format check.
        ''' </summary>
        Private m_LastPONumber As String
    ''' <summary>
    '''  Gets/sets LastPONumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastPONumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastPONumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastPONumber") Then
                    Throw New ExpressionFoundException("LastPONumber")
                Else
                    m_LastPONumber = value
                    DirtyFields("LastPONumber") = "LastPONumber"
                    AssignmentParams("@param_LastPONumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double member, and this class computes no relation between it and any other quantity.
        ''' </summary>
        Private m_ReplacementQty As Double
    ''' <summary>
    '''  Gets/sets ReplacementQty of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property ReplacementQty() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_ReplacementQty
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ReplacementQty") Then
                    Throw New ExpressionFoundException("ReplacementQty")
                Else
                    m_ReplacementQty = value
                    DirtyFields("ReplacementQty") = "ReplacementQty"
                    AssignmentParams("@param_ReplacementQty") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Stored, not computed. No setter here adds purchases, receipts or transfers into
        ''' StockInHand or subtracts sales from it, so it changes only through its own setter or the
        ''' StockInHand column.
        ''' </summary>
        Private m_StockInHand As Double
    ''' <summary>
    '''  Gets/sets StockInHand of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property StockInHand() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_StockInHand
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_StockInHand") Then
                    Throw New ExpressionFoundException("StockInHand")
                Else
                    m_StockInHand = value
                    DirtyFields("StockInHand") = "StockInHand"
                    ' Setting StockInHand = 40 after loading a row with 35 records 40 here. The
                    ' stock value figures keep their loaded values.
                    AssignmentParams("@param_StockInHand") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' One of three stock value and VAT pairs, at cost, sale and purchase price. Each of the
        ''' six members is stored and tracked alone, and none is derived from StockInHand.
        ''' </summary>
        Private m_StockValueAtCostPrice As Double
    ''' <summary>
    '''  Gets/sets StockValueAtCostPrice of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property StockValueAtCostPrice() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_StockValueAtCostPrice
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_StockValueAtCostPrice") Then
                    Throw New ExpressionFoundException("StockValueAtCostPrice")
                Else
                    m_StockValueAtCostPrice = value
                    DirtyFields("StockValueAtCostPrice") = "StockValueAtCostPrice"
                    AssignmentParams("@param_StockValueAtCostPrice") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Independent of StockValueAtCostPrice, and no rate links the two.
        ''' </summary>
        Private m_StockVATAtCostPrice As Double
    ''' <summary>
    '''  Gets/sets StockVATAtCostPrice of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property StockVATAtCostPrice() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_StockVATAtCostPrice
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_StockVATAtCostPrice") Then
                    Throw New ExpressionFoundException("StockVATAtCostPrice")
                Else
                    m_StockVATAtCostPrice = value
                    DirtyFields("StockVATAtCostPrice") = "StockVATAtCostPrice"
                    AssignmentParams("@param_StockVATAtCostPrice") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Stored alongside the cost-price pair but never computed from it.
        ''' </summary>
        Private m_StockValueAtSalePrice As Double
    ''' <summary>
    '''  Gets/sets StockValueAtSalePrice of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property StockValueAtSalePrice() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_StockValueAtSalePrice
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_StockValueAtSalePrice") Then
                    Throw New ExpressionFoundException("StockValueAtSalePrice")
                Else
                    m_StockValueAtSalePrice = value
                    DirtyFields("StockValueAtSalePrice") = "StockValueAtSalePrice"
                    AssignmentParams("@param_StockValueAtSalePrice") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent VAT figure at the sale price.
        ''' </summary>
        Private m_StockVATAtSalePrice As Double
    ''' <summary>
    '''  Gets/sets StockVATAtSalePrice of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property StockVATAtSalePrice() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_StockVATAtSalePrice
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_StockVATAtSalePrice") Then
                    Throw New ExpressionFoundException("StockVATAtSalePrice")
                Else
                    m_StockVATAtSalePrice = value
                    DirtyFields("StockVATAtSalePrice") = "StockVATAtSalePrice"
                    AssignmentParams("@param_StockVATAtSalePrice") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Separate from OpeningStockValueAtPurchase further down, and the two never update each
        ''' other.
        ''' </summary>
        Private m_StockValueAtPurchasePrice As Double
    ''' <summary>
    '''  Gets/sets StockValueAtPurchasePrice of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property StockValueAtPurchasePrice() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_StockValueAtPurchasePrice
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_StockValueAtPurchasePrice") Then
                    Throw New ExpressionFoundException("StockValueAtPurchasePrice")
                Else
                    m_StockValueAtPurchasePrice = value
                    DirtyFields("StockValueAtPurchasePrice") = "StockValueAtPurchasePrice"
                    AssignmentParams("@param_StockValueAtPurchasePrice") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent VAT figure at the purchase price.
        ''' </summary>
        Private m_StockVATAtPurchasePrice As Double
    ''' <summary>
    '''  Gets/sets StockVATAtPurchasePrice of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property StockVATAtPurchasePrice() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_StockVATAtPurchasePrice
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_StockVATAtPurchasePrice") Then
                    Throw New ExpressionFoundException("StockVATAtPurchasePrice")
                Else
                    m_StockVATAtPurchasePrice = value
                    DirtyFields("StockVATAtPurchasePrice") = "StockVATAtPurchasePrice"
                    AssignmentParams("@param_StockVATAtPurchasePrice") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An Integer count, default 0. The setter does not increment it, so recording one more
        ''' sale means reading the count, adding one and assigning the result.
        ''' </summary>
        Private m_SaleTransactionCount As Integer
    ''' <summary>
    '''  Gets/sets SaleTransactionCount of the current GenericProductTrans object 
    '''  Data type:	        Integer
    '''  field length:	    4
    ''' </summary>
    Public Property SaleTransactionCount() As Integer
        Get
            If Not (Me.IsAffected) Then
                Return m_SaleTransactionCount
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SaleTransactionCount") Then
                    Throw New ExpressionFoundException("SaleTransactionCount")
                Else
                    m_SaleTransactionCount = value
                    DirtyFields("SaleTransactionCount") = "SaleTransactionCount"
                    ' Like the other Integer fields, the count is boxed as Integer in
                    ' AssignmentParams rather than as Double.
                    AssignmentParams("@param_SaleTransactionCount") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        Private m_PurchaseTransactionCount As Integer
    ''' <summary>
    '''  Gets/sets PurchaseTransactionCount of the current GenericProductTrans object 
    '''  Data type:	        Integer
    '''  field length:	    4
    ''' </summary>
    Public Property PurchaseTransactionCount() As Integer
        Get
            If Not (Me.IsAffected) Then
                Return m_PurchaseTransactionCount
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PurchaseTransactionCount") Then
                    Throw New ExpressionFoundException("PurchaseTransactionCount")
                Else
                    m_PurchaseTransactionCount = value
                    DirtyFields("PurchaseTransactionCount") = "PurchaseTransactionCount"
                    AssignmentParams("@param_PurchaseTransactionCount") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double member with no code relating it to FreeStockInHand.
        ''' </summary>
        Private m_OpeningFreeStock As Double
    ''' <summary>
    '''  Gets/sets OpeningFreeStock of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property OpeningFreeStock() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_OpeningFreeStock
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OpeningFreeStock") Then
                    Throw New ExpressionFoundException("OpeningFreeStock")
                Else
                    m_OpeningFreeStock = value
                    DirtyFields("OpeningFreeStock") = "OpeningFreeStock"
                    AssignmentParams("@param_OpeningFreeStock") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Stored as assigned or read, and the setter does not add it to FreeStockInHand.
        ''' </summary>
        Private m_FreeStockReceivedOnPurchase As Double
    ''' <summary>
    '''  Gets/sets FreeStockReceivedOnPurchase of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property FreeStockReceivedOnPurchase() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_FreeStockReceivedOnPurchase
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FreeStockReceivedOnPurchase") Then
                    Throw New ExpressionFoundException("FreeStockReceivedOnPurchase")
                Else
                    m_FreeStockReceivedOnPurchase = value
                    DirtyFields("FreeStockReceivedOnPurchase") = "FreeStockReceivedOnPurchase"
                    AssignmentParams("@param_FreeStockReceivedOnPurchase") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent Double, so a figure assigned here does not reduce FreeStockInHand.
        ''' </summary>
        Private m_FreeStockIssuedOnSale As Double
    ''' <summary>
    '''  Gets/sets FreeStockIssuedOnSale of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property FreeStockIssuedOnSale() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_FreeStockIssuedOnSale
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FreeStockIssuedOnSale") Then
                    Throw New ExpressionFoundException("FreeStockIssuedOnSale")
                Else
                    m_FreeStockIssuedOnSale = value
                    DirtyFields("FreeStockIssuedOnSale") = "FreeStockIssuedOnSale"
                    AssignmentParams("@param_FreeStockIssuedOnSale") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Not computed from OpeningFreeStock, FreeStockReceivedOnPurchase and
        ''' FreeStockIssuedOnSale. With those at 10, 4 and 3, this member still holds only what was
        ''' loaded or set.
        ''' </summary>
        Private m_FreeStockInHand As Double
    ''' <summary>
    '''  Gets/sets FreeStockInHand of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property FreeStockInHand() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_FreeStockInHand
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FreeStockInHand") Then
                    Throw New ExpressionFoundException("FreeStockInHand")
                Else
                    m_FreeStockInHand = value
                    DirtyFields("FreeStockInHand") = "FreeStockInHand"
                    AssignmentParams("@param_FreeStockInHand") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double member filled from the StockIssued column or its setter.
        ''' </summary>
        Private m_StockIssued As Double
    ''' <summary>
    '''  Gets/sets StockIssued of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property StockIssued() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_StockIssued
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_StockIssued") Then
                    Throw New ExpressionFoundException("StockIssued")
                Else
                    m_StockIssued = value
                    DirtyFields("StockIssued") = "StockIssued"
                    AssignmentParams("@param_StockIssued") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        Private m_Receipt As Double
    ''' <summary>
    '''  Gets/sets Receipt of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property Receipt() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_Receipt
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Receipt") Then
                    Throw New ExpressionFoundException("Receipt")
                Else
                    m_Receipt = value
                    DirtyFields("Receipt") = "Receipt"
                    AssignmentParams("@param_Receipt") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member for the SalesDC received pair, separate from LastDCReceivedDate.
        ''' </summary>
        Private m_LastSalesDCReceivedDate As Date
    ''' <summary>
    '''  Gets/sets LastSalesDCReceivedDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastSalesDCReceivedDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastSalesDCReceivedDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastSalesDCReceivedDate") Then
                    Throw New ExpressionFoundException("LastSalesDCReceivedDate")
                Else
                    m_LastSalesDCReceivedDate = value
                    DirtyFields("LastSalesDCReceivedDate") = "LastSalesDCReceivedDate"
                    AssignmentParams("@param_LastSalesDCReceivedDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member paired with LastSalesDCReceivedDate, each tracked on its own.
        ''' </summary>
        Private m_LastSalesDCReceivedNumber As String
    ''' <summary>
    '''  Gets/sets LastSalesDCReceivedNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastSalesDCReceivedNumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastSalesDCReceivedNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastSalesDCReceivedNumber") Then
                    Throw New ExpressionFoundException("LastSalesDCReceivedNumber")
                Else
                    m_LastSalesDCReceivedNumber = value
                    DirtyFields("LastSalesDCReceivedNumber") = "LastSalesDCReceivedNumber"
                    AssignmentParams("@param_LastSalesDCReceivedNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Date member that stays Date.MinValue until it is set.
        ''' </summary>
        Private m_LastSalesDCIssuedDate As Date
    ''' <summary>
    '''  Gets/sets LastSalesDCIssuedDate of the current GenericProductTrans object 
    '''  Data type:	        Date
    ''' </summary>
    Public Property LastSalesDCIssuedDate() As Date
        Get
            If Not (Me.IsAffected) Then
                Return m_LastSalesDCIssuedDate
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastSalesDCIssuedDate") Then
                    Throw New ExpressionFoundException("LastSalesDCIssuedDate")
                Else
                    m_LastSalesDCIssuedDate = value
                    DirtyFields("LastSalesDCIssuedDate") = "LastSalesDCIssuedDate"
                    AssignmentParams("@param_LastSalesDCIssuedDate") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A String member that stays Nothing until it is set.
        ''' </summary>
        Private m_LastSalesDCIssuedNumber As String
    ''' <summary>
    '''  Gets/sets LastSalesDCIssuedNumber of the current GenericProductTrans object 
    '''  Data type:	        String
    ''' </summary>
    Public Property LastSalesDCIssuedNumber() As String
        Get
            If Not (Me.IsAffected) Then
                Return m_LastSalesDCIssuedNumber
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LastSalesDCIssuedNumber") Then
                    Throw New ExpressionFoundException("LastSalesDCIssuedNumber")
                Else
                    m_LastSalesDCIssuedNumber = value
                    DirtyFields("LastSalesDCIssuedNumber") = "LastSalesDCIssuedNumber"
                    AssignmentParams("@param_LastSalesDCIssuedNumber") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double member kept apart from DiscountStock.
        ''' </summary>
        Private m_OpeningDiscountStock As Double
    ''' <summary>
    '''  Gets/sets OpeningDiscountStock of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property OpeningDiscountStock() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_OpeningDiscountStock
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OpeningDiscountStock") Then
                    Throw New ExpressionFoundException("OpeningDiscountStock")
                Else
                    m_OpeningDiscountStock = value
                    DirtyFields("OpeningDiscountStock") = "OpeningDiscountStock"
                    AssignmentParams("@param_OpeningDiscountStock") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent Double that the DiscountStock setter does not change.
        ''' </summary>
        Private m_DiscountStockPurchase As Double
    ''' <summary>
    '''  Gets/sets DiscountStockPurchase of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property DiscountStockPurchase() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_DiscountStockPurchase
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DiscountStockPurchase") Then
                    Throw New ExpressionFoundException("DiscountStockPurchase")
                Else
                    m_DiscountStockPurchase = value
                    DirtyFields("DiscountStockPurchase") = "DiscountStockPurchase"
                    AssignmentParams("@param_DiscountStockPurchase") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent Double, and nothing subtracts it from DiscountStock.
        ''' </summary>
        Private m_DiscountStockSales As Double
    ''' <summary>
    '''  Gets/sets DiscountStockSales of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property DiscountStockSales() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_DiscountStockSales
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DiscountStockSales") Then
                    Throw New ExpressionFoundException("DiscountStockSales")
                Else
                    m_DiscountStockSales = value
                    DirtyFields("DiscountStockSales") = "DiscountStockSales"
                    AssignmentParams("@param_DiscountStockSales") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Starts at 0.0 and is tracked on its own dirty mark.
        ''' </summary>
        Private m_VanStockReceived As Double
    ''' <summary>
    '''  Gets/sets VanStockReceived of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property VanStockReceived() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_VanStockReceived
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_VanStockReceived") Then
                    Throw New ExpressionFoundException("VanStockReceived")
                Else
                    m_VanStockReceived = value
                    DirtyFields("VanStockReceived") = "VanStockReceived"
                    AssignmentParams("@param_VanStockReceived") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Independent of VanStockReceived, with no net figure computed from the two.
        ''' </summary>
        Private m_VanStockIssued As Double
    ''' <summary>
    '''  Gets/sets VanStockIssued of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property VanStockIssued() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_VanStockIssued
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_VanStockIssued") Then
                    Throw New ExpressionFoundException("VanStockIssued")
                Else
                    m_VanStockIssued = value
                    DirtyFields("VanStockIssued") = "VanStockIssued"
                    AssignmentParams("@param_VanStockIssued") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' Stored separately from OpeningStockValue. Assigning one leaves the other as it was.
        ''' </summary>
        Private m_OpeningStockValueAtPurchase As Double
    ''' <summary>
    '''  Gets/sets OpeningStockValueAtPurchase of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property OpeningStockValueAtPurchase() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_OpeningStockValueAtPurchase
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OpeningStockValueAtPurchase") Then
                    Throw New ExpressionFoundException("OpeningStockValueAtPurchase")
                Else
                    m_OpeningStockValueAtPurchase = value
                    DirtyFields("OpeningStockValueAtPurchase") = "OpeningStockValueAtPurchase"
                    AssignmentParams("@param_OpeningStockValueAtPurchase") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' An independent VAT companion to OpeningStockValueAtPurchase.
        ''' </summary>
        Private m_OpeningStockVATAtPurchase As Double
    ''' <summary>
    '''  Gets/sets OpeningStockVATAtPurchase of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property OpeningStockVATAtPurchase() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_OpeningStockVATAtPurchase
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OpeningStockVATAtPurchase") Then
                    Throw New ExpressionFoundException("OpeningStockVATAtPurchase")
                Else
                    m_OpeningStockVATAtPurchase = value
                    DirtyFields("OpeningStockVATAtPurchase") = "OpeningStockVATAtPurchase"
                    AssignmentParams("@param_OpeningStockVATAtPurchase") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A stored Double that is not computed from the sale or stock figures here.
        ''' </summary>
        Private m_CostOfSales As Double
    ''' <summary>
    '''  Gets/sets CostOfSales of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property CostOfSales() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_CostOfSales
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CostOfSales") Then
                    Throw New ExpressionFoundException("CostOfSales")
                Else
                    m_CostOfSales = value
                    DirtyFields("CostOfSales") = "CostOfSales"
                    AssignmentParams("@param_CostOfSales") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double member defaulting to 0.0, with no link to PendingPOQuantity.
        ''' </summary>
        Private m_PendingTransitQty As Double
    ''' <summary>
    '''  Gets/sets PendingTransitQty of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property PendingTransitQty() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_PendingTransitQty
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PendingTransitQty") Then
                    Throw New ExpressionFoundException("PendingTransitQty")
                Else
                    m_PendingTransitQty = value
                    DirtyFields("PendingTransitQty") = "PendingTransitQty"
                    AssignmentParams("@param_PendingTransitQty") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double member separate from OpeningFreeStock and FreeStockInHand.
        ''' </summary>
        Private m_TempFreeStock As Double
    ''' <summary>
    '''  Gets/sets TempFreeStock of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property TempFreeStock() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_TempFreeStock
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TempFreeStock") Then
                    Throw New ExpressionFoundException("TempFreeStock")
                Else
                    m_TempFreeStock = value
                    DirtyFields("TempFreeStock") = "TempFreeStock"
                    AssignmentParams("@param_TempFreeStock") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' A Double member separate from DiscountStock and TempFreeStock.
        ''' </summary>
        Private m_TempDisStock As Double
    ''' <summary>
    '''  Gets/sets TempDisStock of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property TempDisStock() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_TempDisStock
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TempDisStock") Then
                    Throw New ExpressionFoundException("TempDisStock")
                Else
                    m_TempDisStock = value
                    DirtyFields("TempDisStock") = "TempDisStock"
                    AssignmentParams("@param_TempDisStock") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property

        ''' <summary>
        ''' The last property in this class and the last column read by
        ''' SetFieldValuesToFieldMembers. A new column needs a member, a property and a reader block
        ''' in the same pattern.
        ''' </summary>
        Private m_TemporaryStockValue As Double
    ''' <summary>
    '''  Gets/sets TemporaryStockValue of the current GenericProductTrans object 
    '''  Data type:	        Double
    '''  field length:	    8
    ''' </summary>
    Public Property TemporaryStockValue() As Double
        Get
            If Not (Me.IsAffected) Then
                Return m_TemporaryStockValue
            Else
                Throw New NoCurrentProductTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TemporaryStockValue") Then
                    Throw New ExpressionFoundException("TemporaryStockValue")
                Else
                    m_TemporaryStockValue = value
                    DirtyFields("TemporaryStockValue") = "TemporaryStockValue"
                    AssignmentParams("@param_TemporaryStockValue") = value
                End If
            Else
                Throw New NoCurrentProductTransException
            End If
        End Set
    End Property


#End Region

#Region "Protected Procedures"

    ''' <summary>
    ''' Copies the reader's current row into the m_ fields. The reader must already be positioned on
    ''' a row. Its result set must contain every column named below, because GetOrdinal throws
    ''' IndexOutOfRangeException for a name it cannot find. Values go straight into the members and
    ''' bypass the setters. Nothing is added to DirtyFields or AssignmentParams, and neither the
    ''' IsAffected nor the ExpressionParams check runs. A freshly loaded object therefore shows no
    ''' tracked changes.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read in declaration order with no rollback. If a lookup or conversion throws
        ' partway through, members read earlier already hold the new row's values and later ones
        ' keep whatever they held before.
        Try

            ' A NULL column leaves the member untouched rather than resetting it. On a new object
            ' that leaves the type default: 0, Date.MinValue or Nothing. On an object loaded a
            ' second time, the previous row's value survives.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) Then
                ' CType narrows whatever the provider returned to Integer. A boxed Double or
                ' Decimal is rounded to the nearest whole number, with ties going to the even one,
                ' so 2.5 becomes 2 and 3.5 becomes 4. A value outside the Int32 range throws
                ' OverflowException.
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If

            ' The NULL test comes first because converting DBNull.Value to Date throws
            ' InvalidCastException. Skipping the assignment instead leaves m_MonthOfStatistics as
            ' it was.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics"))) Then
                ' The value keeps whatever time of day the column holds. Nothing here truncates
                ' MonthOfStatistics to the start of a month, so code comparing against it must use
                ' the stored value exactly.
                m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningStock"))) Then
                ' A boxed Double passes through unchanged. A Decimal column is converted to
                ' Double, which holds about 15 to 17 significant digits, so a very long decimal
                ' can come back rounded. A value that cannot be converted at all throws
                ' InvalidCastException.
                m_OpeningStock = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStock")), Double)
            End If

            ' A Single column widens to Double with its binary error exposed, so a
            ' single-precision 0.1 arrives as about 0.100000001490116.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningStockValue"))) Then
                m_OpeningStockValue = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStockValue")), Double)
            End If

            ' An Integer column holding 7 converts to 7.0. The member's type, not the column's,
            ' decides what the OpeningStockVAT getter returns.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningStockVAT"))) Then
                m_OpeningStockVAT = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStockVAT")), Double)
            End If

            ' Each column is looked up twice with the same literal, once for IsDBNull and once for
            ' GetValue. A misspelling in either call raises IndexOutOfRangeException at this step.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseQuantity"))) Then
                m_PurchaseQuantity = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseQuantity")), Double)
            End If

            ' A text value is parsed as a number. Text such as "abc" throws InvalidCastException
            ' and stops the load with the earlier columns already copied.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseValue"))) Then
                m_PurchaseValue = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseValue")), Double)
            End If

            ' If one load sets PurchaseVAT to 18 and a later row has PurchaseVAT NULL,
            ' m_PurchaseVAT stays 18 after the second call.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseVAT"))) Then
                m_PurchaseVAT = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseVAT")), Double)
            End If

            ' Columns are found by name, so their order in the result set does not matter and
            ' extra columns are ignored.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnQuantity"))) Then
                m_PurchaseReturnQuantity = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseReturnQuantity")), Double)
            End If

            ' A Long column above 2^53 loses precision in the conversion. For example,
            ' 9007199254740993 becomes 9007199254740992 as a Double.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnValue"))) Then
                m_PurchaseReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseReturnValue")), Double)
            End If

            ' A Decimal value is converted to the nearest Double, so 1234.5678 arrives as the
            ' closest binary value to it.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnVAT"))) Then
                m_PurchaseReturnVAT = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseReturnVAT")), Double)
            End If

            ' Nothing in this block recomputes this figure from PurchaseQuantity and
            ' PurchaseReturnQuantity. The column value is copied as it is.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseQuantityWithoutReturn"))) Then
                m_PurchaseQuantityWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseQuantityWithoutReturn")), Double)
            End If

            ' Copied from its own column. A NULL here does not fall back to any other column.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseValueWithoutReturn"))) Then
                m_PurchaseValueWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseValueWithoutReturn")), Double)
            End If

            ' A single-column copy, with no derivation from the VAT columns read above.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseVATWithoutReturn"))) Then
                m_PurchaseVATWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseVATWithoutReturn")), Double)
            End If

            ' After this copy the SaleQuantity getter returns the column value, as long as
            ' IsAffected is False when it is read.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleQuantity"))) Then
                m_SaleQuantity = CType(Reader.GetValue(Reader.GetOrdinal("SaleQuantity")), Double)
            End If

            ' A Boolean column would convert under VB rules to -1.0 for True and 0.0 for False,
            ' with no error raised.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleValue"))) Then
                m_SaleValue = CType(Reader.GetValue(Reader.GetOrdinal("SaleValue")), Double)
            End If

            ' A Double column holding NaN or an infinity is copied through unchanged, since CType
            ' to Double does no range test.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleVAT"))) Then
                m_SaleVAT = CType(Reader.GetValue(Reader.GetOrdinal("SaleVAT")), Double)
            End If

            ' On a fresh object a NULL SaleReturnQuantity leaves 0.0, which the getter cannot
            ' distinguish from a stored zero.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleReturnQuantity"))) Then
                m_SaleReturnQuantity = CType(Reader.GetValue(Reader.GetOrdinal("SaleReturnQuantity")), Double)
            End If

            ' Every load makes two name lookups for each column. The cost grows with the number of
            ' columns, not with how many are NULL.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleReturnValue"))) Then
                m_SaleReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("SaleReturnValue")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleReturnVAT"))) Then
                m_SaleReturnVAT = CType(Reader.GetValue(Reader.GetOrdinal("SaleReturnVAT")), Double)
            End If

            ' Copied as read. With SaleQuantity 10 and SaleReturnQuantity 2 in the same row, this
            ' member takes the SaleQuantityWithoutReturn column's own value, whatever it is.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleQuantityWithoutReturn"))) Then
                m_SaleQuantityWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("SaleQuantityWithoutReturn")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleValueWithoutReturn"))) Then
                m_SaleValueWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("SaleValueWithoutReturn")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleVATWithoutReturn"))) Then
                m_SaleVATWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("SaleVATWithoutReturn")), Double)
            End If

            ' An adjustment column holding -4 arrives as -4.0. The sign is kept and nothing clamps
            ' it.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AdjustmentQuantity"))) Then
                m_AdjustmentQuantity = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentQuantity")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("AdjustmentValue"))) Then
                m_AdjustmentValue = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentValue")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("AdjustmentVAT"))) Then
                m_AdjustmentVAT = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentVAT")), Double)
            End If

            ' Read independently of DCTemporaryStock and TemporaryStockValue further down. A NULL
            ' in one does not affect the others.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock"))) Then
                m_TemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("TemporaryStock")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransferInQuantity"))) Then
                m_TransferInQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TransferInQuantity")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransferInValue"))) Then
                m_TransferInValue = CType(Reader.GetValue(Reader.GetOrdinal("TransferInValue")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransferInVAT"))) Then
                m_TransferInVAT = CType(Reader.GetValue(Reader.GetOrdinal("TransferInVAT")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransferOutQuantity"))) Then
                m_TransferOutQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TransferOutQuantity")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransferOutValue"))) Then
                m_TransferOutValue = CType(Reader.GetValue(Reader.GetOrdinal("TransferOutValue")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransferOutVAT"))) Then
                m_TransferOutVAT = CType(Reader.GetValue(Reader.GetOrdinal("TransferOutVAT")), Double)
            End If

            ' Read separately from OpeningDiscountStock, DiscountStockPurchase and
            ' DiscountStockSales, which come later in the same pass.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DiscountStock"))) Then
                m_DiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStock")), Double)
            End If

            ' The SalesDC columns are read in quantity, value, VAT order. An exception on the
            ' value column leaves the quantity already updated.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCIssuedQuantity"))) Then
                m_SalesDCIssuedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCIssuedQuantity")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCIssuedValue"))) Then
                m_SalesDCIssuedValue = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCIssuedValue")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCIssuedVAT"))) Then
                m_SalesDCIssuedVAT = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCIssuedVAT")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCReceivedQuantity"))) Then
                m_SalesDCReceivedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCReceivedQuantity")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCReceivedValue"))) Then
                m_SalesDCReceivedValue = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCReceivedValue")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCReceivedVAT"))) Then
                m_SalesDCReceivedVAT = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCReceivedVAT")), Double)
            End If

            ' The DC columns are distinct from the SalesDC ones above, and a missing
            ' DCIssuedQuantity column throws even if the SalesDC columns exist.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCIssuedQuantity"))) Then
                m_DCIssuedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("DCIssuedQuantity")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCIssuedValue"))) Then
                m_DCIssuedValue = CType(Reader.GetValue(Reader.GetOrdinal("DCIssuedValue")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCIssuedVAT"))) Then
                m_DCIssuedVAT = CType(Reader.GetValue(Reader.GetOrdinal("DCIssuedVAT")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCReceivedQuantity"))) Then
                m_DCReceivedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("DCReceivedQuantity")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCReceivedValue"))) Then
                m_DCReceivedValue = CType(Reader.GetValue(Reader.GetOrdinal("DCReceivedValue")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCReceivedVAT"))) Then
                m_DCReceivedVAT = CType(Reader.GetValue(Reader.GetOrdinal("DCReceivedVAT")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock"))) Then
                m_DCTemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock")), Double)
            End If

            ' PendingPOCount is an Integer column, so the NULL test here also avoids converting
            ' DBNull.Value to Integer, which would throw.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PendingPOCount"))) Then
                ' Same Integer narrowing as ProductCode: a fractional count is rounded and an
                ' out-of-range one throws, instead of being stored as read.
                m_PendingPOCount = CType(Reader.GetValue(Reader.GetOrdinal("PendingPOCount")), Integer)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("PendingPOQuantity"))) Then
                m_PendingPOQuantity = CType(Reader.GetValue(Reader.GetOrdinal("PendingPOQuantity")), Double)
            End If

            ' A text column holding a date is parsed by VB conversion rules. Text that is not a
            ' date throws InvalidCastException.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastBillDate"))) Then
                ' For the Last…Date columns, a NULL leaves Date.MinValue on a new object. Here
                ' that cannot be told apart from a minimum date actually stored in the column.
                m_LastBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastBillDate")), Date)
            End If

            ' A numeric column read here comes back as its text, so 1005 becomes "1005".
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber"))) Then
                ' For the Last…Number columns, a NULL leaves Nothing on a new object, while an
                ' empty column value arrives as an empty string. Callers that test for "no number"
                ' must handle both.
                m_LastBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBillNumber")), String)
            End If

            ' The Last…Date and Last…Number columns are read as alternating pairs, and a NULL in
            ' one member of a pair does not stop the other from loading.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesReturnDate"))) Then
                m_LastSalesReturnDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesReturnDate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesReturnNumber"))) Then
                m_LastSalesReturnNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesReturnNumber")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastGRNDate"))) Then
                m_LastGRNDate = CType(Reader.GetValue(Reader.GetOrdinal("LastGRNDate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastGRNNumber"))) Then
                m_LastGRNNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastGRNNumber")), String)
            End If

            ' The date keeps any time of day stored in the column, just as MonthOfStatistics does.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastPurchaseReturnDate"))) Then
                m_LastPurchaseReturnDate = CType(Reader.GetValue(Reader.GetOrdinal("LastPurchaseReturnDate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastPurchaseReturnNumber"))) Then
                m_LastPurchaseReturnNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastPurchaseReturnNumber")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastAdjustmentDate"))) Then
                m_LastAdjustmentDate = CType(Reader.GetValue(Reader.GetOrdinal("LastAdjustmentDate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastAdjustmentNumber"))) Then
                m_LastAdjustmentNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastAdjustmentNumber")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastTransferInDate"))) Then
                m_LastTransferInDate = CType(Reader.GetValue(Reader.GetOrdinal("LastTransferInDate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastTransferInNumber"))) Then
                m_LastTransferInNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastTransferInNumber")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastTransferOutDate"))) Then
                m_LastTransferOutDate = CType(Reader.GetValue(Reader.GetOrdinal("LastTransferOutDate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastTransferOutNumber"))) Then
                m_LastTransferOutNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastTransferOutNumber")), String)
            End If

            ' The DC issue pair is read here. The SalesDC issue pair follows much later and does
            ' not overwrite it.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastDCIssuedDate"))) Then
                m_LastDCIssuedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastDCIssuedDate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastDCIssuedNumber"))) Then
                m_LastDCIssuedNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastDCIssuedNumber")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastDCReceivedDate"))) Then
                m_LastDCReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastDCReceivedDate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastDCReceivedNumber"))) Then
                m_LastDCReceivedNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastDCReceivedNumber")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastPODate"))) Then
                m_LastPODate = CType(Reader.GetValue(Reader.GetOrdinal("LastPODate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastPONumber"))) Then
                m_LastPONumber = CType(Reader.GetValue(Reader.GetOrdinal("LastPONumber")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("ReplacementQty"))) Then
                m_ReplacementQty = CType(Reader.GetValue(Reader.GetOrdinal("ReplacementQty")), Double)
            End If

            ' The stored column is copied directly. Nothing here adds the purchase, transfer or
            ' sale figures read above to produce it.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("StockInHand"))) Then
                m_StockInHand = CType(Reader.GetValue(Reader.GetOrdinal("StockInHand")), Double)
            End If

            ' The six stock value and VAT columns are read one by one, each with its own NULL
            ' test.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("StockValueAtCostPrice"))) Then
                m_StockValueAtCostPrice = CType(Reader.GetValue(Reader.GetOrdinal("StockValueAtCostPrice")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("StockVATAtCostPrice"))) Then
                m_StockVATAtCostPrice = CType(Reader.GetValue(Reader.GetOrdinal("StockVATAtCostPrice")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("StockValueAtSalePrice"))) Then
                m_StockValueAtSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("StockValueAtSalePrice")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("StockVATAtSalePrice"))) Then
                m_StockVATAtSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("StockVATAtSalePrice")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("StockValueAtPurchasePrice"))) Then
                m_StockValueAtPurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("StockValueAtPurchasePrice")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("StockVATAtPurchasePrice"))) Then
                m_StockVATAtPurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("StockVATAtPurchasePrice")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleTransactionCount"))) Then
                ' Both transaction counts narrow to Integer the same way. A provider returning a
                ' 64-bit count above Int32.MaxValue throws OverflowException here.
                m_SaleTransactionCount = CType(Reader.GetValue(Reader.GetOrdinal("SaleTransactionCount")), Integer)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseTransactionCount"))) Then
                ' Same narrowing as SaleTransactionCount; a fractional value is rounded half to
                ' even before it is stored.
                m_PurchaseTransactionCount = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTransactionCount")), Integer)
            End If

            ' The four free-stock columns are copied as stored, with no sum taken among them.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningFreeStock"))) Then
                m_OpeningFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("OpeningFreeStock")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("FreeStockReceivedOnPurchase"))) Then
                m_FreeStockReceivedOnPurchase = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockReceivedOnPurchase")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("FreeStockIssuedOnSale"))) Then
                m_FreeStockIssuedOnSale = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockIssuedOnSale")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("FreeStockInHand"))) Then
                m_FreeStockInHand = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockInHand")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("StockIssued"))) Then
                m_StockIssued = CType(Reader.GetValue(Reader.GetOrdinal("StockIssued")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("Receipt"))) Then
                m_Receipt = CType(Reader.GetValue(Reader.GetOrdinal("Receipt")), Double)
            End If

            ' The SalesDC Last…Date and Last…Number pairs come late in the read order, so a
            ' failure earlier in the pass leaves them at their old values.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesDCReceivedDate"))) Then
                m_LastSalesDCReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesDCReceivedDate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesDCReceivedNumber"))) Then
                m_LastSalesDCReceivedNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesDCReceivedNumber")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesDCIssuedDate"))) Then
                m_LastSalesDCIssuedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesDCIssuedDate")), Date)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesDCIssuedNumber"))) Then
                m_LastSalesDCIssuedNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesDCIssuedNumber")), String)
            End If

            ' The three discount-stock columns are read together here, apart from DiscountStock
            ' further up.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningDiscountStock"))) Then
                m_OpeningDiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("OpeningDiscountStock")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("DiscountStockPurchase"))) Then
                m_DiscountStockPurchase = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockPurchase")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("DiscountStockSales"))) Then
                m_DiscountStockSales = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockSales")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("VanStockReceived"))) Then
                m_VanStockReceived = CType(Reader.GetValue(Reader.GetOrdinal("VanStockReceived")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("VanStockIssued"))) Then
                m_VanStockIssued = CType(Reader.GetValue(Reader.GetOrdinal("VanStockIssued")), Double)
            End If

            ' Read separately from OpeningStockValue and OpeningStockVAT near the top of the
            ' method.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningStockValueAtPurchase"))) Then
                m_OpeningStockValueAtPurchase = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStockValueAtPurchase")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningStockVATAtPurchase"))) Then
                m_OpeningStockVATAtPurchase = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStockVATAtPurchase")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("CostOfSales"))) Then
                m_CostOfSales = CType(Reader.GetValue(Reader.GetOrdinal("CostOfSales")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("PendingTransitQty"))) Then
                m_PendingTransitQty = CType(Reader.GetValue(Reader.GetOrdinal("PendingTransitQty")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("TempFreeStock"))) Then
                m_TempFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("TempFreeStock")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("TempDisStock"))) Then
                m_TempDisStock = CType(Reader.GetValue(Reader.GetOrdinal("TempDisStock")), Double)
            End If

            ' The last column read. When it returns, the object holds the row's non-NULL values,
            ' and this method has added no dirty marks.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TemporaryStockValue"))) Then
                m_TemporaryStockValue = CType(Reader.GetValue(Reader.GetOrdinal("TemporaryStockValue")), Double)
            End If

        Catch ex As Exception
            ' Rethrows the caught exception object. A missing column reaches the caller as
            ' IndexOutOfRangeException and a failed conversion as InvalidCastException or
            ' OverflowException.
            Throw ex
        End Try
    End Sub

#End Region

End Class
