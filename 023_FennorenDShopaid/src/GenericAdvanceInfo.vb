<Serializable()> _
Public MustInherit Class GenericAdvanceInfo
Inherits Fennoren.GenericWrapper
#Region "Private member fields"
    ''' <summary>
    ''' Fields change only through the setters or SetFieldValuesToFieldMembers. Until then they hold
    ''' Nothing, 0, or midnight 1 January 0001.
    ''' </summary>
    Dim m_TransNumber As String
    Dim m_TransDate As Date
    Dim m_SeriesTransId As Integer
    Dim m_SeriesName As String
    Dim m_CustomerCode As Integer
    Dim m_TransAmount As Double
    ''' <summary>
    ''' Nothing here relates AdvancePaid to TransAmount: an AdvancePaid of 500 against a TransAmount
    ''' of 300 is stored without complaint.
    ''' </summary>
    Dim m_AdvancePaid As Double
    Dim m_ReferenceNumber As String
    Dim m_ReferenceDate As Date
    Dim m_ReferenceSeries As String
    ''' <summary>
    ''' Integer here, unlike the Boolean field of the same name in
    ''' GenericAdvanceChequeInfo4Supplier. A loaded value of 2 therefore stays 2 instead of
    ''' collapsing to True.
    ''' </summary>
    Dim m_TransactionValidity As Integer
    Dim m_ShiftNumber As Integer
    Dim m_ShiftDate As Date

#End Region

#Region "Public properties"
    ''' <summary>
    ''' The guard order matches every other property here. IsAffected is tested first, then the
    ''' expression key, and only then are the field and both change collections updated.
    ''' </summary>
    Public Property TransNumber() As String
        Get
            If Not IsAffected Then
                Return m_TransNumber
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Once ExpressionParams holds this key, the property can no longer be set by
                ' value, not even to the value it already has.
                If ExpressionParams.ContainsKey("@param_TransNumber") Then
                    Throw New Fennoren.ExpressionFoundException("TransNumber")
                Else
                    m_TransNumber = Value
                    DirtyFields("TransNumber") = "TransNumber"
                    ' After TransNumber = "A-10", DirtyFields("TransNumber") is "TransNumber" and
                    ' AssignmentParams("@param_TransNumber") is "A-10". A later assignment reuses
                    ' both keys.
                    AssignmentParams("@param_TransNumber") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    Public Property TransDate() As Date
        Get
            If Not IsAffected Then
                Return m_TransDate
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransDate") Then
                    Throw New Fennoren.ExpressionFoundException("TransDate")
                Else
                    m_TransDate = Value
                    DirtyFields("TransDate") = "TransDate"
                    AssignmentParams("@param_TransDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    Public Property SeriesTransId() As Integer
        Get
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = Value
                    DirtyFields("SeriesTransId") = "SeriesTransId"
                    AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The argument is an Integer, so a code held as text must be converted by the caller before
    ''' assignment.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New Fennoren.ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    Public Property TransAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TransAmount
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransAmount") Then
                    Throw New Fennoren.ExpressionFoundException("TransAmount")
                Else
                    m_TransAmount = Value
                    DirtyFields("TransAmount") = "TransAmount"
                    AssignmentParams("@param_TransAmount") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No sign or upper-bound check is made; a negative advance is stored and queued like any other
    ''' Double.
    ''' </summary>
    Public Property AdvancePaid() As Double
        Get
            If Not IsAffected Then
                Return m_AdvancePaid
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdvancePaid") Then
                    Throw New Fennoren.ExpressionFoundException("AdvancePaid")
                Else
                    m_AdvancePaid = Value
                    DirtyFields("AdvancePaid") = "AdvancePaid"
                    AssignmentParams("@param_AdvancePaid") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New Fennoren.ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing checks ReferenceDate against TransDate; either can be earlier.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New Fennoren.ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    DirtyFields("ReferenceDate") = "ReferenceDate"
                    AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    Public Property ReferenceSeries() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceSeries
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceSeries") Then
                    Throw New Fennoren.ExpressionFoundException("ReferenceSeries")
                Else
                    m_ReferenceSeries = Value
                    DirtyFields("ReferenceSeries") = "ReferenceSeries"
                    AssignmentParams("@param_ReferenceSeries") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is accepted, including negatives; no set of allowed values is enforced here.
    ''' </summary>
    Public Property TransactionValidity() As Integer
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New Fennoren.ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    Public Property ShiftNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ShiftNumber
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShiftNumber") Then
                    Throw New Fennoren.ExpressionFoundException("ShiftNumber")
                Else
                    m_ShiftNumber = Value
                    DirtyFields("ShiftNumber") = "ShiftNumber"
                    AssignmentParams("@param_ShiftNumber") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set separately from ShiftNumber; no code here keeps the two in step.
    ''' </summary>
    Public Property ShiftDate() As Date
        Get
            If Not IsAffected Then
                Return m_ShiftDate
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShiftDate") Then
                    Throw New Fennoren.ExpressionFoundException("ShiftDate")
                Else
                    m_ShiftDate = Value
                    DirtyFields("ShiftDate") = "ShiftDate"
                    AssignmentParams("@param_ShiftDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceInfoException
            End If
        End Set
    End Property

#End Region
#Region "Constructors"
    ''' <summary>
    ''' Creates an instance without loading a row. Table receives "AdvanceInfo" only after
    ''' MyBase.New returns, so the base constructor runs before Table holds that name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "AdvanceInfo"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go unchanged to the base constructor, which
    ''' decides how they are used. Table is set afterwards, as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "AdvanceInfo"
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Reads the current reader row by column name into the thirteen fields, in declaration order.
    ''' Read is never called, so the reader must already be positioned. Writing the fields directly
    ''' skips the property guards and records nothing in DirtyFields or AssignmentParams. If a
    ''' column is missing or fails conversion, the load stops there, but fields already copied keep
    ''' their new values.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is tested for NULL before it is read. A NULL leaves the field as it was
            ' rather than resetting it to a default.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNumber")) Then
                m_TransNumber = CType(Reader.GetValue(Reader.GetOrdinal("TransNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransDate")) Then
                m_TransDate = CType(Reader.GetValue(Reader.GetOrdinal("TransDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransAmount")) Then
                ' CType to Double accepts Decimal or Integer column values, so a Decimal 1250.75
                ' becomes the Double 1250.75.
                m_TransAmount = CType(Reader.GetValue(Reader.GetOrdinal("TransAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdvancePaid")) Then
                m_AdvancePaid = CType(Reader.GetValue(Reader.GetOrdinal("AdvancePaid")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceSeries")) Then
                m_ReferenceSeries = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceSeries")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' Visual Basic conversion turns a Boolean True into -1, not 1. A bit column read
                ' here would therefore give -1 or 0.
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) Then
                m_ShiftNumber = CType(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftDate")) Then
                m_ShiftDate = CType(Reader.GetValue(Reader.GetOrdinal("ShiftDate")), Date)
            End If
        Catch eI As IndexOutOfRangeException
            ' A column name the reader does not know makes GetOrdinal throw
            ' IndexOutOfRangeException. The reader is closed before the ApplicationException
            ' naming Table is raised. The message text comes from the provider's exception.
            Reader.Close()
            Throw New ApplicationException("The Field " & eI.Message & " does not exist in table " & Me.Table)
        Catch e As Exception
            ' Conversion failures and any other errors also close the reader before leaving. The
            ' caller does not receive a half-used open reader.
            Reader.Close()
            Throw e
        End Try
    End Sub
#End Region

End Class
