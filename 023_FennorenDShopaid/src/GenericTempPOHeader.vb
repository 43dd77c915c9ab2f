<Serializable()> Public MustInherit Class GenericTempPOHeader
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing fields match the TempPOHeader columns one for one; they start at the type defaults
    ''' (0, Nothing, False, Date.MinValue) and keep those values when the matching column is NULL,
    ''' because SetFieldValuesToFieldMembers skips NULL columns.
    ''' </summary>
    Private m_SeriesTransId As Integer
    Private m_Series As String
    Private m_SupplierCode As String
    Private m_PONumber As Integer
    Private m_PODate As Date
    Private m_TransNo As String
    Private m_TotalItems As Integer
    ''' <summary>
    ''' Quantity and money fields are Double, so whatever numeric type the column holds is passed
    ''' through CDbl on load and stored as binary floating point.
    ''' </summary>
    Private m_TotalQty As Double
    Private m_TotalGross As Double
    Private m_TotalVat As Double
    Private m_TotalNet As Double
    Private m_Remarks As String
    Private m_UserName As String
    Private m_IsAutoPo As Boolean
    Private m_status As Boolean
    Private m_NoOfSplits As Integer
    Private m_DispatchDate As Date
    Private m_ChequeNo As String
    Private m_ModeofTransport As String
    Private m_TransactionValidity As Boolean
    Private m_potime As Date
    Private m_PrintCount As Integer
    Private m_PoMode As Integer
    Private m_ActualTotalQty As Double
    Private m_ActualNoofSplits As Integer

    ''' <summary>
    ''' Every property below follows the same pattern: the getter returns the field, and the setter
    ''' updates the field and registers the change with the base class collections, with both sides
    ''' blocked while IsAffected is true.
    ''' </summary>
    Public Property SeriesTransId() As Integer
        Get
            ' Reads are refused as well as writes once IsAffected is set, so callers cannot see
            ' stale field values after that point.
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The ExpressionParams check runs before any assignment, so a rejected set leaves
                ' the field, DirtyFields and AssignmentParams exactly as they were; for example,
                ' if "@param_SeriesTransId" is present, setting 7 throws
                ' ExpressionFoundException("SeriesTransId") and m_SeriesTransId is untouched.
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New Fennoren.ExpressionFoundException("SeriesTransId")
                m_SeriesTransId = Value
                ' DirtyFields is keyed by the column name, so setting the same property twice
                ' overwrites one entry rather than adding a second.
                DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                ' The value goes under the "@param_" name that ExpressionParams is checked
                ' against, so one column cannot hold both an assigned value and an expression; for
                ' example, setting 42 leaves AssignmentParams("@param_SeriesTransId") = 42.
                AssignmentParams.Item("@param_SeriesTransId") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String setters apply no length, trimming or Nothing check, so Nothing or an empty string is
    ''' stored and registered as it is.
    ''' </summary>
    Public Property Series() As String
        Get
            If Not IsAffected Then
                Return m_Series
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Series") Then Throw New Fennoren.ExpressionFoundException("Series")
                m_Series = Value
                DirtyFields.Item("Series") = "Series"
                AssignmentParams.Item("@param_Series") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New Fennoren.ExpressionFoundException("SupplierCode")
                m_SupplierCode = Value
                DirtyFields.Item("SupplierCode") = "SupplierCode"
                AssignmentParams.Item("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is accepted here, including zero or a negative number; nothing in this class
    ''' checks the value for uniqueness or range.
    ''' </summary>
    Public Property PONumber() As Integer
        Get
            If Not IsAffected Then
                Return m_PONumber
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PONumber") Then Throw New Fennoren.ExpressionFoundException("PONumber")
                m_PONumber = Value
                DirtyFields.Item("PONumber") = "PONumber"
                AssignmentParams.Item("@param_PONumber") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The full Date value, time part included, is stored and registered; PODate and potime are
    ''' separate columns and setting one does not change the other.
    ''' </summary>
    Public Property PODate() As Date
        Get
            If Not IsAffected Then
                Return m_PODate
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PODate") Then Throw New Fennoren.ExpressionFoundException("PODate")
                m_PODate = Value
                DirtyFields.Item("PODate") = "PODate"
                AssignmentParams.Item("@param_PODate") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New Fennoren.ExpressionFoundException("TransNo")
                m_TransNo = Value
                DirtyFields.Item("TransNo") = "TransNo"
                AssignmentParams.Item("@param_TransNo") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Totals are plain stored values and are not recalculated from any line data in this class, so
    ''' callers must keep them consistent with the lines themselves.
    ''' </summary>
    Public Property TotalItems() As Integer
        Get
            If Not IsAffected Then
                Return m_TotalItems
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then Throw New Fennoren.ExpressionFoundException("TotalItems")
                m_TotalItems = Value
                DirtyFields.Item("TotalItems") = "TotalItems"
                AssignmentParams.Item("@param_TotalItems") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    Public Property TotalQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalQty
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQty") Then Throw New Fennoren.ExpressionFoundException("TotalQty")
                m_TotalQty = Value
                DirtyFields.Item("TotalQty") = "TotalQty"
                AssignmentParams.Item("@param_TotalQty") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    Public Property TotalGross() As Double
        Get
            If Not IsAffected Then
                Return m_TotalGross
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalGross") Then Throw New Fennoren.ExpressionFoundException("TotalGross")
                m_TotalGross = Value
                DirtyFields.Item("TotalGross") = "TotalGross"
                AssignmentParams.Item("@param_TotalGross") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    Public Property TotalVat() As Double
        Get
            If Not IsAffected Then
                Return m_TotalVat
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalVat") Then Throw New Fennoren.ExpressionFoundException("TotalVat")
                m_TotalVat = Value
                DirtyFields.Item("TotalVat") = "TotalVat"
                AssignmentParams.Item("@param_TotalVat") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing ties TotalNet to TotalGross and TotalVat; with gross 100 and VAT 5, any net value
    ''' can be set and is registered without complaint.
    ''' </summary>
    Public Property TotalNet() As Double
        Get
            If Not IsAffected Then
                Return m_TotalNet
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalNet") Then Throw New Fennoren.ExpressionFoundException("TotalNet")
                m_TotalNet = Value
                DirtyFields.Item("TotalNet") = "TotalNet"
                AssignmentParams.Item("@param_TotalNet") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New Fennoren.ExpressionFoundException("Remarks")
                m_Remarks = Value
                DirtyFields.Item("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New Fennoren.ExpressionFoundException("UserName")
                m_UserName = Value
                DirtyFields.Item("UserName") = "UserName"
                AssignmentParams.Item("@param_UserName") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean setters register the value as a Boolean in AssignmentParams, while on load the
    ''' column is converted with CBool, so a numeric column reads 0 as False and any other number as
    ''' True.
    ''' </summary>
    Public Property IsAutoPo() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsAutoPo
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsAutoPo") Then Throw New Fennoren.ExpressionFoundException("IsAutoPo")
                m_IsAutoPo = Value
                DirtyFields.Item("IsAutoPo") = "IsAutoPo"
                AssignmentParams.Item("@param_IsAutoPo") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The lower-case property name is also the DirtyFields key and the column name used on load,
    ''' so it must keep this exact casing.
    ''' </summary>
    Public Property status() As Boolean
        Get
            If Not IsAffected Then
                Return m_status
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_status") Then Throw New Fennoren.ExpressionFoundException("status")
                m_status = Value
                DirtyFields.Item("status") = "status"
                AssignmentParams.Item("@param_status") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' NoOfSplits and ActualNoofSplits are independent columns; setting one never updates the
    ''' other.
    ''' </summary>
    Public Property NoOfSplits() As Integer
        Get
            If Not IsAffected Then
                Return m_NoOfSplits
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfSplits") Then Throw New Fennoren.ExpressionFoundException("NoOfSplits")
                m_NoOfSplits = Value
                DirtyFields.Item("NoOfSplits") = "NoOfSplits"
                AssignmentParams.Item("@param_NoOfSplits") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A DispatchDate that was never set and was NULL on load stays at Date.MinValue, not Nothing,
    ''' because Date is a value type.
    ''' </summary>
    Public Property DispatchDate() As Date
        Get
            If Not IsAffected Then
                Return m_DispatchDate
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DispatchDate") Then Throw New Fennoren.ExpressionFoundException("DispatchDate")
                m_DispatchDate = Value
                DirtyFields.Item("DispatchDate") = "DispatchDate"
                AssignmentParams.Item("@param_DispatchDate") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ChequeNo is held as a String, so any text, leading zeros included, is kept as typed.
    ''' </summary>
    Public Property ChequeNo() As String
        Get
            If Not IsAffected Then
                Return m_ChequeNo
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeNo") Then Throw New Fennoren.ExpressionFoundException("ChequeNo")
                m_ChequeNo = Value
                DirtyFields.Item("ChequeNo") = "ChequeNo"
                AssignmentParams.Item("@param_ChequeNo") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    Public Property ModeofTransport() As String
        Get
            If Not IsAffected Then
                Return m_ModeofTransport
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeofTransport") Then Throw New Fennoren.ExpressionFoundException("ModeofTransport")
                m_ModeofTransport = Value
                DirtyFields.Item("ModeofTransport") = "ModeofTransport"
                AssignmentParams.Item("@param_ModeofTransport") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransactionValidity is only stored and registered here; no property in this class reads it
    ''' to allow or refuse other changes.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New Fennoren.ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value
                DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                AssignmentParams.Item("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' potime is a Date like PODate and is loaded with CDate, so a time-only column still yields a
    ''' full Date value.
    ''' </summary>
    Public Property potime() As Date
        Get
            If Not IsAffected Then
                Return m_potime
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_potime") Then Throw New Fennoren.ExpressionFoundException("potime")
                m_potime = Value
                DirtyFields.Item("potime") = "potime"
                AssignmentParams.Item("@param_potime") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' There is no increment helper: to raise the count a caller reads PrintCount, adds one and
    ''' sets it back, for example reading 2 and setting 3, and only the value written is registered.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Not IsAffected Then
                Return m_PrintCount
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New Fennoren.ExpressionFoundException("PrintCount")
                m_PrintCount = Value
                DirtyFields.Item("PrintCount") = "PrintCount"
                AssignmentParams.Item("@param_PrintCount") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PoMode is stored as a bare Integer; this class gives no meaning to its values and applies no
    ''' range check.
    ''' </summary>
    Public Property PoMode() As Integer
        Get
            If Not IsAffected Then
                Return m_PoMode
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PoMode") Then Throw New Fennoren.ExpressionFoundException("PoMode")
                m_PoMode = Value
                DirtyFields.Item("PoMode") = "PoMode"
                AssignmentParams.Item("@param_PoMode") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ActualTotalQty is separate from TotalQty; the two can differ and neither is derived from the
    ''' other.
    ''' </summary>
    Public Property ActualTotalQty() As Double
        Get
            If Not IsAffected Then
                Return m_ActualTotalQty
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ActualTotalQty") Then Throw New Fennoren.ExpressionFoundException("ActualTotalQty")
                m_ActualTotalQty = Value
                DirtyFields.Item("ActualTotalQty") = "ActualTotalQty"
                AssignmentParams.Item("@param_ActualTotalQty") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property
    Public Property ActualNoofSplits() As Integer
        Get
            If Not IsAffected Then
                Return m_ActualNoofSplits
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ActualNoofSplits") Then Throw New Fennoren.ExpressionFoundException("ActualNoofSplits")
                m_ActualNoofSplits = Value
                DirtyFields.Item("ActualNoofSplits") = "ActualNoofSplits"
                AssignmentParams.Item("@param_ActualNoofSplits") = Value
            Else
                Throw New NoCurrentTempPOHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Protected because the class is MustInherit, so only a derived type can build one; the
    ''' connection and optional transaction go to the base constructor unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so anything the base constructor does
        ' runs before this name is set.
        Table = "TempPOHeader"
    End Sub
    ''' <summary>
    ''' Condition, Connection, Transaction and IsLockRequired are passed to the base constructor
    ''' unchanged; this constructor itself only adds the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "TempPOHeader"
    End Sub
    ''' <summary>
    ''' Copies the current row of an already-positioned reader into the fields, bypassing the
    ''' property setters so nothing is added to DirtyFields or AssignmentParams; it is Overridable
    ''' so a derived type can read further columns, for example by calling this first and then its
    ''' own lookups.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name twice, once for the NULL test and once for the value; a
            ' NULL column is skipped, so the field keeps whatever it held before this call.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then m_Series = CStr(Reader.GetValue(Reader.GetOrdinal("Series")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            ' CInt rounds a fractional value to the nearest even integer, so a stored 2.5 loads as
            ' 2 and 3.5 as 4; integer columns load unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then m_PONumber = CInt(Reader.GetValue(Reader.GetOrdinal("PONumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then m_PODate = CDate(Reader.GetValue(Reader.GetOrdinal("PODate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then m_TotalItems = CInt(Reader.GetValue(Reader.GetOrdinal("TotalItems")))
            ' CDbl accepts any numeric column type and produces a Double, so very large or
            ' high-precision decimals may lose digits here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then m_TotalQty = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalQty")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then m_TotalGross = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalGross")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then m_TotalVat = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalVat")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then m_TotalNet = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalNet")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            ' CBool turns a numeric column into False for 0 and True otherwise, and a string
            ' column must read "True" or "False" or the conversion throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoPo")) Then m_IsAutoPo = CBool(Reader.GetValue(Reader.GetOrdinal("IsAutoPo")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("status")) Then m_status = CBool(Reader.GetValue(Reader.GetOrdinal("status")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfSplits")) Then m_NoOfSplits = CInt(Reader.GetValue(Reader.GetOrdinal("NoOfSplits")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then m_DispatchDate = CDate(Reader.GetValue(Reader.GetOrdinal("DispatchDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then m_ChequeNo = CStr(Reader.GetValue(Reader.GetOrdinal("ChequeNo")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeofTransport")) Then m_ModeofTransport = CStr(Reader.GetValue(Reader.GetOrdinal("ModeofTransport")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            ' potime goes through CDate like the other date columns; a column that cannot be
            ' converted throws and is handled by the general catch below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("potime")) Then m_potime = CDate(Reader.GetValue(Reader.GetOrdinal("potime")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoMode")) Then m_PoMode = CInt(Reader.GetValue(Reader.GetOrdinal("PoMode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualTotalQty")) Then m_ActualTotalQty = CDbl(Reader.GetValue(Reader.GetOrdinal("ActualTotalQty")))
            ' Columns are read in this fixed order, so if one fails, the fields above it already
            ' hold the new row's values and the ones below keep their old values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualNoofSplits")) Then m_ActualNoofSplits = CInt(Reader.GetValue(Reader.GetOrdinal("ActualNoofSplits")))
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before rethrowing, so the caller must not try to read further
            ' rows from it after either exception.
            Reader.Close()
            ' The exception message is placed in the text as the field name, followed by the table
            ' name taken from Table.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            Reader.Close()
            ' The reader has already been closed at this point, and the same exception object is
            ' passed on to the caller.
            Throw ex
        End Try
    End Sub
End Class
