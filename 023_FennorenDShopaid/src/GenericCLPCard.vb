' Base of 025's CLPCard, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the CLPCard table.

<Serializable()> _
Public MustInherit Class GenericCLPCard
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Fills all 22 private fields from the row the reader is on, looking up each column by name in
    ''' field-declaration order. All 22 names must exist in the result, or loading stops with an
    ''' error.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            ' Because columns are looked up by name rather than position, the query may return
            ' them in any order or include extra columns; only a missing name fails.
            FieldOrdinal = Reader.GetOrdinal("CLPCode")
            ' When a column is NULL its field is skipped. A fresh object keeps 0, False, Nothing
            ' or DateTime's default; a reused object keeps whatever the previous row left there.
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The runtime conversion turns a bigint or decimal column into an Integer when it
                ' fits, rounding a fractional decimal. When it does not fit, it raises
                ' OverflowException.
                Me.m_CLPCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPDesc")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A text column is copied exactly as read; NULL is the only case treated
                ' specially.
                Me.m_CLPDesc = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPTypeCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CLPTypeCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPCardRate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Rates and point values are Doubles, so a decimal money column such as 99.95
                ' becomes the nearest Double and may not round-trip exactly.
                Me.m_CLPCardRate = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPCardRate4Reissue")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CLPCardRate4Reissue = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPValueToLoad")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CLPValueToLoad = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPValidity")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Validity periods are plain Integers; no range is checked, so a negative number
                ' loads as it is.
                Me.m_CLPValidity = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPRedemptionValidity")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CLPRedemptionValidity = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPLevel")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CLPLevel = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            ' CLPMasterType is read as an Integer code and is not interpreted here.
            FieldOrdinal = Reader.GetOrdinal("CLPMasterType")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CLPMasterType = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("MaximumDiscountValue")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_MaximumDiscountValue = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("Value4OnePoint")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Value4OnePoint = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("RedeemValue4OnePoint")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_RedeemValue4OnePoint = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("ReferenceProductCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ReferenceProductCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CanRedeem")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The Boolean conversion accepts a bit column and also numbers, turning any
                ' nonzero value into True.
                Me.m_CanRedeem = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            FieldOrdinal = Reader.GetOrdinal("IsActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_IsActive = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPAccumulationTimeGap")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CLPAccumulationTimeGap = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPPrefix")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A NULL prefix leaves Nothing in m_CLPPrefix on a fresh object, so callers that
                ' use string methods on CLPPrefix must allow for that.
                Me.m_CLPPrefix = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreatedBy")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreatedBy = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreatedOn")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A date column is converted straight to DateTime. A text column would be parsed
                ' by the runtime, and a failed parse goes to the general handler below.
                Me.m_CreatedOn = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedBy")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedBy = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedOn")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' ModifiedOn is read last. If it alone were missing, the other 21 fields would
                ' already hold this row's values when the exception is raised.
                Me.m_ModifiedOn = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
        Catch ex As IndexOutOfRangeException
            ' Closing the reader ends the caller's result set, so a loop over several rows cannot
            ' continue after one failed row.
            Reader.Close()
            ' The new message joins "The Field ", the provider's text about the missing column,
            ' and the table name, which a constructor has already set to CLPCard.
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Conversion failures such as InvalidCastException or OverflowException arrive here.
            ' The reader is closed the same way before the exception propagates.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' These are private copies of the row's columns; only SetFieldValuesToFieldMembers and the
    ''' matching property setters write them.
    ''' </summary>
    Private m_CLPCode As Integer
    ''' <summary>
    ''' String fields start as Nothing, numeric fields at 0 and Booleans at False until a row or a
    ''' setter assigns them.
    ''' </summary>
    Private m_CLPDesc As String
    Private m_CLPTypeCode As Integer
    Private m_CLPCardRate As Double
    Private m_CLPCardRate4Reissue As Double
    Private m_CLPValueToLoad As Double
    Private m_CLPValidity As Integer
    Private m_CLPRedemptionValidity As Integer
    Private m_CLPLevel As Integer
    Private m_CLPMasterType As Integer
    Private m_MaximumDiscountValue As Double
    Private m_Value4OnePoint As Double
    Private m_RedeemValue4OnePoint As Double
    Private m_ReferenceProductCode As Integer
    Private m_CanRedeem As Boolean
    Private m_IsActive As Boolean
    Private m_CLPAccumulationTimeGap As Integer
    Private m_CLPPrefix As String
    Private m_CreatedBy As String
    ''' <summary>
    ''' DateTime fields start at DateTime's default value, which is also what a NULL date leaves on
    ''' a fresh object.
    ''' </summary>
    Private m_CreatedOn As DateTime
    Private m_ModifiedBy As String
    Private m_ModifiedOn As DateTime

    ''' <summary>
    ''' Builds an instance from just a connection and an optional transaction, with no condition.
    ''' The table name is set once the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CLPCard"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go straight to the base constructor. Because Table is assigned
    ''' only afterwards, anything the base constructor does runs before Table reads "CLPCard".
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CLPCard"
    End Sub

    ''' <summary>
    ''' Each property guards both read and write with IsAffected: while it is True, the property
    ''' throws NoCurrentCLPCardException instead of returning or storing a value.
    ''' </summary>
    Public Property CLPCode() As Integer
        Get
            ' Reads only the cached field, so the value reflects the last load or the last set on
            ' this object; no query is issued.
            If (Not Me.IsAffected) Then
                CLPCode = Me.m_CLPCode
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested first, so an affected object throws NoCurrentCLPCardException
            ' even when the column is also bound to an expression.
            If (Not Me.IsAffected()) Then
                ' If ExpressionParams already holds "@param_CLPCode", the plain value is refused:
                ' ExpressionFoundException is raised before anything changes.
                If (Me.ExpressionParams.ContainsKey("@param_CLPCode")) Then
                    Throw New ExpressionFoundException("CLPCode")
                Else
                    ' Example: setting CLPCode to 12 stores 12 in m_CLPCode, "CLPCode" under key
                    ' "CLPCode" in DirtyFields, and 12 under "@param_CLPCode" in AssignmentParams.
                    ' Setting 13 afterwards writes to the same two keys again.
                    Me.m_CLPCode = Value
                    Me.DirtyFields("CLPCode") = ("CLPCode")
                    Me.AssignmentParams("@param_CLPCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting CLPDesc to Nothing is accepted and recorded in AssignmentParams like any other
    ''' value; no length check is made.
    ''' </summary>
    Public Property CLPDesc() As String
        Get
            If (Not Me.IsAffected) Then
                CLPDesc = Me.m_CLPDesc
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As String)
            ' A set refused by either check throws before the field is written, so the old
            ' description stays in place.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPDesc")) Then
                    Throw New ExpressionFoundException("CLPDesc")
                Else
                    ' Setters do not compare with the current value, so assigning the same
                    ' description again still marks the column dirty.
                    Me.m_CLPDesc = Value
                    Me.DirtyFields("CLPDesc") = ("CLPDesc")
                    Me.AssignmentParams("@param_CLPDesc") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    Public Property CLPTypeCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                CLPTypeCode = Me.m_CLPTypeCode
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPTypeCode")) Then
                    Throw New ExpressionFoundException("CLPTypeCode")
                Else
                    Me.m_CLPTypeCode = Value
                    Me.DirtyFields("CLPTypeCode") = ("CLPTypeCode")
                    Me.AssignmentParams("@param_CLPTypeCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No range check is made: a zero or negative card rate is stored and queued in
    ''' AssignmentParams as given.
    ''' </summary>
    Public Property CLPCardRate() As Double
        Get
            If (Not Me.IsAffected) Then
                CLPCardRate = Me.m_CLPCardRate
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPCardRate")) Then
                    Throw New ExpressionFoundException("CLPCardRate")
                Else
                    Me.m_CLPCardRate = Value
                    Me.DirtyFields("CLPCardRate") = ("CLPCardRate")
                    Me.AssignmentParams("@param_CLPCardRate") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CLPCardRate4Reissue is independent of CLPCardRate; setting one never changes or marks the
    ''' other.
    ''' </summary>
    Public Property CLPCardRate4Reissue() As Double
        Get
            If (Not Me.IsAffected) Then
                CLPCardRate4Reissue = Me.m_CLPCardRate4Reissue
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPCardRate4Reissue")) Then
                    Throw New ExpressionFoundException("CLPCardRate4Reissue")
                Else
                    Me.m_CLPCardRate4Reissue = Value
                    Me.DirtyFields("CLPCardRate4Reissue") = ("CLPCardRate4Reissue")
                    Me.AssignmentParams("@param_CLPCardRate4Reissue") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    Public Property CLPValueToLoad() As Double
        Get
            If (Not Me.IsAffected) Then
                CLPValueToLoad = Me.m_CLPValueToLoad
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPValueToLoad")) Then
                    Throw New ExpressionFoundException("CLPValueToLoad")
                Else
                    Me.m_CLPValueToLoad = Value
                    Me.DirtyFields("CLPValueToLoad") = ("CLPValueToLoad")
                    Me.AssignmentParams("@param_CLPValueToLoad") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CLPValidity and CLPRedemptionValidity are separate Integers with no check between them, so
    ''' either may be smaller than the other.
    ''' </summary>
    Public Property CLPValidity() As Integer
        Get
            If (Not Me.IsAffected) Then
                CLPValidity = Me.m_CLPValidity
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' A validity of 0 is accepted and recorded like any other number; this class gives
            ' zero no special meaning.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPValidity")) Then
                    Throw New ExpressionFoundException("CLPValidity")
                Else
                    Me.m_CLPValidity = Value
                    Me.DirtyFields("CLPValidity") = ("CLPValidity")
                    Me.AssignmentParams("@param_CLPValidity") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    Public Property CLPRedemptionValidity() As Integer
        Get
            If (Not Me.IsAffected) Then
                CLPRedemptionValidity = Me.m_CLPRedemptionValidity
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPRedemptionValidity")) Then
                    Throw New ExpressionFoundException("CLPRedemptionValidity")
                Else
                    Me.m_CLPRedemptionValidity = Value
                    Me.DirtyFields("CLPRedemptionValidity") = ("CLPRedemptionValidity")
                    Me.AssignmentParams("@param_CLPRedemptionValidity") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CLPLevel accepts any Integer; this class enforces no list of allowed levels.
    ''' </summary>
    Public Property CLPLevel() As Integer
        Get
            If (Not Me.IsAffected) Then
                CLPLevel = Me.m_CLPLevel
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPLevel")) Then
                    Throw New ExpressionFoundException("CLPLevel")
                Else
                    Me.m_CLPLevel = Value
                    Me.DirtyFields("CLPLevel") = ("CLPLevel")
                    Me.AssignmentParams("@param_CLPLevel") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    Public Property CLPMasterType() As Integer
        Get
            If (Not Me.IsAffected) Then
                CLPMasterType = Me.m_CLPMasterType
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPMasterType")) Then
                    Throw New ExpressionFoundException("CLPMasterType")
                Else
                    Me.m_CLPMasterType = Value
                    Me.DirtyFields("CLPMasterType") = ("CLPMasterType")
                    Me.AssignmentParams("@param_CLPMasterType") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The maximum set here is only stored; nothing in this class applies it to any amount.
    ''' </summary>
    Public Property MaximumDiscountValue() As Double
        Get
            If (Not Me.IsAffected) Then
                MaximumDiscountValue = Me.m_MaximumDiscountValue
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_MaximumDiscountValue")) Then
                    Throw New ExpressionFoundException("MaximumDiscountValue")
                Else
                    Me.m_MaximumDiscountValue = Value
                    Me.DirtyFields("MaximumDiscountValue") = ("MaximumDiscountValue")
                    Me.AssignmentParams("@param_MaximumDiscountValue") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    Public Property Value4OnePoint() As Double
        Get
            If (Not Me.IsAffected) Then
                Value4OnePoint = Me.m_Value4OnePoint
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Value4OnePoint")) Then
                    Throw New ExpressionFoundException("Value4OnePoint")
                Else
                    Me.m_Value4OnePoint = Value
                    Me.DirtyFields("Value4OnePoint") = ("Value4OnePoint")
                    Me.AssignmentParams("@param_Value4OnePoint") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    Public Property RedeemValue4OnePoint() As Double
        Get
            If (Not Me.IsAffected) Then
                RedeemValue4OnePoint = Me.m_RedeemValue4OnePoint
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_RedeemValue4OnePoint")) Then
                    Throw New ExpressionFoundException("RedeemValue4OnePoint")
                Else
                    Me.m_RedeemValue4OnePoint = Value
                    Me.DirtyFields("RedeemValue4OnePoint") = ("RedeemValue4OnePoint")
                    Me.AssignmentParams("@param_RedeemValue4OnePoint") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceProductCode is stored without any lookup, so a code that matches no product is kept
    ''' as given.
    ''' </summary>
    Public Property ReferenceProductCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                ReferenceProductCode = Me.m_ReferenceProductCode
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ReferenceProductCode")) Then
                    Throw New ExpressionFoundException("ReferenceProductCode")
                Else
                    Me.m_ReferenceProductCode = Value
                    Me.DirtyFields("ReferenceProductCode") = ("ReferenceProductCode")
                    Me.AssignmentParams("@param_ReferenceProductCode") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CanRedeem and IsActive are separate flags; setting one to False does not change the other.
    ''' </summary>
    Public Property CanRedeem() As Boolean
        Get
            If (Not Me.IsAffected) Then
                CanRedeem = Me.m_CanRedeem
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CanRedeem")) Then
                    Throw New ExpressionFoundException("CanRedeem")
                Else
                    Me.m_CanRedeem = Value
                    Me.DirtyFields("CanRedeem") = ("CanRedeem")
                    Me.AssignmentParams("@param_CanRedeem") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading IsActive on an affected object throws rather than returning False.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                IsActive = Me.m_IsActive
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IsActive")) Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    Me.m_IsActive = Value
                    Me.DirtyFields("IsActive") = ("IsActive")
                    Me.AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CLPAccumulationTimeGap is a plain Integer; this property applies and checks no unit.
    ''' </summary>
    Public Property CLPAccumulationTimeGap() As Integer
        Get
            If (Not Me.IsAffected) Then
                CLPAccumulationTimeGap = Me.m_CLPAccumulationTimeGap
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPAccumulationTimeGap")) Then
                    Throw New ExpressionFoundException("CLPAccumulationTimeGap")
                Else
                    Me.m_CLPAccumulationTimeGap = Value
                    Me.DirtyFields("CLPAccumulationTimeGap") = ("CLPAccumulationTimeGap")
                    Me.AssignmentParams("@param_CLPAccumulationTimeGap") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The prefix is stored exactly as passed, with no trimming or case change.
    ''' </summary>
    Public Property CLPPrefix() As String
        Get
            If (Not Me.IsAffected) Then
                CLPPrefix = Me.m_CLPPrefix
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPPrefix")) Then
                    Throw New ExpressionFoundException("CLPPrefix")
                Else
                    Me.m_CLPPrefix = Value
                    Me.DirtyFields("CLPPrefix") = ("CLPPrefix")
                    Me.AssignmentParams("@param_CLPPrefix") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The audit columns are not filled automatically here; a caller must set them like any other
    ''' column to have them marked dirty.
    ''' </summary>
    Public Property CreatedBy() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedBy = Me.m_CreatedBy
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreatedBy")) Then
                    Throw New ExpressionFoundException("CreatedBy")
                Else
                    Me.m_CreatedBy = Value
                    Me.DirtyFields("CreatedBy") = ("CreatedBy")
                    Me.AssignmentParams("@param_CreatedBy") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    Public Property CreatedOn() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreatedOn = Me.m_CreatedOn
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreatedOn")) Then
                    Throw New ExpressionFoundException("CreatedOn")
                Else
                    Me.m_CreatedOn = Value
                    Me.DirtyFields("CreatedOn") = ("CreatedOn")
                    Me.AssignmentParams("@param_CreatedOn") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    Public Property ModifiedBy() As String
        Get
            If (Not Me.IsAffected) Then
                ModifiedBy = Me.m_ModifiedBy
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedBy")) Then
                    Throw New ExpressionFoundException("ModifiedBy")
                Else
                    Me.m_ModifiedBy = Value
                    Me.DirtyFields("ModifiedBy") = ("ModifiedBy")
                    Me.AssignmentParams("@param_ModifiedBy") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifiedOn reaches AssignmentParams only through this setter; loading a row leaves
    ''' DirtyFields and AssignmentParams untouched.
    ''' </summary>
    Public Property ModifiedOn() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ModifiedOn = Me.m_ModifiedOn
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedOn")) Then
                    Throw New ExpressionFoundException("ModifiedOn")
                Else
                    ' Setting every one of the 22 properties adds at most 22 keys to DirtyFields
                    ' and 22 "@param_" keys to AssignmentParams, one per column.
                    Me.m_ModifiedOn = Value
                    Me.DirtyFields("ModifiedOn") = ("ModifiedOn")
                    Me.AssignmentParams("@param_ModifiedOn") = Value
                End If
            Else
                Throw New NoCurrentCLPCardException
            End If
        End Set
    End Property

End Class
