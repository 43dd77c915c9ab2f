''' <summary>
''' Holds one SupplierExcelMatch row, a supplier code and its column match text, on top of
''' GenericWrapper. Loading fills the two members from a reader, and the setters record changes in
''' DirtyFields and AssignmentParams. Access throws NoCurrentSupplierExcelMatchException while
''' IsAffected is True.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSupplierExcelMatch
    Inherits GenericWrapper


#Region " Member Variables "
    ''' <summary>
    ''' Both members stay Nothing until a non-null column or a setter supplies a value.
    ''' </summary>
    Private m_SupplierCode As String
    Private m_ColumnMatch As String


#End Region
#Region " Properties "

    Public Property SupplierCode() As String
        Get
            If IsAffected = False Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentSupplierExcelMatchException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' A parameter already bound in ExpressionParams rejects a direct value with
                ' ExpressionFoundException and leaves all state unchanged.
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierExcelMatchException
            End If
        End Set
    End Property

    Public Property ColumnMatch() As String
        Get
            If IsAffected = False Then
                Return m_ColumnMatch
            Else
                Throw New NoCurrentSupplierExcelMatchException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ColumnMatch") Then
                    Throw New ExpressionFoundException("ColumnMatch")
                Else
                    m_ColumnMatch = Value
                    DirtyFields("ColumnMatch") = "ColumnMatch"
                    AssignmentParams("@param_ColumnMatch") = Value
                End If
            Else
                Throw New NoCurrentSupplierExcelMatchException
            End If
        End Set
    End Property


#End Region
#Region " Constructor "

    'Constructor for a new Supplier Excel Match
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is set after the base constructor returns; the condition overload below
        ' forwards its arguments unchanged.
        Table = "SupplierExcelMatch"
    End Sub

    'Constructor for an existing Supplier Excel Match
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SupplierExcelMatch"
    End Sub


#End Region
#Region " Private Functions "

    'Loads field values from the reader into member variables
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column leaves its member unchanged; on any failure, including a missing
            ' column, the exception propagates with the reader still open, and closing it falls to
            ' the caller.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnMatch")) Then
                m_ColumnMatch = CType(Reader.GetValue(Reader.GetOrdinal("ColumnMatch")), String)
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

#End Region
End Class
