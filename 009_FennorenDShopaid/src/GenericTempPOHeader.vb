Imports Fennoren

''' <summary>
'''  Generic class based on <see cref="Fennoren.GenericWrapper"/> for dealing with data in the <c>TempPOHeader</c> database table
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTempPOHeader
    Inherits GenericWrapper

#Region " Private Member Variables "
    ''' <summary>Member variable for the <see cref="SeriesTransId"/> database field.</summary>
    Private m_SeriesTransId As Integer
    ''' <summary>Member variable for the <see cref="Series"/> database field.</summary>
    Private m_Series As String
    ''' <summary>Member variable for the <see cref="SupplierCode"/> database field.</summary>
    Private m_SupplierCode As String
    ''' <summary>Member variable for the <see cref="PONumber"/> database field.</summary>
    Private m_PONumber As Integer
    ''' <summary>Member variable for the <see cref="PODate"/> database field.</summary>
    Private m_PODate As Date
    ''' <summary>Member variable for the <see cref="TransNo"/> database field.</summary>
    Private m_TransNo As String
    ''' <summary>Member variable for the <see cref="TotalItems"/> database field.</summary>
    Private m_TotalItems As Integer
    ''' <summary>Member variable for the <see cref="TotalQty"/> database field.</summary>
    Private m_TotalQty As Double
    ''' <summary>Member variable for the <see cref="TotalGross"/> database field.</summary>
    Private m_TotalGross As Double
    ''' <summary>Member variable for the <see cref="TotalVat"/> database field.</summary>
    Private m_TotalVat As Double
    ''' <summary>Member variable for the <see cref="TotalNet"/> database field.</summary>
    Private m_TotalNet As Double
    ''' <summary>Member variable for the <see cref="Remarks"/> database field.</summary>
    Private m_Remarks As String
    ''' <summary>Member variable for the <see cref="UserName"/> database field.</summary>
    Private m_UserName As String
    ''' <summary>Member variable for the <see cref="IsAutoPo"/> database field.</summary>
    Private m_IsAutoPo As Boolean
    ''' <summary>Member variable for the <see cref="status"/> database field.</summary>
    Private m_status As Boolean
    ''' <summary>Member variable for the <see cref="NoOfSplits"/> database field.</summary>
    Private m_NoOfSplits As Integer
    ''' <summary>Member variable for the <see cref="DispatchDate"/> database field.</summary>
    Private m_DispatchDate As Date
    ''' <summary>Member variable for the <see cref="ChequeNo"/> database field.</summary>
    Private m_ChequeNo As String
    ''' <summary>Member variable for the <see cref="ModeofTransport"/> database field.</summary>
    Private m_ModeofTransport As String
    ''' <summary>Member variable for the <see cref="TransactionValidity"/> database field.</summary>
    Private m_TransactionValidity As Boolean
    ''' <summary>Member variable for the <see cref="potime"/> database field.</summary>
    Private m_potime As Date
    ''' <summary>Member variable for the <see cref="PrintCount"/> database field.</summary>
    Private m_PrintCount As Integer
    ''' <summary>Member variable for the <see cref="PoMode"/> database field.</summary>
    Private m_PoMode As Integer
    ''' <summary>Member variable for the <see cref="ActualTotalQty"/> database field.</summary>
    Private m_ActualTotalQty As Double
    ''' <summary>Member variable for the <see cref="ActualNoofSplits"/> database field.</summary>
    Private m_ActualNoofSplits As Integer
#End Region

#Region " Public Properties "
    ''' <summary>
    '''  Represents the <c>SeriesTransId</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Int32</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property SeriesTransId() As Integer
        Get
            ' Every read checks IsAffected() first and throws instead of returning the member.
            ' Values loaded earlier also become unreadable while IsAffected() is true. The
            ' same check guards every property in this class.
            If Not IsAffected() Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter tests the same state as the getter, so no assignment is recorded
            ' while IsAffected() is true.
            If Not IsAffected() Then
                ' A column can carry a pending expression or a pending literal value, never
                ' both. The key tested here must be the same string written into
                ' AssignmentParams below, "@param_" followed by the column name, or this guard
                ' stops matching.
                If Not ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    ' The member is written before the change is recorded. If recording then
                    ' fails, the getter already returns the new value while no pending update
                    ' exists for it.
                    m_SeriesTransId = Value
                    ' DirtyFields is keyed by the column name exactly as spelled here, case
                    ' included. Assigning the same property again writes under the same key
                    ' rather than adding a second one.
                    DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                    ' The value is stored under the same "@param_SeriesTransId" key that the
                    ' guard above tests. After repeated assignments, the last value is the one
                    ' held under that key.
                    AssignmentParams.Item("@param_SeriesTransId") = Value
                Else
                    ' The exception carries the column name, so the caller can tell which
                    ' field already has a pending expression. In that case the member and the
                    ' pending value are both left unchanged.
                    Throw New ExpressionFoundException("SeriesTransId")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>Series</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.String</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property Series() As String
        Get
            If Not IsAffected() Then
                Return m_Series
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_Series") Then
                    m_Series = Value
                    DirtyFields.Item("Series") = "Series"
                    ' Nothing is accepted and recorded as is; no length or null test is made
                    ' before the value is stored for the update.
                    AssignmentParams.Item("@param_Series") = Value
                Else
                    Throw New ExpressionFoundException("Series")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>SupplierCode</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.String</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected() Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    m_SupplierCode = Value
                    DirtyFields.Item("SupplierCode") = "SupplierCode"
                    AssignmentParams.Item("@param_SupplierCode") = Value
                Else
                    Throw New ExpressionFoundException("SupplierCode")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>PONumber</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Int32</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property PONumber() As Integer
        Get
            If Not IsAffected() Then
                Return m_PONumber
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                ' PONumber is an Integer here but a String in TempPoSplitDetail. Matching a
                ' header to its split lines therefore needs an explicit conversion on one
                ' side.
                If Not ExpressionParams.ContainsKey("@param_PONumber") Then
                    m_PONumber = Value
                    DirtyFields.Item("PONumber") = "PONumber"
                    AssignmentParams.Item("@param_PONumber") = Value
                Else
                    Throw New ExpressionFoundException("PONumber")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>PODate</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.DateTime</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property PODate() As Date
        Get
            If Not IsAffected() Then
                Return m_PODate
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_PODate") Then
                    ' The full Date, time part included, is stored. potime is a separate
                    ' column with its own setter and is not touched here.
                    m_PODate = Value
                    DirtyFields.Item("PODate") = "PODate"
                    AssignmentParams.Item("@param_PODate") = Value
                Else
                    Throw New ExpressionFoundException("PODate")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>TransNo</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.String</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property TransNo() As String
        Get
            If Not IsAffected() Then
                Return m_TransNo
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_TransNo") Then
                    m_TransNo = Value
                    DirtyFields.Item("TransNo") = "TransNo"
                    AssignmentParams.Item("@param_TransNo") = Value
                Else
                    Throw New ExpressionFoundException("TransNo")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>TotalItems</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Int32</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property TotalItems() As Integer
        Get
            If Not IsAffected() Then
                Return m_TotalItems
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_TotalItems") Then
                    m_TotalItems = Value
                    DirtyFields.Item("TotalItems") = "TotalItems"
                    AssignmentParams.Item("@param_TotalItems") = Value
                Else
                    Throw New ExpressionFoundException("TotalItems")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>TotalQty</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Double</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property TotalQty() As Double
        Get
            If Not IsAffected() Then
                Return m_TotalQty
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                ' Stored as a Double, so a quantity such as 0.1 is held as the nearest binary
                ' value. A sum of several such values can differ slightly from the decimal
                ' total, so compare with a tolerance.
                If Not ExpressionParams.ContainsKey("@param_TotalQty") Then
                    m_TotalQty = Value
                    DirtyFields.Item("TotalQty") = "TotalQty"
                    AssignmentParams.Item("@param_TotalQty") = Value
                Else
                    Throw New ExpressionFoundException("TotalQty")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>TotalGross</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Double</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property TotalGross() As Double
        Get
            If Not IsAffected() Then
                Return m_TotalGross
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_TotalGross") Then
                    m_TotalGross = Value
                    DirtyFields.Item("TotalGross") = "TotalGross"
                    AssignmentParams.Item("@param_TotalGross") = Value
                Else
                    Throw New ExpressionFoundException("TotalGross")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>TotalVat</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Double</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property TotalVat() As Double
        Get
            If Not IsAffected() Then
                Return m_TotalVat
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                ' TotalGross, TotalVat and TotalNet are each set on their own; no setter here
                ' derives one from another.
                If Not ExpressionParams.ContainsKey("@param_TotalVat") Then
                    m_TotalVat = Value
                    DirtyFields.Item("TotalVat") = "TotalVat"
                    AssignmentParams.Item("@param_TotalVat") = Value
                Else
                    Throw New ExpressionFoundException("TotalVat")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>TotalNet</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Double</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property TotalNet() As Double
        Get
            If Not IsAffected() Then
                Return m_TotalNet
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_TotalNet") Then
                    m_TotalNet = Value
                    DirtyFields.Item("TotalNet") = "TotalNet"
                    AssignmentParams.Item("@param_TotalNet") = Value
                Else
                    Throw New ExpressionFoundException("TotalNet")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>Remarks</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.String</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property Remarks() As String
        Get
            If Not IsAffected() Then
                Return m_Remarks
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_Remarks") Then
                    m_Remarks = Value
                    DirtyFields.Item("Remarks") = "Remarks"
                    AssignmentParams.Item("@param_Remarks") = Value
                Else
                    Throw New ExpressionFoundException("Remarks")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>UserName</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.String</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property UserName() As String
        Get
            If Not IsAffected() Then
                Return m_UserName
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_UserName") Then
                    m_UserName = Value
                    DirtyFields.Item("UserName") = "UserName"
                    AssignmentParams.Item("@param_UserName") = Value
                Else
                    Throw New ExpressionFoundException("UserName")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>IsAutoPo</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Boolean</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property IsAutoPo() As Boolean
        Get
            If Not IsAffected() Then
                Return m_IsAutoPo
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_IsAutoPo") Then
                    m_IsAutoPo = Value
                    DirtyFields.Item("IsAutoPo") = "IsAutoPo"
                    AssignmentParams.Item("@param_IsAutoPo") = Value
                Else
                    Throw New ExpressionFoundException("IsAutoPo")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>status</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Boolean</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property status() As Boolean
        Get
            If Not IsAffected() Then
                Return m_status
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected() Then
                ' The key strings keep the column's lowercase spelling, "status" and
                ' "@param_status". They follow the column name, not the usual casing of
                ' property names.
                If Not ExpressionParams.ContainsKey("@param_status") Then
                    m_status = Value
                    DirtyFields.Item("status") = "status"
                    AssignmentParams.Item("@param_status") = Value
                Else
                    Throw New ExpressionFoundException("status")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>NoOfSplits</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Int32</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property NoOfSplits() As Integer
        Get
            If Not IsAffected() Then
                Return m_NoOfSplits
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_NoOfSplits") Then
                    ' NoOfSplits and ActualNoofSplits are separate columns; assigning one
                    ' records a change for that column only.
                    m_NoOfSplits = Value
                    DirtyFields.Item("NoOfSplits") = "NoOfSplits"
                    AssignmentParams.Item("@param_NoOfSplits") = Value
                Else
                    Throw New ExpressionFoundException("NoOfSplits")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>DispatchDate</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.DateTime</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property DispatchDate() As Date
        Get
            If Not IsAffected() Then
                Return m_DispatchDate
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_DispatchDate") Then
                    m_DispatchDate = Value
                    DirtyFields.Item("DispatchDate") = "DispatchDate"
                    AssignmentParams.Item("@param_DispatchDate") = Value
                Else
                    Throw New ExpressionFoundException("DispatchDate")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>ChequeNo</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.String</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property ChequeNo() As String
        Get
            If Not IsAffected() Then
                Return m_ChequeNo
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_ChequeNo") Then
                    m_ChequeNo = Value
                    DirtyFields.Item("ChequeNo") = "ChequeNo"
                    AssignmentParams.Item("@param_ChequeNo") = Value
                Else
                    Throw New ExpressionFoundException("ChequeNo")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>ModeofTransport</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.String</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property ModeofTransport() As String
        Get
            If Not IsAffected() Then
                Return m_ModeofTransport
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_ModeofTransport") Then
                    m_ModeofTransport = Value
                    DirtyFields.Item("ModeofTransport") = "ModeofTransport"
                    AssignmentParams.Item("@param_ModeofTransport") = Value
                Else
                    Throw New ExpressionFoundException("ModeofTransport")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>TransactionValidity</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Boolean</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected() Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    m_TransactionValidity = Value
                    DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                    AssignmentParams.Item("@param_TransactionValidity") = Value
                Else
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>potime</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.DateTime</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property potime() As Date
        Get
            If Not IsAffected() Then
                Return m_potime
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected() Then
                ' As with status, the keys use the lowercase column name potime, so these keys
                ' differ in case from most other properties.
                If Not ExpressionParams.ContainsKey("@param_potime") Then
                    m_potime = Value
                    DirtyFields.Item("potime") = "potime"
                    AssignmentParams.Item("@param_potime") = Value
                Else
                    Throw New ExpressionFoundException("potime")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>PrintCount</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Int32</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property PrintCount() As Integer
        Get
            If Not IsAffected() Then
                Return m_PrintCount
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_PrintCount") Then
                    ' The new value simply replaces the old one; no increment is done here.
                    m_PrintCount = Value
                    DirtyFields.Item("PrintCount") = "PrintCount"
                    AssignmentParams.Item("@param_PrintCount") = Value
                Else
                    Throw New ExpressionFoundException("PrintCount")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>PoMode</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Int32</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property PoMode() As Integer
        Get
            If Not IsAffected() Then
                Return m_PoMode
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_PoMode") Then
                    m_PoMode = Value
                    DirtyFields.Item("PoMode") = "PoMode"
                    AssignmentParams.Item("@param_PoMode") = Value
                Else
                    Throw New ExpressionFoundException("PoMode")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>ActualTotalQty</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Double</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property ActualTotalQty() As Double
        Get
            If Not IsAffected() Then
                Return m_ActualTotalQty
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_ActualTotalQty") Then
                    ' ActualTotalQty is a Double kept apart from TotalQty, and neither setter
                    ' updates the other.
                    m_ActualTotalQty = Value
                    DirtyFields.Item("ActualTotalQty") = "ActualTotalQty"
                    AssignmentParams.Item("@param_ActualTotalQty") = Value
                Else
                    Throw New ExpressionFoundException("ActualTotalQty")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>ActualNoofSplits</c> field in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <value>Type: System.Int32</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPOHeaderException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property ActualNoofSplits() As Integer
        Get
            If Not IsAffected() Then
                Return m_ActualNoofSplits
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_ActualNoofSplits") Then
                    m_ActualNoofSplits = Value
                    DirtyFields.Item("ActualNoofSplits") = "ActualNoofSplits"
                    AssignmentParams.Item("@param_ActualNoofSplits") = Value
                Else
                    Throw New ExpressionFoundException("ActualNoofSplits")
                End If
            Else
                Throw New NoCurrentTempPOHeaderException()
            End If
        End Set
    End Property
#End Region

#Region " Class Construction "
    ''' <summary>
    '''  Creates a new instance of the class. An overridden constructor that initializes
    '''  the class based on the <see cref="Fennoren.GenericWrapper"/> class.
    ''' </summary>
    ''' <param name="Connection">An open and valid <see cref="System.Data.IDbConnection"/> object or a derived class of the interface.</param>
    ''' <param name="Transaction">An optional <see cref="System.Data.IDbTransaction"/> object or a derived class of the interface. If omitted, the <em>Nothing</em> (null) value is used instead, which is what commits the statements automatically.</param>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' As in the other constructor, the base call must come first, so Table is assigned
        ' only after the base constructor has finished.
        MyBase.New(Connection, Transaction)
        ' Keep this string identical to the one in the other constructor. A mismatch would
        ' make instances of the same class point at different tables depending on which
        ' constructor built them.
        Table = "TempPOHeader"

    End Sub

    ''' <summary>
    '''  Creates a new instance of the class. An overridden constructor that initializes
    '''  the class, and also populates the data members with a row determined by the <paramref name="Condition"/> parameter,
    '''  in the <c>TempPOHeader</c> table.
    ''' </summary>
    ''' <param name="Condition">A <c>String</c> containing an SQL WHERE clause to specify what row will be represented by the instance. Do not include the WHERE keyword, just the search condition. Include apostrophes in string values. In Oracle, you can also reference variables (of the PL/SQL variety) that are defined on a stored procedure. Leave this empty to specify all records.</param>
    ''' <param name="Connection">An open and valid <see cref="System.Data.IDbConnection"/> object or a derived class of the interface.</param>
    ''' <param name="Transaction">An optional <see cref="System.Data.IDbTransaction"/> object or a derived class of the interface. If omitted, the <em>Nothing</em> (null) value is used instead, which is what commits the statements automatically.</param>
    ''' <param name="IsLockRequired">A <c>Boolean</c> that dictates if the table is to be locked while accessing it.</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Visual Basic requires MyBase.New to be the first statement, so the base constructor
        ' runs with Condition before Table is assigned on the next line. Nothing done inside
        ' that base call can see the value "TempPOHeader". The name is only in place once the
        ' base constructor has returned.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors set Table after the base call. A constructor added to this class
        ' needs the same assignment, or instances built through it get no table name from this
        ' class.
        Table = "TempPOHeader"

    End Sub
#End Region

#Region " Protected Methods "
    ''' <summary>
    '''  Populates all of its data members with values from the <paramref name="Reader"/> object.
    ''' </summary>
    ''' <param name="Reader">An open <see cref="System.Data.IDataReader"/> object, from a query to <c>TempPOHeader</c>.</param>
    ''' <exception cref="System.Exception">Throws any Exception object that may result during execution.</exception>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read one at a time in the order below. A failure part way through leaves
        ' the earlier members already loaded and the later ones holding their previous values.
        ' The instance is then partly populated when the exception reaches the caller.
        Try
            ' Each column name is looked up twice through GetOrdinal, once for the null test
            ' and once for the read. The reader must expose every column named here. Under the
            ' IDataReader contract, GetOrdinal throws IndexOutOfRangeException for an unknown
            ' name, so a query that selects only some columns fails at the first one that is
            ' absent.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            ' A database null skips the assignment rather than clearing the member. On a fresh
            ' instance the member keeps its type default (0, Nothing, False or Date.MinValue).
            ' On an instance that was loaded before, it keeps the earlier row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then m_Series = Reader.GetValue(Reader.GetOrdinal("Series"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            ' GetValue returns Object, and the assignment converts it at run time. For this
            ' Integer member, a fractional numeric column value is rounded half to even, so
            ' 2.5 becomes 2 and 3.5 becomes 4. A value outside the Integer range throws
            ' OverflowException, which ends the load here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then m_PONumber = Reader.GetValue(Reader.GetOrdinal("PONumber"))
            ' A null PODate reads back as Date.MinValue on a fresh instance. Through the
            ' getter, that default cannot be told apart from a stored value equal to it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then m_PODate = Reader.GetValue(Reader.GetOrdinal("PODate"))
            ' TransNo is a String member, so a non-string column value is converted to its
            ' text form here rather than rejected.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then m_TotalItems = Reader.GetValue(Reader.GetOrdinal("TotalItems"))
            ' TotalQty and the other Double members accept any numeric column type through the
            ' run-time conversion. A Decimal column value can lose digits beyond what a Double
            ' holds.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then m_TotalQty = Reader.GetValue(Reader.GetOrdinal("TotalQty"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then m_TotalGross = Reader.GetValue(Reader.GetOrdinal("TotalGross"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then m_TotalVat = Reader.GetValue(Reader.GetOrdinal("TotalVat"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then m_TotalNet = Reader.GetValue(Reader.GetOrdinal("TotalNet"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            ' A bit column arrives as Boolean. A numeric column would convert zero to False
            ' and any other value to True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoPo")) Then m_IsAutoPo = Reader.GetValue(Reader.GetOrdinal("IsAutoPo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("status")) Then m_status = Reader.GetValue(Reader.GetOrdinal("status"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfSplits")) Then m_NoOfSplits = Reader.GetValue(Reader.GetOrdinal("NoOfSplits"))
            ' The null rule is the same as for PODate: a null DispatchDate reads back as
            ' Date.MinValue on a fresh instance, or as the earlier row's date on a reused one.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then m_DispatchDate = Reader.GetValue(Reader.GetOrdinal("DispatchDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then m_ChequeNo = Reader.GetValue(Reader.GetOrdinal("ChequeNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeofTransport")) Then m_ModeofTransport = Reader.GetValue(Reader.GetOrdinal("ModeofTransport"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("potime")) Then m_potime = Reader.GetValue(Reader.GetOrdinal("potime"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = Reader.GetValue(Reader.GetOrdinal("PrintCount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoMode")) Then m_PoMode = Reader.GetValue(Reader.GetOrdinal("PoMode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualTotalQty")) Then m_ActualTotalQty = Reader.GetValue(Reader.GetOrdinal("ActualTotalQty"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualNoofSplits")) Then m_ActualNoofSplits = Reader.GetValue(Reader.GetOrdinal("ActualNoofSplits"))
        Catch ex As Exception
            ' Nothing is swallowed here. Conversion errors and missing-column errors from the
            ' lines above all leave this method, so callers must expect a partly loaded
            ' instance.
            Throw ex
        End Try
    End Sub
#End Region

End Class
