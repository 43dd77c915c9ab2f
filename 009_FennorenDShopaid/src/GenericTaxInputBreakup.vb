<Serializable()> _
Public MustInherit Class GenericTaxInputBreakup
    Inherits GenericWrapper

#Region "Fields"
    ''' <summary>
    ''' Each field backs the property of the same name and holds the value of the matching column;
    ''' until a reader fills it or a setter assigns it, it keeps the .NET default for its type (0,
    ''' Nothing, False or Date.MinValue).
    ''' </summary>
    Private m_ID As Integer
    Private m_SeriesTransID As Integer
    Private m_SeriesName As String
    ' system transaction details (used by system to navigate back to the transaction)
    Private m_TransactionNo As Integer
    ''' <summary>
    ''' Stays at Date.MinValue unless a non-NULL TransactionDate column is read or the property is
    ''' set, so a zero date here can mean the row was never loaded.
    ''' </summary>
    Private m_TransactionDate As Date
    ' tax details
    Private m_TaxCode As Integer
    Private m_TaxDescription As String
    ''' <summary>
    ''' The six Double amounts below are stored exactly as read or assigned; nothing in this class
    ''' derives one from another or checks that computed and payable values agree.
    ''' </summary>
    Private m_ComputedVat As Double
    Private m_ComputedGross As Double
    Private m_ComputedNet As Double
    Private m_VatPayable As Double
    Private m_GrossPayable As Double
    Private m_NetPayable As Double
    ' transaction details
    Private m_TransNo As String
    ''' <summary>
    ''' Defaults to False, so an unloaded row and a row whose TransactionValidity column is NULL
    ''' both read as False.
    ''' </summary>
    Private m_TransactionValidity As Boolean
    Private m_CSTAmount As Double
    Private m_ProductDiscount As Double
    Private m_OverallDiscount As Double
    Private m_SupplierCode As String
#End Region

#Region "Properties"
    ''' <summary>
    ''' Every property in this region follows the same pattern: both accessors are blocked while
    ''' IsAffected is True, and the setter writes through to the field and to the change-tracking
    ''' collections.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' IsAffected comes from the base class; while it is True no column value can be read,
            ' even one loaded earlier.
            If Not Me.IsAffected Then
                Return m_ID
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' A column that already has an entry in ExpressionParams cannot also take a plain
                ' value. The check uses the same "@param_ID" key that the assignment below would
                ' use, so each column carries either an expression or a value, never both.
                If Me.ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    m_ID = value
                    ' The column name is both key and value, so setting ID twice leaves one
                    ' DirtyFields entry rather than two.
                    Me.DirtyFields("ID") = "ID"
                    ' The latest value wins; for example, setting ID to 5 and then to 7 leaves 7
                    ' under "@param_ID" and in m_ID.
                    Me.AssignmentParams("@param_ID") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    Public Property SeriesTransID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = value
                    Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                    Me.AssignmentParams("@param_SeriesTransID") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing until a non-NULL SeriesName is read or assigned; the setter accepts Nothing
    ''' and records it like any other value.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = value
                    Me.DirtyFields("SeriesName") = "SeriesName"
                    Me.AssignmentParams("@param_SeriesName") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Integer transaction number; it is tracked separately from the String TransNo, and
    ''' setting one does not change the other.
    ''' </summary>
    Public Property TransactionNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TransactionNo
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionNo") Then
                    Throw New ExpressionFoundException("TransactionNo")
                Else
                    m_TransactionNo = value
                    Me.DirtyFields("TransactionNo") = "TransactionNo"
                    Me.AssignmentParams("@param_TransactionNo") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reading this before any load returns Date.MinValue rather than throwing, as long as
    ''' IsAffected is False.
    ''' </summary>
    Public Property TransactionDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionDate") Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    m_TransactionDate = value
                    Me.DirtyFields("TransactionDate") = "TransactionDate"
                    Me.AssignmentParams("@param_TransactionDate") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    Public Property TaxCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TaxCode
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxCode") Then
                    Throw New ExpressionFoundException("TaxCode")
                Else
                    m_TaxCode = value
                    Me.DirtyFields("TaxCode") = "TaxCode"
                    Me.AssignmentParams("@param_TaxCode") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like the other String properties, the setter stores the reference it is given without
    ''' trimming or validation.
    ''' </summary>
    Public Property TaxDescription() As String
        Get
            If Not Me.IsAffected Then
                Return m_TaxDescription
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxDescription") Then
                    Throw New ExpressionFoundException("TaxDescription")
                Else
                    m_TaxDescription = value
                    Me.DirtyFields("TaxDescription") = "TaxDescription"
                    Me.AssignmentParams("@param_TaxDescription") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    Public Property ComputedVat() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ComputedVat
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ComputedVat") Then
                    Throw New ExpressionFoundException("ComputedVat")
                Else
                    m_ComputedVat = value
                    Me.DirtyFields("ComputedVat") = "ComputedVat"
                    Me.AssignmentParams("@param_ComputedVat") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    Public Property ComputedGross() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ComputedGross
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ComputedGross") Then
                    Throw New ExpressionFoundException("ComputedGross")
                Else
                    m_ComputedGross = value
                    Me.DirtyFields("ComputedGross") = "ComputedGross"
                    Me.AssignmentParams("@param_ComputedGross") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    Public Property ComputedNet() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ComputedNet
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ComputedNet") Then
                    Throw New ExpressionFoundException("ComputedNet")
                Else
                    m_ComputedNet = value
                    Me.DirtyFields("ComputedNet") = "ComputedNet"
                    Me.AssignmentParams("@param_ComputedNet") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Payable amounts are independent of the computed ones above; assigning VatPayable leaves
    ''' ComputedVat unchanged.
    ''' </summary>
    Public Property VatPayable() As Double
        Get
            If Not Me.IsAffected Then
                Return m_VatPayable
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VatPayable") Then
                    Throw New ExpressionFoundException("VatPayable")
                Else
                    m_VatPayable = value
                    Me.DirtyFields("VatPayable") = "VatPayable"
                    Me.AssignmentParams("@param_VatPayable") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    Public Property GrossPayable() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrossPayable
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrossPayable") Then
                    Throw New ExpressionFoundException("GrossPayable")
                Else
                    m_GrossPayable = value
                    Me.DirtyFields("GrossPayable") = "GrossPayable"
                    Me.AssignmentParams("@param_GrossPayable") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    Public Property NetPayable() As Double
        Get
            If Not Me.IsAffected Then
                Return m_NetPayable
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NetPayable") Then
                    Throw New ExpressionFoundException("NetPayable")
                Else
                    m_NetPayable = value
                    Me.DirtyFields("NetPayable") = "NetPayable"
                    Me.AssignmentParams("@param_NetPayable") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = value
                    Me.DirtyFields("TransNo") = "TransNo"
                    Me.AssignmentParams("@param_TransNo") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning False still marks the column dirty and queues the value, even though False is also
    ''' the field's default.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = value
                    Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams("@param_TransactionValidity") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guard and tracking as the other Double properties; negative values pass through
    ''' unchecked.
    ''' </summary>
    Public Property CSTAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CSTAmount
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CSTAmount") Then
                    Throw New ExpressionFoundException("CSTAmount")
                Else
                    m_CSTAmount = value
                    Me.DirtyFields("CSTAmount") = "CSTAmount"
                    Me.AssignmentParams("@param_CSTAmount") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    Public Property ProductDiscount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ProductDiscount
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductDiscount") Then
                    Throw New ExpressionFoundException("ProductDiscount")
                Else
                    m_ProductDiscount = value
                    Me.DirtyFields("ProductDiscount") = "ProductDiscount"
                    Me.AssignmentParams("@param_ProductDiscount") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OverallDiscount and ProductDiscount are tracked as separate columns and are never combined
    ''' in this class.
    ''' </summary>
    Public Property OverallDiscount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_OverallDiscount
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OverallDiscount") Then
                    Throw New ExpressionFoundException("OverallDiscount")
                Else
                    m_OverallDiscount = value
                    Me.DirtyFields("OverallDiscount") = "OverallDiscount"
                    Me.AssignmentParams("@param_OverallDiscount") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The last mapped column; each property here has a matching read in
    ''' SetFieldValuesToFieldMembers, so adding a column means adding both.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = value
                    Me.DirtyFields("SupplierCode") = "SupplierCode"
                    Me.AssignmentParams("@param_SupplierCode") = value
                End If
            Else
                Throw New NoCurrentTaxInputBreakupException
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Protected because the class is MustInherit, so only a subclass can call it. Code in the base
    ''' constructor runs before Table holds "TaxInputBreakup".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' set default object property values
        Me.Table = "TaxInputBreakup"
    End Sub
    ''' <summary>
    ''' Passes Condition, Transaction and IsLockRequired through to the base unchanged, then sets
    ''' Table the same way as the other constructor; IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' set default object property values
        Me.Table = "TaxInputBreakup"
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Copies the reader's current row straight into the backing fields, bypassing the property
    ''' setters. Loading therefore neither checks IsAffected and ExpressionParams nor adds anything
    ''' to DirtyFields or AssignmentParams. Overridable, so a subclass with extra columns can extend
    ''' it. The reader must already be positioned on a row and must expose every column named below;
    ''' GetOrdinal throws when a name is missing.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column leaves its field untouched rather than resetting it, so a reused
            ' instance keeps the previous row's value for that column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' CInt converts whatever numeric type the provider returns; a fractional value is
                ' rounded to the nearest integer, with halves going to the even one, and a value
                ' outside Integer range throws OverflowException.
                m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNo")) Then
                m_TransactionNo = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                ' CDate accepts a Date value or a string it can parse as a date; anything else
                ' throws InvalidCastException.
                m_TransactionDate = CDate(Reader.GetValue(Reader.GetOrdinal("TransactionDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxCode")) Then
                m_TaxCode = CInt(Reader.GetValue(Reader.GetOrdinal("TaxCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxDescription")) Then
                m_TaxDescription = CStr(Reader.GetValue(Reader.GetOrdinal("TaxDescription")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedVat")) Then
                ' CDbl widens Decimal or Single columns to Double, so a stored decimal amount may
                ' come back with binary rounding.
                m_ComputedVat = CDbl(Reader.GetValue(Reader.GetOrdinal("ComputedVat")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedGross")) Then
                m_ComputedGross = CDbl(Reader.GetValue(Reader.GetOrdinal("ComputedGross")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedNet")) Then
                m_ComputedNet = CDbl(Reader.GetValue(Reader.GetOrdinal("ComputedNet")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VatPayable")) Then
                m_VatPayable = CDbl(Reader.GetValue(Reader.GetOrdinal("VatPayable")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossPayable")) Then
                m_GrossPayable = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossPayable")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetPayable")) Then
                m_NetPayable = CDbl(Reader.GetValue(Reader.GetOrdinal("NetPayable")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' CBool maps zero to False and any other number to True, and also parses "True" or
                ' "False" strings.
                m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTAmount")) Then
                m_CSTAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("CSTAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then
                m_ProductDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscount")) Then
                m_OverallDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("OverallDiscount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' The reads run in the same column order as the fields are declared. A failure
                ' partway through leaves the earlier fields already updated and the later ones
                ' unchanged.
                m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
        Catch E As Exception
            ' Any failure from GetOrdinal or a conversion propagates to the caller; nothing is
            ' caught and handled here.
            Throw E
        End Try
    End Sub
#End Region

End Class
