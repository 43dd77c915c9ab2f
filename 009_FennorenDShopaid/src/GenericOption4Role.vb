' Maps one row of the Option4Role table onto three integer fields and one string field. The
' property setters push each change into the base class's DirtyFields and AssignmentParams, and
' SetFieldValuesToFieldMembers fills the fields from a reader without doing so. Each accessor
' throws NoCurrentOption4RoleException while IsAffected is True.
Imports FennoRen


''' <summary>
''' The Imports line spelled FennoRen reaches the same Fennoren namespace, because Visual Basic
''' names are case-insensitive.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericOption4Role
    Inherits Fennoren.GenericWrapper

#Region "Public Property Declarations"
    Private m_GroupID As Integer
    Private m_OptionGroupID As Integer
    Private m_ParameterID As Integer
    Private m_ParameterValue As String
    Public Property GroupID() As Integer
        Get
            If IsAffected Then Throw New NoCurrentOption4RoleException()
            Return m_GroupID
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentOption4RoleException()
            If ExpressionParams.ContainsKey("@param_GroupID") Then Throw New ExpressionFoundException("GroupID")
            m_GroupID = Value
            DirtyFields("GroupID") = "GroupID"
            AssignmentParams("@param_GroupID") = Value
        End Set
    End Property
    Public Property OptionGroupID() As Integer
        Get
            If IsAffected Then Throw New NoCurrentOption4RoleException()
            Return m_OptionGroupID
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentOption4RoleException()
            If ExpressionParams.ContainsKey("@param_OptionGroupID") Then Throw New ExpressionFoundException("OptionGroupID")
            m_OptionGroupID = Value
            DirtyFields("OptionGroupID") = "OptionGroupID"
            AssignmentParams("@param_OptionGroupID") = Value
        End Set
    End Property
    Public Property ParameterID() As Integer
        Get
            If IsAffected Then Throw New NoCurrentOption4RoleException()
            Return m_ParameterID
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentOption4RoleException()
            If ExpressionParams.ContainsKey("@param_ParameterID") Then Throw New ExpressionFoundException("ParameterID")
            m_ParameterID = Value
            DirtyFields("ParameterID") = "ParameterID"
            AssignmentParams("@param_ParameterID") = Value
        End Set
    End Property
    ''' <summary>
    ''' ParameterValue is held as a String whatever it represents, so any conversion of it is left
    ''' to the code that reads it.
    ''' </summary>
    Public Property ParameterValue() As String
        Get
            If IsAffected Then Throw New NoCurrentOption4RoleException()
            Return m_ParameterValue
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentOption4RoleException()
            If ExpressionParams.ContainsKey("@param_ParameterValue") Then Throw New ExpressionFoundException("ParameterValue")
            m_ParameterValue = Value
            DirtyFields("ParameterValue") = "ParameterValue"
            AssignmentParams("@param_ParameterValue") = Value
        End Set
    End Property
#End Region

#Region "Public Constructor"
    ''' <summary>
    ''' Table is set to Option4Role after the base constructor in both overloads. The second
    ''' overload forwards its condition and lock flag unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Option4Role"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Option4Role"
    End Sub
#End Region

#Region "Protected Set Properties Method"
    ''' <summary>
    ''' Copies the four columns from the reader's current row with no dirty marking. A DBNull column
    ''' keeps the earlier value, and a missing column name makes GetOrdinal throw.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Implicit narrowing from GetValue's Object raises OverflowException for integers
            ' outside the Integer range.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupID")) Then m_GroupID = Reader.GetValue(Reader.GetOrdinal("GroupID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupID")) Then m_OptionGroupID = Reader.GetValue(Reader.GetOrdinal("OptionGroupID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterID")) Then m_ParameterID = Reader.GetValue(Reader.GetOrdinal("ParameterID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterValue")) Then m_ParameterValue = Reader.GetValue(Reader.GetOrdinal("ParameterValue"))
        Catch E As Exception
            Throw E
        End Try
    End Sub
#End Region


End Class
