Imports System.Data
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericSavedQueries4Masters
    Inherits GenericWrapper

    Private m_Id As Integer

    Private m_QueryName As String

    ''' <summary>
    ''' Holds the Qry column text exactly as loaded or assigned. This class neither parses nor
    ''' checks it.
    ''' </summary>
    Private m_Qry As String

    Private m_QueryDate As Date

    Private m_Username As String


    Public Property Id() As Integer
        Get
            ' Reading is allowed whenever IsAffected is False, even before any row is loaded, and
            ' in that case Id returns 0.
            If IsAffected Then
                Throw New NoCurrentSavedQueries4MastersException
            Else
                Return m_Id
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSavedQueries4MastersException
            Else
                ' The key checked here and the key written two lines below must stay identical,
                ' "@param_Id". Otherwise an expression and a plain value could both be set for the
                ' same column.
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    DirtyFields.Item("Id") = "Id"
                    AssignmentParams.Item("@param_Id") = Value
                End If
            End If
        End Set
    End Property

    Public Property QueryName() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSavedQueries4MastersException
            Else
                Return m_QueryName
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSavedQueries4MastersException
            Else
                If ExpressionParams.ContainsKey("@param_QueryName") Then
                    Throw New ExpressionFoundException("QueryName")
                Else
                    m_QueryName = Value
                    DirtyFields.Item("QueryName") = "QueryName"
                    AssignmentParams.Item("@param_QueryName") = Value
                End If
            End If
        End Set
    End Property

    Public Property Qry() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSavedQueries4MastersException
            Else
                Return m_Qry
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSavedQueries4MastersException
            Else
                If ExpressionParams.ContainsKey("@param_Qry") Then
                    Throw New ExpressionFoundException("Qry")
                Else
                    m_Qry = Value
                    DirtyFields.Item("Qry") = "Qry"
                    AssignmentParams.Item("@param_Qry") = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stays Date.MinValue until loaded or set. A null QueryDate column never overwrites it.
    ''' </summary>
    Public Property QueryDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentSavedQueries4MastersException
            Else
                Return m_QueryDate
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected Then
                Throw New NoCurrentSavedQueries4MastersException
            Else
                If ExpressionParams.ContainsKey("@param_QueryDate") Then
                    Throw New ExpressionFoundException("QueryDate")
                Else
                    m_QueryDate = Value
                    DirtyFields.Item("QueryDate") = "QueryDate"
                    AssignmentParams.Item("@param_QueryDate") = Value
                End If
            End If
        End Set
    End Property

    Public Property Username() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSavedQueries4MastersException
            Else
                Return m_Username
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSavedQueries4MastersException
            Else
                If ExpressionParams.ContainsKey("@param_Username") Then
                    Throw New ExpressionFoundException("Username")
                Else
                    m_Username = Value
                    DirtyFields.Item("Username") = "Username"
                    AssignmentParams.Item("@param_Username") = Value
                End If
            End If
        End Set
    End Property


    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "SavedQueries4Masters"
    End Sub


    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired reach the base constructor before Table
        ' becomes "SavedQueries4Masters", as in the other constructor.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "SavedQueries4Masters"
    End Sub

    ''' <summary>
    ''' Unlike the stylist records, this load closes the reader on any failure before rethrowing.
    ''' After an exception here, the caller cannot read further rows.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A DBNull Id leaves m_Id unchanged, so a reused object can keep the previous row's
            ' Id.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("QueryName")) Then m_QueryName = CType(Reader.GetValue(Reader.GetOrdinal("QueryName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Qry")) Then m_Qry = CType(Reader.GetValue(Reader.GetOrdinal("Qry")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("QueryDate")) Then m_QueryDate = CType(Reader.GetValue(Reader.GetOrdinal("QueryDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
        Catch exp As IndexOutOfRangeException
            ' This handler must stay ahead of the general Exception handler. Visual Basic picks
            ' the first matching Catch, and otherwise the general handler would take a missing
            ' column.
            Reader.Close()
            ' The message joins the caught exception's text with Table. For example, a message of
            ' "Username" gives "The Field Username does not exist in table SavedQueries4Masters".
            ' The original exception is not attached as InnerException, so its type and stack are
            ' lost to the caller.
            Throw New ApplicationException("The Field " + exp.Message + " does not exist in table " + Table)
        Catch exp As Exception
            ' Any other failure, such as an InvalidCastException from a CType, is rethrown as the
            ' same exception object after the reader is closed.
            Reader.Close()
            Throw exp
        End Try
    End Sub

End Class
