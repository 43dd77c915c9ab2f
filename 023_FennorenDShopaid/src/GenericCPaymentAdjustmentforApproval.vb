' Base of 025's CPaymentAdjustmentforApproval, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the CPaymentAdjustmentforApproval table: the columns of GenericCPaymentAdjustment and Org_Rcpt_Amt.

<Serializable()> _
Public MustInherit Class GenericCPaymentAdjustmentforApproval
    Inherits GenericCPaymentAdjustment

    ''' <summary>
    ''' Lets the base read its own columns first, then adds Org_Rcpt_Amt. An error from the base
    ''' call happens outside the Try below, so it isn't wrapped here.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        MyBase.SetFieldValuesToFieldMembers(Reader)
        Try
            Dim FieldOrdinal As Integer
            FieldOrdinal = Reader.GetOrdinal("Org_Rcpt_Amt")
            ' A NULL column leaves the field unchanged, so a new object keeps Double's default of
            ' 0.0.
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Org_Rcpt_Amt = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when the column is missing from the
            ' result. The reader is closed before the rethrow so that a failed load doesn't leave
            ' it open.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

    Private m_Org_Rcpt_Amt As Double

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Set after the base constructor returns, so this table name replaces whatever name the
        ' base assigned.
        Table = "CPaymentAdjustmentforApproval"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CPaymentAdjustmentforApproval"
    End Sub

    Public Property Org_Rcpt_Amt() As Double
        Get
            If (Not Me.IsAffected) Then
                Org_Rcpt_Amt = Me.m_Org_Rcpt_Amt
            Else
                Throw New NoCurrentCPaymentAdjustmentException
            End If
        End Get
        Set(ByVal Value As Double)
            ' A write is refused when the row is affected or when an expression is already queued
            ' for this column. Otherwise the field value, the dirty-column mark and the @param_
            ' assignment are stored together.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Org_Rcpt_Amt")) Then
                    Throw New ExpressionFoundException("Org_Rcpt_Amt")
                Else
                    Me.m_Org_Rcpt_Amt = Value
                    Me.DirtyFields("Org_Rcpt_Amt") = ("Org_Rcpt_Amt")
                    Me.AssignmentParams("@param_Org_Rcpt_Amt") = Value
                End If
            Else
                Throw New NoCurrentCPaymentAdjustmentException
            End If
        End Set
    End Property

End Class
