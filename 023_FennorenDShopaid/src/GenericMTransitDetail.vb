Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Common
Imports Fennoren
''' <summary>
''' SerializableAttribute lets formatters that honour it write out the instance's fields, the m_
''' backing fields below among them. The attribute is not inherited, so a concrete subclass that is
''' itself to be serialized has to carry it as well.
''' </summary>
<Global.System.Serializable()> _
Public MustInherit Class GenericMTransitDetail
    Inherits GenericWrapper


#Region " Property declarations "
    ''' <summary>
    ''' Backing fields start at their type defaults: 0 for numbers, False for Booleans, Nothing for
    ''' Strings and Date.MinValue for Dates. A load that meets a NULL column leaves a field as it
    ''' was, so on a new instance these defaults stand in for NULL.
    ''' </summary>
    Private m_Grnnumber As Integer
    ''' <summary>
    ''' m_Grndate is a System.DateTime, so it holds a time of day as well as a date. A loaded value
    ''' keeps whatever time part the column returned, because nothing in the loader or the setter
    ''' truncates it.
    ''' </summary>
    Private m_Grndate As Date
    ''' <summary>
    ''' Being Private, this field is written by just two members: the Batchcode setter and
    ''' SetFieldValuesToFieldMembers. Each backing field in this region has the same two writers and
    ''' no others, so a change to how a column is stored has exactly two places to follow.
    ''' </summary>
    Private m_Batchcode As Integer
    Private m_Productcode As Integer
    ''' <summary>
    ''' Double carries about 15 to 17 significant digits, which is far beyond any realistic
    ''' quantity. Fractional quantities such as 0.3 are still held as the nearest binary value, so
    ''' equality tests against a literal can fail by a tiny margin.
    ''' </summary>
    Private m_Stockreceived As Double
    Private m_Purchaseunit As Double
    Private m_Purchaseprice As Double
    Private m_Saleunit As Double
    Private m_Saleprice As Double
    Private m_Totalamount As Double
    Private m_Totaltax As Double
    ''' <summary>
    ''' This is a String reference. The setter stores whatever it is handed, Nothing or an empty
    ''' string included, with no trimming or other change on the way in.
    ''' </summary>
    Private m_Batchdescription As String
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
    Private m_DueQty As Double
    Private m_DiscountAmount As Double
    Private m_ExiseDuty As Double
    ''' <summary>
    ''' This field is kept apart from m_Grndate. Nothing here copies one into the other when either
    ''' is set or loaded, so the two dates can differ freely.
    ''' </summary>
    Private m_Lastreceiveddate As Date
    ''' <summary>
    ''' m_LastGRNNo is an Integer like m_Grnnumber, but the two come from different columns and
    ''' different properties. This class keeps no link between them.
    ''' </summary>
    Private m_LastGRNNo As Integer
    Private m_Locationid As Integer
    Private m_Invstatus As String
    ''' <summary>
    ''' Single, unlike the Double amounts around it. It keeps about seven significant digits, so
    ''' 123456.789 is held as about 123456.8.
    ''' </summary>
    Private m_Cstamount As Single
    Private m_TaxonMRP As Double
    Private m_Tngstamount As Double
    Private m_SconST As Double
    Private m_ModifyNumber As Integer
    Private m_Averagediscount As Double
    Private m_POId As Integer
    ''' <summary>
    ''' The field starts at 0 on a new instance and stays 0 if the ConvFactor column is NULL. Code
    ''' that divides by ConvFactor can therefore meet zero even when no caller ever assigned 0.
    ''' </summary>
    Private m_ConvFactor As Double
    ''' <summary>
    ''' This is held apart from m_Stockreceived, m_BulkQty and m_LooseQty. No sum or split of these
    ''' quantities is kept or maintained anywhere in this class.
    ''' </summary>
    Private m_FreeQty As Double
    Private m_RetailPrice As Double
    Private m_ConsumerOffer As String
    Private m_SubLocation As String
    Private m_FSF As Double
    Private m_MfrDate As Date
    ''' <summary>
    ''' Byte holds 0 to 255. SeriesTransID, TempSaveTag, SplitLevel and BatchLocked are Byte too,
    ''' and a stored value outside that range fails the load.
    ''' </summary>
    Private m_ReturnType As Byte
    Private m_MainProductCode As Integer
    Private m_FreeProductCode As Integer
    Private m_SchemeGroupId As Integer
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As Date
    Private m_SeriesTransID As Byte
    Private m_TempSaveTag As Byte
    ''' <summary>
    ''' DcSaveTag is the first of four Boolean fields, with TransItSaveTag, POBased and
    ''' TransactionValidity. A plain Boolean has only two states, so a NULL column has no third
    ''' state to land in.
    ''' </summary>
    Private m_DcSaveTag As Boolean
    Private m_BulkQty As Double
    Private m_LooseQty As Double
    Private m_Rate1 As Double
    Private m_Rate2 As Double
    Private m_UserName As String
    Private m_InvoiceSeries As String
    Private m_TransItSaveTag As Boolean
    Private m_TransNo As String
    ''' <summary>
    ''' This Integer can hold any value in the Integer range. Neither the loader nor the setter
    ''' narrows it to a smaller set such as 0 and 1.
    ''' </summary>
    Private m_FreeTag As Integer
    Private m_SchemeTag As Integer
    Private m_FreeProductGroupId As Integer
    Private m_FreeVat As Double
    Private m_TotalNet As Double
    ''' <summary>
    ''' m_Id is loaded and set like the other fields. Nothing in this class stops it from being
    ''' changed after a load, and a change is queued for writing like any data column.
    ''' </summary>
    Private m_Id As Integer
    Private m_RackCode As Integer
    Private m_FreeSchemeCode As Integer
    Private m_ProductDiscPercent As Double
    Private m_OrderQuantity As Double
    Private m_SplitLevel As Byte
    Private m_POBased As Boolean
    Private m_TransactionValidity As Boolean
    ''' <summary>
    ''' This is a Byte rather than a Boolean, so it can hold 0 to 255, not just two states. The
    ''' loader fills it through a checked Byte conversion.
    ''' </summary>
    Private m_BatchLocked As Byte
    Private m_BatchReleasedDate As Date
    ''' <summary>
    ''' Together with m_BatchReleasedDate, this field is loaded and set on its own. One can hold a
    ''' value while the other still sits at its default.
    ''' </summary>
    Private m_BatchReleasedUser As String

#End Region

#Region " Public Properties "
    Public Property Grnnumber() As Integer
        Get
            ' Reading while IsAffected is True throws instead of returning the last loaded value.
            ' Every getter in this class applies the same check.
            If IsAffected = False Then
                ' The getter does no conversion and no lookup. Between writes and loads, repeated
                ' reads return the same Integer.
                Return m_Grnnumber
            Else
                ' Unlike ExpressionFoundException, this exception is built with no argument here.
                ' Nothing in the throw itself tells the caller which property was being read.
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check comes first, so when both conditions hold the caller gets
            ' NoCurrentMTransitDetailException rather than ExpressionFoundException.
            If (IsAffected = False) Then
                ' A column that already has a pending expression cannot also take a plain value.
                ' The check runs before any state changes, so a rejected write leaves the field,
                ' DirtyFields and AssignmentParams as they were.
                If (ExpressionParams.ContainsKey("@param_Grnnumber")) Then
                    ' The property name is passed in, so the caller learns which column already
                    ' has an expression. The value that was being written is discarded, not
                    ' queued.
                    Throw New ExpressionFoundException("Grnnumber")
                Else
                    ' The new value is not compared with the old one, so writing the same number
                    ' again still marks the column dirty.
                    m_Grnnumber = Value
                    ' Key and value are both the property name, which matches the column name read
                    ' in SetFieldValuesToFieldMembers. Writing the same property twice uses the
                    ' same key.
                    DirtyFields.Item("Grnnumber") = "Grnnumber"
                    ' The key has the same "@param_" form as the one the expression check looks
                    ' up, and the two must stay identical for that check to hold. A later write to
                    ' the same key replaces the earlier value.
                    AssignmentParams.Item("@param_Grnnumber") = Value
                End If
            Else
                ' Here too the throw comes before any assignment. A write attempted while
                ' IsAffected is True is lost entirely rather than held for later.
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date. Reads Date.MinValue until a non-NULL value is loaded or set.
    ''' </summary>
    Public Property Grndate() As Date
        Get
            If IsAffected = False Then
                Return m_Grndate
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Grndate")) Then
                    ' The argument is the literal "Grndate". It must stay in step with the
                    ' @param_Grndate key checked just above for the message to name the right
                    ' column.
                    Throw New ExpressionFoundException("Grndate")
                Else
                    m_Grndate = Value
                    DirtyFields.Item("Grndate") = "Grndate"
                    ' The Date goes into AssignmentParams as given, time part included.
                    ' Date.MinValue is not filtered out and is queued like any other value, so an
                    ' unset date that is written back carries that minimum.
                    AssignmentParams.Item("@param_Grndate") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Batchcode is an Integer written under the Batchcode key. The setter does not compare it with
    ''' Productcode and does not check that a matching batch exists.
    ''' </summary>
    Public Property Batchcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Batchcode
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Batchcode")) Then
                    Throw New ExpressionFoundException("Batchcode")
                Else
                    m_Batchcode = Value
                    ' DirtyFields is keyed by column name. Setting Batchcode twice before a save
                    ' leaves a single entry, not two.
                    DirtyFields.Item("Batchcode") = "Batchcode"
                    AssignmentParams.Item("@param_Batchcode") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Productcode is an Integer product code. It is separate from MainProductCode and
    ''' FreeProductCode, and this class keeps no rule that ties the three together.
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Productcode
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Productcode")) Then
                    Throw New ExpressionFoundException("Productcode")
                Else
                    m_Productcode = Value
                    DirtyFields.Item("Productcode") = "Productcode"
                    ' A later set of Productcode replaces this entry. Only the most recent value
                    ' is held for the save, and earlier values leave no trace.
                    AssignmentParams.Item("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double with no sign check, so a negative quantity is accepted and saved.
    ''' </summary>
    Public Property Stockreceived() As Double
        Get
            If IsAffected = False Then
                Return m_Stockreceived
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Stockreceived")) Then
                    Throw New ExpressionFoundException("Stockreceived")
                Else
                    m_Stockreceived = Value
                    DirtyFields.Item("Stockreceived") = "Stockreceived"
                    ' Double.NaN and the infinities pass through unchanged as well. No comparison
                    ' is made on Value before it is stored and queued.
                    AssignmentParams.Item("@param_Stockreceived") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Purchaseunit is a Double unit figure. Its setter does not read Purchaseprice or any total,
    ''' so changing it leaves every other amount on the instance as it was.
    ''' </summary>
    Public Property Purchaseunit() As Double
        Get
            If IsAffected = False Then
                Return m_Purchaseunit
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Purchaseunit")) Then
                    Throw New ExpressionFoundException("Purchaseunit")
                Else
                    m_Purchaseunit = Value
                    DirtyFields.Item("Purchaseunit") = "Purchaseunit"
                    ' The queued Double is the exact value passed in. Any rounding to the column's
                    ' scale happens later, when the save uses AssignmentParams, not in this
                    ' setter.
                    AssignmentParams.Item("@param_Purchaseunit") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double. Binary floating point cannot hold most decimal fractions exactly, so 0.1 is stored
    ''' as a near value.
    ''' </summary>
    Public Property Purchaseprice() As Double
        Get
            If IsAffected = False Then
                Return m_Purchaseprice
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Purchaseprice")) Then
                    Throw New ExpressionFoundException("Purchaseprice")
                Else
                    m_Purchaseprice = Value
                    DirtyFields.Item("Purchaseprice") = "Purchaseprice"
                    AssignmentParams.Item("@param_Purchaseprice") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    Public Property Saleunit() As Double
        Get
            If IsAffected = False Then
                Return m_Saleunit
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Saleunit")) Then
                    Throw New ExpressionFoundException("Saleunit")
                Else
                    m_Saleunit = Value
                    DirtyFields.Item("Saleunit") = "Saleunit"
                    AssignmentParams.Item("@param_Saleunit") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double. No relation to Purchaseprice or MRP is enforced here.
    ''' </summary>
    Public Property Saleprice() As Double
        Get
            If IsAffected = False Then
                Return m_Saleprice
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Saleprice")) Then
                    Throw New ExpressionFoundException("Saleprice")
                Else
                    m_Saleprice = Value
                    DirtyFields.Item("Saleprice") = "Saleprice"
                    ' Setting Saleprice marks only its own column dirty. MRP, RetailPrice and
                    ' Margin stay unmarked and unchanged unless they are set separately.
                    AssignmentParams.Item("@param_Saleprice") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, set directly. It is not derived from price and quantity in this class, so callers
    ''' keep it consistent themselves.
    ''' </summary>
    Public Property Totalamount() As Double
        Get
            If IsAffected = False Then
                Return m_Totalamount
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Totalamount")) Then
                    Throw New ExpressionFoundException("Totalamount")
                Else
                    m_Totalamount = Value
                    DirtyFields.Item("Totalamount") = "Totalamount"
                    ' Only this field and its two collection entries change here. Totaltax,
                    ' TotalNet and the per-unit figures keep whatever they held before.
                    AssignmentParams.Item("@param_Totalamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, stored as given. Like Totalamount, it is not recomputed when tax fields change.
    ''' </summary>
    Public Property Totaltax() As Double
        Get
            If IsAffected = False Then
                Return m_Totaltax
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Totaltax")) Then
                    Throw New ExpressionFoundException("Totaltax")
                Else
                    m_Totaltax = Value
                    DirtyFields.Item("Totaltax") = "Totaltax"
                    AssignmentParams.Item("@param_Totaltax") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, may be Nothing. Length is not checked here, so the column's size limit applies only
    ''' at save.
    ''' </summary>
    Public Property Batchdescription() As String
        Get
            If IsAffected = False Then
                Return m_Batchdescription
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Batchdescription")) Then
                    Throw New ExpressionFoundException("Batchdescription")
                Else
                    m_Batchdescription = Value
                    DirtyFields.Item("Batchdescription") = "Batchdescription"
                    ' A Nothing value is queued as Nothing. The setter does not replace it with an
                    ' empty string, so the two stay distinct at save time.
                    AssignmentParams.Item("@param_Batchdescription") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Purchasetaxcode is an Integer code. Changing it does not touch Taxamount, Totaltax or any
    ''' other amount in this class.
    ''' </summary>
    Public Property Purchasetaxcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Purchasetaxcode
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Purchasetaxcode")) Then
                    Throw New ExpressionFoundException("Purchasetaxcode")
                Else
                    m_Purchasetaxcode = Value
                    DirtyFields.Item("Purchasetaxcode") = "Purchasetaxcode"
                    AssignmentParams.Item("@param_Purchasetaxcode") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer tax code, separate from Purchasetaxcode. Each has its own dirty entry.
    ''' </summary>
    Public Property Salestaxcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Salestaxcode
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Salestaxcode")) Then
                    Throw New ExpressionFoundException("Salestaxcode")
                Else
                    m_Salestaxcode = Value
                    DirtyFields.Item("Salestaxcode") = "Salestaxcode"
                    AssignmentParams.Item("@param_Salestaxcode") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Schedulecode is an Integer read from the Schedulecode column. The setter accepts any
    ''' Integer, 0 and negative numbers included.
    ''' </summary>
    Public Property Schedulecode() As Integer
        Get
            If IsAffected = False Then
                Return m_Schedulecode
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Schedulecode")) Then
                    Throw New ExpressionFoundException("Schedulecode")
                Else
                    m_Schedulecode = Value
                    DirtyFields.Item("Schedulecode") = "Schedulecode"
                    AssignmentParams.Item("@param_Schedulecode") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Taxid is an Integer held apart from Purchasetaxcode and Salestaxcode. All three are set and
    ''' loaded independently, so they can disagree.
    ''' </summary>
    Public Property Taxid() As Integer
        Get
            If IsAffected = False Then
                Return m_Taxid
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Taxid")) Then
                    Throw New ExpressionFoundException("Taxid")
                Else
                    m_Taxid = Value
                    DirtyFields.Item("Taxid") = "Taxid"
                    AssignmentParams.Item("@param_Taxid") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date. A NULL Expirydate loads as Date.MinValue on a new instance, and no check orders it
    ''' against MfrDate.
    ''' </summary>
    Public Property Expirydate() As Date
        Get
            If IsAffected = False Then
                Return m_Expirydate
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Expirydate")) Then
                    Throw New ExpressionFoundException("Expirydate")
                Else
                    m_Expirydate = Value
                    DirtyFields.Item("Expirydate") = "Expirydate"
                    ' An expiry date earlier than MfrDate is queued without complaint. The setter
                    ' checks nothing but IsAffected and ExpressionParams.
                    AssignmentParams.Item("@param_Expirydate") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Itemcost is a Double set directly. It is not derived from Purchaseprice, ConvFactor or any
    ''' discount field here, so it stays as last set or loaded.
    ''' </summary>
    Public Property Itemcost() As Double
        Get
            If IsAffected = False Then
                Return m_Itemcost
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Itemcost")) Then
                    Throw New ExpressionFoundException("Itemcost")
                Else
                    m_Itemcost = Value
                    DirtyFields.Item("Itemcost") = "Itemcost"
                    AssignmentParams.Item("@param_Itemcost") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, stored as given; it is not kept in step with Totaltax here.
    ''' </summary>
    Public Property Taxamount() As Double
        Get
            If IsAffected = False Then
                Return m_Taxamount
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Taxamount")) Then
                    Throw New ExpressionFoundException("Taxamount")
                Else
                    m_Taxamount = Value
                    DirtyFields.Item("Taxamount") = "Taxamount"
                    AssignmentParams.Item("@param_Taxamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRP is a Double loaded from the MRP column. The setter does not compare it with Saleprice or
    ''' RetailPrice, so a sale price above MRP is accepted.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If IsAffected = False Then
                Return m_MRP
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_MRP")) Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields.Item("MRP") = "MRP"
                    AssignmentParams.Item("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Surchargebeforetax is a Double stored as given. This class applies neither it nor
    ''' Surchargeaftertax to any other amount.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
        Get
            If IsAffected = False Then
                Return m_Surchargebeforetax
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Surchargebeforetax")) Then
                    Throw New ExpressionFoundException("Surchargebeforetax")
                Else
                    m_Surchargebeforetax = Value
                    DirtyFields.Item("Surchargebeforetax") = "Surchargebeforetax"
                    AssignmentParams.Item("@param_Surchargebeforetax") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    Public Property Surchargeaftertax() As Double
        Get
            If IsAffected = False Then
                Return m_Surchargeaftertax
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Surchargeaftertax")) Then
                    Throw New ExpressionFoundException("Surchargeaftertax")
                Else
                    m_Surchargeaftertax = Value
                    DirtyFields.Item("Surchargeaftertax") = "Surchargeaftertax"
                    AssignmentParams.Item("@param_Surchargeaftertax") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double. No formula links it to MarginOnCost or MarginOnSale in this class.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If IsAffected = False Then
                Return m_Margin
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Margin")) Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    m_Margin = Value
                    DirtyFields.Item("Margin") = "Margin"
                    AssignmentParams.Item("@param_Margin") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginOnCost is a Double stored as given. A caller that works it out from cost and sale
    ''' figures has to set it after those figures, since no setter here recalculates it.
    ''' </summary>
    Public Property MarginOnCost() As Double
        Get
            If IsAffected = False Then
                Return m_MarginOnCost
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_MarginOnCost")) Then
                    Throw New ExpressionFoundException("MarginOnCost")
                Else
                    m_MarginOnCost = Value
                    DirtyFields.Item("MarginOnCost") = "MarginOnCost"
                    AssignmentParams.Item("@param_MarginOnCost") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginOnSale is a Double with its own keys. Setting it leaves Margin and MarginOnCost
    ''' untouched even when the three are meant to agree.
    ''' </summary>
    Public Property MarginOnSale() As Double
        Get
            If IsAffected = False Then
                Return m_MarginOnSale
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_MarginOnSale")) Then
                    Throw New ExpressionFoundException("MarginOnSale")
                Else
                    m_MarginOnSale = Value
                    DirtyFields.Item("MarginOnSale") = "MarginOnSale"
                    AssignmentParams.Item("@param_MarginOnSale") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DueQty is a Double quantity set directly. It is not reduced or raised when Stockreceived,
    ''' FreeQty or OrderQuantity change.
    ''' </summary>
    Public Property DueQty() As Double
        Get
            If IsAffected = False Then
                Return m_DueQty
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_DueQty")) Then
                    Throw New ExpressionFoundException("DueQty")
                Else
                    m_DueQty = Value
                    DirtyFields.Item("DueQty") = "DueQty"
                    AssignmentParams.Item("@param_DueQty") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double. It is independent of ProductDiscPercent and Averagediscount here.
    ''' </summary>
    Public Property DiscountAmount() As Double
        Get
            If IsAffected = False Then
                Return m_DiscountAmount
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_DiscountAmount")) Then
                    Throw New ExpressionFoundException("DiscountAmount")
                Else
                    m_DiscountAmount = Value
                    DirtyFields.Item("DiscountAmount") = "DiscountAmount"
                    AssignmentParams.Item("@param_DiscountAmount") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    Public Property ExiseDuty() As Double
        Get
            If IsAffected = False Then
                Return m_ExiseDuty
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ExiseDuty")) Then
                    Throw New ExpressionFoundException("ExiseDuty")
                Else
                    m_ExiseDuty = Value
                    DirtyFields.Item("ExiseDuty") = "ExiseDuty"
                    AssignmentParams.Item("@param_ExiseDuty") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date. Reads Date.MinValue on a new instance until a value is loaded or set.
    ''' </summary>
    Public Property Lastreceiveddate() As Date
        Get
            If IsAffected = False Then
                Return m_Lastreceiveddate
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Lastreceiveddate")) Then
                    Throw New ExpressionFoundException("Lastreceiveddate")
                Else
                    m_Lastreceiveddate = Value
                    DirtyFields.Item("Lastreceiveddate") = "Lastreceiveddate"
                    AssignmentParams.Item("@param_Lastreceiveddate") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastGRNNo is an Integer with its own keys. Setting Grnnumber does not copy into it, and
    ''' setting it does not alter Grnnumber.
    ''' </summary>
    Public Property LastGRNNo() As Integer
        Get
            If IsAffected = False Then
                Return m_LastGRNNo
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_LastGRNNo")) Then
                    Throw New ExpressionFoundException("LastGRNNo")
                Else
                    m_LastGRNNo = Value
                    DirtyFields.Item("LastGRNNo") = "LastGRNNo"
                    AssignmentParams.Item("@param_LastGRNNo") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Locationid is an Integer id. SubLocation is a separate String and is not changed when this
    ''' is set.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If IsAffected = False Then
                Return m_Locationid
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Locationid")) Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    m_Locationid = Value
                    DirtyFields.Item("Locationid") = "Locationid"
                    AssignmentParams.Item("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, may be Nothing. Any text is accepted; no allowed set is checked here.
    ''' </summary>
    Public Property Invstatus() As String
        Get
            If IsAffected = False Then
                Return m_Invstatus
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Invstatus")) Then
                    Throw New ExpressionFoundException("Invstatus")
                Else
                    m_Invstatus = Value
                    DirtyFields.Item("Invstatus") = "Invstatus"
                    AssignmentParams.Item("@param_Invstatus") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single, so a Double amount must be narrowed before it is assigned. The Single, not a Double,
    ''' goes into AssignmentParams.
    ''' </summary>
    Public Property Cstamount() As Single
        Get
            If IsAffected = False Then
                Return m_Cstamount
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Single)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Cstamount")) Then
                    Throw New ExpressionFoundException("Cstamount")
                Else
                    m_Cstamount = Value
                    DirtyFields.Item("Cstamount") = "Cstamount"
                    AssignmentParams.Item("@param_Cstamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxonMRP is a Double stored as given. Setting MRP or any tax code does not update it.
    ''' </summary>
    Public Property TaxonMRP() As Double
        Get
            If IsAffected = False Then
                Return m_TaxonMRP
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_TaxonMRP")) Then
                    Throw New ExpressionFoundException("TaxonMRP")
                Else
                    m_TaxonMRP = Value
                    DirtyFields.Item("TaxonMRP") = "TaxonMRP"
                    AssignmentParams.Item("@param_TaxonMRP") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tngstamount is a Double, unlike the Single Cstamount. Values round-trip through this field
    ''' at full Double precision.
    ''' </summary>
    Public Property Tngstamount() As Double
        Get
            If IsAffected = False Then
                Return m_Tngstamount
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Tngstamount")) Then
                    Throw New ExpressionFoundException("Tngstamount")
                Else
                    m_Tngstamount = Value
                    DirtyFields.Item("Tngstamount") = "Tngstamount"
                    AssignmentParams.Item("@param_Tngstamount") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    Public Property SconST() As Double
        Get
            If IsAffected = False Then
                Return m_SconST
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_SconST")) Then
                    Throw New ExpressionFoundException("SconST")
                Else
                    m_SconST = Value
                    DirtyFields.Item("SconST") = "SconST"
                    AssignmentParams.Item("@param_SconST") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer set like any other field. It is not incremented automatically on save or on write
    ''' here.
    ''' </summary>
    Public Property ModifyNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_ModifyNumber
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ModifyNumber")) Then
                    Throw New ExpressionFoundException("ModifyNumber")
                Else
                    m_ModifyNumber = Value
                    DirtyFields.Item("ModifyNumber") = "ModifyNumber"
                    ' ModifyNumber is queued like any other column. If a caller increments it, the
                    ' new number is what gets written, and no comparison with the stored value
                    ' happens here.
                    AssignmentParams.Item("@param_ModifyNumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Averagediscount is a Double stored as given. It is not derived from DiscountAmount or
    ''' ProductDiscPercent in this class.
    ''' </summary>
    Public Property Averagediscount() As Double
        Get
            If IsAffected = False Then
                Return m_Averagediscount
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Averagediscount")) Then
                    Throw New ExpressionFoundException("Averagediscount")
                Else
                    m_Averagediscount = Value
                    DirtyFields.Item("Averagediscount") = "Averagediscount"
                    AssignmentParams.Item("@param_Averagediscount") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' POId is an Integer id and is independent of POBased. A nonzero POId with POBased False, or
    ''' the reverse, is stored as given.
    ''' </summary>
    Public Property POId() As Integer
        Get
            If IsAffected = False Then
                Return m_POId
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_POId")) Then
                    Throw New ExpressionFoundException("POId")
                Else
                    m_POId = Value
                    DirtyFields.Item("POId") = "POId"
                    AssignmentParams.Item("@param_POId") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double. A 0 is accepted here, so callers that divide by it must guard for zero themselves.
    ''' </summary>
    Public Property ConvFactor() As Double
        Get
            If IsAffected = False Then
                Return m_ConvFactor
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ConvFactor")) Then
                    Throw New ExpressionFoundException("ConvFactor")
                Else
                    m_ConvFactor = Value
                    DirtyFields.Item("ConvFactor") = "ConvFactor"
                    ' A 0 is queued just like any other factor. The setter does not swap it for 1
                    ' or reject it, so the zero case reaches the save unchanged.
                    AssignmentParams.Item("@param_ConvFactor") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeQty is a Double quantity with its own key. Setting it leaves Stockreceived, BulkQty and
    ''' LooseQty unchanged.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If IsAffected = False Then
                Return m_FreeQty
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_FreeQty")) Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    m_FreeQty = Value
                    DirtyFields.Item("FreeQty") = "FreeQty"
                    AssignmentParams.Item("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RetailPrice is a Double independent of Saleprice and MRP. All three are set and loaded
    ''' separately, and none of them limits another.
    ''' </summary>
    Public Property RetailPrice() As Double
        Get
            If IsAffected = False Then
                Return m_RetailPrice
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_RetailPrice")) Then
                    Throw New ExpressionFoundException("RetailPrice")
                Else
                    m_RetailPrice = Value
                    DirtyFields.Item("RetailPrice") = "RetailPrice"
                    AssignmentParams.Item("@param_RetailPrice") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, may be Nothing. Stored as given.
    ''' </summary>
    Public Property ConsumerOffer() As String
        Get
            If IsAffected = False Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ConsumerOffer")) Then
                    Throw New ExpressionFoundException("ConsumerOffer")
                Else
                    m_ConsumerOffer = Value
                    DirtyFields.Item("ConsumerOffer") = "ConsumerOffer"
                    ' Text is stored without trimming. For example, "A " and "A" are queued as
                    ' different values.
                    AssignmentParams.Item("@param_ConsumerOffer") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, may be Nothing; it is separate from Locationid.
    ''' </summary>
    Public Property SubLocation() As String
        Get
            If IsAffected = False Then
                Return m_SubLocation
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_SubLocation")) Then
                    Throw New ExpressionFoundException("SubLocation")
                Else
                    m_SubLocation = Value
                    DirtyFields.Item("SubLocation") = "SubLocation"
                    AssignmentParams.Item("@param_SubLocation") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    Public Property FSF() As Double
        Get
            If IsAffected = False Then
                Return m_FSF
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_FSF")) Then
                    Throw New ExpressionFoundException("FSF")
                Else
                    m_FSF = Value
                    DirtyFields.Item("FSF") = "FSF"
                    AssignmentParams.Item("@param_FSF") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date. Reads Date.MinValue until a value is loaded or set.
    ''' </summary>
    Public Property MfrDate() As Date
        Get
            If IsAffected = False Then
                Return m_MfrDate
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_MfrDate")) Then
                    Throw New ExpressionFoundException("MfrDate")
                Else
                    m_MfrDate = Value
                    DirtyFields.Item("MfrDate") = "MfrDate"
                    AssignmentParams.Item("@param_MfrDate") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReturnType is a Byte. A caller holding an Integer must narrow it before assigning, and that
    ''' narrowing, checked by default in Visual Basic, fails for a value such as 300 before this
    ''' setter runs.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If IsAffected = False Then
                Return m_ReturnType
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Byte)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ReturnType")) Then
                    Throw New ExpressionFoundException("ReturnType")
                Else
                    m_ReturnType = Value
                    DirtyFields.Item("ReturnType") = "ReturnType"
                    ' The queued value is a Byte. The column receives a number from 0 to 255 and
                    ' nothing outside that range.
                    AssignmentParams.Item("@param_ReturnType") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MainProductCode is an Integer separate from Productcode and FreeProductCode. Nothing here
    ''' checks that any of them match or differ.
    ''' </summary>
    Public Property MainProductCode() As Integer
        Get
            If IsAffected = False Then
                Return m_MainProductCode
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_MainProductCode")) Then
                    Throw New ExpressionFoundException("MainProductCode")
                Else
                    m_MainProductCode = Value
                    DirtyFields.Item("MainProductCode") = "MainProductCode"
                    AssignmentParams.Item("@param_MainProductCode") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeProductCode is an Integer set and loaded independently of FreeProductGroupId and
    ''' FreeSchemeCode.
    ''' </summary>
    Public Property FreeProductCode() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeProductCode
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_FreeProductCode")) Then
                    Throw New ExpressionFoundException("FreeProductCode")
                Else
                    m_FreeProductCode = Value
                    DirtyFields.Item("FreeProductCode") = "FreeProductCode"
                    AssignmentParams.Item("@param_FreeProductCode") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SchemeGroupId is an Integer id with its own keys. Setting it does not alter
    ''' FreeProductGroupId or SchemeTag.
    ''' </summary>
    Public Property SchemeGroupId() As Integer
        Get
            If IsAffected = False Then
                Return m_SchemeGroupId
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_SchemeGroupId")) Then
                    Throw New ExpressionFoundException("SchemeGroupId")
                Else
                    m_SchemeGroupId = Value
                    DirtyFields.Item("SchemeGroupId") = "SchemeGroupId"
                    AssignmentParams.Item("@param_SchemeGroupId") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceNumber is a String that may be Nothing. It is stored without trimming, so a value
    ''' with trailing spaces differs from the trimmed one both in the field and in the queue.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If IsAffected = False Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ReferenceNumber")) Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams.Item("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date. Reads Date.MinValue until a value is loaded or set.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If IsAffected = False Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ReferenceDate")) Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    DirtyFields.Item("ReferenceDate") = "ReferenceDate"
                    ' As with the other dates, the full DateTime is queued. A value built from a
                    ' date alone carries midnight as its time part.
                    AssignmentParams.Item("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    Public Property SeriesTransID() As Byte
        Get
            If IsAffected = False Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Byte)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_SeriesTransID")) Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                    AssignmentParams.Item("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TempSaveTag is a Byte, unlike the Boolean DcSaveTag and TransItSaveTag. Values beyond 0 and
    ''' 1 are held and queued as given.
    ''' </summary>
    Public Property TempSaveTag() As Byte
        Get
            If IsAffected = False Then
                Return m_TempSaveTag
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Byte)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_TempSaveTag")) Then
                    Throw New ExpressionFoundException("TempSaveTag")
                Else
                    m_TempSaveTag = Value
                    DirtyFields.Item("TempSaveTag") = "TempSaveTag"
                    AssignmentParams.Item("@param_TempSaveTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean. A NULL column leaves False on a new instance, so NULL and False read alike.
    ''' </summary>
    Public Property DcSaveTag() As Boolean
        Get
            If IsAffected = False Then
                Return m_DcSaveTag
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_DcSaveTag")) Then
                    Throw New ExpressionFoundException("DcSaveTag")
                Else
                    m_DcSaveTag = Value
                    DirtyFields.Item("DcSaveTag") = "DcSaveTag"
                    ' A Boolean is queued as True or False. The column's own representation of
                    ' those values is decided when the save uses AssignmentParams, not here.
                    AssignmentParams.Item("@param_DcSaveTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BulkQty is a Double held apart from LooseQty. This class neither combines the two nor splits
    ''' one into the other using ConvFactor.
    ''' </summary>
    Public Property BulkQty() As Double
        Get
            If IsAffected = False Then
                Return m_BulkQty
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_BulkQty")) Then
                    Throw New ExpressionFoundException("BulkQty")
                Else
                    m_BulkQty = Value
                    DirtyFields.Item("BulkQty") = "BulkQty"
                    AssignmentParams.Item("@param_BulkQty") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LooseQty is a Double set on its own. For example, setting BulkQty to 2 with ConvFactor 10
    ''' leaves LooseQty as it was rather than deriving 20.
    ''' </summary>
    Public Property LooseQty() As Double
        Get
            If IsAffected = False Then
                Return m_LooseQty
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_LooseQty")) Then
                    Throw New ExpressionFoundException("LooseQty")
                Else
                    m_LooseQty = Value
                    DirtyFields.Item("LooseQty") = "LooseQty"
                    AssignmentParams.Item("@param_LooseQty") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rate1 is a Double with its own DirtyFields entry. Writing it never marks Rate2 dirty.
    ''' </summary>
    Public Property Rate1() As Double
        Get
            If IsAffected = False Then
                Return m_Rate1
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Rate1")) Then
                    Throw New ExpressionFoundException("Rate1")
                Else
                    m_Rate1 = Value
                    DirtyFields.Item("Rate1") = "Rate1"
                    AssignmentParams.Item("@param_Rate1") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rate2 is independent of Rate1, Saleprice and RetailPrice. Each is stored and queued only
    ''' when set on its own.
    ''' </summary>
    Public Property Rate2() As Double
        Get
            If IsAffected = False Then
                Return m_Rate2
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Rate2")) Then
                    Throw New ExpressionFoundException("Rate2")
                Else
                    m_Rate2 = Value
                    DirtyFields.Item("Rate2") = "Rate2"
                    AssignmentParams.Item("@param_Rate2") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, may be Nothing. It is written only when set; nothing here fills it automatically.
    ''' </summary>
    Public Property UserName() As String
        Get
            If IsAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_UserName")) Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields.Item("UserName") = "UserName"
                    AssignmentParams.Item("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceSeries is a String that may be Nothing. It is stored as given, with no check against
    ''' SeriesTransID.
    ''' </summary>
    Public Property InvoiceSeries() As String
        Get
            If IsAffected = False Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_InvoiceSeries")) Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                Else
                    m_InvoiceSeries = Value
                    DirtyFields.Item("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams.Item("@param_InvoiceSeries") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean. A NULL column leaves False on a new instance.
    ''' </summary>
    Public Property TransItSaveTag() As Boolean
        Get
            If IsAffected = False Then
                Return m_TransItSaveTag
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_TransItSaveTag")) Then
                    Throw New ExpressionFoundException("TransItSaveTag")
                Else
                    m_TransItSaveTag = Value
                    DirtyFields.Item("TransItSaveTag") = "TransItSaveTag"
                    AssignmentParams.Item("@param_TransItSaveTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransNo is a String, unlike the Integer Grnnumber. Number-like text is kept as text, so the
    ''' leading zeros in "007" survive a set.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If IsAffected = False Then
                Return m_TransNo
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_TransNo")) Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    DirtyFields.Item("TransNo") = "TransNo"
                    AssignmentParams.Item("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeTag is an Integer. Any value is accepted, so it is not limited to two states the way a
    ''' Boolean would be.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeTag
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_FreeTag")) Then
                    Throw New ExpressionFoundException("FreeTag")
                Else
                    m_FreeTag = Value
                    DirtyFields.Item("FreeTag") = "FreeTag"
                    AssignmentParams.Item("@param_FreeTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SchemeTag is an Integer with its own keys. Setting it does not change FreeTag or
    ''' SchemeGroupId.
    ''' </summary>
    Public Property SchemeTag() As Integer
        Get
            If IsAffected = False Then
                Return m_SchemeTag
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_SchemeTag")) Then
                    Throw New ExpressionFoundException("SchemeTag")
                Else
                    m_SchemeTag = Value
                    DirtyFields.Item("SchemeTag") = "SchemeTag"
                    AssignmentParams.Item("@param_SchemeTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeProductGroupId is an Integer held apart from SchemeGroupId. The two may carry different
    ''' values, and nothing here compares them.
    ''' </summary>
    Public Property FreeProductGroupId() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeProductGroupId
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_FreeProductGroupId")) Then
                    Throw New ExpressionFoundException("FreeProductGroupId")
                Else
                    m_FreeProductGroupId = Value
                    DirtyFields.Item("FreeProductGroupId") = "FreeProductGroupId"
                    AssignmentParams.Item("@param_FreeProductGroupId") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeVat is a Double stored as given. It is not derived from FreeQty or any tax field here.
    ''' </summary>
    Public Property FreeVat() As Double
        Get
            If IsAffected = False Then
                Return m_FreeVat
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_FreeVat")) Then
                    Throw New ExpressionFoundException("FreeVat")
                Else
                    m_FreeVat = Value
                    DirtyFields.Item("FreeVat") = "FreeVat"
                    AssignmentParams.Item("@param_FreeVat") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, set directly and not derived from other amounts in this class.
    ''' </summary>
    Public Property TotalNet() As Double
        Get
            If IsAffected = False Then
                Return m_TotalNet
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_TotalNet")) Then
                    Throw New ExpressionFoundException("TotalNet")
                Else
                    m_TotalNet = Value
                    DirtyFields.Item("TotalNet") = "TotalNet"
                    AssignmentParams.Item("@param_TotalNet") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    Public Property Id() As Integer
        Get
            If IsAffected = False Then
                Return m_Id
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Id")) Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    DirtyFields.Item("Id") = "Id"
                    ' The @param_Id entry sits in AssignmentParams alongside the data columns.
                    ' Nothing in this setter keeps it out of the set of values queued for writing.
                    AssignmentParams.Item("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RackCode is an Integer code with no relation here to Locationid or SubLocation.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If IsAffected = False Then
                Return m_RackCode
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_RackCode")) Then
                    Throw New ExpressionFoundException("RackCode")
                Else
                    m_RackCode = Value
                    DirtyFields.Item("RackCode") = "RackCode"
                    AssignmentParams.Item("@param_RackCode") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeSchemeCode is an Integer set and loaded independently of FreeProductCode and SchemeTag.
    ''' </summary>
    Public Property FreeSchemeCode() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeSchemeCode
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_FreeSchemeCode")) Then
                    Throw New ExpressionFoundException("FreeSchemeCode")
                Else
                    m_FreeSchemeCode = Value
                    DirtyFields.Item("FreeSchemeCode") = "FreeSchemeCode"
                    AssignmentParams.Item("@param_FreeSchemeCode") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductDiscPercent is a Double with no range check, so 150 or -5 is stored as given. The
    ''' setter does not turn it into DiscountAmount.
    ''' </summary>
    Public Property ProductDiscPercent() As Double
        Get
            If IsAffected = False Then
                Return m_ProductDiscPercent
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ProductDiscPercent")) Then
                    Throw New ExpressionFoundException("ProductDiscPercent")
                Else
                    m_ProductDiscPercent = Value
                    DirtyFields.Item("ProductDiscPercent") = "ProductDiscPercent"
                    AssignmentParams.Item("@param_ProductDiscPercent") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderQuantity is a Double set directly. It is not compared with Stockreceived or DueQty
    ''' here.
    ''' </summary>
    Public Property OrderQuantity() As Double
        Get
            If IsAffected = False Then
                Return m_OrderQuantity
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_OrderQuantity")) Then
                    Throw New ExpressionFoundException("OrderQuantity")
                Else
                    m_OrderQuantity = Value
                    DirtyFields.Item("OrderQuantity") = "OrderQuantity"
                    AssignmentParams.Item("@param_OrderQuantity") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SplitLevel is a Byte, so it can take 0 to 255. The setter records whatever Byte it is given.
    ''' </summary>
    Public Property SplitLevel() As Byte
        Get
            If IsAffected = False Then
                Return m_SplitLevel
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Byte)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_SplitLevel")) Then
                    Throw New ExpressionFoundException("SplitLevel")
                Else
                    m_SplitLevel = Value
                    DirtyFields.Item("SplitLevel") = "SplitLevel"
                    AssignmentParams.Item("@param_SplitLevel") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean. A NULL column leaves False on a new instance.
    ''' </summary>
    Public Property POBased() As Boolean
        Get
            If IsAffected = False Then
                Return m_POBased
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_POBased")) Then
                    Throw New ExpressionFoundException("POBased")
                Else
                    m_POBased = Value
                    DirtyFields.Item("POBased") = "POBased"
                    ' POBased changes only this column. POId keeps its value whether POBased is
                    ' set to True or False.
                    AssignmentParams.Item("@param_POBased") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean. A NULL column leaves False on a new instance, so NULL and False read alike.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If IsAffected = False Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_TransactionValidity")) Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                    AssignmentParams.Item("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchLocked is a Byte, and any Byte value is stored. BatchReleasedDate and BatchReleasedUser
    ''' are not touched when it changes.
    ''' </summary>
    Public Property BatchLocked() As Byte
        Get
            If IsAffected = False Then
                Return m_BatchLocked
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Byte)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_BatchLocked")) Then
                    Throw New ExpressionFoundException("BatchLocked")
                Else
                    m_BatchLocked = Value
                    DirtyFields.Item("BatchLocked") = "BatchLocked"
                    AssignmentParams.Item("@param_BatchLocked") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date. Reads Date.MinValue until a value is loaded or set; nothing ties it to BatchLocked.
    ''' </summary>
    Public Property BatchReleasedDate() As Date
        Get
            If IsAffected = False Then
                Return m_BatchReleasedDate
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_BatchReleasedDate")) Then
                    Throw New ExpressionFoundException("BatchReleasedDate")
                Else
                    m_BatchReleasedDate = Value
                    DirtyFields.Item("BatchReleasedDate") = "BatchReleasedDate"
                    AssignmentParams.Item("@param_BatchReleasedDate") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchReleasedUser is a String that may be Nothing. It is set independently of
    ''' BatchReleasedDate, so the pair can disagree.
    ''' </summary>
    Public Property BatchReleasedUser() As String
        Get
            If IsAffected = False Then
                Return m_BatchReleasedUser
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_BatchReleasedUser")) Then
                    Throw New ExpressionFoundException("BatchReleasedUser")
                Else
                    m_BatchReleasedUser = Value
                    DirtyFields.Item("BatchReleasedUser") = "BatchReleasedUser"
                    ' This is the last property. Its write, like the others, affects only its own
                    ' field and its own two collection entries.
                    AssignmentParams.Item("@param_BatchReleasedUser") = Value
                End If
            Else
                Throw New NoCurrentMTransitDetailException
            End If
        End Set
    End Property


#End Region

#Region " Constructors "
    ''' <summary>
    ''' Protected, so only derived classes create instances. Transaction is Nothing when omitted.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection and Transaction are handed to the base as they are. This constructor does no
        ' null check on Connection.
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so code in the base constructor runs
        ' before this name is in place. Anything that needs the table name has to run after
        ' construction.
        MyBase.Table = "MTransitDetail"
    End Sub

    ''' <summary>
    ''' IsLockRequired defaults to False, so a lock has to be asked for explicitly.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' This constructor does not read Condition itself. Whatever use the condition gets comes
        ' through the base constructor it is passed to.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, Table is set only once the base constructor has finished.
        ' Condition, Transaction and IsLockRequired reach the base unchanged.
        MyBase.Table = "MTransitDetail"
    End Sub
#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' Copies one row from Reader into the backing fields. Each column is looked up by name, so
    ''' column order in the query does not matter, but every column named here must be in the
    ''' result. Assignments go straight to the fields, so a load marks nothing dirty and adds
    ''' nothing to AssignmentParams. This method does not clear those collections either. On success
    ''' the reader is left open, and the caller still owns it.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        ' Fields are filled in the order listed. If a later column fails, the fields before it
        ' already hold the new row's values and the rest keep their old ones. After an exception
        ' the instance mixes two rows.
        Try
            ' A NULL column is skipped rather than converted, because CType of DBNull to a value
            ' type throws. The field keeps its previous value. For example, a NULL Grnnumber on a
            ' new instance reads back as 0, which cannot be told apart from a stored 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then _
            m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Integer)

            ' A NULL Grndate leaves Date.MinValue on a new instance, so a missing date and
            ' Date.MinValue look the same to callers.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then _
            m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), Date)

            ' Each column name appears twice in a line pair, once for IsDBNull and once for
            ' GetValue. Both strings must be edited together, or one of the lookups fails or reads
            ' a different column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then _
            m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Integer)

            ' CType from Object to Integer also accepts other numeric types. A Double 2.5 would
            ' become 2 and 3.5 would become 4, because Visual Basic rounds halves to the even
            ' number.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then _
            m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)

            ' A decimal column arrives as Decimal and is converted to Double here. For example, a
            ' stored 0.1 becomes the nearest binary Double.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stockreceived")) Then _
            m_Stockreceived = CType(Reader.GetValue(Reader.GetOrdinal("Stockreceived")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then _
            m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), Double)

            ' The price is loaded as stored. No check against Saleprice or MRP is made while
            ' reading.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseprice")) Then _
            m_Purchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseprice")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then _
            m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), Double)

            ' A string column holding a number such as "12.5" would also convert, because CType
            ' parses text. Text that is not a number throws and goes to the general Catch.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleprice")) Then _
            m_Saleprice = CType(Reader.GetValue(Reader.GetOrdinal("Saleprice")), Double)

            ' The total is loaded as stored. The loader does not check it against Purchaseprice,
            ' Stockreceived or Totaltax.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalamount")) Then _
            m_Totalamount = CType(Reader.GetValue(Reader.GetOrdinal("Totalamount")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Totaltax")) Then _
            m_Totaltax = CType(Reader.GetValue(Reader.GetOrdinal("Totaltax")), Double)

            ' A NULL description leaves Nothing on a new instance; string columns below behave the
            ' same way.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then _
            m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)

            ' An integer column wider than Integer, such as a bigint holding 3000000000, overflows
            ' this conversion. That failure ends up in the general Catch.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode")) Then _
            m_Purchasetaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then _
            m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), Integer)

            ' Here and for every other column, a failed conversion leaves the earlier fields from
            ' this row already written. The fields after this point keep the previous row's
            ' values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then _
            m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then _
            m_Taxid = CType(Reader.GetValue(Reader.GetOrdinal("Taxid")), Integer)

            ' A date or datetime column converts directly. A string column would instead be parsed
            ' as a date by CType, using the current culture's date format.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then _
            m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), Date)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then _
            m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), Double)

            ' Taxamount and Totaltax are loaded separately. A row where they differ loads without
            ' any error.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then _
            m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then _
            m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then _
            m_Surchargebeforetax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then _
            m_Surchargeaftertax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")), Double)

            ' Margin, MarginOnCost and MarginOnSale are loaded as three independent columns.
            ' Nothing recomputes one from the others.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then _
            m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then _
            m_MarginOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then _
            m_MarginOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("DueQty")) Then _
            m_DueQty = CType(Reader.GetValue(Reader.GetOrdinal("DueQty")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then _
            m_DiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) Then _
            m_ExiseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExiseDuty")), Double)

            ' A NULL here keeps the previous date. On an instance reused for a second row, that
            ' can be the first row's date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastreceiveddate")) Then _
            m_Lastreceiveddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastreceiveddate")), Date)

            ' This conversion follows the Integer rules above. A decimal such as 12.5 would round
            ' to 12, the even neighbour.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNNo")) Then _
            m_LastGRNNo = CType(Reader.GetValue(Reader.GetOrdinal("LastGRNNo")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then _
            m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)

            ' CType to String turns a non-text column into text. An integer 42 would load as "42".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invstatus")) Then _
            m_Invstatus = CType(Reader.GetValue(Reader.GetOrdinal("Invstatus")), String)

            ' CType narrows whatever numeric type the column returns to Single, so digits beyond
            ' Single precision are rounded away on load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cstamount")) Then _
            m_Cstamount = CType(Reader.GetValue(Reader.GetOrdinal("Cstamount")), Single)

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) Then _
            m_TaxonMRP = CType(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) Then _
            m_Tngstamount = CType(Reader.GetValue(Reader.GetOrdinal("Tngstamount")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) Then _
            m_SconST = CType(Reader.GetValue(Reader.GetOrdinal("SconST")), Double)

            ' For example, set ModifyNumber to 5, then load a row holding 3. The field now reads
            ' 3, while @param_ModifyNumber still holds 5 and DirtyFields still lists the column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) Then _
            m_ModifyNumber = CType(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Averagediscount")) Then _
            m_Averagediscount = CType(Reader.GetValue(Reader.GetOrdinal("Averagediscount")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then _
            m_POId = CType(Reader.GetValue(Reader.GetOrdinal("POId")), Integer)

            ' A NULL here keeps the previous value. Reusing an instance for a second row can carry
            ' the first row's factor into it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then _
            m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then _
            m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then _
            m_RetailPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailPrice")), Double)

            ' A NULL ConsumerOffer keeps the earlier string rather than resetting it to Nothing.
            ' Text from a previous row can therefore survive on a reused instance.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then _
            m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then _
            m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)

            ' FSF is loaded like any other Double column. No rule here ties it to the quantity or
            ' price fields.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then _
            m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("MfrDate")) Then _
            m_MfrDate = CType(Reader.GetValue(Reader.GetOrdinal("MfrDate")), Date)

            ' CType to Byte is a checked conversion. A stored 300 throws OverflowException, which
            ' the general handler below passes on after closing the reader.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then _
            m_ReturnType = CType(Reader.GetValue(Reader.GetOrdinal("ReturnType")), Byte)

            ' MainProductCode, FreeProductCode and Productcode are loaded independently. A row may
            ' hold any combination of them.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) Then _
            m_MainProductCode = CType(Reader.GetValue(Reader.GetOrdinal("MainProductCode")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then _
            m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeGroupId")) Then _
            m_SchemeGroupId = CType(Reader.GetValue(Reader.GetOrdinal("SchemeGroupId")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then _
            m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then _
            m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)

            ' This uses the same checked Byte conversion as ReturnType. A stored -1 fails just as
            ' 300 does.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then _
            m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)

            ' TempSaveTag goes through a checked Byte conversion as well. A value outside 0 to 255
            ' stops the load at this column, after earlier fields have been updated.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then _
            m_TempSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")), Byte)

            ' CType to Boolean accepts a bit column and also numbers; any nonzero number becomes
            ' True, so a stored 2 loads as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then _
            m_DcSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")), Boolean)

            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then _
            m_BulkQty = CType(Reader.GetValue(Reader.GetOrdinal("BulkQty")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then _
            m_LooseQty = CType(Reader.GetValue(Reader.GetOrdinal("LooseQty")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then _
            m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then _
            m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then _
            m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then _
            m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)

            ' A string column holding "True" or "False" also converts, because CType parses those
            ' words. Other text throws and goes to the general Catch.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) Then _
            m_TransItSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TransItSaveTag")), Boolean)

            ' The string is kept exactly as read. Leading zeros and padding from the column stay
            ' in the field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then _
            m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then _
            m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeTag")) Then _
            m_SchemeTag = CType(Reader.GetValue(Reader.GetOrdinal("SchemeTag")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId")) Then _
            m_FreeProductGroupId = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVat")) Then _
            m_FreeVat = CType(Reader.GetValue(Reader.GetOrdinal("FreeVat")), Double)

            ' TotalNet is loaded as stored. It is not checked against Totalamount, Totaltax or
            ' DiscountAmount.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then _
            m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)

            ' Id is loaded like any other data column; nothing in this class treats it as a key.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then _
            m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)

            ' RackCode is an Integer column. Like the others, a NULL leaves the previous value in
            ' place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then _
            m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeCode")) Then _
            m_FreeSchemeCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeSchemeCode")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscPercent")) Then _
            m_ProductDiscPercent = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscPercent")), Double)

            ' OrderQuantity is loaded independently of DueQty and Stockreceived. No relation
            ' between them is verified here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then _
            m_OrderQuantity = CType(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitLevel")) Then _
            m_SplitLevel = CType(Reader.GetValue(Reader.GetOrdinal("SplitLevel")), Byte)

            ' POBased follows the Boolean rules above, so a numeric 0 loads as False and any other
            ' number loads as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("POBased")) Then _
            m_POBased = CType(Reader.GetValue(Reader.GetOrdinal("POBased")), Boolean)

            ' TransactionValidity is loaded as a plain Boolean. No other field is checked or
            ' changed based on it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then _
            m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) Then _
            m_BatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("BatchLocked")), Byte)

            ' A NULL release date keeps the previous value. A row with BatchReleasedUser set but
            ' no date can therefore show an older date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then _
            m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), Date)

            ' This is the last column. After it the Try completes and the method returns without
            ' moving or closing the reader, which stays on the row just read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then _
            m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), String)


        Catch nfx As System.IndexOutOfRangeException
            ' The reader is closed before the exception leaves, so the caller gets it back closed
            ' and cannot read further rows from it.
            Reader.Close()
            ' GetOrdinal throws IndexOutOfRangeException for a column name absent from the result.
            ' That is turned into an ApplicationException that carries the exception text and the
            ' table name, pointing at a mismatch between the query's columns and the names read
            ' here.
            Throw New System.ApplicationException("The Field " & nfx.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a bad cast or overflow in one column, also closes the
            ' reader and is passed on as the same exception object.
            Reader.Close()
            ' This line runs only if Close returned normally. An exception raised by Close would
            ' leave the method in place of ex. The IndexOutOfRangeException Catch comes before
            ' this general one, so a missing column is handled there and never reaches this line.
            Throw ex
        End Try
    End Sub
#End Region
End Class
