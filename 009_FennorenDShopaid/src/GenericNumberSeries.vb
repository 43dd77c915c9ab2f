' Maps one row of the NumberSeries table onto five typed fields. Writes go through the property
' setters into the base class's DirtyFields and AssignmentParams, and reads come from
' SetFieldValuesToFieldMembers, which fills the fields from a data reader. Each accessor throws
' NoCurrentNumberSeriesException while IsAffected is True.
Imports Fennoren


<Serializable()> _
Public MustInherit Class GenericNumberSeries
    Inherits Fennoren.GenericWrapper

#Region "Public Property Declarations"
    ''' <summary>
    ''' These fields change only through the setters below or through a reader load. Their defaults
    ''' are 0, Nothing and False until one of those runs.
    ''' </summary>
    Private m_SeriesID As Integer
    Private m_TransID As Integer
    Private m_SeriesName As String
    Private m_SeriesDescription As String
    Private m_IsActive As Boolean
    Public Property SeriesID() As Integer
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesException()
            Return m_SeriesID
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentNumberSeriesException()
            If ExpressionParams.ContainsKey("@param_SeriesID") Then Throw New ExpressionFoundException("SeriesID")
            m_SeriesID = Value
            DirtyFields("SeriesID") = "SeriesID"
            AssignmentParams("@param_SeriesID") = Value
        End Set
    End Property
    Public Property TransID() As Integer
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesException()
            Return m_TransID
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentNumberSeriesException()
            If ExpressionParams.ContainsKey("@param_TransID") Then Throw New ExpressionFoundException("TransID")
            m_TransID = Value
            DirtyFields("TransID") = "TransID"
            AssignmentParams("@param_TransID") = Value
        End Set
    End Property
    Public Property SeriesName() As String
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesException()
            Return m_SeriesName
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentNumberSeriesException()
            If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
            m_SeriesName = Value
            DirtyFields("SeriesName") = "SeriesName"
            AssignmentParams("@param_SeriesName") = Value
        End Set
    End Property
    Public Property SeriesDescription() As String
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesException()
            Return m_SeriesDescription
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentNumberSeriesException()
            If ExpressionParams.ContainsKey("@param_SeriesDescription") Then Throw New ExpressionFoundException("SeriesDescription")
            m_SeriesDescription = Value
            DirtyFields("SeriesDescription") = "SeriesDescription"
            AssignmentParams("@param_SeriesDescription") = Value
        End Set
    End Property
    Public Property IsActive() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesException()
            Return m_IsActive
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then Throw New NoCurrentNumberSeriesException()
            If ExpressionParams.ContainsKey("@param_IsActive") Then Throw New ExpressionFoundException("IsActive")
            m_IsActive = Value
            DirtyFields("IsActive") = "IsActive"
            AssignmentParams("@param_IsActive") = Value
        End Set
    End Property
#End Region

#Region "Public Constructor"
    ''' <summary>
    ''' Both constructors set Table to NumberSeries once the base constructor has run. The second
    ''' one also forwards a condition string and the IsLockRequired flag.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "NumberSeries"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "NumberSeries"
    End Sub
#End Region

#Region "Protected Set Properties Method"
    ''' <summary>
    ''' Fills the fields from the reader's current row and leaves the dirty tracking untouched. A
    ''' DBNull column keeps the field's earlier value, and a missing column makes GetOrdinal throw.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' The Object from GetValue is narrowed implicitly, so a stored value outside the
            ' Integer range raises OverflowException instead of being truncated.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesID")) Then m_SeriesID = Reader.GetValue(Reader.GetOrdinal("SeriesID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransID")) Then m_TransID = Reader.GetValue(Reader.GetOrdinal("TransID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesDescription")) Then m_SeriesDescription = Reader.GetValue(Reader.GetOrdinal("SeriesDescription"))
            ' CBool turns 0 into False and any other number into True, and it passes a real
            ' Boolean through unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))
        Catch E As Exception
            Throw E
        End Try
    End Sub
#End Region


End Class
