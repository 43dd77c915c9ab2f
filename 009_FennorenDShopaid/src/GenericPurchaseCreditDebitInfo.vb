' Maps the PurchaseCreditDebitInfo table onto an abstract, serializable GenericWrapper subclass
' whose fourteen private fields back typed properties. Data enters through
' SetFieldValuesToFieldMembers, which copies each non-NULL reader column into its field and leaves
' DirtyFields and AssignmentParams untouched. Data leaves through the setters, which store the
' value, register the column name in DirtyFields and put the value in AssignmentParams under
' "@param_" plus that name. Every getter and setter throws
' NoCurrentPurchaseCreditDebitInfoException while the inherited IsAffected flag is True. A setter
' also throws ExpressionFoundException when ExpressionParams already holds that column's key.
Imports Fennoren.DShopaid.General
<Serializable()> _
Public MustInherit Class GenericPurchaseCreditDebitInfo
    Inherits GenericWrapper

    ''' <summary>
    ''' Until a row is loaded or a property is set, these fields keep their defaults: 0 for the
    ''' numbers, Nothing for the strings, False for the flag and 1/1/0001 for the dates.
    ''' </summary>
    Private m_ID As Integer
    Private m_GrnNumber As Integer
    Private m_GrnDate As Date
    Private m_CreditDebitId As Integer
    Private m_Amount As Double
    Private m_TransDateTime As Date
    Private m_InvStatus As String
    Private m_TransactionValidity As Boolean
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' A Byte field, so SeriesTransID is limited to 0 to 255.
    ''' </summary>
    Private m_SeriesTransID As Byte
    Private m_TransNo As String
    Private m_IssueNumber As String
    Private m_IssueDate As Date
    Private m_DebitNumber As String

#Region " Constructor "
    ''' <summary>
    ''' The table name is assigned after MyBase.New returns, so the base constructor runs before it
    ''' is set.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "PurchaseCreditDebitInfo"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are forwarded unchanged to the base constructor,
    ''' which runs before Table is set.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, _
                      Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "PurchaseCreditDebitInfo"
    End Sub
#End Region

    Public Property ID() As Integer
        Get
            ' Reads are allowed only while IsAffected is False; otherwise the property throws
            ' rather than return m_ID.
            If Me.IsAffected = False Then
                Return m_ID
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                ' ID is guarded like every other column: a key already present in ExpressionParams
                ' blocks the assignment.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                End If
                ' The three writes happen only after both checks pass, so a thrown exception never
                ' leaves a half-recorded change.
                m_ID = Value
                DirtyFields("ID") = "ID"
                ' The parameter key is "@param_" plus the column name, so "ID" becomes
                ' "@param_ID"; renaming a column means changing both this key and the
                ' ExpressionParams key checked above.
                AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property GrnNumber() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_GrnNumber
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_GrnNumber") Then
                    Throw New ExpressionFoundException("GrnNumber")
                End If
                m_GrnNumber = Value
                DirtyFields("GrnNumber") = "GrnNumber"
                AssignmentParams("@param_GrnNumber") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same guards apply to dates, so a GrnDate read while IsAffected is True throws instead of
    ''' returning 1/1/0001 or a loaded date.
    ''' </summary>
    Public Property GrnDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_GrnDate
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_GrnDate") Then
                    Throw New ExpressionFoundException("GrnDate")
                End If
                m_GrnDate = Value
                DirtyFields("GrnDate") = "GrnDate"
                AssignmentParams("@param_GrnDate") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property CreditDebitId() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_CreditDebitId
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreditDebitId") Then
                    Throw New ExpressionFoundException("CreditDebitId")
                End If
                m_CreditDebitId = Value
                DirtyFields("CreditDebitId") = "CreditDebitId"
                AssignmentParams("@param_CreditDebitId") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amount is a Double, so a value like 0.1 is kept only approximately.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Amount
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                End If
                m_Amount = Value
                DirtyFields("Amount") = "Amount"
                AssignmentParams("@param_Amount") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransDateTime is an ordinary Date; the setter neither splits nor validates the date and time
    ''' parts.
    ''' </summary>
    Public Property TransDateTime() As Date
        Get
            If Me.IsAffected = False Then
                Return m_TransDateTime
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransDateTime") Then
                    Throw New ExpressionFoundException("TransDateTime")
                End If
                m_TransDateTime = Value
                DirtyFields("TransDateTime") = "TransDateTime"
                AssignmentParams("@param_TransDateTime") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvStatus accepts any string, Nothing included, with no check on its content.
    ''' </summary>
    Public Property InvStatus() As String
        Get
            If Me.IsAffected = False Then
                Return m_InvStatus
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_InvStatus") Then
                    Throw New ExpressionFoundException("InvStatus")
                End If
                m_InvStatus = Value
                DirtyFields("InvStatus") = "InvStatus"
                AssignmentParams("@param_InvStatus") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AssignmentParams receives the Boolean unchanged, exactly as it was set.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property InvoiceSeries() As String
        Get
            If Me.IsAffected = False Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                End If
                m_InvoiceSeries = Value
                DirtyFields("InvoiceSeries") = "InvoiceSeries"
                AssignmentParams("@param_InvoiceSeries") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because the property type is Byte, a caller converting 256 or more fails before reaching
    ''' this setter.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Me.IsAffected = False Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property TransNo() As String
        Get
            If Me.IsAffected = False Then
                Return m_TransNo
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property IssueNumber() As String
        Get
            If Me.IsAffected = False Then
                Return m_IssueNumber
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IssueNumber") Then
                    Throw New ExpressionFoundException("IssueNumber")
                End If
                m_IssueNumber = Value
                DirtyFields("IssueNumber") = "IssueNumber"
                AssignmentParams("@param_IssueNumber") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IssueDate has no NULL marker of its own: a row whose IssueDate column is NULL leaves
    ''' whatever m_IssueDate held before.
    ''' </summary>
    Public Property IssueDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_IssueDate
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IssueDate") Then
                    Throw New ExpressionFoundException("IssueDate")
                End If
                m_IssueDate = Value
                DirtyFields("IssueDate") = "IssueDate"
                AssignmentParams("@param_IssueDate") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DebitNumber is the last column in the mapping and follows the same guard order as the rest:
    ''' IsAffected, then ExpressionParams, then the writes.
    ''' </summary>
    Public Property DebitNumber() As String
        Get
            If Me.IsAffected = False Then
                Return m_DebitNumber
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DebitNumber") Then
                    Throw New ExpressionFoundException("DebitNumber")
                End If
                m_DebitNumber = Value
                DirtyFields("DebitNumber") = "DebitNumber"
                AssignmentParams("@param_DebitNumber") = Value
            Else
                Throw New NoCurrentPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

#Region "Methods"

    ''' <summary>
    ''' Loads one row into the fourteen fields in declaration order; a derived class may override
    ''' it, and loading marks nothing as dirty.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal is called twice for each column, once for the NULL test and once for the
            ' read; an absent column name makes it throw.
            If Reader.IsDBNull(Reader.GetOrdinal("ID")) = False Then
                ' CInt rounds to the nearest even integer when the value is fractional, e.g. 4.5
                ' becomes 4.
                m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) = False Then
                m_GrnNumber = CInt(Reader.GetValue(Reader.GetOrdinal("GrnNumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) = False Then
                m_GrnDate = CDate(Reader.GetValue(Reader.GetOrdinal("GrnDate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) = False Then
                m_CreditDebitId = CInt(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Amount")) = False Then
                m_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Amount")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransDateTime")) = False Then
                ' A NULL TransDateTime is skipped, so on a fresh instance the field stays at
                ' 1/1/0001.
                m_TransDateTime = CDate(Reader.GetValue(Reader.GetOrdinal("TransDateTime")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("InvStatus")) = False Then
                m_InvStatus = CStr(Reader.GetValue(Reader.GetOrdinal("InvStatus")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then
                ' CBool maps 0 to False and any other number to True, so a stored -1 reads as
                ' True.
                m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) = False Then
                m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then
                ' CByte throws OverflowException for a stored value above 255, which stops the
                ' load with the later columns unread.
                m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("IssueNumber")) = False Then
                m_IssueNumber = CStr(Reader.GetValue(Reader.GetOrdinal("IssueNumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("IssueDate")) = False Then
                ' CDate throws on a value it cannot convert, leaving IssueDate and DebitNumber
                ' unassigned.
                m_IssueDate = CDate(Reader.GetValue(Reader.GetOrdinal("IssueDate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DebitNumber")) = False Then
                m_DebitNumber = CStr(Reader.GetValue(Reader.GetOrdinal("DebitNumber")))
            End If

        Catch Ex As Exception
            ' The exception reaches the caller unchanged in type, after the fields read before the
            ' failure have been assigned.
            Throw Ex
        End Try
    End Sub

#End Region
End Class
