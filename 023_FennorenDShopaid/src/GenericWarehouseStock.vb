' Base of 025's WarehouseStock, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the WarehouseStock table.

<Serializable()> _
Public MustInherit Class GenericWarehouseStock
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Copies the BalanceQuantity column of the reader's current row into the field, and leaves the
    ''' field unchanged when the column is DBNull.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            FieldOrdinal = Reader.GetOrdinal("BalanceQuantity")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType turns the boxed column value into an Integer, so a value that cannot
                ' convert raises an error that the general Catch below handles.
                Me.m_BalanceQuantity = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a missing column, so the reader is
            ' closed and the error is raised again naming the field and table.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Any other failure also closes the reader before the exception goes on to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Integer.MinValue remains until a non-null column is read or the property is set.
    ''' </summary>
    Private m_BalanceQuantity As Integer = Integer.MinValue

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "WarehouseStock"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "WarehouseStock"
    End Sub

    Public Property BalanceQuantity() As Integer
        Get
            If (Not Me.IsAffected) Then
                BalanceQuantity = Me.m_BalanceQuantity
            Else
                Throw New NoCurrentWarehouseStockException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' An expression parameter already queued for this column blocks a plain value
                ' assignment.
                If (Me.ExpressionParams.ContainsKey("@param_BalanceQuantity")) Then
                    Throw New ExpressionFoundException("BalanceQuantity")
                Else
                    Me.m_BalanceQuantity = Value
                    ' The column is marked dirty and its value stored under @param_BalanceQuantity
                    ' for the later write.
                    Me.DirtyFields("BalanceQuantity") = ("BalanceQuantity")
                    Me.AssignmentParams("@param_BalanceQuantity") = Value
                End If
            Else
                Throw New NoCurrentWarehouseStockException
            End If
        End Set
    End Property

End Class
