Imports Fennoren
Imports Fennoren.ShopaidExceptions
Imports Fennoren.Misc

<Serializable()> _
Public MustInherit Class GenericSupplierAdjHeader
    Inherits GenericWrapper

#Region " MEMBER DECLARATIONS "

    ''' <summary>
    ''' Text fields stay Nothing on a fresh instance when their column is NULL. Neither the loader
    ''' nor the setters turn Nothing into an empty string, so code reading them must allow for
    ''' Nothing.
    ''' </summary>
    Private m_SupplierCode As String
    ''' <summary>
    ''' Held exactly as loaded or assigned, with no trimming, padding or format check on either
    ''' path.
    ''' </summary>
    Private m_TransNo As String
    ''' <summary>
    ''' A NULL column on a fresh instance and a stored 0 both read back as 0, so this class cannot
    ''' tell the two apart.
    ''' </summary>
    Private m_SeriesTransId As Integer
    ''' <summary>
    ''' Loaded and set independently of SeriesTransId. Nothing here checks that the name and the id
    ''' belong together.
    ''' </summary>
    Private m_SeriesName As String
    ''' <summary>
    ''' Stored as the Integer it is given. The class neither generates the next number nor checks it
    ''' for uniqueness.
    ''' </summary>
    Private m_AdjustmentNumber As Integer
    ''' <summary>
    ''' Date fields have no empty state. When the column is NULL on a fresh instance they keep the
    ''' Date default, #1/1/0001#, which is what the getter then returns.
    ''' </summary>
    Private m_AdjustmentDate As Date
    ''' <summary>
    ''' Also a full Date. Both the loader and the setter store the whole value they receive, date
    ''' part included. Nothing here strips the date or combines it with AdjustmentDate.
    ''' </summary>
    Private m_AdjustmentTime As Date
    ''' <summary>
    ''' One of three Byte fields, with TransactionValidity and DebitNoteMode. Any value from 0 to
    ''' 255 can be stored, and no narrower list of codes is checked in this class.
    ''' </summary>
    Private m_AdjustmentMode As Byte
    ''' <summary>
    ''' Quantities and amounts are Double. A Decimal column is converted on load, so digits beyond
    ''' what a Double holds, roughly 15 to 17 significant digits, are rounded away.
    ''' </summary>
    Private m_TotalQuantity As Double
    ''' <summary>
    ''' TotalFreeQty is kept apart from TotalQuantity, and no code here adds one into the other.
    ''' </summary>
    Private m_TotalFreeQty As Double
    Private m_AcceptedQuantity As Double
    ''' <summary>
    ''' Neither the loader nor the setters relate AcceptedQuantity and RejectedQuantity to
    ''' TotalQuantity. Keeping them consistent is left to the calling code.
    ''' </summary>
    Private m_RejectedQuantity As Double
    Private m_DiscAmt As Double
    Private m_OverallDisc As Double
    ''' <summary>
    ''' GrossAmount, VatAmount and TotalAmount are loaded and stored as separate numbers, and no
    ''' arithmetic between them happens in this class.
    ''' </summary>
    Private m_GrossAmount As Double
    Private m_VatAmount As Double
    Private m_TotalAmount As Double
    ''' <summary>
    ''' UserName and CancelledUser are separate text fields, and setting one never touches the
    ''' other.
    ''' </summary>
    Private m_UserName As String
    Private m_TransactionValidity As Byte
    ''' <summary>
    ''' Like AdjustmentMode, any Byte value is accepted here. No list of allowed codes is checked.
    ''' </summary>
    Private m_DebitNoteMode As Byte
    ''' <summary>
    ''' Zero and negative terminal numbers are accepted by both the loader and the setter.
    ''' </summary>
    Private m_TerminalNumber As Integer
    ''' <summary>
    ''' The class keeps no separate flag for a NULL date. A caller that needs to know whether a row
    ''' was cancelled can only compare this with Date.MinValue or look at other fields.
    ''' </summary>
    Private m_CancellationDate As Date
    Private m_CancelledUser As String
    Private m_DebitNoteNumber As String
    ''' <summary>
    ''' DebitNoteDate is stored whether or not DebitNoteNumber is set, and the two are not checked
    ''' against each other.
    ''' </summary>
    Private m_DebitNoteDate As Date
    ''' <summary>
    ''' Changed only by loading or by the setter. Nothing in this class increments it.
    ''' </summary>
    Private m_PrintCount As Integer
    Private m_AdjustedValue As Double
    Private m_Balance As Double
    ''' <summary>
    ''' Positive and negative values are held alike in one Double. Nothing in this class splits
    ''' excess from shortage.
    ''' </summary>
    Private m_ExcessShortage As Double
    ''' <summary>
    ''' ReferenceNumber and ReferenceDate are stored apart, so one may be set or NULL while the
    ''' other is not.
    ''' </summary>
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As Date
    ''' <summary>
    ''' Remarks has no length limit here. A string longer than the column allows is queued
    ''' unchanged.
    ''' </summary>
    Private m_Remarks As String
    ''' <summary>
    ''' ROD is the only Single. Values stored here and sent through AssignmentParams carry Single
    ''' precision, not Double.
    ''' </summary>
    Private m_ROD As Single
    ''' <summary>
    ''' The name DivisionCode appears as plain text in the loader's GetOrdinal calls and in the
    ''' setter's ExpressionParams, DirtyFields and AssignmentParams keys. There is no shared
    ''' constant, so a rename must touch each of them.
    ''' </summary>
    Private m_DivisionCode As String

#End Region

#Region " MEMBER PROPERTIES "
    ''' <summary>
    ''' The getter reads only the field, never DirtyFields or AssignmentParams, so after a set it
    ''' returns the value just assigned.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            ' Reading is blocked as well as writing. While IsAffected is True the getter throws
            ' instead of returning the stored value.
            If Not IsAffected Then Return m_SupplierCode

            ' Blocked reads and blocked writes throw the same exception type, so a handler cannot
            ' tell from the type alone which of the two failed.
            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As String)
            ' Both checks run before the field, DirtyFields or AssignmentParams are touched. So
            ' when IsAffected is True, or an expression is already queued for this column, nothing
            ' changes. Every setter in this class follows the same order.
            If Not IsAffected Then

                ' A column cannot have both an expression and a plain value queued. This key must
                ' stay identical to the AssignmentParams key below, or the guard stops matching.
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    ' The exception gets the bare column name, without the "@param_" prefix that
                    ' the dictionary key carries.
                    Throw New ExpressionFoundException("SupplierCode")
                End If

                ' No comparison with the current value is made. Assigning the value already held
                ' still marks the column dirty and queues it again.
                m_SupplierCode = Value
                ' DirtyFields is keyed by column name, so setting the same property twice keeps a
                ' single entry. The last value assigned wins in AssignmentParams.
                DirtyFields.Item("SupplierCode") = "SupplierCode"
                ' The key is "@param_" followed by the exact column name, the same key tested in
                ' ExpressionParams above.
                AssignmentParams.Item("@param_SupplierCode") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property TransNo() As String
        Get
            ' A later load through SetFieldValuesToFieldMembers overwrites this field but leaves
            ' DirtyFields and AssignmentParams as they were, so the getter and the queued value
            ' can then differ.
            If Not IsAffected Then Return m_TransNo

            ' The stored value is still in m_TransNo but cannot be read while IsAffected is True.
            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                ' Only ExpressionParams is checked. A value already waiting in AssignmentParams
                ' for this column is simply replaced by the new one.
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If

                m_TransNo = Value
                DirtyFields.Item("TransNo") = "TransNo"
                ' Nothing is accepted and queued as is, because this setter makes no null or
                ' length check.
                AssignmentParams.Item("@param_TransNo") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property SeriesTransId() As Integer
        Get
            If Not IsAffected Then Return m_SeriesTransId

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Integer)
            ' Zero and negative numbers are accepted alike, with no range rule applied to the id.
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                End If

                m_SeriesTransId = Value
                DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                AssignmentParams.Item("@param_SeriesTransId") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If Not IsAffected Then Return m_SeriesName

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If

                m_SeriesName = Value
                DirtyFields.Item("SeriesName") = "SeriesName"
                AssignmentParams.Item("@param_SeriesName") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property AdjustmentNumber() As Integer
        Get
            If Not IsAffected Then Return m_AdjustmentNumber

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_AdjustmentNumber") Then
                    Throw New ExpressionFoundException("AdjustmentNumber")
                End If

                m_AdjustmentNumber = Value
                DirtyFields.Item("AdjustmentNumber") = "AdjustmentNumber"
                AssignmentParams.Item("@param_AdjustmentNumber") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property AdjustmentDate() As Date
        Get
            If Not IsAffected Then Return m_AdjustmentDate

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Date)
            ' Because the parameter is a Date, assigning Nothing stores #1/1/0001#, so this setter
            ' has no way to queue a NULL for the column. That default is queued like any other
            ' date.
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_AdjustmentDate") Then
                    Throw New ExpressionFoundException("AdjustmentDate")
                End If

                m_AdjustmentDate = Value
                DirtyFields.Item("AdjustmentDate") = "AdjustmentDate"
                AssignmentParams.Item("@param_AdjustmentDate") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property AdjustmentTime() As Date
        Get
            If Not IsAffected Then Return m_AdjustmentTime

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_AdjustmentTime") Then
                    Throw New ExpressionFoundException("AdjustmentTime")
                End If

                m_AdjustmentTime = Value
                DirtyFields.Item("AdjustmentTime") = "AdjustmentTime"
                AssignmentParams.Item("@param_AdjustmentTime") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property AdjustmentMode() As Byte
        Get
            If Not IsAffected Then Return m_AdjustmentMode

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Byte)
            ' Since Value is a Byte, a caller's larger number fails in conversion at the call
            ' site, at compile time or with OverflowException, before the IsAffected check runs.
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then
                    Throw New ExpressionFoundException("AdjustmentMode")
                End If

                m_AdjustmentMode = Value
                DirtyFields.Item("AdjustmentMode") = "AdjustmentMode"
                AssignmentParams.Item("@param_AdjustmentMode") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property TotalQuantity() As Double
        Get
            If Not IsAffected Then Return m_TotalQuantity

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            ' NaN, infinities and negative numbers are all accepted. Whatever Double arrives is
            ' stored and queued.
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TotalQuantity") Then
                    Throw New ExpressionFoundException("TotalQuantity")
                End If

                m_TotalQuantity = Value
                DirtyFields.Item("TotalQuantity") = "TotalQuantity"
                AssignmentParams.Item("@param_TotalQuantity") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property TotalFreeQty() As Double
        Get
            If Not IsAffected Then Return m_TotalFreeQty

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then
                    Throw New ExpressionFoundException("TotalFreeQty")
                End If

                m_TotalFreeQty = Value
                DirtyFields.Item("TotalFreeQty") = "TotalFreeQty"
                AssignmentParams.Item("@param_TotalFreeQty") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property AcceptedQuantity() As Double
        Get
            If Not IsAffected Then Return m_AcceptedQuantity

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_AcceptedQuantity") Then
                    Throw New ExpressionFoundException("AcceptedQuantity")
                End If

                m_AcceptedQuantity = Value
                DirtyFields.Item("AcceptedQuantity") = "AcceptedQuantity"
                AssignmentParams.Item("@param_AcceptedQuantity") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property RejectedQuantity() As Double
        Get
            If Not IsAffected Then Return m_RejectedQuantity

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_RejectedQuantity") Then
                    Throw New ExpressionFoundException("RejectedQuantity")
                End If

                m_RejectedQuantity = Value
                DirtyFields.Item("RejectedQuantity") = "RejectedQuantity"
                AssignmentParams.Item("@param_RejectedQuantity") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property DiscAmt() As Double
        Get
            If Not IsAffected Then Return m_DiscAmt

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_DiscAmt") Then
                    Throw New ExpressionFoundException("DiscAmt")
                End If

                m_DiscAmt = Value
                DirtyFields.Item("DiscAmt") = "DiscAmt"
                AssignmentParams.Item("@param_DiscAmt") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property OverallDisc() As Double
        Get
            If Not IsAffected Then Return m_OverallDisc

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                ' OverallDisc and DiscAmt use separate keys, so an expression queued for one does
                ' not block a plain value for the other.
                If ExpressionParams.ContainsKey("@param_OverallDisc") Then
                    Throw New ExpressionFoundException("OverallDisc")
                End If

                m_OverallDisc = Value
                DirtyFields.Item("OverallDisc") = "OverallDisc"
                AssignmentParams.Item("@param_OverallDisc") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property GrossAmount() As Double
        Get
            If Not IsAffected Then Return m_GrossAmount

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_GrossAmount") Then
                    Throw New ExpressionFoundException("GrossAmount")
                End If

                m_GrossAmount = Value
                DirtyFields.Item("GrossAmount") = "GrossAmount"
                AssignmentParams.Item("@param_GrossAmount") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property VatAmount() As Double
        Get
            If Not IsAffected Then Return m_VatAmount

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_VatAmount") Then
                    Throw New ExpressionFoundException("VatAmount")
                End If

                m_VatAmount = Value
                DirtyFields.Item("VatAmount") = "VatAmount"
                AssignmentParams.Item("@param_VatAmount") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property TotalAmount() As Double
        Get
            If Not IsAffected Then Return m_TotalAmount

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                ' Setting TotalAmount does not recompute or mark GrossAmount, VatAmount or either
                ' discount. Each setter queues only its own column.
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw New ExpressionFoundException("TotalAmount")
                End If

                m_TotalAmount = Value
                DirtyFields.Item("TotalAmount") = "TotalAmount"
                AssignmentParams.Item("@param_TotalAmount") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            ' Returns Nothing when the column was NULL on a fresh load, so callers should test for
            ' Nothing before using the text.
            If Not IsAffected Then Return m_UserName

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If

                m_UserName = Value
                DirtyFields.Item("UserName") = "UserName"
                AssignmentParams.Item("@param_UserName") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property TransactionValidity() As Byte
        Get
            If Not IsAffected Then Return m_TransactionValidity

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If

                ' Setting TransactionValidity only queues the new value. Nothing else in this
                ' class reacts to it, and the getters keep working whatever value it holds.
                m_TransactionValidity = Value
                DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                AssignmentParams.Item("@param_TransactionValidity") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property DebitNoteMode() As Byte
        Get
            If Not IsAffected Then Return m_DebitNoteMode

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_DebitNoteMode") Then
                    Throw New ExpressionFoundException("DebitNoteMode")
                End If

                m_DebitNoteMode = Value
                DirtyFields.Item("DebitNoteMode") = "DebitNoteMode"
                AssignmentParams.Item("@param_DebitNoteMode") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property TerminalNumber() As Integer
        Get
            If Not IsAffected Then Return m_TerminalNumber

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New ExpressionFoundException("TerminalNumber")
                End If

                m_TerminalNumber = Value
                DirtyFields.Item("TerminalNumber") = "TerminalNumber"
                AssignmentParams.Item("@param_TerminalNumber") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property CancellationDate() As Date
        Get
            If Not IsAffected Then Return m_CancellationDate

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_CancellationDate") Then
                    Throw New ExpressionFoundException("CancellationDate")
                End If

                ' CancellationDate and CancelledUser are independent here. Setting one does not
                ' mark the other dirty or queue it.
                m_CancellationDate = Value
                DirtyFields.Item("CancellationDate") = "CancellationDate"
                AssignmentParams.Item("@param_CancellationDate") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property CancelledUser() As String
        Get
            If Not IsAffected Then Return m_CancelledUser

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_CancelledUser") Then
                    Throw New ExpressionFoundException("CancelledUser")
                End If

                ' CancelledUser takes any string, including Nothing, with no check that
                ' CancellationDate is also set.
                m_CancelledUser = Value
                DirtyFields.Item("CancelledUser") = "CancelledUser"
                AssignmentParams.Item("@param_CancelledUser") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property DebitNoteNumber() As String
        Get
            If Not IsAffected Then Return m_DebitNoteNumber

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_DebitNoteNumber") Then
                    Throw New ExpressionFoundException("DebitNoteNumber")
                End If

                m_DebitNoteNumber = Value
                DirtyFields.Item("DebitNoteNumber") = "DebitNoteNumber"
                ' DebitNoteNumber is queued without a check on DebitNoteMode or DebitNoteDate.
                AssignmentParams.Item("@param_DebitNoteNumber") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property DebitNoteDate() As Date
        Get
            If Not IsAffected Then Return m_DebitNoteDate

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_DebitNoteDate") Then
                    Throw New ExpressionFoundException("DebitNoteDate")
                End If

                m_DebitNoteDate = Value
                DirtyFields.Item("DebitNoteDate") = "DebitNoteDate"
                AssignmentParams.Item("@param_DebitNoteDate") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property PrintCount() As Integer
        Get
            If Not IsAffected Then Return m_PrintCount

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_PrintCount") Then
                    Throw New ExpressionFoundException("PrintCount")
                End If

                m_PrintCount = Value
                DirtyFields.Item("PrintCount") = "PrintCount"
                ' To raise the count, a caller reads, adds and sets, for example reading 2 and
                ' then assigning 3. An expression already queued for PrintCount makes this set
                ' throw instead.
                AssignmentParams.Item("@param_PrintCount") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property AdjustedValue() As Double
        Get
            If Not IsAffected Then Return m_AdjustedValue

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_AdjustedValue") Then
                    Throw New ExpressionFoundException("AdjustedValue")
                End If

                m_AdjustedValue = Value
                DirtyFields.Item("AdjustedValue") = "AdjustedValue"
                AssignmentParams.Item("@param_AdjustedValue") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property Balance() As Double
        Get
            If Not IsAffected Then Return m_Balance

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Balance") Then
                    Throw New ExpressionFoundException("Balance")
                End If

                ' Negative balances are stored like any other Double, and the setter applies no
                ' sign rule.
                m_Balance = Value
                DirtyFields.Item("Balance") = "Balance"
                AssignmentParams.Item("@param_Balance") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property ExcessShortage() As Double
        Get
            If Not IsAffected Then Return m_ExcessShortage

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_ExcessShortage") Then
                    Throw New ExpressionFoundException("ExcessShortage")
                End If

                m_ExcessShortage = Value
                DirtyFields.Item("ExcessShortage") = "ExcessShortage"
                AssignmentParams.Item("@param_ExcessShortage") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then Return m_ReferenceNumber

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                End If

                m_ReferenceNumber = Value
                DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
                AssignmentParams.Item("@param_ReferenceNumber") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property ReferenceDate() As Date
        Get
            If Not IsAffected Then Return m_ReferenceDate

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                End If

                m_ReferenceDate = Value
                DirtyFields.Item("ReferenceDate") = "ReferenceDate"
                AssignmentParams.Item("@param_ReferenceDate") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property Remarks() As String
        Get
            If Not IsAffected Then Return m_Remarks

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                End If

                m_Remarks = Value
                DirtyFields.Item("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property ROD() As Single
        Get
            ' Widening the returned Single to Double shows its exact binary value. For example, a
            ' Single set from 1234.568 reads as 1234.5679931640625.
            If Not IsAffected Then Return m_ROD

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_ROD") Then
                    Throw New ExpressionFoundException("ROD")
                End If

                ' The value is already a Single when it arrives. A caller passing the Double 0.1
                ' has it narrowed to about 0.100000001 before this line stores and queues it.
                m_ROD = Value
                DirtyFields.Item("ROD") = "ROD"
                AssignmentParams.Item("@param_ROD") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then Return m_DivisionCode

            Throw New NoCurrentSupplierAdjHeaderException()
        End Get
        Set(ByVal Value As String)
            ' As with every setter, the IsAffected check comes first. A blocked instance therefore
            ' throws NoCurrentSupplierAdjHeaderException even when an expression is also queued.
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If

                m_DivisionCode = Value
                DirtyFields.Item("DivisionCode") = "DivisionCode"
                AssignmentParams.Item("@param_DivisionCode") = Value
            Else

                Throw New NoCurrentSupplierAdjHeaderException()

            End If
        End Set
    End Property

#End Region
#Region " CONSTRUCTORS "

    ''' <summary>
    ''' This overload takes no Condition. Transaction defaults to Nothing when omitted, and both
    ''' arguments are forwarded to the base unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, _
                            Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns, so code that runs inside
        ' MyBase.New does not yet see this table name.
        Table = "SupplierAdjHeader"

    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go to the base unchanged. Locking is off unless the caller
    ''' passes True.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                                ByVal Connection As IDbConnection, _
                                Optional ByVal Transaction As IDbTransaction = Nothing, _
                                Optional ByVal IsLockRequired As Boolean = False)

        ' The arguments go to the base in the order they arrive. Transaction and IsLockRequired
        ' may each be left out, and their defaults are passed on rather than handled here.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Same order as the other constructor: Table is set only after the base constructor has
        ' finished with Condition.
        Table = "SupplierAdjHeader"

    End Sub

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Copies the current row of Reader into the backing fields. It writes the m_ fields directly,
    ''' so it neither checks IsAffected nor marks anything dirty, and loaded values are not queued
    ''' as changes. The reader must already be on a row. On success it is left open for the caller
    ''' to close.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Each column name is looked up twice with GetOrdinal, once for the NULL test and once for
        ' GetValue, so renaming a column means changing both lookups in its block.
        Try

            ' A NULL column leaves its field untouched rather than clearing it. On a fresh
            ' instance the field keeps its type default (Nothing, 0 or the Date default), and on a
            ' reused instance it keeps the earlier value. Columns are found by name, so their
            ' order in the query does not matter, but every name below must be present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' CType from Object to String turns a non-text value into its text form, so a
                ' numeric column here loads as digits rather than failing.
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If

            ' The NULL test uses the ordinal, so a column that exists but holds NULL passes
            ' GetOrdinal and only skips the assignment.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                ' If the column returns text, CType parses it as a number. Text that is not
                ' numeric raises InvalidCastException.
                m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentNumber")) Then
                ' A Decimal or Double column is rounded to the nearest integer, with halves going
                ' to the even neighbour, so 2.5 becomes 2 and 3.5 becomes 4.
                m_AdjustmentNumber = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentDate")) Then
                ' A value that is already a DateTime is unboxed as is, with no time zone change.
                m_AdjustmentDate = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) Then
                ' If a provider returns a time-only column as a TimeSpan, CType to Date cannot
                ' convert it and throws InvalidCastException.
                m_AdjustmentTime = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentTime")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) Then
                ' CType to Byte is a checked conversion. A stored value outside 0 to 255 raises
                ' OverflowException, which the general handler turns into a closed reader and a
                ' rethrow.
                m_AdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) Then
                ' A Decimal or Single column converts to Double here. For example, a Decimal 0.1
                ' becomes the nearest Double, about 0.10000000000000000555.
                m_TotalQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TotalQuantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then
                m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQuantity")) Then
                m_AcceptedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedQuantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQuantity")) Then
                m_RejectedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("RejectedQuantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
                ' Discounts are loaded as plain numbers, and nothing here applies them to
                ' GrossAmount or TotalAmount.
                m_DiscAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmt")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDisc")) Then
                m_OverallDisc = CType(Reader.GetValue(Reader.GetOrdinal("OverallDisc")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
                m_VatAmount = CType(Reader.GetValue(Reader.GetOrdinal("VatAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' A stored 300 here would stop the load at this column with OverflowException. The
                ' fields before it are already filled, and those after it keep their prior values.
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteMode")) Then
                m_DebitNoteMode = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteMode")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationDate")) Then
                m_CancellationDate = CType(Reader.GetValue(Reader.GetOrdinal("CancellationDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
                m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteNumber")) Then
                m_DebitNoteNumber = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteDate")) Then
                m_DebitNoteDate = CType(Reader.GetValue(Reader.GetOrdinal("DebitNoteDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
                m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedValue")) Then
                m_AdjustedValue = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedValue")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Balance")) Then
                m_Balance = CType(Reader.GetValue(Reader.GetOrdinal("Balance")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExcessShortage")) Then
                m_ExcessShortage = CType(Reader.GetValue(Reader.GetOrdinal("ExcessShortage")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                ' Text is copied without trimming, so trailing spaces from a fixed-width column
                ' stay in the field and are returned by the getter.
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) Then
                ' The value is narrowed to Single, which keeps only about seven significant
                ' digits. For example, a stored 1234.56789 comes back as about 1234.568.
                m_ROD = CType(Reader.GetValue(Reader.GetOrdinal("ROD")), Single)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                ' No call to Read happens in this method, so on success the reader stays on the
                ' same row it was on when the method was entered.
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If

        Catch ex As IndexOutOfRangeException

            ' GetOrdinal reports a missing column with IndexOutOfRangeException. The reader is
            ' closed before the new exception is thrown. Fields set by earlier blocks in this
            ' method keep their new values, so a failed load can leave the object partly filled.
            Reader.Close()
            ' The ApplicationException replaces the original exception, and the original is not
            ' attached as its inner exception.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)

        Catch ex As Exception

            ' Any other failure, such as a value CType cannot convert to the field's type, also
            ' closes the reader before the exception leaves this method.
            Reader.Close()

            ' The exception is rethrown only after the reader is closed, so the caller receives it
            ' with the reader already shut.
            Throw ex

        End Try

    End Sub

#End Region

End Class
