' Maps one row of the CancelledOrModifiedTransactionDetails table onto seven typed fields over the
' GenericWrapper base. Loading and writing follow separate paths. SetFieldValuesToFieldMembers
' copies non-null reader columns straight into the fields, while each setter stores its value and
' also records it in the inherited DirtyFields and AssignmentParams collections. Access is gated
' by IsAffected, which makes every getter and setter throw
' NoCurrentCancelledOrModifiedTransactionDetailException. A setter also throws
' ExpressionFoundException if ExpressionParams already holds the column's "@param_" key.
Imports Fennoren
Imports System.Data

''' <summary>
''' Represents a logical, programming view of information stored in the CancelledOrModifiedTransactionDetails table
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCancelledOrModifiedTransactionDetail
    Inherits GenericWrapper

#Region " Private Variables "
    ''' <summary>
    ''' Each field mirrors one column of the same name. A column read as DBNull leaves its field at
    ''' its previous value, which is the type default on a new instance.
    ''' </summary>
    Private m_ServerDate As Date
    Private m_OperatingDate As Date
    Private m_SeriesTransId As Integer
    Private m_TransactionDate As Date
    Private m_TransNo As String
    Private m_BillStatus As Integer
    Private m_SentStatus As Integer
#End Region

    ''' <summary>
    ''' Gets or sets the value of ServerDate
    ''' </summary>
    ''' <value>An Date value</value>
    Public Property ServerDate() As Date
        Get
            ' Reads and writes share this guard, so while IsAffected is True even reading a field
            ' raises NoCurrentCancelledOrModifiedTransactionDetailException.
            If Not Me.IsAffected Then
                Return Me.m_ServerDate

            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                ' A column with an expression registered cannot also receive a direct value. The
                ' check prevents a column from appearing in both ExpressionParams and
                ' AssignmentParams.
                If Me.ExpressionParams.ContainsKey("@param_ServerDate") Then
                    Throw New ExpressionFoundException("ServerDate")
                Else
                    Me.m_ServerDate = Value

                    ' Repeat assignments overwrite the same keys. Setting ServerDate twice leaves
                    ' one DirtyFields entry and only the second value under "@param_ServerDate".
                    ' The key strings must match the property name exactly.
                    Me.DirtyFields("ServerDate") = "ServerDate"
                    Me.AssignmentParams("@param_ServerDate") = Value
                End If
            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of OperatingDate
    ''' </summary>
    ''' <value>An Date value</value>
    Public Property OperatingDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_OperatingDate

            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OperatingDate") Then
                    Throw New ExpressionFoundException("OperatingDate")
                Else
                    Me.m_OperatingDate = Value

                    Me.DirtyFields("OperatingDate") = "OperatingDate"
                    Me.AssignmentParams("@param_OperatingDate") = Value
                End If
            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of SeriesTransId
    ''' </summary>
    ''' <value>An Integer value</value>
    Public Property SeriesTransId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_SeriesTransId

            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    Me.m_SeriesTransId = Value

                    Me.DirtyFields("SeriesTransId") = "SeriesTransId"
                    Me.AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of TransactionDate
    ''' </summary>
    ''' <value>An Date value</value>
    Public Property TransactionDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_TransactionDate

            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionDate") Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    Me.m_TransactionDate = Value

                    Me.DirtyFields("TransactionDate") = "TransactionDate"
                    Me.AssignmentParams("@param_TransactionDate") = Value
                End If
            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of TransNo
    ''' </summary>
    ''' <value>An String value</value>
    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_TransNo

            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    ' The string is stored as given, including Nothing or an empty string, without
                    ' any length check.
                    Me.m_TransNo = Value

                    Me.DirtyFields("TransNo") = "TransNo"
                    Me.AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of BillStatus
    ''' </summary>
    ''' <value>An Integer value</value>
    Public Property BillStatus() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_BillStatus

            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillStatus") Then
                    Throw New ExpressionFoundException("BillStatus")
                Else
                    ' Any Integer is accepted here and in SentStatus, zero and negatives included.
                    Me.m_BillStatus = Value

                    Me.DirtyFields("BillStatus") = "BillStatus"
                    Me.AssignmentParams("@param_BillStatus") = Value
                End If
            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of SentStatus
    ''' </summary>
    ''' <value>An Integer value</value>
    Public Property SentStatus() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_SentStatus

            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SentStatus") Then
                    Throw New ExpressionFoundException("SentStatus")
                Else
                    Me.m_SentStatus = Value

                    Me.DirtyFields("SentStatus") = "SentStatus"
                    Me.AssignmentParams("@param_SentStatus") = Value
                End If
            Else
                Throw New NoCurrentCancelledOrModifiedTransactionDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Initializes a new instance of the GenericCancelledOrModifiedTransactionDetail class
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor runs first, and Table is set to
        ' "CancelledOrModifiedTransactionDetails" only after it returns.
        MyBase.New(Connection, Transaction)
        Me.Table = "CancelledOrModifiedTransactionDetails"
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the GenericCancelledOrModifiedTransactionDetail class
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired pass through unchanged to GenericWrapper
        ' before the table name is set.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CancelledOrModifiedTransactionDetails"
    End Sub

#Region " Database Specific methods "


    ''' <summary>
    ''' Sets the values from the resultset to the field members of this instance
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Fills the fields from the reader's current row. The reader stays open on success. Any
        ' exception closes it, and fields copied before the failure keep their new values.
        Try
            ' Columns are found by name, not position. A DBNull value is skipped rather than reset
            ' to a default.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ServerDate")) Then
                Me.m_ServerDate = CType(Reader.GetValue(Reader.GetOrdinal("ServerDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OperatingDate")) Then
                Me.m_OperatingDate = CType(Reader.GetValue(Reader.GetOrdinal("OperatingDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                Me.m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                Me.m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                ' A non-null value is converted with a Visual Basic runtime conversion, so a
                ' non-string column would be turned into its string form rather than failing.
                Me.m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillStatus")) Then
                Me.m_BillStatus = CType(Reader.GetValue(Reader.GetOrdinal("BillStatus")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SentStatus")) Then
                Me.m_SentStatus = CType(Reader.GetValue(Reader.GetOrdinal("SentStatus")), Integer)
            End If
        Catch e As IndexOutOfRangeException
            ' A missing column makes GetOrdinal throw IndexOutOfRangeException in the usual
            ' providers. It is rethrown as an ApplicationException naming this table, after the
            ' reader is closed.
            Reader.Close()
            Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Me.Table)
        Catch e As Exception
            ' Other failures, such as a cast or overflow raised by CType, also close the reader
            ' before the exception is passed on.
            Reader.Close()
            Throw e
        End Try
    End Sub

#End Region
End Class
