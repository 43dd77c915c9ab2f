<Serializable()> Public MustInherit Class GenericMCustomerAckDetail
    Inherits GenericWrapper

#Region " Construltor "
    ''' <summary>
    ''' Builds an empty instance bound to the given connection and optional transaction. No row is
    ''' read here. Every field holds its type default until a property is set or
    ''' SetFieldValuesToFieldMembers runs.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection and Transaction are handed to the base unchanged. When the optional
        ' Transaction is omitted, the base receives Nothing for it.
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns. Any code in the base constructor body
        ' therefore runs before this table name is in place.
        MyBase.Table = "MCustomerAckDetail"
    End Sub


    ''' <summary>
    ''' Passes the condition, connection, transaction and lock flag straight to the base
    ''' constructor. IsLockRequired defaults to False, and Transaction defaults to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                        ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, _
                        Optional ByVal IsLockRequired As Boolean = False)

        ' Condition is passed on as the same String reference, and nothing in this class parses or
        ' checks it. Whatever the base constructor does with it happens before Table is assigned.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, the table name is set after the base constructor has fully
        ' run, so it cannot influence that call.
        MyBase.Table = "MCustomerAckDetail"
    End Sub


#End Region

#Region " Field Members and Properties "


    ''' <summary>
    ''' CustomerCode is Int32. A NULL in the database leaves it at 0 on a new instance,
    ''' indistinguishable from a stored 0.
    ''' </summary>
    Private m_CustomerCode As Int32
    Public Property CustomerCode() As Int32
        Get
            ' The getter refuses to return a value while IsAffected is True, even one loaded
            ' earlier. Callers must check state before reading, not catch the exception.
            If Not (MyBase.IsAffected) Then
                ' The getter returns the backing field directly. A value assigned through the
                ' setter is therefore visible at once, with no reload in between, and so is a
                ' value written by SetFieldValuesToFieldMembers.
                Return m_CustomerCode
            Else
                ' A new exception object is created on each failing access and given no arguments,
                ' so it does not say which property was being read.
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            ' The setter is blocked while IsAffected is True. In that case neither the field nor
            ' DirtyFields nor AssignmentParams changes.
            If Not (MyBase.IsAffected) Then
                ' A column that already has an entry in ExpressionParams cannot also receive a
                ' plain value. Both dictionaries use the same "@param_" plus column-name key.
                ' Renaming the key in one place but not the other silently drops this guard.
                If MyBase.ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    ' The exception carries the plain column name, not the "@param_" key, so a
                    ' handler can report "CustomerCode" directly.
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    ' The backing field is written before either dictionary entry. A getter call
                    ' that follows returns the new value even though nothing has been saved.
                    m_CustomerCode = Value
                    ' The DirtyFields key and value are both the exact column name. Any typo here
                    ' marks a column that does not exist, while the real column is left unsaved.
                    MyBase.DirtyFields("CustomerCode") = "CustomerCode"
                    ' The field is marked dirty even when the new value equals the current one.
                    ' Setting a property to its own value still queues that column for saving.
                    MyBase.AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_SeriesTransId As Int32
    ''' <summary>
    ''' SeriesTransId has the same Int32 rules as CustomerCode: no range check in the setter, and a
    ''' NULL column on a new instance reads as 0.
    ''' </summary>
    Public Property SeriesTransId() As Int32
        Get
            If Not (MyBase.IsAffected) Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not (MyBase.IsAffected) Then
                ' The guard tests only ExpressionParams. A column can be set as a plain value many
                ' times, and each later set overwrites the queued value under the same
                ' "@param_SeriesTransId" key.
                If MyBase.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = Value
                    MyBase.DirtyFields("SeriesTransId") = "SeriesTransId"
                    MyBase.AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_SeriesName As String
    ''' <summary>
    ''' SeriesName is a String, so the setter accepts Nothing and the empty string alike. Both are
    ''' queued in AssignmentParams exactly as given.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not (MyBase.IsAffected) Then
                Return m_SeriesName
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    MyBase.DirtyFields("SeriesName") = "SeriesName"
                    MyBase.AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_TransNo As String
    ''' <summary>
    ''' TransNo is stored as text, not as a number, so a value such as "0042" keeps its leading
    ''' zeros where an Int32 field would hold 42.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not (MyBase.IsAffected) Then
                Return m_TransNo
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    MyBase.DirtyFields("TransNo") = "TransNo"
                    MyBase.AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_AckNumber As Int32
    ''' <summary>
    ''' AckNumber takes any Int32, including 0 and negatives. No uniqueness or sequence check is
    ''' made here, so two instances can hold the same number.
    ''' </summary>
    Public Property AckNumber() As Int32
        Get
            If Not (MyBase.IsAffected) Then
                Return m_AckNumber
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_AckNumber") Then
                    Throw New ExpressionFoundException("AckNumber")
                Else
                    m_AckNumber = Value
                    MyBase.DirtyFields("AckNumber") = "AckNumber"
                    MyBase.AssignmentParams("@param_AckNumber") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' AckDate is a DateTime with no null state. A NULL column reads back as DateTime.MinValue on a
    ''' new instance, not as an absent date.
    ''' </summary>
    Private m_AckDate As DateTime
    ''' <summary>
    ''' AckDate and AckTime are independent fields. Setting one leaves the other and its
    ''' AssignmentParams entry untouched.
    ''' </summary>
    Public Property AckDate() As DateTime
        Get
            If Not (MyBase.IsAffected) Then
                Return m_AckDate
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_AckDate") Then
                    Throw New ExpressionFoundException("AckDate")
                Else
                    ' The setter stores the whole DateTime. A value such as 5 March 10:30 keeps
                    ' its 10:30 time part in AckDate, because nothing here truncates it to
                    ' midnight.
                    m_AckDate = Value
                    MyBase.DirtyFields("AckDate") = "AckDate"
                    MyBase.AssignmentParams("@param_AckDate") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' AckTime follows the same rule as AckDate. When the column is NULL, DateTime.MinValue is
    ''' kept.
    ''' </summary>
    Private m_AckTime As DateTime
    ''' <summary>
    ''' AckTime is a full DateTime. A caller that wants only the clock time reads its TimeOfDay,
    ''' since the date part is stored alongside it.
    ''' </summary>
    Public Property AckTime() As DateTime
        Get
            If Not (MyBase.IsAffected) Then
                Return m_AckTime
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_AckTime") Then
                    Throw New ExpressionFoundException("AckTime")
                Else
                    m_AckTime = Value
                    MyBase.DirtyFields("AckTime") = "AckTime"
                    MyBase.AssignmentParams("@param_AckTime") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_ProductCode As Int32
    ''' <summary>
    ''' ProductCode is an Int32 with no lookup or validation in this class. Any value, including 0,
    ''' is accepted and queued.
    ''' </summary>
    Public Property ProductCode() As Int32
        Get
            If Not (MyBase.IsAffected) Then
                Return m_ProductCode
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    MyBase.DirtyFields("ProductCode") = "ProductCode"
                    MyBase.AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_BatchCode As Int32
    ''' <summary>
    ''' BatchCode follows the same Int32 pattern as ProductCode, and nothing here checks that the
    ''' two codes belong together.
    ''' </summary>
    Public Property BatchCode() As Int32
        Get
            If Not (MyBase.IsAffected) Then
                Return m_BatchCode
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                Else
                    m_BatchCode = Value
                    MyBase.DirtyFields("BatchCode") = "BatchCode"
                    MyBase.AssignmentParams("@param_BatchCode") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_BatchDescription As String
    ''' <summary>
    ''' BatchDescription is free text. The setter applies no length limit, so any length reaches
    ''' AssignmentParams as given.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not (MyBase.IsAffected) Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    m_BatchDescription = Value
                    MyBase.DirtyFields("BatchDescription") = "BatchDescription"
                    MyBase.AssignmentParams("@param_BatchDescription") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' ExpiryDate has no null state either. A batch with no stored expiry shows DateTime.MinValue
    ''' on a new instance.
    ''' </summary>
    Private m_ExpiryDate As DateTime
    ''' <summary>
    ''' A test such as ExpiryDate = DateTime.MinValue cannot tell a missing expiry from an object
    ''' that was never loaded, because both leave the field at that default.
    ''' </summary>
    Public Property ExpiryDate() As DateTime
        Get
            If Not (MyBase.IsAffected) Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                Else
                    ' The setter does not compare ExpiryDate with AckDate or any other date, so an
                    ' expiry earlier than the acknowledgement is stored as given.
                    m_ExpiryDate = Value
                    MyBase.DirtyFields("ExpiryDate") = "ExpiryDate"
                    MyBase.AssignmentParams("@param_ExpiryDate") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Quantity is a Double, so fractional quantities are accepted. No range check is made, so zero
    ''' and negative values are stored as given.
    ''' </summary>
    Private m_Quantity As Double
    ''' <summary>
    ''' Quantity, FreeQty, AcceptedQty and RejectedQty are separate Double fields. Setting one never
    ''' adjusts another.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_Quantity
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                Else
                    m_Quantity = Value
                    MyBase.DirtyFields("Quantity") = "Quantity"
                    MyBase.AssignmentParams("@param_Quantity") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_FreeQty As Double
    ''' <summary>
    ''' FreeQty is kept apart from Quantity. A Quantity of 10 with a FreeQty of 2 stays 10 and 2,
    ''' and no total is derived here.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_FreeQty
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    m_FreeQty = Value
                    MyBase.DirtyFields("FreeQty") = "FreeQty"
                    MyBase.AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_Rate As Double
    ''' <summary>
    ''' Rate is a plain Double with no link to the amount fields. Changing Rate does not recompute
    ''' GrossAmount, DiscAmount or TotalAmount.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_Rate
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    m_Rate = Value
                    MyBase.DirtyFields("Rate") = "Rate"
                    MyBase.AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_DiscPer As Double
    ''' <summary>
    ''' DiscPer and DiscAmount are not kept in step. With Rate 100, setting DiscPer to 10 leaves
    ''' DiscAmount at whatever it held, not 10.
    ''' </summary>
    Public Property DiscPer() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_DiscPer
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_DiscPer") Then
                    Throw New ExpressionFoundException("DiscPer")
                Else
                    m_DiscPer = Value
                    MyBase.DirtyFields("DiscPer") = "DiscPer"
                    MyBase.AssignmentParams("@param_DiscPer") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_DiscAmount As Double
    ''' <summary>
    ''' DiscAmount accepts any Double, including a value larger than GrossAmount, because no
    ''' cross-field check is made.
    ''' </summary>
    Public Property DiscAmount() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_DiscAmount
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_DiscAmount") Then
                    Throw New ExpressionFoundException("DiscAmount")
                Else
                    m_DiscAmount = Value
                    MyBase.DirtyFields("DiscAmount") = "DiscAmount"
                    MyBase.AssignmentParams("@param_DiscAmount") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_OverAllDiscount As Double
    ''' <summary>
    ''' OverAllDiscount and OverallDiscValue are two distinct columns. Their DirtyFields keys differ
    ''' in spelling, so each must match its own column name exactly.
    ''' </summary>
    Public Property OverAllDiscount() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_OverAllDiscount
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_OverAllDiscount") Then
                    Throw New ExpressionFoundException("OverAllDiscount")
                Else
                    m_OverAllDiscount = Value
                    MyBase.DirtyFields("OverAllDiscount") = "OverAllDiscount"
                    MyBase.AssignmentParams("@param_OverAllDiscount") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_GrossAmount As Double
    ''' <summary>
    ''' GrossAmount, VatAmount and TotalAmount are set independently. Setting GrossAmount to 200 and
    ''' VatAmount to 10 leaves TotalAmount unchanged instead of making it 210.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_GrossAmount") Then
                    Throw New ExpressionFoundException("GrossAmount")
                Else
                    m_GrossAmount = Value
                    MyBase.DirtyFields("GrossAmount") = "GrossAmount"
                    MyBase.AssignmentParams("@param_GrossAmount") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_VatAmount As Double
    ''' <summary>
    ''' VatAmount is not derived from any tax code. PurchaseTaxCode and SalesTaxCode can change
    ''' without altering this value.
    ''' </summary>
    Public Property VatAmount() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_VatAmount
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_VatAmount") Then
                    Throw New ExpressionFoundException("VatAmount")
                Else
                    m_VatAmount = Value
                    MyBase.DirtyFields("VatAmount") = "VatAmount"
                    MyBase.AssignmentParams("@param_VatAmount") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_TotalAmount As Double
    ''' <summary>
    ''' TotalAmount is stored exactly as assigned. Any consistency with the other amounts depends on
    ''' the caller setting all of them.
    ''' </summary>
    Public Property TotalAmount() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_TotalAmount
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw New ExpressionFoundException("TotalAmount")
                Else
                    m_TotalAmount = Value
                    MyBase.DirtyFields("TotalAmount") = "TotalAmount"
                    MyBase.AssignmentParams("@param_TotalAmount") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_MRP As Double
    ''' <summary>
    ''' MRP is an ordinary Double column with no check against SalePrice, so a SalePrice above MRP
    ''' is accepted.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_MRP
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    MyBase.DirtyFields("MRP") = "MRP"
                    MyBase.AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_SalePrice As Double
    ''' <summary>
    ''' SalePrice and PurchasePrice are separate fields, and setting one never updates the other or
    ''' ItemCost.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_SalePrice
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    m_SalePrice = Value
                    MyBase.DirtyFields("SalePrice") = "SalePrice"
                    MyBase.AssignmentParams("@param_SalePrice") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_SaleUnit As Double
    ''' <summary>
    ''' SaleUnit is a Double, so fractional units such as 0.5 are accepted, and so are 0 and
    ''' negatives.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                Else
                    m_SaleUnit = Value
                    MyBase.DirtyFields("SaleUnit") = "SaleUnit"
                    MyBase.AssignmentParams("@param_SaleUnit") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_PurchaseTaxCode As Int32
    ''' <summary>
    ''' PurchaseTaxCode is an Int32 code with no lookup here. A value of 0 is indistinguishable from
    ''' an unloaded or NULL column.
    ''' </summary>
    Public Property PurchaseTaxCode() As Int32
        Get
            If Not (MyBase.IsAffected) Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                Else
                    m_PurchaseTaxCode = Value
                    MyBase.DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    MyBase.AssignmentParams("@param_PurchaseTaxCode") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_OverallDiscValue As Double
    Public Property OverallDiscValue() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_OverallDiscValue
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_OverallDiscValue") Then
                    Throw New ExpressionFoundException("OverallDiscValue")
                Else
                    m_OverallDiscValue = Value
                    MyBase.DirtyFields("OverallDiscValue") = "OverallDiscValue"
                    MyBase.AssignmentParams("@param_OverallDiscValue") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' BatchType is a Byte. A setter value is limited to 0 through 255 by the type itself, which
    ''' matches the range the loader accepts.
    ''' </summary>
    Private m_BatchType As Byte
    Public Property BatchType() As Byte
        Get
            If Not (MyBase.IsAffected) Then
                Return m_BatchType
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Byte)
            ' The parameter is typed Byte, so a caller passing an Integer such as 300 either fails
            ' to compile under Option Strict On or gets an OverflowException from the implicit
            ' conversion before this body runs.
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_BatchType") Then
                    Throw New ExpressionFoundException("BatchType")
                Else
                    m_BatchType = Value
                    MyBase.DirtyFields("BatchType") = "BatchType"
                    MyBase.AssignmentParams("@param_BatchType") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' RateMode is a Byte with the same 0 through 255 range as BatchType.
    ''' </summary>
    Private m_RateMode As Byte
    Public Property RateMode() As Byte
        Get
            If Not (MyBase.IsAffected) Then
                Return m_RateMode
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Byte)
            ' RateMode has the same Byte parameter as BatchType. Out-of-range Integer arguments
            ' fail at the conversion, before the IsAffected test.
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_RateMode") Then
                    Throw New ExpressionFoundException("RateMode")
                Else
                    m_RateMode = Value
                    MyBase.DirtyFields("RateMode") = "RateMode"
                    MyBase.AssignmentParams("@param_RateMode") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_LessPercentage As Double
    ''' <summary>
    ''' LessPercentage is not limited to 0 through 100. A value of 150 or -5 is stored and queued
    ''' unchanged.
    ''' </summary>
    Public Property LessPercentage() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_LessPercentage
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_LessPercentage") Then
                    Throw New ExpressionFoundException("LessPercentage")
                Else
                    m_LessPercentage = Value
                    MyBase.DirtyFields("LessPercentage") = "LessPercentage"
                    MyBase.AssignmentParams("@param_LessPercentage") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_AcceptedQty As Double
    ''' <summary>
    ''' AcceptedQty and RejectedQty are not checked against Quantity. Quantity 10, AcceptedQty 8 and
    ''' RejectedQty 5 are all accepted together.
    ''' </summary>
    Public Property AcceptedQty() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_AcceptedQty
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_AcceptedQty") Then
                    Throw New ExpressionFoundException("AcceptedQty")
                Else
                    m_AcceptedQty = Value
                    MyBase.DirtyFields("AcceptedQty") = "AcceptedQty"
                    MyBase.AssignmentParams("@param_AcceptedQty") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_RejectedQty As Double
    ''' <summary>
    ''' RejectedQty follows the same unchecked Double pattern. Negative or fractional values are
    ''' kept as given.
    ''' </summary>
    Public Property RejectedQty() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_RejectedQty
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_RejectedQty") Then
                    Throw New ExpressionFoundException("RejectedQty")
                Else
                    m_RejectedQty = Value
                    MyBase.DirtyFields("RejectedQty") = "RejectedQty"
                    MyBase.AssignmentParams("@param_RejectedQty") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_TerminalNumber As Int32
    ''' <summary>
    ''' TerminalNumber is an Int32 like the codes above, with no range or existence check in the
    ''' setter.
    ''' </summary>
    Public Property TerminalNumber() As Int32
        Get
            If Not (MyBase.IsAffected) Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else
                    m_TerminalNumber = Value
                    MyBase.DirtyFields("TerminalNumber") = "TerminalNumber"
                    MyBase.AssignmentParams("@param_TerminalNumber") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Remarks is a String and may be Nothing. The setter stores Nothing as-is, and Nothing is also
    ''' queued in AssignmentParams.
    ''' </summary>
    Private m_Remarks As String
    Public Property Remarks() As String
        Get
            If Not (MyBase.IsAffected) Then
                Return m_Remarks
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing still marks Remarks dirty and queues Nothing under
            ' "@param_Remarks", so clearing the text is recorded as a change.
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    MyBase.DirtyFields("Remarks") = "Remarks"
                    MyBase.AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_PurchasePrice As Double
    ''' <summary>
    ''' PurchasePrice, ItemCost and PurchaseUnit are independent Double fields. Setting one never
    ''' derives another.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    m_PurchasePrice = Value
                    MyBase.DirtyFields("PurchasePrice") = "PurchasePrice"
                    MyBase.AssignmentParams("@param_PurchasePrice") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_SalesTaxCode As Int32
    ''' <summary>
    ''' SalesTaxCode is the Int32 counterpart of PurchaseTaxCode, and the two are not compared with
    ''' each other.
    ''' </summary>
    Public Property SalesTaxCode() As Int32
        Get
            If Not (MyBase.IsAffected) Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                Else
                    m_SalesTaxCode = Value
                    MyBase.DirtyFields("SalesTaxCode") = "SalesTaxCode"
                    MyBase.AssignmentParams("@param_SalesTaxCode") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_Rid As Int32
    ''' <summary>
    ''' Rid goes through the same setter pattern as every other column. Setting it marks it dirty
    ''' and queues it in AssignmentParams like any data field.
    ''' </summary>
    Public Property Rid() As Int32
        Get
            If Not (MyBase.IsAffected) Then
                Return m_Rid
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_Rid") Then
                    Throw New ExpressionFoundException("Rid")
                Else
                    m_Rid = Value
                    MyBase.DirtyFields("Rid") = "Rid"
                    MyBase.AssignmentParams("@param_Rid") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_SaveTag As Int32
    ''' <summary>
    ''' SaveTag is a plain Int32. The setter neither increments nor checks it, so its value is
    ''' whatever the caller last assigned.
    ''' </summary>
    Public Property SaveTag() As Int32
        Get
            If Not (MyBase.IsAffected) Then
                Return m_SaveTag
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_SaveTag") Then
                    Throw New ExpressionFoundException("SaveTag")
                Else
                    m_SaveTag = Value
                    MyBase.DirtyFields("SaveTag") = "SaveTag"
                    MyBase.AssignmentParams("@param_SaveTag") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_UserName As String
    ''' <summary>
    ''' UserName is stored as given, including Nothing or an empty string, with no trimming.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not (MyBase.IsAffected) Then
                Return m_UserName
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    MyBase.DirtyFields("UserName") = "UserName"
                    MyBase.AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_SupplierCode As String
    ''' <summary>
    ''' SupplierCode is a String while CustomerCode is an Int32, so the two codes convert
    ''' differently. A numeric column value 42 loads here as the text "42".
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not (MyBase.IsAffected) Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    MyBase.DirtyFields("SupplierCode") = "SupplierCode"
                    MyBase.AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_FSF As Double
    ''' <summary>
    ''' FSF is a Double with the same unchecked setter rules as the other Double columns.
    ''' </summary>
    Public Property FSF() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_FSF
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                Else
                    m_FSF = Value
                    MyBase.DirtyFields("FSF") = "FSF"
                    MyBase.AssignmentParams("@param_FSF") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_ItemCost As Double
    ''' <summary>
    ''' ItemCost is not computed from PurchasePrice or any quantity. It holds exactly the last
    ''' assigned or loaded value.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_ItemCost
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                Else
                    m_ItemCost = Value
                    MyBase.DirtyFields("ItemCost") = "ItemCost"
                    MyBase.AssignmentParams("@param_ItemCost") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


    Private m_PurchaseUnit As Double
    ''' <summary>
    ''' PurchaseUnit is a Double like SaleUnit, and the two are not linked.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Not (MyBase.IsAffected) Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (MyBase.IsAffected) Then
                If MyBase.ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                Else
                    m_PurchaseUnit = Value
                    MyBase.DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    MyBase.AssignmentParams("@param_PurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentMCustomerAckDetailException
            End If
        End Set
    End Property


#End Region

#Region " Set Database values to Field Members "
    ''' <summary>
    ''' Copies one database row into the backing fields. It writes the m_ fields directly and skips
    ''' the property setters. As a result there is no IsAffected check here, nothing is added to
    ''' DirtyFields, and nothing is added to AssignmentParams. A freshly loaded object therefore
    ''' reports no changed fields until a property is set. A derived class that overrides this
    ''' method should call MyBase.SetFieldValuesToFieldMembers, or none of these columns will be
    ''' loaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Fields are read one at a time in the order below. If any read or conversion throws, the
        ' exception reaches the caller. Fields read before the failure already hold the new row's
        ' values. Fields after it keep whatever they held before. No rollback to the earlier state
        ' is attempted.
        Try
            ' Every column is looked up by name through GetOrdinal. The reader must expose each of
            ' these column names, or GetOrdinal throws and the load stops there. A NULL column is
            ' skipped, not cleared. The field keeps its earlier value, which on a new instance is
            ' the type default: 0 for numbers, Nothing for strings, and DateTime.MinValue for
            ' dates.
            If Not Reader.IsDBNull(reader.GetOrdinal("CustomerCode")) Then
                ' CInt rounds a fractional value to the nearest even integer rather than
                ' truncating it. A stored 2.5 becomes 2 and 3.5 becomes 4. A value outside the
                ' Int32 range throws OverflowException.
                m_CustomerCode = CInt(reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If
            ' When the same instance reads a second row, a NULL here keeps the first row's value.
            ' For example, SeriesTransId 5 followed by a NULL row still reads 5.
            If Not Reader.IsDBNull(reader.GetOrdinal("SeriesTransId")) Then
                m_SeriesTransId = CInt(reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("SeriesName")) Then
                ' CStr accepts any provider string type. String columns are the only ones whose
                ' type default is Nothing, so a NULL here on a new instance leaves the property
                ' returning Nothing, not an empty string.
                m_SeriesName = CStr(reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If
            ' If the provider returns a number for this column, CStr turns it into its text form,
            ' so 1001 becomes "1001".
            If Not Reader.IsDBNull(reader.GetOrdinal("TransNo")) Then
                m_TransNo = CStr(reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            ' CInt also parses a string value. The text "12" loads as 12, while non-numeric text
            ' throws InvalidCastException and stops the load here.
            If Not Reader.IsDBNull(reader.GetOrdinal("AckNumber")) Then
                m_AckNumber = CInt(reader.GetValue(Reader.GetOrdinal("AckNumber")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("AckDate")) Then
                ' When the provider hands back a DateTime, CDate passes it through unchanged. When
                ' it hands back a string, the string is parsed with the current culture. The same
                ' text can then yield different dates on machines with different regional
                ' settings.
                m_AckDate = CDate(reader.GetValue(Reader.GetOrdinal("AckDate")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("AckTime")) Then
                ' AckTime is loaded into a full DateTime, separately from AckDate. Nothing here
                ' combines the two or strips the date part, so both components of each value are
                ' kept exactly as stored.
                m_AckTime = CDate(reader.GetValue(Reader.GetOrdinal("AckTime")))
            End If
            ' Columns are found by name through GetOrdinal, not by position, so the column order
            ' in the result set does not matter. Only the names must match.
            If Not Reader.IsDBNull(reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CInt(reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            ' Reader and reader name the same parameter, because Visual Basic identifiers are
            ' case-insensitive. Each column's ordinal is looked up once for the null test and once
            ' for the read.
            If Not Reader.IsDBNull(reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = CInt(reader.GetValue(Reader.GetOrdinal("BatchCode")))
            End If
            ' An empty-string column loads as "", which stays distinct from a NULL column that
            ' leaves Nothing on a new instance.
            If Not Reader.IsDBNull(reader.GetOrdinal("BatchDescription")) Then
                m_BatchDescription = CStr(reader.GetValue(Reader.GetOrdinal("BatchDescription")))
            End If
            ' As with the other dates, a NULL ExpiryDate on a reused instance keeps the previous
            ' row's expiry rather than resetting to DateTime.MinValue.
            If Not Reader.IsDBNull(reader.GetOrdinal("ExpiryDate")) Then
                m_ExpiryDate = CDate(reader.GetValue(Reader.GetOrdinal("ExpiryDate")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("Quantity")) Then
                ' CDbl converts decimal or numeric provider values to Double. A value such as 0.1
                ' cannot be held exactly afterwards. Amounts read and written back through these
                ' Double fields may therefore differ in the last digits from the stored decimal.
                m_Quantity = CDbl(reader.GetValue(Reader.GetOrdinal("Quantity")))
            End If
            ' CDbl parses a string value with the current culture. The text "1,5" loads as 1.5
            ' where the comma is the decimal separator, but as 15 where it is a group separator.
            If Not Reader.IsDBNull(reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = CDbl(reader.GetValue(Reader.GetOrdinal("FreeQty")))
            End If
            ' Rate is loaded as stored. No field is recomputed from it during the load.
            If Not Reader.IsDBNull(reader.GetOrdinal("Rate")) Then
                m_Rate = CDbl(reader.GetValue(Reader.GetOrdinal("Rate")))
            End If
            ' DiscPer and DiscAmount are both read straight from their columns, so any mismatch
            ' between them in the row is carried into the object.
            If Not Reader.IsDBNull(reader.GetOrdinal("DiscPer")) Then
                m_DiscPer = CDbl(reader.GetValue(Reader.GetOrdinal("DiscPer")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("DiscAmount")) Then
                m_DiscAmount = CDbl(reader.GetValue(Reader.GetOrdinal("DiscAmount")))
            End If
            ' OverAllDiscount is read from its own column here, and OverallDiscValue is read
            ' separately further down. Each lookup needs its exact column name.
            If Not Reader.IsDBNull(reader.GetOrdinal("OverAllDiscount")) Then
                m_OverAllDiscount = CDbl(reader.GetValue(Reader.GetOrdinal("OverAllDiscount")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("GrossAmount")) Then
                m_GrossAmount = CDbl(reader.GetValue(Reader.GetOrdinal("GrossAmount")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("VatAmount")) Then
                m_VatAmount = CDbl(reader.GetValue(Reader.GetOrdinal("VatAmount")))
            End If
            ' TotalAmount is taken from the row, not rebuilt from GrossAmount and VatAmount. A row
            ' where they disagree loads unchanged.
            If Not Reader.IsDBNull(reader.GetOrdinal("TotalAmount")) Then
                m_TotalAmount = CDbl(reader.GetValue(Reader.GetOrdinal("TotalAmount")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("MRP")) Then
                m_MRP = CDbl(reader.GetValue(Reader.GetOrdinal("MRP")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = CDbl(reader.GetValue(Reader.GetOrdinal("SalePrice")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = CDbl(reader.GetValue(Reader.GetOrdinal("SaleUnit")))
            End If
            ' PurchaseTaxCode uses CInt like the other codes. A NULL on a new instance leaves 0.
            If Not Reader.IsDBNull(reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = CInt(reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")))
            End If
            ' OverallDiscValue is converted with CDbl. Its column name differs from
            ' OverAllDiscount only in letter case, and both columns must exist in the reader.
            If Not Reader.IsDBNull(reader.GetOrdinal("OverallDiscValue")) Then
                m_OverallDiscValue = CDbl(reader.GetValue(Reader.GetOrdinal("OverallDiscValue")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("BatchType")) Then
                ' CByte only accepts 0 through 255 after rounding. A stored value outside that
                ' range throws OverflowException and ends the load at this column.
                m_BatchType = CByte(reader.GetValue(Reader.GetOrdinal("BatchType")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("RateMode")) Then
                ' The same Byte range rule applies to RateMode: 0 through 255. Anything else
                ' throws and stops the remaining columns from being read.
                m_RateMode = CByte(reader.GetValue(Reader.GetOrdinal("RateMode")))
            End If
            ' LessPercentage is loaded without any range check, matching the setter, which applies
            ' none either.
            If Not Reader.IsDBNull(reader.GetOrdinal("LessPercentage")) Then
                m_LessPercentage = CDbl(reader.GetValue(Reader.GetOrdinal("LessPercentage")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("AcceptedQty")) Then
                m_AcceptedQty = CDbl(reader.GetValue(Reader.GetOrdinal("AcceptedQty")))
            End If
            ' RejectedQty loads after AcceptedQty. If this conversion throws, AcceptedQty already
            ' holds the new row's value while RejectedQty keeps its old one.
            If Not Reader.IsDBNull(reader.GetOrdinal("RejectedQty")) Then
                m_RejectedQty = CDbl(reader.GetValue(Reader.GetOrdinal("RejectedQty")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = CInt(reader.GetValue(Reader.GetOrdinal("TerminalNumber")))
            End If
            ' GetValue returns the whole column value, so long Remarks text is read in one piece
            ' and converted with CStr.
            If Not Reader.IsDBNull(reader.GetOrdinal("Remarks")) Then
                m_Remarks = CStr(reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CDbl(reader.GetValue(Reader.GetOrdinal("PurchasePrice")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = CInt(reader.GetValue(Reader.GetOrdinal("SalesTaxCode")))
            End If
            ' Rid is read like any other Int32 column, and nothing in this method treats it as a
            ' key.
            If Not Reader.IsDBNull(reader.GetOrdinal("Rid")) Then
                m_Rid = CInt(reader.GetValue(Reader.GetOrdinal("Rid")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("SaveTag")) Then
                m_SaveTag = CInt(reader.GetValue(Reader.GetOrdinal("SaveTag")))
            End If
            ' UserName and SupplierCode are both strings. A NULL in either leaves Nothing on a new
            ' instance.
            If Not Reader.IsDBNull(reader.GetOrdinal("UserName")) Then
                m_UserName = CStr(reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CStr(reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            ' FSF is read with CDbl like the other Double columns, so stored decimals may lose
            ' their last digits.
            If Not Reader.IsDBNull(reader.GetOrdinal("FSF")) Then
                m_FSF = CDbl(reader.GetValue(Reader.GetOrdinal("FSF")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("ItemCost")) Then
                m_ItemCost = CDbl(reader.GetValue(Reader.GetOrdinal("ItemCost")))
            End If
            If Not Reader.IsDBNull(reader.GetOrdinal("PurchaseUnit")) Then
                ' This is the last column read. A new column must be added both here and as a
                ' property above with matching names. Otherwise it will either never load or never
                ' be marked for saving.
                m_PurchaseUnit = CDbl(reader.GetValue(Reader.GetOrdinal("PurchaseUnit")))
            End If
        Catch e As Exception
            ' The caught exception object is thrown again unchanged, so callers see the same
            ' exception type that GetOrdinal or the conversion raised, not a wrapper.
            Throw e
        End Try
    End Sub

#End Region

End Class
