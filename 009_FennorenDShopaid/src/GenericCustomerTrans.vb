' Maps one row of the CustomerTrans table onto typed members and tracks which values a caller
' changes. SetFieldValuesToFieldMembers loads rows by copying each non-null column into its
' private member. After that, each property getter returns its member, while each setter updates
' the member, records the property name in DirtyFields and records the value in AssignmentParams
' under an "@param_" key. SetProperties writes to those same two collections in bulk from a
' Hashtable without touching the members, and GetProperties reads current values back by
' reflection. Every property getter and setter first checks the inherited IsAffected flag and
' throws NoCurrentCustomerTransException while it is True.
Imports Fennoren


<System.Serializable()> Public MustInherit Class GenericCustomerTrans
    Inherits GenericWrapper


#Region "Declarations"
#Region "Private Member Declarations"
    ''' <summary>
    ''' These backing members hold the values last loaded from a reader or assigned through a
    ''' setter. A column that comes back null leaves its member as it was, which on a new instance
    ''' is 0, Nothing or DateTime.MinValue depending on the type.
    ''' </summary>
    Private m_Customercode As Int32
    ''' <summary>
    ''' When the column is null on a fresh object this stays DateTime.MinValue, not Nothing, so a
    ''' missing month can only be told apart by comparing against that value.
    ''' </summary>
    Private m_MonthOfStatistics As DateTime
    Private m_OpeningBalance As Double
    Private m_ClosingBalance As Double
    Private m_MonthPurchase As Double
    Private m_YearPurcahase As Double
    Private m_DayPurchase As Double
    ''' <summary>
    ''' Held as String, unlike m_LastAckDate and m_LastCusAdjDate, so the reader value is kept as
    ''' text and is never parsed or validated as a date in this class.
    ''' </summary>
    Private m_LastBillDate As String
    Private m_LastBillNumber As String
    Private m_LastBillAmount As Double
    ''' <summary>
    ''' Declared Double, as is m_NoofPendingBill, while m_NoofPendingDC, m_NoOfunAdjustedReturn and
    ''' m_NoOfPendingCreditDebitNote are Int32; each reader value is converted to whatever type is
    ''' declared here.
    ''' </summary>
    Private m_NoofPendingCheques As Double
    Private m_PendingChequeValues As Double
    Private m_NoofPendingBill As Double
    Private m_Costofsale As Double
    Private m_PointAvaliable As Double
    Private m_PointsCollected As Double
    Private m_OpeningPoints As Double
    Private m_PointsRedeemed As Double
    ''' <summary>
    ''' Handled as an ordinary mapped column: its setter marks it dirty and queues a parameter
    ''' exactly like any other member, with no special treatment as a key.
    ''' </summary>
    Private m_TransactionID As Int32
    Private m_NoofPendingDC As Int32
    Private m_PendingDCValue As Double
    Private m_NoOfunAdjustedReturn As Int32
    Private m_UnAdjustedReturnValue As Double
    Private m_NoOfPendingCreditDebitNote As Int32
    Private m_PendingCreditDebitNoteValue As Double
    Private m_DailySalesValue As Double
    Private m_DailySalesVAT As Double
    Private m_MonthlySalesValue As Double
    Private m_MonthlySalesVAT As Double
    Private m_YearlySalesValue As Double
    Private m_YearlySalesVAT As Double
    Private m_PendingAcknowledgementQty As Double
    Private m_PendingAcknowledgementValue As Double
    Private m_LastAckDate As DateTime
    Private m_LastAckNumber As String
    Private m_LastAckValue As Double
    Private m_LastCusAdjDate As DateTime
    Private m_LastCusAdjNumber As String
    Private m_LastCusAdjValue As Double

#End Region
#Region "Public Properties"
    Public Property Customercode() As Int32
        Get
            ' The check comes before the read, so once the object is flagged the caller gets an
            ' exception instead of a stale member value.
            If Not IsAffected Then
                Return m_Customercode
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' Checked before any assignment, so on ExpressionFoundException the member,
                ' DirtyFields and AssignmentParams all stay unchanged. A column that already
                ' carries an expression therefore can't also receive a plain value.
                If ExpressionParams.ContainsKey("@param_Customercode") Then
                    Throw (New ExpressionFoundException("Customercode"))
                End If
                m_Customercode = Value
                ' DirtyFields is indexed by the property name and gets that same name as its
                ' value, here "Customercode".
                DirtyFields("Customercode") = "Customercode"
                ' The parameter key is "@param_" plus the property name, e.g.
                ' "@param_Customercode", and the Int32 passed in is stored as given, not
                ' converted.
                AssignmentParams("@param_Customercode") = Value
            Else
                ' Setting while IsAffected is True throws before any member or collection changes,
                ' matching the getter's refusal.
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A DateTime value is queued into AssignmentParams as is, including DateTime.MinValue if that
    ''' is what the caller passes.
    ''' </summary>
    Public Property MonthOfStatistics() As DateTime
        Get
            If Not IsAffected Then
                Return m_MonthOfStatistics
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
                    Throw (New ExpressionFoundException("MonthOfStatistics"))
                End If
                m_MonthOfStatistics = Value
                DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
                AssignmentParams("@param_MonthOfStatistics") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' OpeningBalance and ClosingBalance are independent members. Nothing in this class derives
    ''' either one from the other or from the purchase totals, so each must be set explicitly.
    ''' </summary>
    Public Property OpeningBalance() As Double
        Get
            If Not IsAffected Then
                Return m_OpeningBalance
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OpeningBalance") Then
                    Throw (New ExpressionFoundException("OpeningBalance"))
                End If
                m_OpeningBalance = Value
                DirtyFields("OpeningBalance") = "OpeningBalance"
                AssignmentParams("@param_OpeningBalance") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property ClosingBalance() As Double
        Get
            If Not IsAffected Then
                Return m_ClosingBalance
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ClosingBalance") Then
                    Throw (New ExpressionFoundException("ClosingBalance"))
                End If
                m_ClosingBalance = Value
                DirtyFields("ClosingBalance") = "ClosingBalance"
                AssignmentParams("@param_ClosingBalance") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' MonthPurchase, YearPurcahase and DayPurchase are separate stored totals, so setting one,
    ''' e.g. DayPurchase to 500, leaves the other two unchanged.
    ''' </summary>
    Public Property MonthPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_MonthPurchase
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthPurchase") Then
                    Throw (New ExpressionFoundException("MonthPurchase"))
                End If
                m_MonthPurchase = Value
                DirtyFields("MonthPurchase") = "MonthPurchase"
                AssignmentParams("@param_MonthPurchase") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property YearPurcahase() As Double
        Get
            If Not IsAffected Then
                Return m_YearPurcahase
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearPurcahase") Then
                    Throw (New ExpressionFoundException("YearPurcahase"))
                End If
                m_YearPurcahase = Value
                DirtyFields("YearPurcahase") = "YearPurcahase"
                AssignmentParams("@param_YearPurcahase") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property DayPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_DayPurchase
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DayPurchase") Then
                    Throw (New ExpressionFoundException("DayPurchase"))
                End If
                m_DayPurchase = Value
                DirtyFields("DayPurchase") = "DayPurchase"
                AssignmentParams("@param_DayPurchase") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts any string, including Nothing and text in any date format. No parsing happens here,
    ''' and Nothing is recorded in AssignmentParams like any other value.
    ''' </summary>
    Public Property LastBillDate() As String
        Get
            If Not IsAffected Then
                Return m_LastBillDate
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillDate") Then
                    Throw (New ExpressionFoundException("LastBillDate"))
                End If
                m_LastBillDate = Value
                DirtyFields("LastBillDate") = "LastBillDate"
                AssignmentParams("@param_LastBillDate") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as text, so a bill number with leading zeros such as "00042" survives unchanged, where
    ''' a numeric type would drop the zeros.
    ''' </summary>
    Public Property LastBillNumber() As String
        Get
            If Not IsAffected Then
                Return m_LastBillNumber
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillNumber") Then
                    Throw (New ExpressionFoundException("LastBillNumber"))
                End If
                m_LastBillNumber = Value
                DirtyFields("LastBillNumber") = "LastBillNumber"
                AssignmentParams("@param_LastBillNumber") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Paired with LastBillDate and LastBillNumber only by name; setting the amount does not update
    ''' the other two bill fields.
    ''' </summary>
    Public Property LastBillAmount() As Double
        Get
            If Not IsAffected Then
                Return m_LastBillAmount
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillAmount") Then
                    Throw (New ExpressionFoundException("LastBillAmount"))
                End If
                m_LastBillAmount = Value
                DirtyFields("LastBillAmount") = "LastBillAmount"
                AssignmentParams("@param_LastBillAmount") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed Double, so an Integer argument widens implicitly, and fractional values are accepted
    ''' unchanged.
    ''' </summary>
    Public Property NoofPendingCheques() As Double
        Get
            If Not IsAffected Then
                Return m_NoofPendingCheques
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofPendingCheques") Then
                    Throw (New ExpressionFoundException("NoofPendingCheques"))
                End If
                m_NoofPendingCheques = Value
                DirtyFields("NoofPendingCheques") = "NoofPendingCheques"
                AssignmentParams("@param_NoofPendingCheques") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of NoofPendingCheques, so setting that count to 0 does not clear this value.
    ''' </summary>
    Public Property PendingChequeValues() As Double
        Get
            If Not IsAffected Then
                Return m_PendingChequeValues
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingChequeValues") Then
                    Throw (New ExpressionFoundException("PendingChequeValues"))
                End If
                m_PendingChequeValues = Value
                DirtyFields("PendingChequeValues") = "PendingChequeValues"
                AssignmentParams("@param_PendingChequeValues") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Double to match m_NoofPendingBill, so an integer column is widened to Double when
    ''' loaded.
    ''' </summary>
    Public Property NoofPendingBill() As Double
        Get
            If Not IsAffected Then
                Return m_NoofPendingBill
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofPendingBill") Then
                    Throw (New ExpressionFoundException("NoofPendingBill"))
                End If
                m_NoofPendingBill = Value
                DirtyFields("NoofPendingBill") = "NoofPendingBill"
                AssignmentParams("@param_NoofPendingBill") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property Costofsale() As Double
        Get
            If Not IsAffected Then
                Return m_Costofsale
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Costofsale") Then
                    Throw (New ExpressionFoundException("Costofsale"))
                End If
                m_Costofsale = Value
                DirtyFields("Costofsale") = "Costofsale"
                AssignmentParams("@param_Costofsale") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property name, both keys and the column all keep this spelling. Nothing here ties this
    ''' value to OpeningPoints, PointsCollected or PointsRedeemed.
    ''' </summary>
    Public Property PointAvaliable() As Double
        Get
            If Not IsAffected Then
                Return m_PointAvaliable
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PointAvaliable") Then
                    Throw (New ExpressionFoundException("PointAvaliable"))
                End If
                m_PointAvaliable = Value
                DirtyFields("PointAvaliable") = "PointAvaliable"
                AssignmentParams("@param_PointAvaliable") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored independently; collecting points does not change PointAvaliable in this class, so
    ''' callers must keep related point fields in step themselves.
    ''' </summary>
    Public Property PointsCollected() As Double
        Get
            If Not IsAffected Then
                Return m_PointsCollected
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PointsCollected") Then
                    Throw (New ExpressionFoundException("PointsCollected"))
                End If
                m_PointsCollected = Value
                DirtyFields("PointsCollected") = "PointsCollected"
                AssignmentParams("@param_PointsCollected") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property OpeningPoints() As Double
        Get
            If Not IsAffected Then
                Return m_OpeningPoints
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OpeningPoints") Then
                    Throw (New ExpressionFoundException("OpeningPoints"))
                End If
                m_OpeningPoints = Value
                DirtyFields("OpeningPoints") = "OpeningPoints"
                AssignmentParams("@param_OpeningPoints") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting redeemed points, e.g. to 50, leaves PointAvaliable as it was, because no property
    ''' here recalculates another.
    ''' </summary>
    Public Property PointsRedeemed() As Double
        Get
            If Not IsAffected Then
                Return m_PointsRedeemed
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PointsRedeemed") Then
                    Throw (New ExpressionFoundException("PointsRedeemed"))
                End If
                m_PointsRedeemed = Value
                DirtyFields("PointsRedeemed") = "PointsRedeemed"
                AssignmentParams("@param_PointsRedeemed") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Writable and tracked like any other column; the setter does not check the value for zero,
    ''' negatives or duplicates.
    ''' </summary>
    Public Property TransactionID() As Int32
        Get
            If Not IsAffected Then
                Return m_TransactionID
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionID") Then
                    Throw (New ExpressionFoundException("TransactionID"))
                End If
                m_TransactionID = Value
                DirtyFields("TransactionID") = "TransactionID"
                AssignmentParams("@param_TransactionID") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32, whereas NoofPendingCheques is Double, so the two counts reach callers and
    ''' AssignmentParams as different types.
    ''' </summary>
    Public Property NoofPendingDC() As Int32
        Get
            If Not IsAffected Then
                Return m_NoofPendingDC
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofPendingDC") Then
                    Throw (New ExpressionFoundException("NoofPendingDC"))
                End If
                m_NoofPendingDC = Value
                DirtyFields("NoofPendingDC") = "NoofPendingDC"
                AssignmentParams("@param_NoofPendingDC") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Paired with NoofPendingDC by name only; nothing checks that the value is zero when the count
    ''' is zero.
    ''' </summary>
    Public Property PendingDCValue() As Double
        Get
            If Not IsAffected Then
                Return m_PendingDCValue
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingDCValue") Then
                    Throw (New ExpressionFoundException("PendingDCValue"))
                End If
                m_PendingDCValue = Value
                DirtyFields("PendingDCValue") = "PendingDCValue"
                AssignmentParams("@param_PendingDCValue") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32 count beside the Double UnAdjustedReturnValue below; the two are set and tracked
    ''' separately.
    ''' </summary>
    Public Property NoOfunAdjustedReturn() As Int32
        Get
            If Not IsAffected Then
                Return m_NoOfunAdjustedReturn
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfunAdjustedReturn") Then
                    Throw (New ExpressionFoundException("NoOfunAdjustedReturn"))
                End If
                m_NoOfunAdjustedReturn = Value
                DirtyFields("NoOfunAdjustedReturn") = "NoOfunAdjustedReturn"
                AssignmentParams("@param_NoOfunAdjustedReturn") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property UnAdjustedReturnValue() As Double
        Get
            If Not IsAffected Then
                Return m_UnAdjustedReturnValue
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UnAdjustedReturnValue") Then
                    Throw (New ExpressionFoundException("UnAdjustedReturnValue"))
                End If
                m_UnAdjustedReturnValue = Value
                DirtyFields("UnAdjustedReturnValue") = "UnAdjustedReturnValue"
                AssignmentParams("@param_UnAdjustedReturnValue") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the other NoOf members declared Int32, so a reader value beyond Int32 range fails on
    ''' load rather than here.
    ''' </summary>
    Public Property NoOfPendingCreditDebitNote() As Int32
        Get
            If Not IsAffected Then
                Return m_NoOfPendingCreditDebitNote
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfPendingCreditDebitNote") Then
                    Throw (New ExpressionFoundException("NoOfPendingCreditDebitNote"))
                End If
                m_NoOfPendingCreditDebitNote = Value
                DirtyFields("NoOfPendingCreditDebitNote") = "NoOfPendingCreditDebitNote"
                AssignmentParams("@param_NoOfPendingCreditDebitNote") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property PendingCreditDebitNoteValue() As Double
        Get
            If Not IsAffected Then
                Return m_PendingCreditDebitNoteValue
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingCreditDebitNoteValue") Then
                    Throw (New ExpressionFoundException("PendingCreditDebitNoteValue"))
                End If
                m_PendingCreditDebitNoteValue = Value
                DirtyFields("PendingCreditDebitNoteValue") = "PendingCreditDebitNoteValue"
                AssignmentParams("@param_PendingCreditDebitNoteValue") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' DailySalesValue and DailySalesVAT are stored separately, and the VAT figure is not computed
    ''' from the value. Setting DailySalesValue to 1000 leaves DailySalesVAT at whatever it held
    ''' before.
    ''' </summary>
    Public Property DailySalesValue() As Double
        Get
            If Not IsAffected Then
                Return m_DailySalesValue
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DailySalesValue") Then
                    Throw (New ExpressionFoundException("DailySalesValue"))
                End If
                m_DailySalesValue = Value
                DirtyFields("DailySalesValue") = "DailySalesValue"
                AssignmentParams("@param_DailySalesValue") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property DailySalesVAT() As Double
        Get
            If Not IsAffected Then
                Return m_DailySalesVAT
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DailySalesVAT") Then
                    Throw (New ExpressionFoundException("DailySalesVAT"))
                End If
                m_DailySalesVAT = Value
                DirtyFields("DailySalesVAT") = "DailySalesVAT"
                AssignmentParams("@param_DailySalesVAT") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Monthly totals are not accumulated from the daily ones; each period's value and VAT figure
    ''' is assigned on its own.
    ''' </summary>
    Public Property MonthlySalesValue() As Double
        Get
            If Not IsAffected Then
                Return m_MonthlySalesValue
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthlySalesValue") Then
                    Throw (New ExpressionFoundException("MonthlySalesValue"))
                End If
                m_MonthlySalesValue = Value
                DirtyFields("MonthlySalesValue") = "MonthlySalesValue"
                AssignmentParams("@param_MonthlySalesValue") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property MonthlySalesVAT() As Double
        Get
            If Not IsAffected Then
                Return m_MonthlySalesVAT
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthlySalesVAT") Then
                    Throw (New ExpressionFoundException("MonthlySalesVAT"))
                End If
                m_MonthlySalesVAT = Value
                DirtyFields("MonthlySalesVAT") = "MonthlySalesVAT"
                AssignmentParams("@param_MonthlySalesVAT") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Yearly value and VAT likewise stand alone, with no link to the monthly or daily members.
    ''' </summary>
    Public Property YearlySalesValue() As Double
        Get
            If Not IsAffected Then
                Return m_YearlySalesValue
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearlySalesValue") Then
                    Throw (New ExpressionFoundException("YearlySalesValue"))
                End If
                m_YearlySalesValue = Value
                DirtyFields("YearlySalesValue") = "YearlySalesValue"
                AssignmentParams("@param_YearlySalesValue") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property YearlySalesVAT() As Double
        Get
            If Not IsAffected Then
                Return m_YearlySalesVAT
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearlySalesVAT") Then
                    Throw (New ExpressionFoundException("YearlySalesVAT"))
                End If
                m_YearlySalesVAT = Value
                DirtyFields("YearlySalesVAT") = "YearlySalesVAT"
                AssignmentParams("@param_YearlySalesVAT") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A quantity typed Double, so fractional quantities such as 2.5 pass through unchanged.
    ''' </summary>
    Public Property PendingAcknowledgementQty() As Double
        Get
            If Not IsAffected Then
                Return m_PendingAcknowledgementQty
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingAcknowledgementQty") Then
                    Throw (New ExpressionFoundException("PendingAcknowledgementQty"))
                End If
                m_PendingAcknowledgementQty = Value
                DirtyFields("PendingAcknowledgementQty") = "PendingAcknowledgementQty"
                AssignmentParams("@param_PendingAcknowledgementQty") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property PendingAcknowledgementValue() As Double
        Get
            If Not IsAffected Then
                Return m_PendingAcknowledgementValue
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingAcknowledgementValue") Then
                    Throw (New ExpressionFoundException("PendingAcknowledgementValue"))
                End If
                m_PendingAcknowledgementValue = Value
                DirtyFields("PendingAcknowledgementValue") = "PendingAcknowledgementValue"
                AssignmentParams("@param_PendingAcknowledgementValue") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A DateTime, unlike the String LastBillDate, so callers supply a real date value and a null
    ''' column on load leaves the old date in place.
    ''' </summary>
    Public Property LastAckDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_LastAckDate
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastAckDate") Then
                    Throw (New ExpressionFoundException("LastAckDate"))
                End If
                m_LastAckDate = Value
                DirtyFields("LastAckDate") = "LastAckDate"
                AssignmentParams("@param_LastAckDate") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is accepted and recorded in AssignmentParams like any other string.
    ''' </summary>
    Public Property LastAckNumber() As String
        Get
            If Not IsAffected Then
                Return m_LastAckNumber
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastAckNumber") Then
                    Throw (New ExpressionFoundException("LastAckNumber"))
                End If
                m_LastAckNumber = Value
                DirtyFields("LastAckNumber") = "LastAckNumber"
                AssignmentParams("@param_LastAckNumber") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property LastAckValue() As Double
        Get
            If Not IsAffected Then
                Return m_LastAckValue
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastAckValue") Then
                    Throw (New ExpressionFoundException("LastAckValue"))
                End If
                m_LastAckValue = Value
                DirtyFields("LastAckValue") = "LastAckValue"
                AssignmentParams("@param_LastAckValue") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastCusAdjDate, LastCusAdjNumber and LastCusAdjValue are set independently; assigning one
    ''' does not touch the other two.
    ''' </summary>
    Public Property LastCusAdjDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_LastCusAdjDate
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastCusAdjDate") Then
                    Throw (New ExpressionFoundException("LastCusAdjDate"))
                End If
                m_LastCusAdjDate = Value
                DirtyFields("LastCusAdjDate") = "LastCusAdjDate"
                AssignmentParams("@param_LastCusAdjDate") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    Public Property LastCusAdjNumber() As String
        Get
            If Not IsAffected Then
                Return m_LastCusAdjNumber
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastCusAdjNumber") Then
                    Throw (New ExpressionFoundException("LastCusAdjNumber"))
                End If
                m_LastCusAdjNumber = Value
                DirtyFields("LastCusAdjNumber") = "LastCusAdjNumber"
                AssignmentParams("@param_LastCusAdjNumber") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The last mapped property; it follows the same guard, duplicate-expression check and tracking
    ''' order as all the others.
    ''' </summary>
    Public Property LastCusAdjValue() As Double
        Get
            If Not IsAffected Then
                Return m_LastCusAdjValue
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastCusAdjValue") Then
                    Throw (New ExpressionFoundException("LastCusAdjValue"))
                End If
                m_LastCusAdjValue = Value
                DirtyFields("LastCusAdjValue") = "LastCusAdjValue"
                AssignmentParams("@param_LastCusAdjValue") = Value
            Else
                Throw (New NoCurrentCustomerTransException)
            End If
        End Set
    End Property

#End Region
#End Region
#Region "Constructors and Finalizers"

    ''' <summary>
    ''' Connection-only constructor. The optional Transaction defaults to Nothing, and both
    ''' arguments go to the base before the table name is set.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Assigned after MyBase.New returns, so "CustomerTrans" is in place only once the base
        ' constructor has finished.
        Table = "CustomerTrans"
    End Sub
    ''' <summary>
    ''' Adds a Condition string and an IsLockRequired flag that is False by default. All four
    ''' arguments are passed through unchanged before Table is fixed to "CustomerTrans".
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CustomerTrans"
    End Sub

#End Region
#Region "Methods"
    ''' <summary>
    ''' Copies the reader's current row into the m_ members, one column at a time in declaration
    ''' order. It writes members directly, so it neither checks IsAffected nor adds anything to
    ''' DirtyFields or AssignmentParams, and a freshly loaded row does not look changed. Reader must
    ''' already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal looks each column up by name, so every column listed here must be in the
            ' result set or the lookup throws. A null column is skipped and its member keeps its
            ' prior value, e.g. 0 on a new object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
                ' CType applies VB conversion rules to the boxed value, so a decimal column still
                ' converts to Int32, rounding any fraction. A value that can't convert throws
                ' InvalidCastException.
                m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")), Int32)
            End If


            ' A date column converts directly; a string column would be parsed under VB's date
            ' rules and throw if it can't be read as a date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then
                m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), DateTime)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("OpeningBalance")) Then
                m_OpeningBalance = CType(Reader.GetValue(Reader.GetOrdinal("OpeningBalance")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("ClosingBalance")) Then
                m_ClosingBalance = CType(Reader.GetValue(Reader.GetOrdinal("ClosingBalance")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthPurchase")) Then
                m_MonthPurchase = CType(Reader.GetValue(Reader.GetOrdinal("MonthPurchase")), Double)
            End If


            ' The column must be spelled YearPurcahase, the same as the property, or GetOrdinal
            ' throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("YearPurcahase")) Then
                m_YearPurcahase = CType(Reader.GetValue(Reader.GetOrdinal("YearPurcahase")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DayPurchase")) Then
                m_DayPurchase = CType(Reader.GetValue(Reader.GetOrdinal("DayPurchase")), Double)
            End If


            ' Converted to String, so whatever the column holds is stored as text rather than as a
            ' DateTime.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")) Then
                m_LastBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastBillDate")), String)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")) Then
                m_LastBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBillNumber")), String)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillAmount")) Then
                m_LastBillAmount = CType(Reader.GetValue(Reader.GetOrdinal("LastBillAmount")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofPendingCheques")) Then
                m_NoofPendingCheques = CType(Reader.GetValue(Reader.GetOrdinal("NoofPendingCheques")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingChequeValues")) Then
                m_PendingChequeValues = CType(Reader.GetValue(Reader.GetOrdinal("PendingChequeValues")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofPendingBill")) Then
                m_NoofPendingBill = CType(Reader.GetValue(Reader.GetOrdinal("NoofPendingBill")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("Costofsale")) Then
                m_Costofsale = CType(Reader.GetValue(Reader.GetOrdinal("Costofsale")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("PointAvaliable")) Then
                m_PointAvaliable = CType(Reader.GetValue(Reader.GetOrdinal("PointAvaliable")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("PointsCollected")) Then
                m_PointsCollected = CType(Reader.GetValue(Reader.GetOrdinal("PointsCollected")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("OpeningPoints")) Then
                m_OpeningPoints = CType(Reader.GetValue(Reader.GetOrdinal("OpeningPoints")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("PointsRedeemed")) Then
                m_PointsRedeemed = CType(Reader.GetValue(Reader.GetOrdinal("PointsRedeemed")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionID")) Then
                m_TransactionID = CType(Reader.GetValue(Reader.GetOrdinal("TransactionID")), Int32)
            End If


            ' The target is Int32, so a wider integer column holding a value such as 3000000000
            ' throws OverflowException during conversion.
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofPendingDC")) Then
                m_NoofPendingDC = CType(Reader.GetValue(Reader.GetOrdinal("NoofPendingDC")), Int32)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingDCValue")) Then
                m_PendingDCValue = CType(Reader.GetValue(Reader.GetOrdinal("PendingDCValue")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfunAdjustedReturn")) Then
                m_NoOfunAdjustedReturn = CType(Reader.GetValue(Reader.GetOrdinal("NoOfunAdjustedReturn")), Int32)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("UnAdjustedReturnValue")) Then
                m_UnAdjustedReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("UnAdjustedReturnValue")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPendingCreditDebitNote")) Then
                m_NoOfPendingCreditDebitNote = CType(Reader.GetValue(Reader.GetOrdinal("NoOfPendingCreditDebitNote")), Int32)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingCreditDebitNoteValue")) Then
                m_PendingCreditDebitNoteValue = CType(Reader.GetValue(Reader.GetOrdinal("PendingCreditDebitNoteValue")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DailySalesValue")) Then
                m_DailySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("DailySalesValue")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DailySalesVAT")) Then
                m_DailySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("DailySalesVAT")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthlySalesValue")) Then
                m_MonthlySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("MonthlySalesValue")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthlySalesVAT")) Then
                m_MonthlySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("MonthlySalesVAT")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("YearlySalesValue")) Then
                m_YearlySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("YearlySalesValue")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("YearlySalesVAT")) Then
                m_YearlySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("YearlySalesVAT")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingAcknowledgementQty")) Then
                m_PendingAcknowledgementQty = CType(Reader.GetValue(Reader.GetOrdinal("PendingAcknowledgementQty")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingAcknowledgementValue")) Then
                m_PendingAcknowledgementValue = CType(Reader.GetValue(Reader.GetOrdinal("PendingAcknowledgementValue")), Double)
            End If


            ' A null date column leaves m_LastAckDate unchanged rather than clearing it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastAckDate")) Then
                m_LastAckDate = CType(Reader.GetValue(Reader.GetOrdinal("LastAckDate")), DateTime)
            End If


            ' On a new object a null column leaves this member as Nothing, so code using the
            ' getter must allow for Nothing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastAckNumber")) Then
                m_LastAckNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastAckNumber")), String)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("LastAckValue")) Then
                m_LastAckValue = CType(Reader.GetValue(Reader.GetOrdinal("LastAckValue")), Double)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("LastCusAdjDate")) Then
                m_LastCusAdjDate = CType(Reader.GetValue(Reader.GetOrdinal("LastCusAdjDate")), DateTime)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("LastCusAdjNumber")) Then
                m_LastCusAdjNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastCusAdjNumber")), String)
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("LastCusAdjValue")) Then
                m_LastCusAdjValue = CType(Reader.GetValue(Reader.GetOrdinal("LastCusAdjValue")), Double)
            End If


        Catch ex As Exception

            ' Any failure, whether a missing column or a failed conversion, goes to the caller.
            ' Members assigned before the failing column keep their new values, so a partial load
            ' is possible.
            Throw (ex)

        End Try
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Bulk setter that marks each key of PropertyTable as dirty and queues its value as a
    ''' parameter. Unlike the property setters, it does not check IsAffected or ExpressionParams and
    ''' does not update the m_ members, so getters keep returning the old values after this call. An
    ''' empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim key As String

            For Each key In PropertyTable.Keys
                ' Concatenating with empty strings yields the key itself, so DirtyFields gets the
                ' key as both index and value, with any spaces still in it.
                DirtyFields(key) = "" & key & ""
                ' Spaces are removed only here, so the key "Closing Balance" becomes
                ' "@param_ClosingBalance" while DirtyFields keeps "Closing Balance". The value is
                ' stored without type conversion.
                AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable.Item(key)
            Next
        Catch ex As Exception
            ' Passed on unchanged, so keys handled before a failure stay recorded in both
            ' collections.
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each value in PropertyTable with the current value of the property its key names.
    ''' The property is looked up by reflection on the runtime type, so properties added by derived
    ''' types are found too. Keys match with spaces removed, and the values already in the table are
    ''' ignored.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim TypeOfObject As Type
        ' Built fresh on each call, so it holds only the entries of this call's table.
        Dim IntermediateHashTable As New Hashtable
        Dim PropInfo As Reflection.PropertyInfo

        Try
            TypeOfObject = Me.GetType()
            Dim key As String

            ' Entries are copied into a separate table first, because assigning PropertyTable(key)
            ' while enumerating PropertyTable.Keys would invalidate the enumerator and throw
            ' InvalidOperationException.
            For Each key In PropertyTable.Keys
                IntermediateHashTable.Add(key, PropertyTable.Item(key))
            Next

            For Each key In IntermediateHashTable.Keys
                ' GetProperty with just a name matches case-sensitively and only public
                ' properties, so "Opening Balance" finds OpeningBalance but "openingbalance" finds
                ' nothing.
                PropInfo = TypeOfObject.GetProperty(Replace(key, " ", ""))
                If PropInfo IsNot Nothing Then
                    ' GetValue runs the getter, so while IsAffected is True the
                    ' NoCurrentCustomerTransException arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(key) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop. Because Hashtable order is not defined, which
                    ' other keys were already updated before the throw is unpredictable.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(key, " ", "") + " in type CustomerTrans", Replace(key, " ", ""), "CustomerTrans")
                End If
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
#End Region
End Class
