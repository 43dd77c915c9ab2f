<Serializable()> _
Public MustInherit Class GenericSupplierAdjHeader
    Inherits GenericWrapper

#Region " Private Instance Fields "

    ''' <summary>
    ''' Backing fields are filled either by SetFieldValuesToFieldMembers or by the setters. A NULL
    ''' column leaves its field at the type default, so strings stay Nothing, numbers stay 0 and
    ''' dates stay DateTime.MinValue unless an earlier load or set wrote a value.
    ''' </summary>
    Private m_SupplierCode As String
    Private m_TransNo As String
    Private m_SeriesTransId As Integer
    Private m_SeriesName As String
    Private m_AdjustmentNumber As Integer
    ''' <summary>
    ''' Filled from its own AdjustmentDate column and kept apart from m_AdjustmentTime; no code here
    ''' combines the two values.
    ''' </summary>
    Private m_AdjustmentDate As DateTime
    Private m_AdjustmentTime As DateTime
    ''' <summary>
    ''' Byte holds only 0 to 255, so a database value outside that range makes CByte throw an
    ''' OverflowException during loading.
    ''' </summary>
    Private m_AdjustmentMode As Byte
    ''' <summary>
    ''' Quantities and amounts are Double, so a decimal column loaded through CDbl can pick up
    ''' binary rounding, for example 0.1 is stored as the nearest Double rather than exactly.
    ''' </summary>
    Private m_TotalQuantity As Double
    Private m_TotalFreeQty As Double
    Private m_AcceptedQuantity As Double
    Private m_RejectedQuantity As Double
    Private m_DiscAmt As Double
    Private m_OverallDisc As Double
    Private m_GrossAmount As Double
    Private m_VatAmount As Double
    Private m_TotalAmount As Double
    Private m_UserName As String
    ''' <summary>
    ''' Byte-sized column. The code reads and writes it as a raw number and gives its values no
    ''' meaning.
    ''' </summary>
    Private m_TransactionValidity As Byte
    Private m_DebitNoteMode As Byte
    Private m_TerminalNumber As Integer
    ''' <summary>
    ''' When CancellationDate is NULL this stays DateTime.MinValue, so callers cannot tell a NULL
    ''' column from a real minimum date.
    ''' </summary>
    Private m_CancellationDate As DateTime
    Private m_CancelledUser As String
    Private m_DebitNoteNumber As String
    Private m_DebitNoteDate As DateTime
    ''' <summary>
    ''' Integer counter. Nothing in this class increments it; it changes only through loading or the
    ''' setter.
    ''' </summary>
    Private m_PrintCount As Integer
    Private m_AdjustedValue As Double
    Private m_Balance As Double
    Private m_ExcessShortage As Double
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As DateTime

#End Region '/ Private Instance Fields

#Region " Public Instance Properties "

    Public Property SupplierCode() As String
        Get
            ' Reads and writes are both blocked while IsAffected is True, so a caller must test
            ' that flag first or be ready to catch the exception.
            If Me.IsAffected = False Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                ' This check runs before anything is stored. When it throws, m_SupplierCode,
                ' DirtyFields and AssignmentParams all stay as they were.
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") = True Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    ' Only the backing field changes here. Nothing is sent to the database until
                    ' other code consumes DirtyFields and AssignmentParams.
                    m_SupplierCode = Value

                    ' Key and value are both the column name, so setting SupplierCode twice writes
                    ' the same entry again and does not add a second name.
                    Me.DirtyFields.Item("SupplierCode") = "SupplierCode"
                    ' The parameter key must stay "@param_" plus the column name, because the same
                    ' key is checked in ExpressionParams above. Renaming one without the other
                    ' breaks the conflict test.
                    Me.AssignmentParams.Item("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guarded pattern for TransNo. A Nothing value is stored as is and also placed in
    ''' AssignmentParams, because no null check runs before the assignment.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Me.IsAffected = False Then
                Return m_TransNo
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                ' If an expression was registered for "@param_TransNo", a plain value cannot be
                ' assigned until that entry is gone from ExpressionParams.
                If Me.ExpressionParams.ContainsKey("@param_TransNo") = True Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value

                    Me.DirtyFields.Item("TransNo") = "TransNo"
                    ' The latest assignment wins: setting "A" and then "B" leaves "B" under
                    ' "@param_TransNo".
                    Me.AssignmentParams.Item("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column with the usual guards. Loading uses CInt, so a fractional database value is
    ''' rounded to the nearest even integer, for example 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Property SeriesTransId() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") = True Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = Value

                    Me.DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                    Me.AssignmentParams.Item("@param_SeriesTransId") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, loaded with CStr and assigned through the same dirty-tracking steps as the
    ''' other text fields.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Me.IsAffected = False Then
                Return m_SeriesName
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") = True Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value

                    Me.DirtyFields.Item("SeriesName") = "SeriesName"
                    Me.AssignmentParams.Item("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. The value is stored as given, with no range or uniqueness check in this
    ''' class.
    ''' </summary>
    Public Property AdjustmentNumber() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_AdjustmentNumber
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustmentNumber") = True Then
                    Throw New ExpressionFoundException("AdjustmentNumber")
                Else
                    m_AdjustmentNumber = Value

                    Me.DirtyFields.Item("AdjustmentNumber") = "AdjustmentNumber"
                    Me.AssignmentParams.Item("@param_AdjustmentNumber") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime property. After a NULL load the getter returns DateTime.MinValue rather than
    ''' Nothing, because DateTime is a value type.
    ''' </summary>
    Public Property AdjustmentDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_AdjustmentDate
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustmentDate") = True Then
                    Throw New ExpressionFoundException("AdjustmentDate")
                Else
                    m_AdjustmentDate = Value

                    Me.DirtyFields.Item("AdjustmentDate") = "AdjustmentDate"
                    Me.AssignmentParams.Item("@param_AdjustmentDate") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    Public Property AdjustmentTime() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_AdjustmentTime
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustmentTime") = True Then
                    Throw New ExpressionFoundException("AdjustmentTime")
                Else
                    m_AdjustmentTime = Value

                    Me.DirtyFields.Item("AdjustmentTime") = "AdjustmentTime"
                    Me.AssignmentParams.Item("@param_AdjustmentTime") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte property. A caller cannot pass more than 255 here without an explicit conversion, which
    ''' itself overflows on larger values.
    ''' </summary>
    Public Property AdjustmentMode() As Byte
        Get
            If Me.IsAffected = False Then
                Return m_AdjustmentMode
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustmentMode") = True Then
                    Throw New ExpressionFoundException("AdjustmentMode")
                Else
                    m_AdjustmentMode = Value

                    Me.DirtyFields.Item("AdjustmentMode") = "AdjustmentMode"
                    Me.AssignmentParams.Item("@param_AdjustmentMode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property for the total quantity. The class does not check it against the accepted,
    ''' rejected or free quantities, so callers must keep any such totals consistent themselves.
    ''' </summary>
    Public Property TotalQuantity() As Double
        Get
            If Me.IsAffected = False Then
                Return m_TotalQuantity
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TotalQuantity") = True Then
                    Throw New ExpressionFoundException("TotalQuantity")
                Else
                    m_TotalQuantity = Value

                    Me.DirtyFields.Item("TotalQuantity") = "TotalQuantity"
                    Me.AssignmentParams.Item("@param_TotalQuantity") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property for the free quantity, kept separately from m_TotalQuantity and not added to
    ''' it anywhere in this class.
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Me.IsAffected = False Then
                Return m_TotalFreeQty
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TotalFreeQty") = True Then
                    Throw New ExpressionFoundException("TotalFreeQty")
                Else
                    m_TotalFreeQty = Value

                    Me.DirtyFields.Item("TotalFreeQty") = "TotalFreeQty"
                    Me.AssignmentParams.Item("@param_TotalFreeQty") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property. Setting it does not change m_RejectedQuantity or m_TotalQuantity.
    ''' </summary>
    Public Property AcceptedQuantity() As Double
        Get
            If Me.IsAffected = False Then
                Return m_AcceptedQuantity
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AcceptedQuantity") = True Then
                    Throw New ExpressionFoundException("AcceptedQuantity")
                Else
                    m_AcceptedQuantity = Value

                    Me.DirtyFields.Item("AcceptedQuantity") = "AcceptedQuantity"
                    Me.AssignmentParams.Item("@param_AcceptedQuantity") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property for the rejected quantity, independent of the accepted quantity and the
    ''' total.
    ''' </summary>
    Public Property RejectedQuantity() As Double
        Get
            If Me.IsAffected = False Then
                Return m_RejectedQuantity
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_RejectedQuantity") = True Then
                    Throw New ExpressionFoundException("RejectedQuantity")
                Else
                    m_RejectedQuantity = Value

                    Me.DirtyFields.Item("RejectedQuantity") = "RejectedQuantity"
                    Me.AssignmentParams.Item("@param_RejectedQuantity") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double amount. Negative values and NaN pass through without checks into both the field and
    ''' AssignmentParams.
    ''' </summary>
    Public Property DiscAmt() As Double
        Get
            If Me.IsAffected = False Then
                Return m_DiscAmt
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscAmt") = True Then
                    Throw New ExpressionFoundException("DiscAmt")
                Else
                    m_DiscAmt = Value

                    Me.DirtyFields.Item("DiscAmt") = "DiscAmt"
                    Me.AssignmentParams.Item("@param_DiscAmt") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double amount held separately from DiscAmt. Neither value is derived from the other here.
    ''' </summary>
    Public Property OverallDisc() As Double
        Get
            If Me.IsAffected = False Then
                Return m_OverallDisc
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_OverallDisc") = True Then
                    Throw New ExpressionFoundException("OverallDisc")
                Else
                    m_OverallDisc = Value

                    Me.DirtyFields.Item("OverallDisc") = "OverallDisc"
                    Me.AssignmentParams.Item("@param_OverallDisc") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double amount. GrossAmount, VatAmount and TotalAmount are set one by one, and no arithmetic
    ''' links them in this class.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_GrossAmount") = True Then
                    Throw New ExpressionFoundException("GrossAmount")
                Else
                    m_GrossAmount = Value

                    Me.DirtyFields.Item("GrossAmount") = "GrossAmount"
                    Me.AssignmentParams.Item("@param_GrossAmount") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double amount with the same guard-and-record setter as the other amounts.
    ''' </summary>
    Public Property VatAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_VatAmount
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_VatAmount") = True Then
                    Throw New ExpressionFoundException("VatAmount")
                Else
                    m_VatAmount = Value

                    Me.DirtyFields.Item("VatAmount") = "VatAmount"
                    Me.AssignmentParams.Item("@param_VatAmount") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double amount. If a caller works it out from other fields, it must be set explicitly,
    ''' because nothing here recomputes it when those fields change.
    ''' </summary>
    Public Property TotalAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_TotalAmount
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TotalAmount") = True Then
                    Throw New ExpressionFoundException("TotalAmount")
                Else
                    m_TotalAmount = Value

                    Me.DirtyFields.Item("TotalAmount") = "TotalAmount"
                    Me.AssignmentParams.Item("@param_TotalAmount") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property, loaded with CStr when the column is not NULL.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Me.IsAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") = True Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value

                    Me.DirtyFields.Item("UserName") = "UserName"
                    Me.AssignmentParams.Item("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte property; any value from 0 to 255 is accepted without validation.
    ''' </summary>
    Public Property TransactionValidity() As Byte
        Get
            If Me.IsAffected = False Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") = True Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value

                    Me.DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams.Item("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte property; its values carry no meaning in the code shown.
    ''' </summary>
    Public Property DebitNoteMode() As Byte
        Get
            If Me.IsAffected = False Then
                Return m_DebitNoteMode
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DebitNoteMode") = True Then
                    Throw New ExpressionFoundException("DebitNoteMode")
                Else
                    m_DebitNoteMode = Value

                    Me.DirtyFields.Item("DebitNoteMode") = "DebitNoteMode"
                    Me.AssignmentParams.Item("@param_DebitNoteMode") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    Public Property TerminalNumber() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TerminalNumber") = True Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else
                    m_TerminalNumber = Value

                    Me.DirtyFields.Item("TerminalNumber") = "TerminalNumber"
                    Me.AssignmentParams.Item("@param_TerminalNumber") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime property. Setting it does not change CancelledUser or TransactionValidity.
    ''' </summary>
    Public Property CancellationDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_CancellationDate
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CancellationDate") = True Then
                    Throw New ExpressionFoundException("CancellationDate")
                Else
                    m_CancellationDate = Value

                    Me.DirtyFields.Item("CancellationDate") = "CancellationDate"
                    Me.AssignmentParams.Item("@param_CancellationDate") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property set independently of CancellationDate, so one can be recorded as dirty
    ''' without the other.
    ''' </summary>
    Public Property CancelledUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_CancelledUser
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CancelledUser") = True Then
                    Throw New ExpressionFoundException("CancelledUser")
                Else
                    m_CancelledUser = Value

                    Me.DirtyFields.Item("CancelledUser") = "CancelledUser"
                    Me.AssignmentParams.Item("@param_CancelledUser") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property. An empty string and Nothing are both stored as given and passed on through
    ''' AssignmentParams.
    ''' </summary>
    Public Property DebitNoteNumber() As String
        Get
            If Me.IsAffected = False Then
                Return m_DebitNoteNumber
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DebitNoteNumber") = True Then
                    Throw New ExpressionFoundException("DebitNoteNumber")
                Else
                    m_DebitNoteNumber = Value

                    Me.DirtyFields.Item("DebitNoteNumber") = "DebitNoteNumber"
                    Me.AssignmentParams.Item("@param_DebitNoteNumber") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime property; DateTime.MinValue after a NULL load, or if it is never set.
    ''' </summary>
    Public Property DebitNoteDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_DebitNoteDate
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DebitNoteDate") = True Then
                    Throw New ExpressionFoundException("DebitNoteDate")
                Else
                    m_DebitNoteDate = Value

                    Me.DirtyFields.Item("DebitNoteDate") = "DebitNoteDate"
                    Me.AssignmentParams.Item("@param_DebitNoteDate") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer property. Overflow past Integer.MaxValue cannot happen inside this class because it
    ''' does no arithmetic on the value.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_PrintCount
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PrintCount") = True Then
                    Throw New ExpressionFoundException("PrintCount")
                Else
                    m_PrintCount = Value

                    Me.DirtyFields.Item("PrintCount") = "PrintCount"
                    Me.AssignmentParams.Item("@param_PrintCount") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double amount, stored and recorded like the other monetary fields.
    ''' </summary>
    Public Property AdjustedValue() As Double
        Get
            If Me.IsAffected = False Then
                Return m_AdjustedValue
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustedValue") = True Then
                    Throw New ExpressionFoundException("AdjustedValue")
                Else
                    m_AdjustedValue = Value

                    Me.DirtyFields.Item("AdjustedValue") = "AdjustedValue"
                    Me.AssignmentParams.Item("@param_AdjustedValue") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double amount. It is not computed from AdjustedValue or TotalAmount here.
    ''' </summary>
    Public Property Balance() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Balance
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Balance") = True Then
                    Throw New ExpressionFoundException("Balance")
                Else
                    m_Balance = Value

                    Me.DirtyFields.Item("Balance") = "Balance"
                    Me.AssignmentParams.Item("@param_Balance") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property. It may be negative, since the setter checks no sign.
    ''' </summary>
    Public Property ExcessShortage() As Double
        Get
            If Me.IsAffected = False Then
                Return m_ExcessShortage
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ExcessShortage") = True Then
                    Throw New ExpressionFoundException("ExcessShortage")
                Else
                    m_ExcessShortage = Value

                    Me.DirtyFields.Item("ExcessShortage") = "ExcessShortage"
                    Me.AssignmentParams.Item("@param_ExcessShortage") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property with the standard IsAffected and ExpressionParams guards.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Me.IsAffected = False Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") = True Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value

                    Me.DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
                    Me.AssignmentParams.Item("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime property, the last column that SetFieldValuesToFieldMembers reads.
    ''' </summary>
    Public Property ReferenceDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") = True Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value

                    Me.DirtyFields.Item("ReferenceDate") = "ReferenceDate"
                    Me.AssignmentParams.Item("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentSupplierAdjHeaderException
            End If
        End Set
    End Property

#End Region '/ Public Instance Properties 

#Region " Constructors "

    ''' <summary>
    ''' Used when no row is loaded. Fields keep their type defaults until set.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New returns, so during the base constructor it still
        ' holds whatever value it had before this line.
        Me.Table = "SupplierAdjHeader"
    End Sub

    ''' <summary>
    ''' Passes Condition, the transaction and the lock flag unchanged to the base constructor, then
    ''' names the table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, this assignment runs only after the base constructor has
        ' finished, whatever that constructor did with Condition.
        Me.Table = "SupplierAdjHeader"
    End Sub

#End Region '/ Constructors

#Region " Protected Instance Methods "

    ''' <summary>
    ''' Copies one reader row into the backing fields, bypassing the setters. As a result no
    ''' IsAffected or ExpressionParams check runs, and nothing is added to DirtyFields or
    ''' AssignmentParams. The reader must already be on a row that has every listed column;
    ''' GetOrdinal throws IndexOutOfRangeException for a missing name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Any conversion or lookup failure stops the copy at that column, so the fields read
        ' before it keep their new values and the ones after keep their old ones.
        Try
            ' A NULL column is skipped rather than cleared. If an object already holding TransNo
            ' "X" is reloaded from a row where TransNo is NULL, m_TransNo stays "X".
            If Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) = False Then
                ' GetOrdinal is called twice per column, once for the NULL test and once for the
                ' read. Both calls must use the same name for the test to apply to the value read.
                m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) = False Then
                ' CInt rounds Decimal or Double values and throws OverflowException beyond the
                ' Integer range.
                m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
                m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("AdjustmentNumber")) = False Then
                m_AdjustmentNumber = CInt(Reader.GetValue(Reader.GetOrdinal("AdjustmentNumber")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("AdjustmentDate")) = False Then
                ' CDate passes a DateTime through unchanged. A string column would be parsed under
                ' current culture rules.
                m_AdjustmentDate = CDate(Reader.GetValue(Reader.GetOrdinal("AdjustmentDate")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) = False Then
                m_AdjustmentTime = CDate(Reader.GetValue(Reader.GetOrdinal("AdjustmentTime")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) = False Then
                ' A stored value of 256 or more, or a negative one, makes CByte throw here. All
                ' fields after this one are then left unread.
                m_AdjustmentMode = CByte(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) = False Then
                ' CDbl widens integer columns exactly and converts Decimal to the nearest Double.
                m_TotalQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalQuantity")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) = False Then
                m_TotalFreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("AcceptedQuantity")) = False Then
                m_AcceptedQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("AcceptedQuantity")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("RejectedQuantity")) = False Then
                m_RejectedQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("RejectedQuantity")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) = False Then
                m_DiscAmt = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscAmt")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("OverallDisc")) = False Then
                m_OverallDisc = CDbl(Reader.GetValue(Reader.GetOrdinal("OverallDisc")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) = False Then
                m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) = False Then
                m_VatAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("VatAmount")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) = False Then
                m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then
                ' CStr turns a non-string column into its text form. A number comes out as its
                ' current-culture string.
                m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then
                m_TransactionValidity = CByte(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DebitNoteMode")) = False Then
                m_DebitNoteMode = CByte(Reader.GetValue(Reader.GetOrdinal("DebitNoteMode")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) = False Then
                m_TerminalNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("CancellationDate")) = False Then
                m_CancellationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CancellationDate")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) = False Then
                m_CancelledUser = CStr(Reader.GetValue(Reader.GetOrdinal("CancelledUser")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DebitNoteNumber")) = False Then
                m_DebitNoteNumber = CStr(Reader.GetValue(Reader.GetOrdinal("DebitNoteNumber")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DebitNoteDate")) = False Then
                m_DebitNoteDate = CDate(Reader.GetValue(Reader.GetOrdinal("DebitNoteDate")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) = False Then
                m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("AdjustedValue")) = False Then
                m_AdjustedValue = CDbl(Reader.GetValue(Reader.GetOrdinal("AdjustedValue")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Balance")) = False Then
                m_Balance = CDbl(Reader.GetValue(Reader.GetOrdinal("Balance")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ExcessShortage")) = False Then
                m_ExcessShortage = CDbl(Reader.GetValue(Reader.GetOrdinal("ExcessShortage")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) = False Then
                m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) = False Then
                ' Last column read. When every lookup and conversion succeeds, the object mirrors
                ' the row except for NULL columns, which keep their previous values.
                m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
            End If
        Catch ex As Exception
            ' Rethrows any failure from the column reads, so callers see the exception from
            ' GetOrdinal, IsDBNull or the conversion that stopped the copy.
            Throw ex
        End Try
    End Sub

#End Region '/ Protected Instance Methods

End Class
