Imports Fennoren.ProxyManagement.Win
Imports System.Management


''' <summary>
''' This is the abstract base for one SupplierAckDetail row; a derived class supplies the concrete
''' type. Each column has an m_ backing field and a property that guards access, records the change
''' and queues its value for saving.
''' </summary>
<Serializable()> Public MustInherit Class GenericSupplierAckDetail
Inherits Fennoren.GenericWrapper
#Region "Field Members"
        ''' <summary>
        ''' Every m_ field is Private, so a derived class can change a column only in two ways:
        ''' through its public property, which records the change, or through
        ''' SetFieldValuesToFieldMembers, which records nothing.
        ''' </summary>
        Private m_SupplierCode As String
        Private m_SeriesTransId As Integer
        Private m_SeriesName As String
        ''' <summary>
        ''' m_TransNo is a String and m_AckNumber is an Integer. The loader therefore turns a
        ''' numeric TransNo column into its text, and a numeric-looking text AckNumber column such
        ''' as "12" into the number 12.
        ''' </summary>
        Private m_TransNo As String
        Private m_AckNumber As Integer
        ''' <summary>
        ''' m_AckDate, m_AckTime, m_ExpiryDate and the two claim dates start as Date.MinValue. That
        ''' value can mean a NULL column, no row loaded yet, or an explicit assignment of MinValue,
        ''' and nothing here tells these apart.
        ''' </summary>
        Private m_AckDate As Date
        Private m_AckTime As Date
        Private m_ProductCode As Integer
        Private m_BatchCode As Integer
        Private m_BatchDescription As String
        Private m_ExpiryDate As Date
        ''' <summary>
        ''' The Double fields take amounts, rates and quantities exactly as assigned. No setter
        ''' rounds them, and no field in this class is computed from any other field.
        ''' </summary>
        Private m_Quantity As Double
        Private m_FreeQty As Double
        Private m_Rate As Double
        Private m_DiscPer As Double
        Private m_DiscAmount As Double
        Private m_OverallDiscount As Double
        Private m_GrossAmount As Double
        Private m_VatAmount As Double
        Private m_TotalAmount As Double
        Private m_Mrp As Double
        Private m_SalePrice As Double
        Private m_SaleUnit As Double
        Private m_PurchaseTaxCode As Integer
        Private m_OverallDiscValue As Double
        ''' <summary>
        ''' m_BatchType and m_RateMode are the only Byte fields. They alone are limited to 0 through
        ''' 255, both when a row is loaded and when a value is assigned.
        ''' </summary>
        Private m_BatchType As Byte
        Private m_RateMode As Byte
        Private m_LessPercentage As Double
        Private m_AcceptedQty As Double
        Private m_RejectedQty As Double
        ''' <summary>
        ''' m_TerminalNumber, like m_AckMode further down, is an Integer with no range check
        ''' anywhere in this class, so zero and negative values are kept.
        ''' </summary>
        Private m_TerminalNumber As Integer
        Private m_Remarks As String
        Private m_AckMode As Integer
        Private m_PurchasePrice As Double
        Private m_SalesTaxCode As Integer
        Private m_GenBatchCode As Integer
        Private m_FSF As Double
        Private m_PurchaseUnit As Double
        Private m_ItemCost As Double
        Private m_ClaimFromDate As Date
        Private m_ClaimTodate As Date
        ''' <summary>
        ''' m_ID is handled like every other column. The loader fills it and its setter marks it
        ''' dirty, and nothing in this class uses it as a key or keeps it out of the change
        ''' tracking.
        ''' </summary>
        Private m_ID As Integer
        Private m_RejectedGenBatchCode As Integer
        ''' <summary>
        ''' m_PendingQty is the last column the loader reads. If an earlier column fails to load,
        ''' this field keeps whatever it held before the call.
        ''' </summary>
        Private m_PendingQty As Double
#End Region

        ''' <summary>
        ''' Every property below follows this pattern. Reading or writing while IsAffected is True
        ''' throws NoCurrentSupplierAckDetailException, so the record must be current before any
        ''' access, including a plain read.
        ''' </summary>
        Public Property SupplierCode() As String
            Get
                ' Only IsAffected is consulted. The value returned is whatever m_SupplierCode
                ' holds, which is Nothing if the column was NULL on load and nothing has been
                ' assigned since.
                If IsAffected = False Then
                    Return m_SupplierCode
                Else
                    ' The exception is created without arguments, so it does not name the property
                    ' that was read. Every getter and setter below throws it the same way.
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As String)
                ' The IsAffected test comes before the expression test. When both would fail, the
                ' caller gets NoCurrentSupplierAckDetailException rather than
                ' ExpressionFoundException.
                If IsAffected = False Then
                    ' A field can carry a plain value or an expression, never both. If an
                    ' expression is already registered under @param_SupplierCode, the setter
                    ' throws before anything is written, and the field, DirtyFields and
                    ' AssignmentParams stay as they were.
                    If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                        ' ExpressionFoundException is given the bare column name, while the key
                        ' tested above carries the @param_ prefix. Renaming a column means
                        ' changing both spellings, plus the DirtyFields key and the reader lookup,
                        ' in step.
                        Throw New ExpressionFoundException("SupplierCode")
                    End If
                    m_SupplierCode = Value
                    ' DirtyFields is keyed by field name, so setting the same property twice
                    ' leaves a single entry. The key and the value are both the column name.
                    DirtyFields("SupplierCode") = "SupplierCode"
                    ' The value is stored under its @param_ name, and a later set overwrites it,
                    ' so only the last assigned value is kept. Nothing is compared first, so
                    ' assigning the value a field already holds still marks it dirty.
                    AssignmentParams("@param_SupplierCode") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' SeriesTransId is an Integer column. A value assigned here is stored as given with no
        ''' range or sign check, so 0 and negative numbers are kept and queued like any other.
        ''' </summary>
        Public Property SeriesTransId() As Integer
            Get
                If IsAffected = False Then
                    Return m_SeriesTransId
                Else
                    ' A failed read changes nothing, so the caller can catch this exception and
                    ' retry the read once the record is current again.
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    ' The test only asks whether the key exists. It never looks at the expression
                    ' or at Value, so every assignment is refused while the key is present, even
                    ' one that matches what the expression would produce.
                    If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                        Throw New ExpressionFoundException("SeriesTransId")
                    End If
                    m_SeriesTransId = Value
                    ' DirtyFields, AssignmentParams and ExpressionParams are shared by all
                    ' properties of the instance. An exception from a later setter does not undo
                    ' what this setter has already recorded.
                    DirtyFields("SeriesTransId") = "SeriesTransId"
                    AssignmentParams("@param_SeriesTransId") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' SeriesName is a String column. Both Nothing and an empty string are accepted, and
        ''' neither is trimmed or length-checked before it is recorded.
        ''' </summary>
        Public Property SeriesName() As String
            Get
                If IsAffected = False Then
                    Return m_SeriesName
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As String)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_SeriesName") Then
                        Throw New ExpressionFoundException("SeriesName")
                    End If
                    ' Because Value is not checked, assigning Nothing clears m_SeriesName, and
                    ' Nothing is also what gets recorded under @param_SeriesName.
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' TransNo is held as text even when the stored column is numeric. For example, a stored
        ''' 1045 reads back as the string "1045".
        ''' </summary>
        Public Property TransNo() As String
            Get
                If IsAffected = False Then
                    Return m_TransNo
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As String)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_TransNo") Then
                        Throw New ExpressionFoundException("TransNo")
                    End If
                    m_TransNo = Value
                    DirtyFields("TransNo") = "TransNo"
                    AssignmentParams("@param_TransNo") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' AckNumber is an Integer column. DeleteAll with a Condition such as "AckNumber = 12"
        ''' matches the stored column, not this property, so an unsaved change to AckNumber does not
        ''' affect which rows are deleted.
        ''' </summary>
        Public Property AckNumber() As Integer
            Get
                If IsAffected = False Then
                    Return m_AckNumber
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_AckNumber") Then
                        Throw New ExpressionFoundException("AckNumber")
                    End If
                    m_AckNumber = Value
                    ' The key is the property name without the @param_ prefix, which is how
                    ' DirtyFields differs from AssignmentParams on the line after.
                    DirtyFields("AckNumber") = "AckNumber"
                    AssignmentParams("@param_AckNumber") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' AckDate and AckTime are separate Date fields. Neither setter trims the date or time
        ''' part, so each keeps exactly what it was given.
        ''' </summary>
        Public Property AckDate() As Date
            Get
                If IsAffected = False Then
                    Return m_AckDate
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Date)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_AckDate") Then
                        Throw New ExpressionFoundException("AckDate")
                    End If
                    m_AckDate = Value
                    DirtyFields("AckDate") = "AckDate"
                    AssignmentParams("@param_AckDate") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' AckTime is loaded with whatever date part the column returns along with its time.
        ''' Nothing here replaces that date part with the value of AckDate.
        ''' </summary>
        Public Property AckTime() As Date
            Get
                If IsAffected = False Then
                    Return m_AckTime
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Date)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_AckTime") Then
                        Throw New ExpressionFoundException("AckTime")
                    End If
                    m_AckTime = Value
                    DirtyFields("AckTime") = "AckTime"
                    AssignmentParams("@param_AckTime") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' ProductCode is an Integer column with no lookup or existence check in this class. Any
        ''' Integer, including 0, is accepted and queued.
        ''' </summary>
        Public Property ProductCode() As Integer
            Get
                If IsAffected = False Then
                    Return m_ProductCode
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_ProductCode") Then
                        Throw New ExpressionFoundException("ProductCode")
                    End If
                    m_ProductCode = Value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' BatchCode, GenBatchCode and RejectedGenBatchCode are three independent Integer columns.
        ''' Setting one never changes the other two.
        ''' </summary>
        Public Property BatchCode() As Integer
            Get
                If IsAffected = False Then
                    Return m_BatchCode
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_BatchCode") Then
                        Throw New ExpressionFoundException("BatchCode")
                    End If
                    m_BatchCode = Value
                    DirtyFields("BatchCode") = "BatchCode"
                    AssignmentParams("@param_BatchCode") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' BatchDescription is not tied to BatchCode in this class, so changing either one leaves
        ''' the other as it was.
        ''' </summary>
        Public Property BatchDescription() As String
            Get
                If IsAffected = False Then
                    Return m_BatchDescription
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As String)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                        Throw New ExpressionFoundException("BatchDescription")
                    End If
                    m_BatchDescription = Value
                    DirtyFields("BatchDescription") = "BatchDescription"
                    AssignmentParams("@param_BatchDescription") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' ExpiryDate is not compared with AckDate or any other date. A past date, or
        ''' Date.MinValue, is accepted and queued.
        ''' </summary>
        Public Property ExpiryDate() As Date
            Get
                If IsAffected = False Then
                    Return m_ExpiryDate
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Date)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                        Throw New ExpressionFoundException("ExpiryDate")
                    End If
                    m_ExpiryDate = Value
                    DirtyFields("ExpiryDate") = "ExpiryDate"
                    AssignmentParams("@param_ExpiryDate") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        Public Property Quantity() As Double
            Get
                If IsAffected = False Then
                    Return m_Quantity
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_Quantity") Then
                        Throw New ExpressionFoundException("Quantity")
                    End If
                    m_Quantity = Value
                    DirtyFields("Quantity") = "Quantity"
                    AssignmentParams("@param_Quantity") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' FreeQty is a Double column kept apart from Quantity. No total of the two is stored or
        ''' checked here.
        ''' </summary>
        Public Property FreeQty() As Double
            Get
                If IsAffected = False Then
                    Return m_FreeQty
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_FreeQty") Then
                        Throw New ExpressionFoundException("FreeQty")
                    End If
                    m_FreeQty = Value
                    DirtyFields("FreeQty") = "FreeQty"
                    AssignmentParams("@param_FreeQty") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Rate is a Double column. Double.NaN or an infinity is not refused by this setter and is
        ''' queued like any other number.
        ''' </summary>
        Public Property Rate() As Double
            Get
                If IsAffected = False Then
                    Return m_Rate
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_Rate") Then
                        Throw New ExpressionFoundException("Rate")
                    End If
                    m_Rate = Value
                    DirtyFields("Rate") = "Rate"
                    AssignmentParams("@param_Rate") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' There is no range check on the percentage, so a value such as 150 or -5 is accepted and
        ''' saved as given.
        ''' </summary>
        Public Property DiscPer() As Double
            Get
                If IsAffected = False Then
                    Return m_DiscPer
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_DiscPer") Then
                        Throw New ExpressionFoundException("DiscPer")
                    End If
                    m_DiscPer = Value
                    DirtyFields("DiscPer") = "DiscPer"
                    AssignmentParams("@param_DiscPer") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is stored independently and is not derived from DiscPer, Rate or Quantity in this
        ''' class. Changing DiscPer leaves DiscAmount as it was.
        ''' </summary>
        Public Property DiscAmount() As Double
            Get
                If IsAffected = False Then
                    Return m_DiscAmount
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_DiscAmount") Then
                        Throw New ExpressionFoundException("DiscAmount")
                    End If
                    m_DiscAmount = Value
                    DirtyFields("DiscAmount") = "DiscAmount"
                    AssignmentParams("@param_DiscAmount") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' OverallDiscount and OverallDiscValue are two separate Double columns. Setting one never
        ''' updates the other.
        ''' </summary>
        Public Property OverallDiscount() As Double
            Get
                If IsAffected = False Then
                    Return m_OverallDiscount
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_OverallDiscount") Then
                        Throw New ExpressionFoundException("OverallDiscount")
                    End If
                    m_OverallDiscount = Value
                    DirtyFields("OverallDiscount") = "OverallDiscount"
                    AssignmentParams("@param_OverallDiscount") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' GrossAmount is stored as assigned. It is not recomputed when Quantity, Rate or any of
        ''' the discount fields change.
        ''' </summary>
        Public Property GrossAmount() As Double
            Get
                If IsAffected = False Then
                    Return m_GrossAmount
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_GrossAmount") Then
                        Throw New ExpressionFoundException("GrossAmount")
                    End If
                    m_GrossAmount = Value
                    DirtyFields("GrossAmount") = "GrossAmount"
                    AssignmentParams("@param_GrossAmount") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' VatAmount has no link to PurchaseTaxCode or SalesTaxCode in this class, so changing a
        ''' tax code leaves VatAmount as it was.
        ''' </summary>
        Public Property VatAmount() As Double
            Get
                If IsAffected = False Then
                    Return m_VatAmount
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_VatAmount") Then
                        Throw New ExpressionFoundException("VatAmount")
                    End If
                    m_VatAmount = Value
                    DirtyFields("VatAmount") = "VatAmount"
                    AssignmentParams("@param_VatAmount") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is not computed from GrossAmount and VatAmount here. Whatever is assigned is the
        ''' value that gets saved.
        ''' </summary>
        Public Property TotalAmount() As Double
            Get
                If IsAffected = False Then
                    Return m_TotalAmount
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_TotalAmount") Then
                        Throw New ExpressionFoundException("TotalAmount")
                    End If
                    m_TotalAmount = Value
                    DirtyFields("TotalAmount") = "TotalAmount"
                    AssignmentParams("@param_TotalAmount") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Mrp is stored as given, with no comparison against SalePrice or PurchasePrice.
        ''' </summary>
        Public Property Mrp() As Double
            Get
                If IsAffected = False Then
                    Return m_Mrp
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_Mrp") Then
                        Throw New ExpressionFoundException("Mrp")
                    End If
                    m_Mrp = Value
                    DirtyFields("Mrp") = "Mrp"
                    AssignmentParams("@param_Mrp") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' SalePrice accepts 0 and negative values, and queues them for saving like any other
        ''' amount.
        ''' </summary>
        Public Property SalePrice() As Double
            Get
                If IsAffected = False Then
                    Return m_SalePrice
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_SalePrice") Then
                        Throw New ExpressionFoundException("SalePrice")
                    End If
                    m_SalePrice = Value
                    DirtyFields("SalePrice") = "SalePrice"
                    AssignmentParams("@param_SalePrice") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' SaleUnit is a Double, not an Integer, so a fractional value such as 2.5 is kept as it
        ''' is.
        ''' </summary>
        Public Property SaleUnit() As Double
            Get
                If IsAffected = False Then
                    Return m_SaleUnit
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                        Throw New ExpressionFoundException("SaleUnit")
                    End If
                    m_SaleUnit = Value
                    DirtyFields("SaleUnit") = "SaleUnit"
                    AssignmentParams("@param_SaleUnit") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' PurchaseTaxCode is independent of SalesTaxCode. The two codes are never compared or
        ''' copied here.
        ''' </summary>
        Public Property PurchaseTaxCode() As Integer
            Get
                If IsAffected = False Then
                    Return m_PurchaseTaxCode
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                        Throw New ExpressionFoundException("PurchaseTaxCode")
                    End If
                    m_PurchaseTaxCode = Value
                    DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    AssignmentParams("@param_PurchaseTaxCode") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        Public Property OverallDiscValue() As Double
            Get
                If IsAffected = False Then
                    Return m_OverallDiscValue
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_OverallDiscValue") Then
                        Throw New ExpressionFoundException("OverallDiscValue")
                    End If
                    m_OverallDiscValue = Value
                    DirtyFields("OverallDiscValue") = "OverallDiscValue"
                    AssignmentParams("@param_OverallDiscValue") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is a Byte, so only 0 to 255 can be held. The guards are the same as for
        ''' SupplierCode.
        ''' </summary>
        Public Property BatchType() As Byte
            Get
                If IsAffected = False Then
                    Return m_BatchType
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Byte)
                ' A wider number such as 300 fails its conversion to Byte with OverflowException
                ' before this setter body runs, so nothing is recorded.
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_BatchType") Then
                        Throw New ExpressionFoundException("BatchType")
                    End If
                    m_BatchType = Value
                    DirtyFields("BatchType") = "BatchType"
                    AssignmentParams("@param_BatchType") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is a Byte, limited to 0 to 255, and it uses the same guards as the other
        ''' properties.
        ''' </summary>
        Public Property RateMode() As Byte
            Get
                If IsAffected = False Then
                    Return m_RateMode
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Byte)
                ' Because Value is a Byte, a negative number can never reach this setter.
                ' Assigning 0 is accepted and marked dirty like any other value.
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_RateMode") Then
                        Throw New ExpressionFoundException("RateMode")
                    End If
                    m_RateMode = Value
                    DirtyFields("RateMode") = "RateMode"
                    AssignmentParams("@param_RateMode") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' LessPercentage has no range check, so values above 100 or below 0 are stored as given.
        ''' It is not applied to Rate or to any amount in this class.
        ''' </summary>
        Public Property LessPercentage() As Double
            Get
                If IsAffected = False Then
                    Return m_LessPercentage
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_LessPercentage") Then
                        Throw New ExpressionFoundException("LessPercentage")
                    End If
                    m_LessPercentage = Value
                    DirtyFields("LessPercentage") = "LessPercentage"
                    AssignmentParams("@param_LessPercentage") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' No quantity field is checked against another. For example, 10 accepted plus 5 rejected
        ''' against a Quantity of 12 is stored as given, and the same holds for RejectedQty and
        ''' PendingQty.
        ''' </summary>
        Public Property AcceptedQty() As Double
            Get
                If IsAffected = False Then
                    Return m_AcceptedQty
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_AcceptedQty") Then
                        Throw New ExpressionFoundException("AcceptedQty")
                    End If
                    m_AcceptedQty = Value
                    DirtyFields("AcceptedQty") = "AcceptedQty"
                    AssignmentParams("@param_AcceptedQty") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Setting RejectedQty does not change AcceptedQty or PendingQty. Each quantity is recorded
        ''' only when its own setter runs.
        ''' </summary>
        Public Property RejectedQty() As Double
            Get
                If IsAffected = False Then
                    Return m_RejectedQty
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_RejectedQty") Then
                        Throw New ExpressionFoundException("RejectedQty")
                    End If
                    m_RejectedQty = Value
                    DirtyFields("RejectedQty") = "RejectedQty"
                    AssignmentParams("@param_RejectedQty") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' TerminalNumber is filled only by the caller or by the loader. Nothing in this class sets
        ''' it automatically.
        ''' </summary>
        Public Property TerminalNumber() As Integer
            Get
                If IsAffected = False Then
                    Return m_TerminalNumber
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                        Throw New ExpressionFoundException("TerminalNumber")
                    End If
                    m_TerminalNumber = Value
                    DirtyFields("TerminalNumber") = "TerminalNumber"
                    AssignmentParams("@param_TerminalNumber") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' There is no length check here. Nothing is accepted and is recorded as the parameter
        ''' value like any other string.
        ''' </summary>
        Public Property Remarks() As String
            Get
                If IsAffected = False Then
                    Return m_Remarks
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As String)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_Remarks") Then
                        Throw New ExpressionFoundException("Remarks")
                    End If
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' AckMode is an Integer, unlike BatchType and RateMode, so it is not limited to 0 through
        ''' 255.
        ''' </summary>
        Public Property AckMode() As Integer
            Get
                If IsAffected = False Then
                    Return m_AckMode
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_AckMode") Then
                        Throw New ExpressionFoundException("AckMode")
                    End If
                    m_AckMode = Value
                    DirtyFields("AckMode") = "AckMode"
                    AssignmentParams("@param_AckMode") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' PurchasePrice is kept apart from Rate and ItemCost. None of the three is derived from
        ''' another here.
        ''' </summary>
        Public Property PurchasePrice() As Double
            Get
                If IsAffected = False Then
                    Return m_PurchasePrice
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                        Throw New ExpressionFoundException("PurchasePrice")
                    End If
                    m_PurchasePrice = Value
                    DirtyFields("PurchasePrice") = "PurchasePrice"
                    AssignmentParams("@param_PurchasePrice") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' SalesTaxCode is an Integer column. A value of 0 is stored and queued like any other
        ''' code.
        ''' </summary>
        Public Property SalesTaxCode() As Integer
            Get
                If IsAffected = False Then
                    Return m_SalesTaxCode
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                        Throw New ExpressionFoundException("SalesTaxCode")
                    End If
                    m_SalesTaxCode = Value
                    DirtyFields("SalesTaxCode") = "SalesTaxCode"
                    AssignmentParams("@param_SalesTaxCode") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' GenBatchCode is an Integer column. A stored value is read on its own NULL test,
        ''' independent of BatchCode.
        ''' </summary>
        Public Property GenBatchCode() As Integer
            Get
                If IsAffected = False Then
                    Return m_GenBatchCode
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_GenBatchCode") Then
                        Throw New ExpressionFoundException("GenBatchCode")
                    End If
                    m_GenBatchCode = Value
                    DirtyFields("GenBatchCode") = "GenBatchCode"
                    AssignmentParams("@param_GenBatchCode") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' FSF is a Double column with the same read and write guards as Quantity. No other
        ''' property in this class reads it or changes it.
        ''' </summary>
        Public Property FSF() As Double
            Get
                If IsAffected = False Then
                    Return m_FSF
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_FSF") Then
                        Throw New ExpressionFoundException("FSF")
                    End If
                    m_FSF = Value
                    DirtyFields("FSF") = "FSF"
                    AssignmentParams("@param_FSF") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' PurchaseUnit is a Double, so a fractional unit such as 0.5 is kept. It is not compared
        ''' with SaleUnit.
        ''' </summary>
        Public Property PurchaseUnit() As Double
            Get
                If IsAffected = False Then
                    Return m_PurchaseUnit
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                        Throw New ExpressionFoundException("PurchaseUnit")
                    End If
                    m_PurchaseUnit = Value
                    DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    AssignmentParams("@param_PurchaseUnit") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' ItemCost is stored as given. It is not computed from PurchasePrice, Rate or the
        ''' discounts in this class.
        ''' </summary>
        Public Property ItemCost() As Double
            Get
                If IsAffected = False Then
                    Return m_ItemCost
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_ItemCost") Then
                        Throw New ExpressionFoundException("ItemCost")
                    End If
                    m_ItemCost = Value
                    DirtyFields("ItemCost") = "ItemCost"
                    AssignmentParams("@param_ItemCost") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' ClaimFromDate and ClaimTodate are not checked against each other, so a from date later
        ''' than the to date is stored as given.
        ''' </summary>
        Public Property ClaimFromDate() As Date
            Get
                If IsAffected = False Then
                    Return m_ClaimFromDate
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Date)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_ClaimFromDate") Then
                        Throw New ExpressionFoundException("ClaimFromDate")
                    End If
                    m_ClaimFromDate = Value
                    DirtyFields("ClaimFromDate") = "ClaimFromDate"
                    AssignmentParams("@param_ClaimFromDate") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        Public Property ClaimTodate() As Date
            Get
                If IsAffected = False Then
                    Return m_ClaimTodate
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Date)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_ClaimTodate") Then
                        Throw New ExpressionFoundException("ClaimTodate")
                    End If
                    m_ClaimTodate = Value
                    DirtyFields("ClaimTodate") = "ClaimTodate"
                    AssignmentParams("@param_ClaimTodate") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        Public Property ID() As Integer
            Get
                If IsAffected = False Then
                    Return m_ID
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_ID") Then
                        Throw New ExpressionFoundException("ID")
                    End If
                    m_ID = Value
                    DirtyFields("ID") = "ID"
                    AssignmentParams("@param_ID") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' RejectedGenBatchCode is kept apart from GenBatchCode. The two values are never compared
        ''' or copied here.
        ''' </summary>
        Public Property RejectedGenBatchCode() As Integer
            Get
                If IsAffected = False Then
                    Return m_RejectedGenBatchCode
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_RejectedGenBatchCode") Then
                        Throw New ExpressionFoundException("RejectedGenBatchCode")
                    End If
                    m_RejectedGenBatchCode = Value
                    DirtyFields("RejectedGenBatchCode") = "RejectedGenBatchCode"
                    AssignmentParams("@param_RejectedGenBatchCode") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' PendingQty is not computed as Quantity minus AcceptedQty or RejectedQty, so it keeps its
        ''' value when those fields change.
        ''' </summary>
        Public Property PendingQty() As Double
            Get
                If IsAffected = False Then
                    Return m_PendingQty
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Get
            Set(ByVal Value As Double)
                If IsAffected = False Then
                    If ExpressionParams.ContainsKey("@param_PendingQty") Then
                        Throw New ExpressionFoundException("PendingQty")
                    End If
                    m_PendingQty = Value
                    DirtyFields("PendingQty") = "PendingQty"
                    AssignmentParams("@param_PendingQty") = Value
                Else
                    Throw New NoCurrentSupplierAckDetailException()
                End If
            End Set
        End Property


#Region "Constructor"

        ''' <summary>
        ''' This binds the record to SupplierAckDetail on the given connection, optionally inside
        ''' Transaction. Table is assigned only after MyBase.New returns, so whatever runs inside
        ''' the base constructor runs before Table holds this name.
        ''' </summary>
        Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            ' Connection and Transaction go to the base class unchanged. This class keeps no
            ' reference of its own to either one.
            MyBase.New(Connection, Transaction)
            ' This literal must match the table name written into both DeleteAll statements below,
            ' because those Shared functions never read Table.
            Table = "SupplierAckDetail"
        End Sub

        ''' <summary>
        ''' Condition and IsLockRequired are passed unchanged to the base constructor, which decides
        ''' what they select or lock. As in the other constructor, Table is set only after that
        ''' constructor has completed.
        ''' </summary>
        Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            ' IsLockRequired defaults to False, so a caller that leaves it out passes False down
            ' to the base constructor.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ' If the base constructor loads a row through SetFieldValuesToFieldMembers, a
            ' missing-column error raised there reports Table as it stood before this assignment.
            Table = "SupplierAckDetail"
        End Sub

#End Region



#Region "Utilities"

        ''' <summary>
        ''' This copies the row at the reader's current position into the m_ fields, so the reader
        ''' must already be on a row. All 44 columns must be present in the result set, even when
        ''' their value is NULL, because each one is looked up by name. Only the backing fields are
        ''' written. Loading marks nothing in DirtyFields and adds nothing to AssignmentParams.
        ''' </summary>
        Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            ' The columns are read one by one with no rollback. If one fails, the fields read
            ' before it keep their new values and the object is left partly loaded.
            Try
                ' A NULL column leaves its field untouched. The field keeps what it held before
                ' this call, or its type default on a fresh object: Nothing for strings, 0 for
                ' numbers, Date.MinValue for dates. Loading a second row into the same instance
                ' can therefore carry values over from the first wherever the second row is NULL.
                If (Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) = False) Then
                    ' Each column costs two GetOrdinal lookups by name, one for the NULL test and
                    ' one for the read. A column name that is absent fails on the first of the
                    ' two.
                    m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
                End If
                ' Columns are read in declaration order, not result-set order. Because each is
                ' found by name, the SELECT list may place them in any order.
                If (Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) = False) Then
                    ' A text column holding "15" converts to 15 here. Text that is not a number
                    ' raises InvalidCastException, which goes to the general handler below.
                    m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False) Then
                    ' An empty string is not NULL, so it replaces m_SeriesName. Only a database
                    ' NULL leaves the earlier value in place.
                    m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False) Then
                    ' CType to String on a non-string value uses its text form. A numeric TransNo
                    ' column holding 1045 therefore loads as "1045".
                    m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) = False) Then
                    ' Integer fields go through CType on an Object. A value that arrives as a
                    ' floating or decimal number is rounded to the nearest whole number, with ties
                    ' going to the even number: 2.5 becomes 2 and 3.5 becomes 4. A value outside
                    ' the Integer range throws OverflowException.
                    m_AckNumber = CType(Reader.GetValue(Reader.GetOrdinal("AckNumber")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("AckDate")) = False) Then
                    ' A DateTime from the reader is taken unchanged, time part included, so
                    ' AckDate can hold a time other than midnight if the column stores one.
                    m_AckDate = CType(Reader.GetValue(Reader.GetOrdinal("AckDate")), Date)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("AckTime")) = False) Then
                    ' A value that CType cannot turn into Date, such as a TimeSpan, raises
                    ' InvalidCastException. The general handler below closes the reader and passes
                    ' that exception on.
                    m_AckTime = CType(Reader.GetValue(Reader.GetOrdinal("AckTime")), Date)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) = False) Then
                    ' ProductCode follows the same whole-number conversion as AckNumber, so a
                    ' stored 7.5 loads as 8 and a stored 6.5 loads as 6.
                    m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) = False) Then
                    ' BatchCode has its own NULL test. A row with a BatchCode but a NULL
                    ' BatchDescription keeps whatever description the instance held before.
                    m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) = False) Then
                    m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) = False) Then
                    ' A NULL ExpiryDate leaves Date.MinValue on a fresh instance, and that reads
                    ' back as an ordinary Date rather than Nothing.
                    m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), Date)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("Quantity")) = False) Then
                    ' A Decimal column such as 12.345 becomes the nearest Double, so the loaded
                    ' Quantity can differ from the stored value in its last binary digits.
                    m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) = False) Then
                    ' A NULL FreeQty on a fresh instance reads back as 0, the same as a stored 0,
                    ' so the two cases look identical after loading.
                    m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("Rate")) = False) Then
                    ' An Integer column widens to Double without loss here; for example, 25 loads
                    ' as 25.0.
                    m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) = False) Then
                    m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) = False) Then
                    ' DiscAmount is loaded as stored. It is not recomputed from the DiscPer, Rate
                    ' or Quantity values read just before it.
                    m_DiscAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmount")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("OverallDiscount")) = False) Then
                    m_OverallDiscount = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscount")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) = False) Then
                    m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) = False) Then
                    m_VatAmount = CType(Reader.GetValue(Reader.GetOrdinal("VatAmount")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) = False) Then
                    ' TotalAmount is loaded as stored, even when it differs from the GrossAmount
                    ' and VatAmount read above it.
                    m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("Mrp")) = False) Then
                    m_Mrp = CType(Reader.GetValue(Reader.GetOrdinal("Mrp")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) = False) Then
                    m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) = False) Then
                    m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) = False) Then
                    ' PurchaseTaxCode goes through the same Integer conversion as the other codes.
                    ' A value that cannot be converted stops loading at this column, and the
                    ' columns after it keep their old values.
                    m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) = False) Then
                    m_OverallDiscValue = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscValue")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("BatchType")) = False) Then
                    ' Byte holds only 0 to 255. A stored 256, or any negative value, throws
                    ' OverflowException here, which the general handler below turns into closing
                    ' the reader and rethrowing.
                    m_BatchType = CType(Reader.GetValue(Reader.GetOrdinal("BatchType")), Byte)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("RateMode")) = False) Then
                    ' RateMode is converted the same way as BatchType. A stored 12.5 rounds to 12,
                    ' and 255.6 rounds to 256, which overflows the Byte.
                    m_RateMode = CType(Reader.GetValue(Reader.GetOrdinal("RateMode")), Byte)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) = False) Then
                    m_LessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("LessPercentage")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) = False) Then
                    ' AcceptedQty, RejectedQty and PendingQty each have their own NULL test. A row
                    ' can therefore refresh one quantity while the others keep earlier values.
                    m_AcceptedQty = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) = False) Then
                    m_RejectedQty = CType(Reader.GetValue(Reader.GetOrdinal("RejectedQty")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) = False) Then
                    m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False) Then
                    ' A long Remarks value loads whole; nothing in this method truncates or trims
                    ' it.
                    m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("AckMode")) = False) Then
                    ' AckMode, being an Integer, accepts stored values above 255 that would
                    ' overflow BatchType or RateMode.
                    m_AckMode = CType(Reader.GetValue(Reader.GetOrdinal("AckMode")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) = False) Then
                    m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) = False) Then
                    m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode")) = False) Then
                    ' GenBatchCode and RejectedGenBatchCode are loaded separately. Neither
                    ' conversion depends on the other's result.
                    m_GenBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("GenBatchCode")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("FSF")) = False) Then
                    m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) = False) Then
                    m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) = False) Then
                    m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("ClaimFromDate")) = False) Then
                    ' Each claim date is loaded on its own NULL test. A row with only
                    ' ClaimFromDate set leaves ClaimTodate at its earlier value.
                    m_ClaimFromDate = CType(Reader.GetValue(Reader.GetOrdinal("ClaimFromDate")), Date)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("ClaimTodate")) = False) Then
                    m_ClaimTodate = CType(Reader.GetValue(Reader.GetOrdinal("ClaimTodate")), Date)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("ID")) = False) Then
                    ' Loading ID, like every column here, leaves DirtyFields alone, so a freshly
                    ' loaded record has no pending ID change.
                    m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("RejectedGenBatchCode")) = False) Then
                    m_RejectedGenBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("RejectedGenBatchCode")), Integer)
                End If
                If (Reader.IsDBNull(Reader.GetOrdinal("PendingQty")) = False) Then
                    ' This is the last conversion. Reaching the end without an exception means
                    ' every non-NULL column converted into its field.
                    m_PendingQty = CType(Reader.GetValue(Reader.GetOrdinal("PendingQty")), Double)
                End If
            Catch IndexOutOfRangeExc As IndexOutOfRangeException
                ' GetOrdinal raises IndexOutOfRangeException when a column name is missing from
                ' the result set. The reader is closed first, so the caller cannot go on reading
                ' rows from it after this failure.
                Reader.Close()
                ' The original exception message becomes part of the new ApplicationException
                ' text, together with the current Table name.
                Throw New ApplicationException("The Field " & IndexOutOfRangeExc.Message & " does not exist in table " & Table)
            Catch Exc As Exception
                ' Any other failure, such as an invalid cast or an overflow in one of the CType
                ' calls above, also closes the reader before the exception is passed on.
                Reader.Close()
                ' The reader is already closed by this point. The caught exception object itself
                ' reaches the caller, so its type, for example OverflowException, stays visible to
                ' callers that catch it.
                Throw Exc
            End Try
        End Sub

#End Region

#Region "Base Class Abstract Function Implementation"

#Region "Delete Functions"

        ''' <summary>
        ''' This is Shared and needs no instance. The caller's Cmd is reused rather than copied: its
        ''' Connection, CommandText and Transaction are overwritten and keep those values after the
        ''' call returns.
        ''' </summary>
        Public Overloads Shared Function DeleteAll(ByVal Cmd As IDbCommand, _
                                                   ByVal Con As IDbConnection, _
                                                   Optional ByVal Trans As IDbTransaction = Nothing) As Integer
            ' Because the method is Shared, it cannot see Table or any instance's DirtyFields.
            ' Deleted rows are not reflected in any SupplierAckDetail objects already loaded.
            Try
                ' There is no WHERE clause here. This removes every row of SupplierAckDetail,
                ' across all suppliers and acknowledgements, not only the lines of one
                ' acknowledgement.
                Dim Commtext As String = "DELETE FROM SupplierAckDetail"
                ' Only Connection, CommandText and Transaction are set here. CommandType,
                ' CommandTimeout and any Parameters already on Cmd stay as the caller configured
                ' them.
                With Cmd
                    ' This method never opens or closes Con, so the caller owns the connection's
                    ' state before and after the delete.
                    .Connection = Con
                    ' The earlier CommandText on Cmd is replaced, and the caller must set it again
                    ' to reuse that text after this call.
                    .CommandText = Commtext
                    ' When Trans is Nothing, the command's Transaction is cleared. The delete then
                    ' runs outside any transaction the command carried before.
                    .Transaction = Trans
                End With
                ' This returns the number of rows the provider reports as affected. It is 0 when the
                ' table was already empty.
                Return Cmd.ExecuteNonQuery()
            Catch Exc As Exception
                ' The exception is thrown again with no cleanup. On failure Cmd still holds this
                ' DELETE text and the connection and transaction set above.
                Throw Exc
            End Try
        End Function

        ''' <summary>
        ''' Like the overload above, this overwrites Connection, CommandText and Transaction on the
        ''' caller's Cmd. It deletes only the rows that match Condition.
        ''' </summary>
        Public Overloads Shared Function DeleteAll(ByVal Condition As String, _
                                                    ByVal Cmd As IDbCommand, _
                                                    ByVal Con As IDbConnection, _
                                                    Optional ByVal Trans As IDbTransaction = Nothing) As Integer
            ' Condition is the only difference from the overload above. Both bind Cmd the same way
            ' and return the provider's affected-row count.
            Try
                ' Commtext is built fresh on each call, so nothing from an earlier Condition
                ' carries over into the next delete.
                Dim Commtext As String
                ' Condition is appended word for word as SQL text after WHERE, with no parameters
                ' or quoting. It must be a complete predicate in the database's own dialect. For
                ' example, "AckNumber = 12" removes only the lines of acknowledgement 12. If
                ' Condition is Nothing or empty, the statement ends at a bare WHERE.
                Commtext = "DELETE FROM SupplierAckDetail WHERE " & Condition
                ' Parameters already attached to Cmd stay attached. A Condition that names
                ' parameter placeholders depends on the caller having added matching parameters
                ' first.
                With Cmd
                    ' Con and Trans are assigned separately and are not checked against each other
                    ' here.
                    .Connection = Con
                    ' As in the overload above, this overwrites whatever statement Cmd held
                    ' before.
                    .CommandText = Commtext
                    .Transaction = Trans
                End With
                ' This returns the number of rows removed. If three lines matched Condition, it
                ' returns 3; if none matched, it returns 0 and nothing fails.
                Return Cmd.ExecuteNonQuery()
            Catch Exc As Exception
                ' A failure from ExecuteNonQuery, such as a syntax error from a malformed
                ' Condition, reaches the caller as the same exception object, and Cmd stays bound
                ' as set above.
                Throw Exc
            End Try
        End Function
#End Region

#End Region

End Class ' End Of Class Definition 'GenericSupplierAckDetail'
