<System.SerializableAttribute()> _
Public MustInherit Class GenericPickListProductLocation
    Inherits GenericWrapper

    ''' <summary>
    ''' All fields are Integer and start at 0. A column read as NULL leaves 0 in a new object, which
    ''' cannot be told apart from a stored 0.
    ''' </summary>
    Private m_MasterMode As Integer
    Private m_Code As Integer
    Private m_LocationId As Integer
    Private m_RackCode As Integer
    Private m_AutoOrder As Integer


    Public Property MasterMode() As Integer
        Set(ByVal Input As Integer)
            ' IsAffected True blocks both reading and writing with
            ' NoCurrentPickListProductLocationException.
            If Not (Me.IsAffected) Then
                ' The check comes before any state changes, so a rejected assignment leaves the
                ' field and both collections untouched.
                If ExpressionParams.ContainsKey("@param_MasterMode") Then
                    Throw New ExpressionFoundException("MasterMode")
                End If
                m_MasterMode = Input
                ' Keyed by column name, so setting MasterMode 1 and then 2 keeps a single
                ' DirtyFields entry and 2 in AssignmentParams.
                DirtyFields("MasterMode") = "MasterMode"
                AssignmentParams.Item("@param_MasterMode") = Input
            Else
                Throw New NoCurrentPickListProductLocationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_MasterMode)
            Else
                Throw New NoCurrentPickListProductLocationException
            End If
        End Get
    End Property

    ''' <summary>
    ''' Code follows the same rules as MasterMode: the value is stored as passed, with no range
    ''' check.
    ''' </summary>
    Public Property Code() As Integer
        Set(ByVal Input As Integer)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Code") Then
                    Throw New ExpressionFoundException("Code")
                End If
                m_Code = Input
                DirtyFields("Code") = "Code"
                AssignmentParams.Item("@param_Code") = Input
            Else
                Throw New NoCurrentPickListProductLocationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_Code)
            Else
                Throw New NoCurrentPickListProductLocationException
            End If
        End Get
    End Property

    Public Property LocationId() As Integer
        Set(ByVal Input As Integer)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New ExpressionFoundException("LocationId")
                End If
                m_LocationId = Input
                DirtyFields("LocationId") = "LocationId"
                AssignmentParams.Item("@param_LocationId") = Input
            Else
                Throw New NoCurrentPickListProductLocationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_LocationId)
            Else
                Throw New NoCurrentPickListProductLocationException
            End If
        End Get
    End Property

    Public Property RackCode() As Integer
        Set(ByVal Input As Integer)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                End If
                m_RackCode = Input
                DirtyFields("RackCode") = "RackCode"
                AssignmentParams.Item("@param_RackCode") = Input
            Else
                Throw New NoCurrentPickListProductLocationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_RackCode)
            Else
                Throw New NoCurrentPickListProductLocationException
            End If
        End Get
    End Property

    Public Property AutoOrder() As Integer
        Set(ByVal Input As Integer)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AutoOrder") Then
                    Throw New ExpressionFoundException("AutoOrder")
                End If
                m_AutoOrder = Input
                DirtyFields("AutoOrder") = "AutoOrder"
                AssignmentParams.Item("@param_AutoOrder") = Input
            Else
                Throw New NoCurrentPickListProductLocationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_AutoOrder)
            Else
                Throw New NoCurrentPickListProductLocationException
            End If
        End Get
    End Property


    ''' <summary>
    ''' Table is only set once MyBase.New has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "PickListProductLocation"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PickListProductLocation"
    End Sub

    ''' <summary>
    ''' Reads the current row by column name and converts each non-NULL value with CInt. NULL
    ''' columns are skipped and keep their earlier values. DirtyFields and AssignmentParams are not
    ''' changed, so loaded values do not count as edits.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws when the column is absent, which ends the copy after the fields
            ' already assigned.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MasterMode"))) Then
                ' CInt rounds ties to even, so a stored 4.5 becomes 4. A value beyond the Integer
                ' range throws OverflowException.
                m_MasterMode = CInt(Reader.GetValue(Reader.GetOrdinal("MasterMode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Code"))) Then
                m_Code = CInt(Reader.GetValue(Reader.GetOrdinal("Code")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LocationId"))) Then
                m_LocationId = CInt(Reader.GetValue(Reader.GetOrdinal("LocationId")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("RackCode"))) Then
                m_RackCode = CInt(Reader.GetValue(Reader.GetOrdinal("RackCode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AutoOrder"))) Then
                m_AutoOrder = CInt(Reader.GetValue(Reader.GetOrdinal("AutoOrder")))
            End If


        Catch ex As Exception
            ' The exception reaches the caller with any earlier fields already overwritten.
            Throw ex
        End Try
    End Sub

End Class
