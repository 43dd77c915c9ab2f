'-------------------------------------------------------------------------------------------------
' The class is a template for the data dependent class to be used along with the DAO and Db classes
'-------------------------------------------------------------------------------------------------

<Serializable()> _
Public MustInherit Class GenericH_IndentInformation
    Inherits Fennoren.GenericWrapper

#Region "Constructors"

    ''' <summary>
    ''' Builds an object bound to a connection and an optional transaction, passing both straight to
    ''' the base constructor, with Nothing forwarded when no transaction is given. This constructor
    ''' makes no call of its own to SetFieldValuesToFieldMembers. Unless the base fills them, every
    ''' backing field starts at its type default: 0, False, Nothing or DateTime.MinValue.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' VB requires the base constructor call to come first, so the connection and transaction
        ' are handed over before any statement in this class runs.
        MyBase.New(Connection, Transaction)

        ' Table is set only after the base constructor has returned, so any work done inside that
        ' constructor runs before Table holds H_IndentInformation.
        Table = "H_IndentInformation"

    End Sub

    ''' <summary>
    ''' Overload that also forwards a Condition string and a lock flag, with IsLockRequired
    ''' defaulting to False and Transaction to Nothing. Condition is passed on unchanged, with no
    ''' checking or rewriting in this class, so an empty or Nothing condition reaches the base
    ''' exactly as given.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False)

        ' All four arguments go to the base in the order they arrive, and this class reads none of
        ' them again.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' Same ordering as the other constructor: the table name is fixed after the base call, so
        ' both overloads end with the same Table value.
        Table = "H_IndentInformation"

    End Sub

#End Region

#Region "Accessors and Mutators"

    Public Property Ponumber() As Int32
        Get
            ' The guard is checked on every read, so a True IsAffected hides even values loaded
            ' earlier; the field is not cleared, only unreachable through the property.
            If Not IsAffected Then
                Return m_Ponumber
            Else
                ' Throwing instead of returning a default keeps a caller from mistaking a hidden
                ' value for a real 0.
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Int32)
            ' The same guard applies on write: when IsAffected is True nothing is stored, and
            ' neither collection is touched before the exception.
            If Not IsAffected Then
                ' A column cannot carry both a plain value and an ExpressionParams entry under the
                ' same parameter name. The check runs before any state changes, so on a clash the
                ' field, DirtyFields and AssignmentParams all keep what they had.
                If ExpressionParams.ContainsKey("@param_Ponumber") Then
                    Throw New ExpressionFoundException("Ponumber")
                End If
                ' The backing field is updated first, so the getter returns the new number at
                ' once, whether or not the row is ever written.
                m_Ponumber = value
                ' Key and value are both the column name, and there is no comparison with the old
                ' value, so assigning the number already held still marks the column.
                DirtyFields.Item("Ponumber") = "Ponumber"
                ' The key is @param_ followed by the column name, the same key tested against
                ' ExpressionParams above; a second assignment targets that same key.
                AssignmentParams.Item("@param_Ponumber") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Dates keep their time part, because nothing here strips it. On a freshly built object, or
    ''' after a NULL column on the first load, the field holds DateTime.MinValue, so the getter
    ''' cannot tell a missing date from that minimum.
    ''' </summary>
    Public Property Podate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_Podate
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Podate") Then
                    Throw New ExpressionFoundException("Podate")
                End If
                m_Podate = value
                DirtyFields.Item("Podate") = "Podate"
                ' The DateTime is boxed into AssignmentParams as-is, time of day included.
                AssignmentParams.Item("@param_Podate") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of Ponumber: setting one never changes the other. A 0 in either can come from an
    ''' assignment of 0 or from a NULL column on a fresh object.
    ''' </summary>
    Public Property Grnnumber() As Int32
        Get
            If Not IsAffected Then
                Return m_Grnnumber
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    Throw New ExpressionFoundException("Grnnumber")
                End If
                m_Grnnumber = value
                DirtyFields.Item("Grnnumber") = "Grnnumber"
                AssignmentParams.Item("@param_Grnnumber") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No ordering is enforced between dates, so a Grndate earlier than Podate is stored and marked
    ''' dirty like any other value.
    ''' </summary>
    Public Property Grndate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_Grndate
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grndate") Then
                    Throw New ExpressionFoundException("Grndate")
                End If
                m_Grndate = value
                DirtyFields.Item("Grndate") = "Grndate"
                AssignmentParams.Item("@param_Grndate") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Strings are stored as given, with no trimming, case change or length check. Nothing is
    ''' accepted and goes into AssignmentParams as Nothing, which is distinct from an empty string.
    ''' </summary>
    Public Property Suppliercode() As String
        Get
            If Not IsAffected Then
                Return m_Suppliercode
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliercode") Then
                    Throw New ExpressionFoundException("Suppliercode")
                End If
                m_Suppliercode = value
                DirtyFields.Item("Suppliercode") = "Suppliercode"
                ' Whatever reference the caller passed, Nothing included, becomes the recorded
                ' parameter value.
                AssignmentParams.Item("@param_Suppliercode") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A plain Double with no range check, so 150 or -5 is stored unchanged. The percentage is
    ''' applied to nothing here: with Grossamount at 500, setting this to 10 leaves Discountamount
    ''' as it was, and an amount of 50 must be assigned separately.
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
                    Throw New ExpressionFoundException("Discountpercentage")
                End If
                m_Discountpercentage = value
                DirtyFields.Item("Discountpercentage") = "Discountpercentage"
                AssignmentParams.Item("@param_Discountpercentage") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held independently of Discountpercentage; neither setter derives the other, so the two agree
    ''' only if callers assign both.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not IsAffected Then
                Return m_Discountamount
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                End If
                m_Discountamount = value
                DirtyFields.Item("Discountamount") = "Discountamount"
                AssignmentParams.Item("@param_Discountamount") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from Discountamount, and this class keeps no total of the two.
    ''' </summary>
    Public Property ProductDiscount() As Double
        Get
            If Not IsAffected Then
                Return m_ProductDiscount
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscount") Then
                    Throw New ExpressionFoundException("ProductDiscount")
                End If
                m_ProductDiscount = value
                DirtyFields.Item("ProductDiscount") = "ProductDiscount"
                AssignmentParams.Item("@param_ProductDiscount") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed String, so leading zeros survive: 00125 is kept as five characters rather than
    ''' becoming 125.
    ''' </summary>
    Public Property Invoicenumber() As String
        Get
            If Not IsAffected Then
                Return m_Invoicenumber
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicenumber") Then
                    Throw New ExpressionFoundException("Invoicenumber")
                End If
                m_Invoicenumber = value
                DirtyFields.Item("Invoicenumber") = "Invoicenumber"
                AssignmentParams.Item("@param_Invoicenumber") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double is binary floating point, so an amount like 0.1 is held approximately. Nothing here
    ''' rounds to currency precision before the value is recorded in AssignmentParams.
    ''' </summary>
    Public Property Invoiceamount() As Double
        Get
            If Not IsAffected Then
                Return m_Invoiceamount
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoiceamount") Then
                    Throw New ExpressionFoundException("Invoiceamount")
                End If
                m_Invoiceamount = value
                DirtyFields.Item("Invoiceamount") = "Invoiceamount"
                AssignmentParams.Item("@param_Invoiceamount") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Until a load or an assignment this reads DateTime.MinValue, so the value alone does not show
    ''' whether an invoice date was ever set.
    ''' </summary>
    Public Property Invoicedate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_Invoicedate
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicedate") Then
                    Throw New ExpressionFoundException("Invoicedate")
                End If
                m_Invoicedate = value
                DirtyFields.Item("Invoicedate") = "Invoicedate"
                AssignmentParams.Item("@param_Invoicedate") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not derived from Invoicedate, since no term or offset is applied; a due date before the
    ''' invoice date is accepted.
    ''' </summary>
    Public Property Duedate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_Duedate
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Duedate") Then
                    Throw New ExpressionFoundException("Duedate")
                End If
                m_Duedate = value
                DirtyFields.Item("Duedate") = "Duedate"
                AssignmentParams.Item("@param_Duedate") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No relation to Netamount, Nettax or the discounts is checked or computed, and each of these
    ''' Double properties is an independent column value.
    ''' </summary>
    Public Property Grossamount() As Double
        Get
            If Not IsAffected Then
                Return m_Grossamount
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grossamount") Then
                    Throw New ExpressionFoundException("Grossamount")
                End If
                m_Grossamount = value
                DirtyFields.Item("Grossamount") = "Grossamount"
                AssignmentParams.Item("@param_Grossamount") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' For example, with Grossamount 1000 and Discountamount 100, Netamount still reads whatever
    ''' was last loaded or assigned, not 900.
    ''' </summary>
    Public Property Netamount() As Double
        Get
            If Not IsAffected Then
                Return m_Netamount
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Netamount") Then
                    Throw New ExpressionFoundException("Netamount")
                End If
                m_Netamount = value
                DirtyFields.Item("Netamount") = "Netamount"
                AssignmentParams.Item("@param_Netamount") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative and fractional values pass through unchanged, as with the other amounts.
    ''' </summary>
    Public Property Nettax() As Double
        Get
            If Not IsAffected Then
                Return m_Nettax
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Nettax") Then
                    Throw New ExpressionFoundException("Nettax")
                End If
                m_Nettax = value
                DirtyFields.Item("Nettax") = "Nettax"
                AssignmentParams.Item("@param_Nettax") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this marks only Otherdebits dirty, and no figure that might include it is
    ''' recalculated.
    ''' </summary>
    Public Property Otherdebits() As Double
        Get
            If Not IsAffected Then
                Return m_Otherdebits
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Otherdebits") Then
                    Throw New ExpressionFoundException("Otherdebits")
                End If
                m_Otherdebits = value
                DirtyFields.Item("Otherdebits") = "Otherdebits"
                AssignmentParams.Item("@param_Otherdebits") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from Otherdebits; both can be non-zero at once, because nothing here nets them
    ''' against each other.
    ''' </summary>
    Public Property Othercredits() As Double
        Get
            If Not IsAffected Then
                Return m_Othercredits
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Othercredits") Then
                    Throw New ExpressionFoundException("Othercredits")
                End If
                m_Othercredits = value
                DirtyFields.Item("Othercredits") = "Othercredits"
                AssignmentParams.Item("@param_Othercredits") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free-form string: no list of allowed statuses is checked, so any text, an empty string or
    ''' Nothing is stored.
    ''' </summary>
    Public Property Invoicestatus() As String
        Get
            If Not IsAffected Then
                Return m_Invoicestatus
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicestatus") Then
                    Throw New ExpressionFoundException("Invoicestatus")
                End If
                m_Invoicestatus = value
                DirtyFields.Item("Invoicestatus") = "Invoicestatus"
                AssignmentParams.Item("@param_Invoicestatus") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting a cancelled date does not change Invoicestatus, Usercancelled or Cancelledtime, so
    ''' the caller must assign each one that should move with it.
    ''' </summary>
    Public Property Cancelleddate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_Cancelleddate
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
                    Throw New ExpressionFoundException("Cancelleddate")
                End If
                m_Cancelleddate = value
                DirtyFields.Item("Cancelleddate") = "Cancelleddate"
                AssignmentParams.Item("@param_Cancelleddate") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No length limit is applied here, so text of any length reaches the field and
    ''' AssignmentParams.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                End If
                m_Remarks = value
                DirtyFields.Item("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not stamped automatically: the property holds only what was loaded or assigned, and nothing
    ''' in this class reads the clock.
    ''' </summary>
    Public Property Transactiontime() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    Throw New ExpressionFoundException("Transactiontime")
                End If
                m_Transactiontime = value
                DirtyFields.Item("Transactiontime") = "Transactiontime"
                AssignmentParams.Item("@param_Transactiontime") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as given, including case and any surrounding spaces.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                m_UserName = value
                DirtyFields.Item("UserName") = "UserName"
                AssignmentParams.Item("@param_UserName") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of UserName; assigning one does not copy into the other.
    ''' </summary>
    Public Property Usercancelled() As String
        Get
            If Not IsAffected Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then
                    Throw New ExpressionFoundException("Usercancelled")
                End If
                m_Usercancelled = value
                DirtyFields.Item("Usercancelled") = "Usercancelled"
                AssignmentParams.Item("@param_Usercancelled") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from Cancelleddate. The two DateTime values are not reconciled, so their date parts
    ''' may differ.
    ''' </summary>
    Public Property Cancelledtime() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
                    Throw New ExpressionFoundException("Cancelledtime")
                End If
                m_Cancelledtime = value
                DirtyFields.Item("Cancelledtime") = "Cancelledtime"
                AssignmentParams.Item("@param_Cancelledtime") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not counted from any item collection here; it is a stored Int32 that stays as assigned even
    ''' when related data changes.
    ''' </summary>
    Public Property Totalitems() As Int32
        Get
            If Not IsAffected Then
                Return m_Totalitems
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalitems") Then
                    Throw New ExpressionFoundException("Totalitems")
                End If
                m_Totalitems = value
                DirtyFields.Item("Totalitems") = "Totalitems"
                AssignmentParams.Item("@param_Totalitems") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, so fractional quantities such as 2.5 can be held, unlike the Int32 Totalitems.
    ''' </summary>
    Public Property Totalquantity() As Double
        Get
            If Not IsAffected Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then
                    Throw New ExpressionFoundException("Totalquantity")
                End If
                m_Totalquantity = value
                DirtyFields.Item("Totalquantity") = "Totalquantity"
                AssignmentParams.Item("@param_Totalquantity") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not added into Totalquantity by this class, so a caller who wants a combined figure must sum
    ''' the two.
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
                    Throw New ExpressionFoundException("TotalFreeQty")
                End If
                m_TotalFreeQty = value
                DirtyFields.Item("TotalFreeQty") = "TotalFreeQty"
                AssignmentParams.Item("@param_TotalFreeQty") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Int32 with no lookup or existence check, where 0 can mean an assigned 0 or a column never
    ''' loaded.
    ''' </summary>
    Public Property Locationid() As Int32
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                End If
                m_Locationid = value
                DirtyFields.Item("Locationid") = "Locationid"
                AssignmentParams.Item("@param_Locationid") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, stored without checks like the other numeric columns.
    ''' </summary>
    Public Property Rod() As Double
        Get
            If Not IsAffected Then
                Return m_Rod
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rod") Then
                    Throw New ExpressionFoundException("Rod")
                End If
                m_Rod = value
                DirtyFields.Item("Rod") = "Rod"
                AssignmentParams.Item("@param_Rod") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column; the class attaches no meaning to its contents and accepts Nothing.
    ''' </summary>
    Public Property Mode() As String
        Get
            If Not IsAffected Then
                Return m_Mode
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mode") Then
                    Throw New ExpressionFoundException("Mode")
                End If
                m_Mode = value
                DirtyFields.Item("Mode") = "Mode"
                AssignmentParams.Item("@param_Mode") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as text with no link to SeriesTransID, so changing one leaves the other untouched.
    ''' </summary>
    Public Property InvoiceSeries() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                End If
                m_InvoiceSeries = value
                DirtyFields.Item("InvoiceSeries") = "InvoiceSeries"
                AssignmentParams.Item("@param_InvoiceSeries") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte, so only 0 to 255 can be held; converting a larger number such as 300 to Byte overflows
    ''' before this setter is reached.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If Not IsAffected Then
                Return m_ReturnType
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnType") Then
                    Throw New ExpressionFoundException("ReturnType")
                End If
                m_ReturnType = value
                DirtyFields.Item("ReturnType") = "ReturnType"
                AssignmentParams.Item("@param_ReturnType") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also a Byte in the 0 to 255 range. On load, a database value outside that range raises an
    ''' OverflowException in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                m_SeriesTransID = value
                DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                AssignmentParams.Item("@param_SeriesTransID") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean, so only two states can be held. When loaded from a numeric column, 0 becomes False
    ''' and any other number True.
    ''' </summary>
    Public Property PaymentMode() As Boolean
        Get
            If Not IsAffected Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then
                    Throw New ExpressionFoundException("PaymentMode")
                End If
                m_PaymentMode = value
                DirtyFields.Item("PaymentMode") = "PaymentMode"
                ' The Boolean is boxed into AssignmentParams as True or False, not as a number.
                AssignmentParams.Item("@param_PaymentMode") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' False on a new object and stays False if the first load finds NULL, so False alone does not
    ''' show that the column was set.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                m_TransactionValidity = value
                DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                AssignmentParams.Item("@param_TransactionValidity") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String with no tie in this class to POTransNo, and neither value is generated here.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                m_TransNo = value
                DirtyFields.Item("TransNo") = "TransNo"
                AssignmentParams.Item("@param_TransNo") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A text code with no validation; stored values keep their original case and spaces, so
    ''' comparisons must match exactly.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = value
                DirtyFields.Item("DivisionCode") = "DivisionCode"
                AssignmentParams.Item("@param_DivisionCode") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, not recalculated from TotMarginValue, TotMarginPercentage or any amount.
    ''' </summary>
    Public Property OverAllMargin() As Double
        Get
            If Not IsAffected Then
                Return m_OverAllMargin
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverAllMargin") Then
                    Throw New ExpressionFoundException("OverAllMargin")
                End If
                m_OverAllMargin = value
                DirtyFields.Item("OverAllMargin") = "OverAllMargin"
                AssignmentParams.Item("@param_OverAllMargin") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of Othercredits, and nothing here adds one into the other.
    ''' </summary>
    Public Property CreditNoteValue() As Double
        Get
            If Not IsAffected Then
                Return m_CreditNoteValue
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditNoteValue") Then
                    Throw New ExpressionFoundException("CreditNoteValue")
                End If
                m_CreditNoteValue = value
                DirtyFields.Item("CreditNoteValue") = "CreditNoteValue"
                AssignmentParams.Item("@param_CreditNoteValue") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Equally unvalidated as CreditNoteValue; both may be set on the same object.
    ''' </summary>
    Public Property DebitNoteValue() As Double
        Get
            If Not IsAffected Then
                Return m_DebitNoteValue
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DebitNoteValue") Then
                    Throw New ExpressionFoundException("DebitNoteValue")
                End If
                m_DebitNoteValue = value
                DirtyFields.Item("DebitNoteValue") = "DebitNoteValue"
                AssignmentParams.Item("@param_DebitNoteValue") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32, unlike the String DivisionCode, so codes containing letters or leading zeros cannot
    ''' be held here.
    ''' </summary>
    Public Property StoreCode() As Int32
        Get
            If Not IsAffected Then
                Return m_StoreCode
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StoreCode") Then
                    Throw New ExpressionFoundException("StoreCode")
                End If
                m_StoreCode = value
                DirtyFields.Item("StoreCode") = "StoreCode"
                AssignmentParams.Item("@param_StoreCode") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not incremented by the class. A caller that counts prints must read, add one and assign: 2
    ''' becomes 3 only through that assignment, which also marks the column dirty.
    ''' </summary>
    Public Property PrintCount() As Int32
        Get
            If Not IsAffected Then
                Return m_PrintCount
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then
                    Throw New ExpressionFoundException("PrintCount")
                End If
                m_PrintCount = value
                DirtyFields.Item("PrintCount") = "PrintCount"
                AssignmentParams.Item("@param_PrintCount") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte rather than Boolean, so any value from 0 to 255 is accepted and stored unchanged, not
    ''' only 0 and 1.
    ''' </summary>
    Public Property BatchLocked() As Byte
        Get
            If Not IsAffected Then
                Return m_BatchLocked
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLocked") Then
                    Throw New ExpressionFoundException("BatchLocked")
                End If
                m_BatchLocked = value
                DirtyFields.Item("BatchLocked") = "BatchLocked"
                AssignmentParams.Item("@param_BatchLocked") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this does not alter BatchLocked, because release date and lock state are separate
    ''' columns.
    ''' </summary>
    Public Property BatchReleasedDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_BatchReleasedDate
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
                    Throw New ExpressionFoundException("BatchReleasedDate")
                End If
                m_BatchReleasedDate = value
                DirtyFields.Item("BatchReleasedDate") = "BatchReleasedDate"
                AssignmentParams.Item("@param_BatchReleasedDate") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A plain string with no tie to UserName or Usercancelled.
    ''' </summary>
    Public Property BatchReleasedUser() As String
        Get
            If Not IsAffected Then
                Return m_BatchReleasedUser
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
                    Throw New ExpressionFoundException("BatchReleasedUser")
                End If
                m_BatchReleasedUser = value
                DirtyFields.Item("BatchReleasedUser") = "BatchReleasedUser"
                AssignmentParams.Item("@param_BatchReleasedUser") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text, separate from the Int32 Ponumber; the two are never cross-checked.
    ''' </summary>
    Public Property POTransNo() As String
        Get
            If Not IsAffected Then
                Return m_POTransNo
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POTransNo") Then
                    Throw New ExpressionFoundException("POTransNo")
                End If
                m_POTransNo = value
                DirtyFields.Item("POTransNo") = "POTransNo"
                AssignmentParams.Item("@param_POTransNo") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Boolean held independently of FACancelledStatus, so both may be True together.
    ''' </summary>
    Public Property FAUpdatedStatus() As Boolean
        Get
            If Not IsAffected Then
                Return m_FAUpdatedStatus
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then
                    Throw New ExpressionFoundException("FAUpdatedStatus")
                End If
                m_FAUpdatedStatus = value
                DirtyFields.Item("FAUpdatedStatus") = "FAUpdatedStatus"
                AssignmentParams.Item("@param_FAUpdatedStatus") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The guard and the expression check both run before the flag changes, so a rejected
    ''' assignment leaves the old flag in place.
    ''' </summary>
    Public Property FACancelledStatus() As Boolean
        Get
            If Not IsAffected Then
                Return m_FACancelledStatus
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FACancelledStatus") Then
                    Throw New ExpressionFoundException("FACancelledStatus")
                End If
                m_FACancelledStatus = value
                DirtyFields.Item("FACancelledStatus") = "FACancelledStatus"
                AssignmentParams.Item("@param_FACancelledStatus") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from Remarks; nothing copies text between them.
    ''' </summary>
    Public Property CancelRemark() As String
        Get
            If Not IsAffected Then
                Return m_CancelRemark
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelRemark") Then
                    Throw New ExpressionFoundException("CancelRemark")
                End If
                m_CancelRemark = value
                DirtyFields.Item("CancelRemark") = "CancelRemark"
                AssignmentParams.Item("@param_CancelRemark") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No relation to TotMarginValue is computed. If a value of 1000 and a percentage of 10 are
    ''' assigned, neither setter checks that they agree.
    ''' </summary>
    Public Property TotMarginPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_TotMarginPercentage
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotMarginPercentage") Then
                    Throw New ExpressionFoundException("TotMarginPercentage")
                End If
                m_TotMarginPercentage = value
                DirtyFields.Item("TotMarginPercentage") = "TotMarginPercentage"
                AssignmentParams.Item("@param_TotMarginPercentage") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A stored Double; any rounding is left to the caller.
    ''' </summary>
    Public Property TotMarginValue() As Double
        Get
            If Not IsAffected Then
                Return m_TotMarginValue
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotMarginValue") Then
                    Throw New ExpressionFoundException("TotMarginValue")
                End If
                m_TotMarginValue = value
                DirtyFields.Item("TotMarginValue") = "TotMarginValue"
                AssignmentParams.Item("@param_TotMarginValue") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only a flag: the class applies no discount ordering based on it.
    ''' </summary>
    Public Property IsBeforeDiscount() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsBeforeDiscount
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsBeforeDiscount") Then
                    Throw New ExpressionFoundException("IsBeforeDiscount")
                End If
                m_IsBeforeDiscount = value
                DirtyFields.Item("IsBeforeDiscount") = "IsBeforeDiscount"
                AssignmentParams.Item("@param_IsBeforeDiscount") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of IsBeforeDiscount, so the two flags can take any of their four combinations.
    ''' </summary>
    Public Property IsBeforeOverAllDiscount() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsBeforeOverAllDiscount
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsBeforeOverAllDiscount") Then
                    Throw New ExpressionFoundException("IsBeforeOverAllDiscount")
                End If
                m_IsBeforeOverAllDiscount = value
                DirtyFields.Item("IsBeforeOverAllDiscount") = "IsBeforeOverAllDiscount"
                AssignmentParams.Item("@param_IsBeforeOverAllDiscount") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Int32 that reads 0 on a fresh object until it is assigned or a non-NULL column is loaded.
    ''' </summary>
    Public Property ProductionCentreCode() As Int32
        Get
            If Not IsAffected Then
                Return m_ProductionCentreCode
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductionCentreCode") Then
                    Throw New ExpressionFoundException("ProductionCentreCode")
                End If
                m_ProductionCentreCode = value
                DirtyFields.Item("ProductionCentreCode") = "ProductionCentreCode"
                AssignmentParams.Item("@param_ProductionCentreCode") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not added into Grossamount or Netamount by this class.
    ''' </summary>
    Public Property OtherAdditionalCost() As Double
        Get
            If Not IsAffected Then
                Return m_OtherAdditionalCost
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OtherAdditionalCost") Then
                    Throw New ExpressionFoundException("OtherAdditionalCost")
                End If
                m_OtherAdditionalCost = value
                DirtyFields.Item("OtherAdditionalCost") = "OtherAdditionalCost"
                AssignmentParams.Item("@param_OtherAdditionalCost") = value
            Else
                Throw New NoCurrentH_IndentInformationException()
            End If
        End Set
    End Property

#End Region

#Region "Fields"

    ''' <summary>
    ''' Backing fields read by the getters and written either by the setters or directly by
    ''' SetFieldValuesToFieldMembers. None has an initializer, and because the class is marked
    ''' Serializable they form part of its serialized state.
    ''' </summary>
    Private m_Ponumber As Int32
    ''' <summary>
    ''' DateTime fields start at DateTime.MinValue, and a NULL column leaves them at their previous
    ''' value rather than resetting them.
    ''' </summary>
    Private m_Podate As System.DateTime
    Private m_Grnnumber As Int32
    Private m_Grndate As System.DateTime
    ''' <summary>
    ''' String fields start as Nothing, and a NULL column never turns them into an empty string.
    ''' </summary>
    Private m_Suppliercode As String
    Private m_Discountpercentage As Double
    Private m_Discountamount As Double
    Private m_ProductDiscount As Double
    Private m_Invoicenumber As String
    Private m_Invoiceamount As Double
    Private m_Invoicedate As System.DateTime
    Private m_Duedate As System.DateTime
    Private m_Grossamount As Double
    Private m_Netamount As Double
    Private m_Nettax As Double
    Private m_Otherdebits As Double
    Private m_Othercredits As Double
    Private m_Invoicestatus As String
    Private m_Cancelleddate As System.DateTime
    Private m_Remarks As String
    Private m_Transactiontime As System.DateTime
    Private m_UserName As String
    Private m_Usercancelled As String
    Private m_Cancelledtime As System.DateTime
    Private m_Totalitems As Int32
    Private m_Totalquantity As Double
    Private m_TotalFreeQty As Double
    Private m_Locationid As Int32
    Private m_Rod As Double
    Private m_Mode As String
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' Byte fields limit their columns to 0 to 255 on load and on assignment.
    ''' </summary>
    Private m_ReturnType As Byte
    Private m_SeriesTransID As Byte
    ''' <summary>
    ''' Boolean fields start False, the same value a loaded False produces.
    ''' </summary>
    Private m_PaymentMode As Boolean
    Private m_TransactionValidity As Boolean
    Private m_TransNo As String
    Private m_DivisionCode As String
    Private m_OverAllMargin As Double
    Private m_CreditNoteValue As Double
    Private m_DebitNoteValue As Double
    Private m_StoreCode As Int32
    Private m_PrintCount As Int32
    Private m_BatchLocked As Byte
    Private m_BatchReleasedDate As System.DateTime
    Private m_BatchReleasedUser As String
    Private m_POTransNo As String
    Private m_FAUpdatedStatus As Boolean
    Private m_FACancelledStatus As Boolean
    Private m_CancelRemark As String
    Private m_TotMarginPercentage As Double
    Private m_TotMarginValue As Double
    Private m_IsBeforeDiscount As Boolean
    Private m_IsBeforeOverAllDiscount As Boolean
    Private m_ProductionCentreCode As Int32
    Private m_OtherAdditionalCost As Double

#End Region

#Region "Methods"

    ' Assign the rdr values into the class
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Fills the backing fields from the reader's current row. No Read call is made here, so
        ' the caller must already have positioned the reader on a row. Fields are written directly
        ' rather than through the setters, so loading skips the IsAffected and ExpressionParams
        ' checks and leaves DirtyFields and AssignmentParams untouched.
        Try

            ' Each line looks up the column's ordinal by name, skips the assignment when the value
            ' is DBNull, and otherwise converts with CType. A NULL therefore keeps whatever the
            ' field held before: reloading a row whose Ponumber is NULL into an object holding 42
            ' keeps 42. GetOrdinal throws when the column is absent, so the result set must
            ' contain every column read here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) Then m_Ponumber = CType(Reader.GetValue(Reader.GetOrdinal("Ponumber")), Int32)
            ' A DateTime column arrives as a boxed DateTime and CType unboxes it unchanged, time
            ' part included.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Podate")) Then m_Podate = CType(Reader.GetValue(Reader.GetOrdinal("Podate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), System.DateTime)
            ' CType to String converts a non-text value into its text form rather than failing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then m_Suppliercode = CType(Reader.GetValue(Reader.GetOrdinal("Suppliercode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then m_ProductDiscount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) Then m_Invoicenumber = CType(Reader.GetValue(Reader.GetOrdinal("Invoicenumber")), String)
            ' A Decimal column such as 1234.56 is converted to the nearest Double, so the stored
            ' amount may differ slightly in its last binary digits.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) Then m_Invoiceamount = CType(Reader.GetValue(Reader.GetOrdinal("Invoiceamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) Then m_Invoicedate = CType(Reader.GetValue(Reader.GetOrdinal("Invoicedate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Duedate")) Then m_Duedate = CType(Reader.GetValue(Reader.GetOrdinal("Duedate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) Then m_Grossamount = CType(Reader.GetValue(Reader.GetOrdinal("Grossamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Netamount")) Then m_Netamount = CType(Reader.GetValue(Reader.GetOrdinal("Netamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Nettax")) Then m_Nettax = CType(Reader.GetValue(Reader.GetOrdinal("Nettax")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) Then m_Otherdebits = CType(Reader.GetValue(Reader.GetOrdinal("Otherdebits")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) Then m_Othercredits = CType(Reader.GetValue(Reader.GetOrdinal("Othercredits")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) Then m_Invoicestatus = CType(Reader.GetValue(Reader.GetOrdinal("Invoicestatus")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")), System.DateTime)
            ' CType to Int32 rounds a fractional source value to the nearest even integer, so 2.5
            ' becomes 2 and 3.5 becomes 4, and a value beyond the Int32 range throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rod")) Then m_Rod = CType(Reader.GetValue(Reader.GetOrdinal("Rod")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then m_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Mode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
            ' A value outside 0 to 255 raises an OverflowException here, and the lines after it do
            ' not run.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then m_ReturnType = CType(Reader.GetValue(Reader.GetOrdinal("ReturnType")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            ' A bit column arrives as Boolean; a numeric column converts 0 to False and any other
            ' number to True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin")) Then m_OverAllMargin = CType(Reader.GetValue(Reader.GetOrdinal("OverAllMargin")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteValue")) Then m_CreditNoteValue = CType(Reader.GetValue(Reader.GetOrdinal("CreditNoteValue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteValue")) Then m_DebitNoteValue = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteValue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) Then m_BatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("BatchLocked")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then m_BatchReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then m_BatchReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("POTransNo")) Then m_POTransNo = CType(Reader.GetValue(Reader.GetOrdinal("POTransNo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then m_FAUpdatedStatus = CType(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then m_FACancelledStatus = CType(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then m_CancelRemark = CType(Reader.GetValue(Reader.GetOrdinal("CancelRemark")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginPercentage")) Then m_TotMarginPercentage = CType(Reader.GetValue(Reader.GetOrdinal("TotMarginPercentage")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginValue")) Then m_TotMarginValue = CType(Reader.GetValue(Reader.GetOrdinal("TotMarginValue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBeforeDiscount")) Then m_IsBeforeDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsBeforeDiscount")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBeforeOverAllDiscount")) Then m_IsBeforeOverAllDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsBeforeOverAllDiscount")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreCode")) Then m_ProductionCentreCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductionCentreCode")), Int32)
            ' Once this last line completes, each field holds either its column's converted value
            ' or, for NULL columns, its earlier value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherAdditionalCost")) Then m_OtherAdditionalCost = CType(Reader.GetValue(Reader.GetOrdinal("OtherAdditionalCost")), Double)

        Catch ex As Exception

            ' Any failure, such as a missing column, a failed conversion or a closed reader,
            ' propagates to the caller. Fields assigned on earlier lines keep their new values, so
            ' the object can hold a mix of the new row and older data.
            Throw ex

        End Try

    End Sub

#End Region

End Class
