' Wraps one row of the "TempPoSplitHeader" table on top of GenericWrapper, keeping a typed backing
' field for each column. Every property getter and setter first checks IsAffected and throws
' NoCurrentTempPoSplitHeaderException when it is true. A setter also refuses a column that already
' has an entry in ExpressionParams. Otherwise it stores the value, marks the column in DirtyFields
' and records the value in AssignmentParams under "@param_" plus the column name. Loading works
' the other way: SetFieldValuesToFieldMembers copies reader columns straight into the backing
' fields, so loaded values are neither marked dirty nor checked.
Imports Fennoren


''' <summary>
''' The Serializable attribute is not inherited, so a concrete subclass must carry its own attribute
''' to be serializable too.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTempPoSplitHeader
    Inherits GenericWrapper

#Region "Field Members"
    ''' <summary>
    ''' Backing fields start at the type defaults (Nothing, DateTime.MinValue, 0, False) and change
    ''' only through a setter or SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_PONumber As String
    Private m_PODate As DateTime
    Private m_levels As Integer
    Private m_ratio As Double
    Private m_DispatchDate As DateTime
    Private m_ChequeNo As String
    Private m_ModeOfTransport As String
    Private m_TotalItems As Double
    Private m_TotalQty As Double
    Private m_TotalGross As Double
    Private m_TotalVat As Double
    Private m_TotalNet As Double
    Private m_TransactionValidity As Boolean
#End Region

    ''' <summary>
    ''' Every property below follows this same guard, check and record pattern; only the column name
    ''' and value type differ.
    ''' </summary>
    Public Property PONumber() As String
        Get
            ' The getter is guarded as well, so even reading a value throws once IsAffected is
            ' true.
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_PONumber
            End If
        End Get
        Set(ByVal value As String)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                ' The key must be spelled exactly "@param_" plus the column name, the same key
                ' used in AssignmentParams. A column already bound to an expression cannot also
                ' take a plain value, and ExpressionFoundException reports the property name.
                If ExpressionParams.ContainsKey("@param_PONumber") Then
                    Throw New ExpressionFoundException("PONumber")
                Else
                    ' The field, DirtyFields and AssignmentParams are all updated in one branch,
                    ' so the in-memory value and the recorded parameter value always match after a
                    ' successful set.
                    m_PONumber = value
                    ' Assignment goes through the indexer keyed by the column name, so setting
                    ' PONumber twice leaves one key whose value is the column name.
                    DirtyFields.Item("PONumber") = "PONumber"
                    AssignmentParams.Item("@param_PONumber") = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime is a value type, so an unset or never-loaded PODate reads as DateTime.MinValue
    ''' rather than Nothing.
    ''' </summary>
    Public Property PODate() As DateTime
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_PODate
            End If
        End Get
        Set(ByVal value As DateTime)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_PODate") Then
                    Throw New ExpressionFoundException("PODate")
                Else
                    m_PODate = value
                    DirtyFields.Item("PODate") = "PODate"
                    AssignmentParams.Item("@param_PODate") = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The column and parameter names use lowercase "levels". They must match the table column
    ''' exactly, because the reader lookup and the parameter keys use the same spelling.
    ''' </summary>
    Public Property levels() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_levels
            End If
        End Get
        Set(ByVal value As Integer)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_levels") Then
                    Throw New ExpressionFoundException("levels")
                Else
                    m_levels = value
                    DirtyFields.Item("levels") = "levels"
                    AssignmentParams.Item("@param_levels") = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The ratio is held as Double, and the stored value is whatever the caller passes; nothing
    ''' here limits its range.
    ''' </summary>
    Public Property ratio() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_ratio
            End If
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_ratio") Then
                    Throw New ExpressionFoundException("ratio")
                Else
                    m_ratio = value
                    DirtyFields.Item("ratio") = "ratio"
                    AssignmentParams.Item("@param_ratio") = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' DispatchDate keeps its own value with no link to PODate; any ordering between the two dates
    ''' is not enforced here.
    ''' </summary>
    Public Property DispatchDate() As DateTime
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_DispatchDate
            End If
        End Get
        Set(ByVal value As DateTime)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_DispatchDate") Then
                    Throw New ExpressionFoundException("DispatchDate")
                Else
                    m_DispatchDate = value
                    DirtyFields.Item("DispatchDate") = "DispatchDate"
                    AssignmentParams.Item("@param_DispatchDate") = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String property can hold Nothing. Assigning Nothing still marks the column dirty and
    ''' records Nothing in AssignmentParams.
    ''' </summary>
    Public Property ChequeNo() As String
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_ChequeNo
            End If
        End Get
        Set(ByVal value As String)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_ChequeNo") Then
                    Throw New ExpressionFoundException("ChequeNo")
                Else
                    m_ChequeNo = value
                    DirtyFields.Item("ChequeNo") = "ChequeNo"
                    AssignmentParams.Item("@param_ChequeNo") = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' ModeOfTransport is free text; nothing here validates or trims it.
    ''' </summary>
    Public Property ModeOfTransport() As String
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_ModeOfTransport
            End If
        End Get
        Set(ByVal value As String)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_ModeOfTransport") Then
                    Throw New ExpressionFoundException("ModeOfTransport")
                Else
                    m_ModeOfTransport = value
                    DirtyFields.Item("ModeOfTransport") = "ModeOfTransport"
                    AssignmentParams.Item("@param_ModeOfTransport") = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The item total is typed as Double, so a fractional value is accepted without complaint.
    ''' </summary>
    Public Property TotalItems() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_TotalItems
            End If
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                Else
                    m_TotalItems = value
                    DirtyFields.Item("TotalItems") = "TotalItems"
                    AssignmentParams.Item("@param_TotalItems") = value
                End If
            End If
        End Set
    End Property
    Public Property TotalQty() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_TotalQty
            End If
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_TotalQty") Then
                    Throw New ExpressionFoundException("TotalQty")
                Else
                    m_TotalQty = value
                    DirtyFields.Item("TotalQty") = "TotalQty"
                    AssignmentParams.Item("@param_TotalQty") = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The totals are independent fields. Setting TotalGross does not recompute TotalVat or
    ''' TotalNet.
    ''' </summary>
    Public Property TotalGross() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_TotalGross
            End If
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_TotalGross") Then
                    Throw New ExpressionFoundException("TotalGross")
                Else
                    m_TotalGross = value
                    DirtyFields.Item("TotalGross") = "TotalGross"
                    AssignmentParams.Item("@param_TotalGross") = value
                End If
            End If
        End Set
    End Property
    Public Property TotalVat() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_TotalVat
            End If
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_TotalVat") Then
                    Throw New ExpressionFoundException("TotalVat")
                Else
                    m_TotalVat = value
                    DirtyFields.Item("TotalVat") = "TotalVat"
                    AssignmentParams.Item("@param_TotalVat") = value
                End If
            End If
        End Set
    End Property
    Public Property TotalNet() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_TotalNet
            End If
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw New ExpressionFoundException("TotalNet")
                Else
                    m_TotalNet = value
                    DirtyFields.Item("TotalNet") = "TotalNet"
                    AssignmentParams.Item("@param_TotalNet") = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransactionValidity follows the same pattern with a Boolean, so an unloaded or unset value
    ''' reads False.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                Return m_TransactionValidity
            End If
        End Get
        Set(ByVal value As Boolean)
            If IsAffected Then
                Throw New NoCurrentTempPoSplitHeaderException
            Else
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = value
                    DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                    AssignmentParams.Item("@param_TransactionValidity") = value
                End If
            End If
        End Set
    End Property


#Region "Constructors/Destructor"
    ''' <summary>
    ''' This constructor takes no condition, so the wrapper starts empty and its fields hold type
    ''' defaults until they are set. The table name is assigned after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "TempPoSplitHeader"

    End Sub
    ''' <summary>
    ''' Condition, connection, transaction and the lock flag all go unchanged to the base
    ''' constructor. Table is set only after that call completes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "TempPoSplitHeader"

    End Sub
#End Region

#Region "Supplementary Methods"

    ''' <summary>
    ''' Fields are written directly, bypassing the setters. A load therefore skips the IsAffected
    ''' and ExpressionParams checks and adds nothing to DirtyFields or AssignmentParams. The method
    ''' is Overridable, so a subclass can extend the column mapping.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' GetOrdinal throws if the reader has no column with this name, so the query must
            ' return every column read below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
                ' A DBNull column is skipped, not cleared, so the field keeps whatever value it
                ' had before this call.
                m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
                m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("levels")) Then
                ' CType converts the boxed column value. A value outside the Integer range, such
                ' as a large 64-bit number, raises an OverflowException instead of truncating.
                m_levels = CType(Reader.GetValue(Reader.GetOrdinal("levels")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then
                ' A Decimal or Single column value is widened or converted to Double here; a
                ' non-numeric value raises InvalidCastException.
                m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then
                m_DispatchDate = CType(Reader.GetValue(Reader.GetOrdinal("DispatchDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then
                m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeOfTransport")) Then
                m_ModeOfTransport = CType(Reader.GetValue(Reader.GetOrdinal("ModeOfTransport")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
                ' TotalItems and the other totals convert to Double in the same way, so a Decimal
                ' column loses exactness beyond Double precision.
                m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
                m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then
                m_TotalGross = CType(Reader.GetValue(Reader.GetOrdinal("TotalGross")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then
                m_TotalVat = CType(Reader.GetValue(Reader.GetOrdinal("TotalVat")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
                m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' CType on a numeric column yields False for 0 and True for any other number; a
                ' bit column converts directly.
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
