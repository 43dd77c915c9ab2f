' Maps one row of the NumberSeries4Terminal table onto three typed fields. The setters report
' changes to the base class's DirtyFields and AssignmentParams, and SetFieldValuesToFieldMembers
' loads the fields from a reader without reporting anything. Any access while IsAffected is True
' throws NoCurrentNumberSeries4TerminalException.
Imports Fennoren


<Serializable()> _
Public MustInherit Class GenericNumberSeries4Terminal
    Inherits Fennoren.GenericWrapper

#Region "Public Property Declarations"
    Private m_TerminalNo As Integer
    Private m_SeriesName As String
    Private m_LastBillNo As Integer
    Public Property TerminalNo() As Integer
        Get
            If IsAffected Then Throw New NoCurrentNumberSeries4TerminalException()
            Return m_TerminalNo
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentNumberSeries4TerminalException()
            If ExpressionParams.ContainsKey("@param_TerminalNo") Then Throw New ExpressionFoundException("TerminalNo")
            m_TerminalNo = Value
            DirtyFields("TerminalNo") = "TerminalNo"
            AssignmentParams("@param_TerminalNo") = Value
        End Set
    End Property
    Public Property SeriesName() As String
        Get
            If IsAffected Then Throw New NoCurrentNumberSeries4TerminalException()
            Return m_SeriesName
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentNumberSeries4TerminalException()
            If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
            m_SeriesName = Value
            DirtyFields("SeriesName") = "SeriesName"
            AssignmentParams("@param_SeriesName") = Value
        End Set
    End Property
    Public Property LastBillNo() As Integer
        Get
            If IsAffected Then Throw New NoCurrentNumberSeries4TerminalException()
            Return m_LastBillNo
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentNumberSeries4TerminalException()
            If ExpressionParams.ContainsKey("@param_LastBillNo") Then Throw New ExpressionFoundException("LastBillNo")
            m_LastBillNo = Value
            DirtyFields("LastBillNo") = "LastBillNo"
            AssignmentParams("@param_LastBillNo") = Value
        End Set
    End Property
#End Region

#Region "Public Constructor"
    ''' <summary>
    ''' Table is fixed to NumberSeries4Terminal after base construction in both overloads.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "NumberSeries4Terminal"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "NumberSeries4Terminal"
    End Sub
#End Region

#Region "Protected Set Properties Method"
    ''' <summary>
    ''' Copies the three columns into the fields with no dirty marking. DBNull leaves a field
    ''' unchanged, and an absent column makes GetOrdinal throw.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNo")) Then m_TerminalNo = Reader.GetValue(Reader.GetOrdinal("TerminalNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            ' An integer wider than Integer converts implicitly, and a value out of range raises
            ' OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNo")) Then m_LastBillNo = Reader.GetValue(Reader.GetOrdinal("LastBillNo"))
        Catch E As Exception
            Throw E
        End Try
    End Sub
#End Region


End Class
