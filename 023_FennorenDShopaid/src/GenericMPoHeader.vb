' Holds one row of the MPoHeader table as typed private fields and exposes them through properties
' that check the inherited IsAffected flag before every read or write. Each setter first refuses
' the write with ExpressionFoundException if ExpressionParams already has the matching
' "@param_<Name>" key. Otherwise it stores the value, puts the name into DirtyFields and puts the
' value into AssignmentParams under that key. Rows come in through SetFieldValuesToFieldMembers,
' which copies non-null reader columns straight into the fields and touches neither collection, so
' loaded values are not recorded as changes. The constructors forward to GenericWrapper and fix
' the table name, and the class is MustInherit, so only subclasses can be created.
Imports Fennoren


''' <summary>
''' Every private field below is part of the serialized state, so a field added later is serialized
''' too unless it is marked otherwise.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMPoHeader
    Inherits GenericWrapper

    ''' <summary>
    ''' The backing fields hold the last loaded or assigned value. Numeric fields start at 0,
    ''' Boolean at False, Date at #1/1/0001# and String at Nothing, and a null column on load leaves
    ''' them at whatever they held before.
    ''' </summary>
    Private m_SeriesTransId As Integer
    Private m_Series As String
    Private m_SupplierCode As String
    Private m_PONumber As Integer
    Private m_PODate As Date
    Private m_TransNo As String
    Private m_TotalItems As Integer
    Private m_TotalQty As Double
    Private m_TotalGross As Double
    Private m_TotalVat As Double
    Private m_TotalNet As Double
    Private m_Remarks As String
    Private m_UserName As String
    Private m_IsAutoPo As Boolean
    Private m_TransactionValidity As Boolean
    Private m_CancelledDate As Date
    Private m_CancelledUser As String
    Private m_ApprovedBy As String
    Private m_POTime As Date
    Private m_PrintCount As Integer
    Private m_NoOfSplits As Integer
    Private m_DispatchDate As Date
    Private m_ChequeNo As String
    Private m_ModeofTransport As String
    Private m_Savetag As Integer
    Private m_id As Integer
    Private m_PoMode As Integer
    Private m_ActualTotalQty As Double
    Private m_DivisionCode As String


    Public Property SeriesTransId() As Integer
        Get
            ' While IsAffected is True the getter throws rather than returning the field, so a
            ' value that is still held cannot be read in that state.
            If Not Me.IsAffected Then
                Return Me.m_SeriesTransId
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The check runs before any state changes. A refused write leaves the field,
                ' DirtyFields and AssignmentParams exactly as they were.
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    Me.m_SeriesTransId = Value
                    ' The DirtyFields key and value are both the column name, which is the same
                    ' string SetFieldValuesToFieldMembers passes to GetOrdinal. Renaming a
                    ' property means keeping these strings and the "@param_" key in step.
                    Me.DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                    ' The parameter key is "@param_" followed by the exact column name. This is
                    ' the same key the ExpressionParams check above looks for, which is what makes
                    ' the two mutually exclusive for a column.
                    Me.AssignmentParams.Item("@param_SeriesTransId") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is accepted and recorded like any other string. No length, trimming or emptiness
    ''' check is made here.
    ''' </summary>
    Public Property Series() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Series
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Series") Then
                    Throw New ExpressionFoundException("Series")
                Else
                    Me.m_Series = Value
                    Me.DirtyFields.Item("Series") = "Series"
                    Me.AssignmentParams.Item("@param_Series") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guards as the other properties. The value is stored as given, with no case or
    ''' whitespace normalisation.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_SupplierCode
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    Me.m_SupplierCode = Value
                    Me.DirtyFields.Item("SupplierCode") = "SupplierCode"
                    Me.AssignmentParams.Item("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    Public Property PONumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_PONumber
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PONumber") Then
                    Throw New ExpressionFoundException("PONumber")
                Else
                    Me.m_PONumber = Value
                    Me.DirtyFields.Item("PONumber") = "PONumber"
                    Me.AssignmentParams.Item("@param_PONumber") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The full Date value, including any time part, is stored and recorded. Nothing here truncates
    ''' it to a day.
    ''' </summary>
    Public Property PODate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_PODate
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PODate") Then
                    Throw New ExpressionFoundException("PODate")
                Else
                    Me.m_PODate = Value
                    Me.DirtyFields.Item("PODate") = "PODate"
                    Me.AssignmentParams.Item("@param_PODate") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String with no format check, so any text is accepted and recorded.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_TransNo
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    Me.m_TransNo = Value
                    Me.DirtyFields.Item("TransNo") = "TransNo"
                    Me.AssignmentParams.Item("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set independently of TotalQty and of the item values. Nothing in this class counts items or
    ''' checks this total against them.
    ''' </summary>
    Public Property TotalItems() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_TotalItems
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                Else
                    Me.m_TotalItems = Value
                    Me.DirtyFields.Item("TotalItems") = "TotalItems"
                    Me.AssignmentParams.Item("@param_TotalItems") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Double exactly as given, with no rounding to a fixed number of decimals.
    ''' </summary>
    Public Property TotalQty() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_TotalQty
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalQty") Then
                    Throw New ExpressionFoundException("TotalQty")
                Else
                    Me.m_TotalQty = Value
                    Me.DirtyFields.Item("TotalQty") = "TotalQty"
                    Me.AssignmentParams.Item("@param_TotalQty") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalGross, TotalVat and TotalNet are separate fields. Setting TotalGross to 100 and
    ''' TotalVat to 5 leaves TotalNet at whatever it held, so callers must keep the three
    ''' consistent.
    ''' </summary>
    Public Property TotalGross() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_TotalGross
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalGross") Then
                    Throw New ExpressionFoundException("TotalGross")
                Else
                    Me.m_TotalGross = Value
                    Me.DirtyFields.Item("TotalGross") = "TotalGross"
                    Me.AssignmentParams.Item("@param_TotalGross") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Marks only TotalVat as dirty. TotalGross and TotalNet are not recomputed or marked.
    ''' </summary>
    Public Property TotalVat() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_TotalVat
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalVat") Then
                    Throw New ExpressionFoundException("TotalVat")
                Else
                    Me.m_TotalVat = Value
                    Me.DirtyFields.Item("TotalVat") = "TotalVat"
                    Me.AssignmentParams.Item("@param_TotalVat") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the other totals, it is recorded as given, even if it does not equal a combination of
    ''' TotalGross and TotalVat.
    ''' </summary>
    Public Property TotalNet() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_TotalNet
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw New ExpressionFoundException("TotalNet")
                Else
                    Me.m_TotalNet = Value
                    Me.DirtyFields.Item("TotalNet") = "TotalNet"
                    Me.AssignmentParams.Item("@param_TotalNet") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free text, stored and recorded unchanged, including Nothing.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Remarks
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    Me.m_Remarks = Value
                    Me.DirtyFields.Item("Remarks") = "Remarks"
                    Me.AssignmentParams.Item("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Nothing here fills it in from the current session; the caller supplies it.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_UserName
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    Me.m_UserName = Value
                    Me.DirtyFields.Item("UserName") = "UserName"
                    Me.AssignmentParams.Item("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A fresh instance reads False here, and so does a row whose column is null. False therefore
    ''' does not distinguish "not set" from a stored False.
    ''' </summary>
    Public Property IsAutoPo() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsAutoPo
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsAutoPo") Then
                    Throw New ExpressionFoundException("IsAutoPo")
                Else
                    Me.m_IsAutoPo = Value
                    Me.DirtyFields.Item("IsAutoPo") = "IsAutoPo"
                    Me.AssignmentParams.Item("@param_IsAutoPo") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same Boolean handling as IsAutoPo: False is both the default and the value after a null
    ''' column on a fresh instance.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_TransactionValidity
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    Me.m_TransactionValidity = Value
                    Me.DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams.Item("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' On a fresh instance a null column leaves this at #1/1/0001#. Callers that need "not
    ''' cancelled" must test for that value, not for Nothing.
    ''' </summary>
    Public Property CancelledDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_CancelledDate
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CancelledDate") Then
                    Throw New ExpressionFoundException("CancelledDate")
                Else
                    Me.m_CancelledDate = Value
                    Me.DirtyFields.Item("CancelledDate") = "CancelledDate"
                    Me.AssignmentParams.Item("@param_CancelledDate") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. It is not set automatically when CancelledDate is set, and the two are not
    ''' checked against each other.
    ''' </summary>
    Public Property CancelledUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CancelledUser
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CancelledUser") Then
                    Throw New ExpressionFoundException("CancelledUser")
                Else
                    Me.m_CancelledUser = Value
                    Me.DirtyFields.Item("CancelledUser") = "CancelledUser"
                    Me.AssignmentParams.Item("@param_CancelledUser") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no check against UserName or any other field.
    ''' </summary>
    Public Property ApprovedBy() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ApprovedBy
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ApprovedBy") Then
                    Throw New ExpressionFoundException("ApprovedBy")
                Else
                    Me.m_ApprovedBy = Value
                    Me.DirtyFields.Item("ApprovedBy") = "ApprovedBy"
                    Me.AssignmentParams.Item("@param_ApprovedBy") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held separately from PODate. Setting one does not change or mark the other, so a date in one
    ''' and a time in the other stay independent.
    ''' </summary>
    Public Property POTime() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_POTime
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_POTime") Then
                    Throw New ExpressionFoundException("POTime")
                Else
                    Me.m_POTime = Value
                    Me.DirtyFields.Item("POTime") = "POTime"
                    Me.AssignmentParams.Item("@param_POTime") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The caller sets an absolute value. Nothing here increments the count, so a read followed by
    ''' a write of the value plus one is needed to bump it.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_PrintCount
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintCount") Then
                    Throw New ExpressionFoundException("PrintCount")
                Else
                    Me.m_PrintCount = Value
                    Me.DirtyFields.Item("PrintCount") = "PrintCount"
                    Me.AssignmentParams.Item("@param_PrintCount") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Zero and negative values are accepted here without a check.
    ''' </summary>
    Public Property NoOfSplits() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_NoOfSplits
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NoOfSplits") Then
                    Throw New ExpressionFoundException("NoOfSplits")
                Else
                    Me.m_NoOfSplits = Value
                    Me.DirtyFields.Item("NoOfSplits") = "NoOfSplits"
                    Me.AssignmentParams.Item("@param_NoOfSplits") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date column with the same default and null behaviour as PODate and CancelledDate.
    ''' </summary>
    Public Property DispatchDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_DispatchDate
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DispatchDate") Then
                    Throw New ExpressionFoundException("DispatchDate")
                Else
                    Me.m_DispatchDate = Value
                    Me.DirtyFields.Item("DispatchDate") = "DispatchDate"
                    Me.AssignmentParams.Item("@param_DispatchDate") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a String, so leading zeros and non-digit text are kept as entered.
    ''' </summary>
    Public Property ChequeNo() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ChequeNo
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ChequeNo") Then
                    Throw New ExpressionFoundException("ChequeNo")
                Else
                    Me.m_ChequeNo = Value
                    Me.DirtyFields.Item("ChequeNo") = "ChequeNo"
                    Me.AssignmentParams.Item("@param_ChequeNo") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    Public Property ModeofTransport() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModeofTransport
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModeofTransport") Then
                    Throw New ExpressionFoundException("ModeofTransport")
                Else
                    Me.m_ModeofTransport = Value
                    Me.DirtyFields.Item("ModeofTransport") = "ModeofTransport"
                    Me.AssignmentParams.Item("@param_ModeofTransport") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer column handled with the same guards as the other properties.
    ''' </summary>
    Public Property Savetag() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Savetag
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Savetag") Then
                    Throw New ExpressionFoundException("Savetag")
                Else
                    Me.m_Savetag = Value
                    Me.DirtyFields.Item("Savetag") = "Savetag"
                    Me.AssignmentParams.Item("@param_Savetag") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The lower-case name "id" is used unchanged in every key and in GetOrdinal. It has no extra
    ''' guard here and can be assigned like any other column.
    ''' </summary>
    Public Property id() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_id
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_id") Then
                    Throw New ExpressionFoundException("id")
                Else
                    Me.m_id = Value
                    Me.DirtyFields.Item("id") = "id"
                    Me.AssignmentParams.Item("@param_id") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as a plain Integer. No range or set of allowed values is enforced here.
    ''' </summary>
    Public Property PoMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_PoMode
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PoMode") Then
                    Throw New ExpressionFoundException("PoMode")
                Else
                    Me.m_PoMode = Value
                    Me.DirtyFields.Item("PoMode") = "PoMode"
                    Me.AssignmentParams.Item("@param_PoMode") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held and recorded separately from TotalQty. Neither one is derived from the other in this
    ''' class.
    ''' </summary>
    Public Property ActualTotalQty() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_ActualTotalQty
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ActualTotalQty") Then
                    Throw New ExpressionFoundException("ActualTotalQty")
                Else
                    Me.m_ActualTotalQty = Value
                    Me.DirtyFields.Item("ActualTotalQty") = "ActualTotalQty"
                    Me.AssignmentParams.Item("@param_ActualTotalQty") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The last column in field order. SetFieldValuesToFieldMembers reads it last as well, so a
    ''' missing DivisionCode column fails only after every earlier field is already assigned.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_DivisionCode
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    Me.m_DivisionCode = Value
                    Me.DirtyFields.Item("DivisionCode") = "DivisionCode"
                    Me.AssignmentParams.Item("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentMPoHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so the name is not yet set while the base
    ''' constructor body runs.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "MPoHeader"
    End Sub


    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are forwarded to GenericWrapper unchanged. As in
    ''' the other constructor, Table is set only once the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "MPoHeader"
    End Sub


    ''' <summary>
    ''' The reader must already be positioned on a row. Overridable lets a subclass read extra
    ''' columns and call this for the shared ones. Fields are written directly, not through the
    ''' setters, so the IsAffected and ExpressionParams checks are bypassed and DirtyFields stays
    ''' untouched.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read one by one in field order. If one fails, the fields before it keep
        ' their new values and the rest keep their old ones, so a partial failure leaves the
        ' object mixed.
        Try
            ' GetOrdinal is looked up twice per column: once for the null test and once for
            ' GetValue. CType uses Visual Basic conversion, so a Double 12.5 in an Integer column
            ' becomes 12 (banker's rounding) rather than raising an error.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then Me.m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then Me.m_Series = CType(Reader.GetValue(Reader.GetOrdinal("Series")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then Me.m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then Me.m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), Integer)
            ' A null date column is skipped, not mapped to a default. An instance loaded twice
            ' keeps the first row's date if the second row's column is null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then Me.m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then Me.m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then Me.m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then Me.m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then Me.m_TotalGross = CType(Reader.GetValue(Reader.GetOrdinal("TotalGross")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then Me.m_TotalVat = CType(Reader.GetValue(Reader.GetOrdinal("TotalVat")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then Me.m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then Me.m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then Me.m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            ' CType to Boolean converts numeric columns too, so a stored 0 gives False and any
            ' non-zero number gives True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoPo")) Then Me.m_IsAutoPo = CType(Reader.GetValue(Reader.GetOrdinal("IsAutoPo")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then Me.m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then Me.m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then Me.m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then Me.m_ApprovedBy = CType(Reader.GetValue(Reader.GetOrdinal("ApprovedBy")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then Me.m_POTime = CType(Reader.GetValue(Reader.GetOrdinal("POTime")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then Me.m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfSplits")) Then Me.m_NoOfSplits = CType(Reader.GetValue(Reader.GetOrdinal("NoOfSplits")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then Me.m_DispatchDate = CType(Reader.GetValue(Reader.GetOrdinal("DispatchDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then Me.m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeofTransport")) Then Me.m_ModeofTransport = CType(Reader.GetValue(Reader.GetOrdinal("ModeofTransport")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Savetag")) Then Me.m_Savetag = CType(Reader.GetValue(Reader.GetOrdinal("Savetag")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("id")) Then Me.m_id = CType(Reader.GetValue(Reader.GetOrdinal("id")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoMode")) Then Me.m_PoMode = CType(Reader.GetValue(Reader.GetOrdinal("PoMode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualTotalQty")) Then Me.m_ActualTotalQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualTotalQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then Me.m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the exception leaves, so a caller whose load fails is
            ' not left holding an open reader.
            Reader.Close()
            ' The inner exception's message stands in for the field name, so the final text
            ' depends on what that message says, not on the column name.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & MyBase.Table)
        Catch ex As Exception
            ' Any other failure, such as an InvalidCastException from CType, also closes the
            ' reader before the exception is passed on to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
