' Maps one row of the NumberSeriesMaster table onto six typed fields, including TransDescription
' alongside the series columns. Changes flow through the property setters into the base class's
' DirtyFields and AssignmentParams, keyed "@param_" plus the column name. Loading takes the
' opposite path: SetFieldValuesToFieldMembers copies reader columns into the m_ fields and leaves
' the tracking tables alone. Every getter and setter throws NoCurrentNumberSeriesMasterException
' while IsAffected is True.
Imports Fennoren


<Serializable()> _
Public MustInherit Class GenericNumberSeriesMaster
    Inherits Fennoren.GenericWrapper

#Region "Public Property Declarations"
    ''' <summary>
    ''' These fields keep 0, Nothing or False until a setter or a reader load assigns them.
    ''' </summary>
    Private m_SeriesID As Integer
    Private m_TransID As Integer
    Private m_TransDescription As String
    Private m_SeriesName As String
    Private m_Description As String
    Private m_isActive As Boolean
    ''' <summary>
    ''' The setter order is IsAffected check, then ExpressionParams check, then store, mark dirty
    ''' and queue the parameter. A column that already carries an expression is refused before the
    ''' field changes, so the field and the queued value never disagree.
    ''' </summary>
    Public Property SeriesID() As Integer
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            Return m_SeriesID
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            If ExpressionParams.ContainsKey("@param_SeriesID") Then Throw New ExpressionFoundException("SeriesID")
            m_SeriesID = Value
            DirtyFields("SeriesID") = "SeriesID"
            AssignmentParams("@param_SeriesID") = Value
        End Set
    End Property
    Public Property TransID() As Integer
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            Return m_TransID
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            If ExpressionParams.ContainsKey("@param_TransID") Then Throw New ExpressionFoundException("TransID")
            m_TransID = Value
            DirtyFields("TransID") = "TransID"
            AssignmentParams("@param_TransID") = Value
        End Set
    End Property
    Public Property TransDescription() As String
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            Return m_TransDescription
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            If ExpressionParams.ContainsKey("@param_TransDescription") Then Throw New ExpressionFoundException("TransDescription")
            m_TransDescription = Value
            DirtyFields("TransDescription") = "TransDescription"
            AssignmentParams("@param_TransDescription") = Value
        End Set
    End Property
    Public Property SeriesName() As String
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            Return m_SeriesName
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
            m_SeriesName = Value
            DirtyFields("SeriesName") = "SeriesName"
            AssignmentParams("@param_SeriesName") = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            Return m_Description
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            If ExpressionParams.ContainsKey("@param_Description") Then Throw New ExpressionFoundException("Description")
            m_Description = Value
            DirtyFields("Description") = "Description"
            AssignmentParams("@param_Description") = Value
        End Set
    End Property
    Public Property isActive() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            Return m_isActive
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then Throw New NoCurrentNumberSeriesMasterException()
            If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
            m_isActive = Value
            DirtyFields("isActive") = "isActive"
            AssignmentParams("@param_isActive") = Value
        End Set
    End Property
#End Region

#Region "Public Constructor"
    ''' <summary>
    ''' Table becomes NumberSeriesMaster once the base constructor has finished, in both overloads.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "NumberSeriesMaster"
    End Sub
    ''' <summary>
    ''' The condition, transaction and IsLockRequired values go to GenericWrapper as given.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "NumberSeriesMaster"
    End Sub
#End Region

#Region "Protected Set Properties Method"
    ''' <summary>
    ''' Reads the reader's current row into the fields without marking them dirty. A DBNull column
    ''' keeps the earlier value, and GetOrdinal throws if the result set lacks any of the six names.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' The assignment from Object relies on implicit narrowing, so an out-of-range integer
            ' raises OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesID")) Then m_SeriesID = Reader.GetValue(Reader.GetOrdinal("SeriesID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransID")) Then m_TransID = Reader.GetValue(Reader.GetOrdinal("TransID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransDescription")) Then m_TransDescription = Reader.GetValue(Reader.GetOrdinal("TransDescription"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
            ' CBool maps 0 to False and every other number to True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
        Catch E As Exception
            Throw E
        End Try
    End Sub
#End Region


End Class
