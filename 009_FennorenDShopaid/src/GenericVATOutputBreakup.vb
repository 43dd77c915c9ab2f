<Serializable()> _
Public MustInherit Class GenericVATOutputBreakup
    Inherits GenericWrapper

#Region "Members"

    ''' <summary>
    ''' Backing values for the properties below. Until a load or a setter fills them, they hold the
    ''' type defaults: 0, Nothing for strings, or Date.MinValue for dates.
    ''' </summary>
    Private m_SeriesTransID As Integer

    Private m_BNumber As String

    Private m_BillDate As Date

    Private m_CustomerCode As Integer

    Private m_TaxCode As Integer

    Private m_TaxDescription As String

    Private m_GrossAmount As Double

    Private m_VATAmount As Double

    Private m_NetAmount As Double

    Private m_ProductLevelDiscount As Double

    Private m_OverallDiscount As Double

    Private m_CSTAmount As Double

    Private m_TransactionValidity As Integer

#End Region

#Region "Accessors"

    ''' <summary>
    ''' Thirteen properties in this class follow one shape: a guarded getter, and a setter that
    ''' checks twice before writing the member and two bookkeeping entries.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' While IsAffected is true the member is not handed out, even though it may still hold
            ' the last loaded or assigned value.
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_SeriesTransID
        End Get
        Set(ByVal value As Integer)
            ' This guard runs before any state changes. A rejected assignment therefore leaves the
            ' member, DirtyFields and AssignmentParams exactly as they were.
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            ' The key tested here is the same one AssignmentParams is written under below. As a
            ' result, this setter never adds a key that ExpressionParams already holds, and throws
            ' ExpressionFoundException naming the field instead.
            If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                Throw New ExpressionFoundException("SeriesTransID")
            End If

            ' The three writes below happen only after both checks pass, and always together, so
            ' the member and the bookkeeping stay in step.
            m_SeriesTransID = value
            ' The field name is both the key and the value. Setting the same property again writes
            ' the same key rather than a second name.
            DirtyFields("SeriesTransID") = "SeriesTransID"
            ' The key is "@param_" followed by the property name, matching the ExpressionParams
            ' check above; renaming a property means changing both strings.
            AssignmentParams("@param_SeriesTransID") = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing or an empty string passes both checks and is stored as given; no length or format is
    ''' enforced.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_BNumber
        End Get
        Set(ByVal value As String)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_BNumber") Then
                Throw New ExpressionFoundException("BNumber")
            End If

            m_BNumber = value
            DirtyFields("BNumber") = "BNumber"
            AssignmentParams("@param_BNumber") = value
        End Set
    End Property

    ''' <summary>
    ''' The Date is stored with whatever time part it carries; nothing here truncates it to
    ''' midnight.
    ''' </summary>
    Public Property BillDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_BillDate
        End Get
        Set(ByVal value As Date)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_BillDate") Then
                Throw New ExpressionFoundException("BillDate")
            End If

            m_BillDate = value
            DirtyFields("BillDate") = "BillDate"
            AssignmentParams("@param_BillDate") = value
        End Set
    End Property

    ''' <summary>
    ''' Only the integer code is kept; no lookup or range check on it is made here.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_CustomerCode
        End Get
        Set(ByVal value As Integer)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                Throw New ExpressionFoundException("CustomerCode")
            End If

            m_CustomerCode = value
            DirtyFields("CustomerCode") = "CustomerCode"
            AssignmentParams("@param_CustomerCode") = value
        End Set
    End Property

    ''' <summary>
    ''' The code and TaxDescription below are set independently; nothing here keeps them consistent
    ''' with each other.
    ''' </summary>
    Public Property TaxCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_TaxCode
        End Get
        Set(ByVal value As Integer)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_TaxCode") Then
                Throw New ExpressionFoundException("TaxCode")
            End If

            m_TaxCode = value
            DirtyFields("TaxCode") = "TaxCode"
            AssignmentParams("@param_TaxCode") = value
        End Set
    End Property

    Public Property TaxDescription() As String
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_TaxDescription
        End Get
        Set(ByVal value As String)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_TaxDescription") Then
                Throw New ExpressionFoundException("TaxDescription")
            End If

            m_TaxDescription = value
            DirtyFields("TaxDescription") = "TaxDescription"
            AssignmentParams("@param_TaxDescription") = value
        End Set
    End Property

    ''' <summary>
    ''' Amounts are Doubles stored unrounded. No relation between GrossAmount, VATAmount, NetAmount,
    ''' CSTAmount or the two discounts is computed or checked in this class, so each must be set on
    ''' its own.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_GrossAmount
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_GrossAmount") Then
                Throw New ExpressionFoundException("GrossAmount")
            End If

            m_GrossAmount = value
            DirtyFields("GrossAmount") = "GrossAmount"
            AssignmentParams("@param_GrossAmount") = value
        End Set
    End Property

    Public Property VATAmount() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_VATAmount
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_VATAmount") Then
                Throw New ExpressionFoundException("VATAmount")
            End If

            m_VATAmount = value
            DirtyFields("VATAmount") = "VATAmount"
            AssignmentParams("@param_VATAmount") = value
        End Set
    End Property

    Public Property NetAmount() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_NetAmount
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_NetAmount") Then
                Throw New ExpressionFoundException("NetAmount")
            End If

            m_NetAmount = value
            DirtyFields("NetAmount") = "NetAmount"
            AssignmentParams("@param_NetAmount") = value
        End Set
    End Property

    ''' <summary>
    ''' Negative or zero discounts are accepted as given; the setter applies no bounds.
    ''' </summary>
    Public Property ProductLevelDiscount() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_ProductLevelDiscount
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_ProductLevelDiscount") Then
                Throw New ExpressionFoundException("ProductLevelDiscount")
            End If

            m_ProductLevelDiscount = value
            DirtyFields("ProductLevelDiscount") = "ProductLevelDiscount"
            AssignmentParams("@param_ProductLevelDiscount") = value
        End Set
    End Property

    Public Property OverallDiscount() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_OverallDiscount
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_OverallDiscount") Then
                Throw New ExpressionFoundException("OverallDiscount")
            End If

            m_OverallDiscount = value
            DirtyFields("OverallDiscount") = "OverallDiscount"
            AssignmentParams("@param_OverallDiscount") = value
        End Set
    End Property

    Public Property CSTAmount() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_CSTAmount
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_CSTAmount") Then
                Throw New ExpressionFoundException("CSTAmount")
            End If

            m_CSTAmount = value
            DirtyFields("CSTAmount") = "CSTAmount"
            AssignmentParams("@param_CSTAmount") = value
        End Set
    End Property

    ''' <summary>
    ''' Plain Integer with no set of allowed values enforced by the setter.
    ''' </summary>
    Public Property TransactionValidity() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            Return m_TransactionValidity
        End Get
        Set(ByVal value As Integer)
            If IsAffected Then
                Throw New NoCurrentVATOutputBreakupException
            End If

            If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                Throw New ExpressionFoundException("TransactionValidity")
            End If

            m_TransactionValidity = value
            DirtyFields("TransactionValidity") = "TransactionValidity"
            AssignmentParams("@param_TransactionValidity") = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The constructors are Protected, so only subclasses create instances. Each one passes the
    ''' connection and optional transaction to the base, then sets Table once the base constructor
    ''' has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "VATOutputBreakup"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go to the base unchanged; this class does not read them itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "VATOutputBreakup"
    End Sub

#End Region

    ''' <summary>
    ''' Copies the reader's current row into the members, bypassing the setters. No IsAffected or
    ''' ExpressionParams check runs, and DirtyFields and AssignmentParams are left untouched. A
    ''' DBNull column is skipped, so its member keeps its previous value; on a new object that is
    ''' the type default. All thirteen column names must exist in the reader, because GetOrdinal
    ''' throws for a name it cannot find. The method is Overridable, so subclasses can replace or
    ''' extend it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name twice, once for the null test and once for the read, so
            ' column order in the query does not matter.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' CInt rounds a fractional value to even, so 2.5 becomes 2 and 3.5 becomes 4. A
                ' value outside the Integer range throws OverflowException.
                m_SeriesTransID = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                m_BNumber = CStr(Reader.GetValue(Reader.GetOrdinal("BNumber")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then
                ' CDate takes a DateTime value as is, keeping any time part stored with it.
                m_BillDate = CDate(Reader.GetValue(Reader.GetOrdinal("BillDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxCode")) Then
                m_TaxCode = CInt(Reader.GetValue(Reader.GetOrdinal("TaxCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxDescription")) Then
                m_TaxDescription = CStr(Reader.GetValue(Reader.GetOrdinal("TaxDescription")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                ' CDbl turns a decimal column into the nearest Double, so a stored 0.10 comes back
                ' as the closest binary value rather than exactly 0.10.
                m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("VATAmount")) Then
                m_VATAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("VATAmount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NetAmount")) Then
                m_NetAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("NetAmount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductLevelDiscount")) Then
                m_ProductLevelDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("ProductLevelDiscount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscount")) Then
                m_OverallDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("OverallDiscount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTAmount")) Then
                m_CSTAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("CSTAmount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' This is the last of the thirteen columns; any column the reader returns beyond
                ' these is ignored here.
                m_TransactionValidity = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
