' Base of 025's CPaymentInformationforApproval, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the CPaymentInformationforApproval table: the columns of GenericCPaymentInformation and OrgBill_Receipt_Amt, SyncStatus.

<Serializable()> _
Public MustInherit Class GenericCPaymentInformationforApproval
    Inherits GenericCPaymentInformation

    ''' <summary>
    ''' Base columns are read first, then OrgBill_Receipt_Amt and then SyncStatus. If
    ''' OrgBill_Receipt_Amt is missing, SyncStatus is never read.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        MyBase.SetFieldValuesToFieldMembers(Reader)
        Try
            Dim FieldOrdinal As Integer
            FieldOrdinal = Reader.GetOrdinal("OrgBill_Receipt_Amt")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType converts whatever numeric type the provider returns. For example, a
                ' Decimal 125.50 becomes the Double 125.5.
                Me.m_OrgBill_Receipt_Amt = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("SyncStatus")
            ' A NULL leaves m_SyncStatus as it was, which is 0 on a fresh object, so a NULL and a
            ' stored 0 read back the same.
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_SyncStatus = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
        Catch ex As IndexOutOfRangeException
            ' Both catches close the reader before rethrowing. A missing column surfaces as an
            ' ApplicationException that names this table.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

    Private m_OrgBill_Receipt_Amt As Double
    Private m_SyncStatus As Integer

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CPaymentInformationforApproval"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Replaces the table name left by the base constructor, as the other constructor does.
        Table = "CPaymentInformationforApproval"
    End Sub

    Public Property OrgBill_Receipt_Amt() As Double
        Get
            ' Reading works only while IsAffected is false, which is the same guard the setter
            ' applies.
            If (Not Me.IsAffected) Then
                OrgBill_Receipt_Amt = Me.m_OrgBill_Receipt_Amt
            Else
                Throw New NoCurrentCPaymentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                ' A column already bound to an expression can't also take a plain value, so this
                ' setter never adds a plain value beside an expression for the same column.
                If (Me.ExpressionParams.ContainsKey("@param_OrgBill_Receipt_Amt")) Then
                    Throw New ExpressionFoundException("OrgBill_Receipt_Amt")
                Else
                    Me.m_OrgBill_Receipt_Amt = Value
                    Me.DirtyFields("OrgBill_Receipt_Amt") = ("OrgBill_Receipt_Amt")
                    Me.AssignmentParams("@param_OrgBill_Receipt_Amt") = Value
                End If
            Else
                Throw New NoCurrentCPaymentInformationException
            End If
        End Set
    End Property

    Public Property SyncStatus() As Integer
        Get
            If (Not Me.IsAffected) Then
                SyncStatus = Me.m_SyncStatus
            Else
                Throw New NoCurrentCPaymentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' This is the same guard as in OrgBill_Receipt_Amt: the write is refused when the
                ' row is affected or an expression is queued. On success, the field, the
                ' DirtyFields entry and the @param_SyncStatus assignment all change together.
                If (Me.ExpressionParams.ContainsKey("@param_SyncStatus")) Then
                    Throw New ExpressionFoundException("SyncStatus")
                Else
                    Me.m_SyncStatus = Value
                    Me.DirtyFields("SyncStatus") = ("SyncStatus")
                    Me.AssignmentParams("@param_SyncStatus") = Value
                End If
            Else
                Throw New NoCurrentCPaymentInformationException
            End If
        End Set
    End Property

End Class
