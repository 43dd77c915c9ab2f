' Maps the ProformaSalesCreditDebitInfo table onto an abstract, serializable GenericWrapper
' subclass whose ten private fields back typed properties. Rows come in through
' SetFieldValuesToFieldMembers, which copies reader columns into the fields without marking
' anything dirty. Changes go out through the setters, which record the column name in DirtyFields
' and the value in AssignmentParams under an "@param_" key. Every accessor first checks the
' inherited IsAffected flag and throws NoCurrentProformaSalesCreditDebitInfoException while it is
' True, and every setter rejects a column that already has an entry in ExpressionParams. The two
' shared DeleteAll overloads need no instance: they run a DELETE on the caller's command and
' return the row count.
Imports Fennoren.DShopaid.General
<Serializable()> _
Public MustInherit Class GenericProformaSalesCreditDebitInfo
    Inherits GenericWrapper

    ''' <summary>
    ''' Each m_ field holds the last value loaded from a row or assigned through its property; until
    ''' either happens it keeps the language default, such as 0, Nothing, False or the Date value
    ''' 1/1/0001.
    ''' </summary>
    Private m_BillNumber As Integer
    Private m_BillDate As Date
    Private m_BillSeries As String
    Private m_BNumber As String
    Private m_CreditDebitId As Integer
    Private m_TransactionType As String
    Private m_Amount As Double
    Private m_BillTime As Date
    Private m_TransactionValidity As Boolean
    ''' <summary>
    ''' Declared as Byte, so this member and its property can hold only 0 to 255.
    ''' </summary>
    Private m_SeriesTransID As Byte

#Region " Constructor "
    ''' <summary>
    ''' Builds a wrapper from a connection and an optional transaction; Table is assigned only after
    ''' MyBase.New returns, so the base constructor runs before this table name is set.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "ProformaSalesCreditDebitInfo"
    End Sub

    ''' <summary>
    ''' Passes Condition and IsLockRequired straight to the base constructor, with IsLockRequired
    ''' False and Transaction Nothing when omitted; as in the other overload, Table is set
    ''' afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, _
                      Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "ProformaSalesCreditDebitInfo"
    End Sub
#End Region

    Public Property BillNumber() As Integer
        Get
            ' Getters return the field only while IsAffected is False; once it is True, reading
            ' any property of this class throws instead.
            If Me.IsAffected = False Then
                Return m_BillNumber
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                ' The ExpressionParams check comes before any write, so a rejected assignment
                ' leaves m_BillNumber, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException("BillNumber")
                End If
                m_BillNumber = Value
                ' DirtyFields is keyed by column name, so repeated sets keep one entry while
                ' AssignmentParams keeps only the latest value: setting BillNumber to 10 and then
                ' 12 leaves one dirty entry and @param_BillNumber = 12.
                DirtyFields("BillNumber") = "BillNumber"
                AssignmentParams("@param_BillNumber") = Value
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BillDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_BillDate
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw New ExpressionFoundException("BillDate")
                End If
                m_BillDate = Value
                DirtyFields("BillDate") = "BillDate"
                AssignmentParams("@param_BillDate") = Value
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BillSeries() As String
        Get
            If Me.IsAffected = False Then
                Return m_BillSeries
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillSeries") Then
                    Throw New ExpressionFoundException("BillSeries")
                End If
                ' A Nothing string is stored and recorded unchanged; the setter applies no null or
                ' length check.
                m_BillSeries = Value
                DirtyFields("BillSeries") = "BillSeries"
                AssignmentParams("@param_BillSeries") = Value
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BNumber() As String
        Get
            If Me.IsAffected = False Then
                Return m_BNumber
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                End If
                m_BNumber = Value
                DirtyFields("BNumber") = "BNumber"
                AssignmentParams("@param_BNumber") = Value
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property CreditDebitId() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_CreditDebitId
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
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
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property TransactionType() As String
        Get
            If Me.IsAffected = False Then
                Return m_TransactionType
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionType") Then
                    Throw New ExpressionFoundException("TransactionType")
                End If
                m_TransactionType = Value
                DirtyFields("TransactionType") = "TransactionType"
                AssignmentParams("@param_TransactionType") = Value
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as Double, so an amount such as 0.1 is stored only as its nearest binary floating-point
    ''' value.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Amount
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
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
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BillTime() As Date
        Get
            If Me.IsAffected = False Then
                Return m_BillTime
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw New ExpressionFoundException("BillTime")
                End If
                m_BillTime = Value
                DirtyFields("BillTime") = "BillTime"
                AssignmentParams("@param_BillTime") = Value
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property TransactionValidity() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' The Boolean setter keeps the same order as the others: the IsAffected guard, then
            ' the ExpressionParams check, then the field, dirty-mark and parameter writes.
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property SeriesTransID() As Byte
        Get
            If Me.IsAffected = False Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Byte)
            ' Value is already a Byte here, so an out-of-range number fails in the caller's
            ' conversion, not inside this setter.
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

#Region "Methods"

    ''' <summary>
    ''' Copies one reader row into the fields and touches neither DirtyFields nor AssignmentParams,
    ''' so a freshly loaded row has no pending assignments; being Overridable, a subclass may
    ''' replace it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name and skipped when DBNull, so a NULL leaves the field
            ' at its previous value rather than resetting it; a column absent from the result
            ' makes GetOrdinal throw.
            If Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) = False Then
                ' CInt rounds a fractional value to the nearest even integer, so 2.5 becomes 2 and
                ' 3.5 becomes 4.
                m_BillNumber = CInt(Reader.GetValue(Reader.GetOrdinal("BillNumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BillDate")) = False Then
                m_BillDate = CDate(Reader.GetValue(Reader.GetOrdinal("BillDate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BillSeries")) = False Then
                m_BillSeries = CStr(Reader.GetValue(Reader.GetOrdinal("BillSeries")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BNumber")) = False Then
                m_BNumber = CStr(Reader.GetValue(Reader.GetOrdinal("BNumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) = False Then
                m_CreditDebitId = CInt(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionType")) = False Then
                m_TransactionType = CStr(Reader.GetValue(Reader.GetOrdinal("TransactionType")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Amount")) = False Then
                m_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Amount")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BillTime")) = False Then
                m_BillTime = CDate(Reader.GetValue(Reader.GetOrdinal("BillTime")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then
                ' CBool turns any nonzero number into True, so a stored 0 reads as False and 1 or
                ' -1 as True.
                m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then
                ' CByte throws OverflowException outside 0 to 255, so a stored 300 stops the load
                ' here, after all earlier fields have already been assigned.
                m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If

        Catch Ex As Exception
            ' Any failure, including a conversion error, reaches the caller; fields set before the
            ' failing column keep their new values.
            Throw Ex
        End Try
    End Sub

#End Region

#Region " Util "

    ''' <summary>
    ''' Shared, so it needs no instance and never consults IsAffected; without a condition it
    ''' removes every row of the table.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, _
                                     Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim SQLStr As String = "DELETE FROM ProformaSalesCreditDebitInfo"
            With Cmd
                ' The caller's command is reused, and its Connection, CommandText and Transaction
                ' are overwritten; an omitted Trans assigns Nothing.
                .Connection = Con
                .CommandText = SQLStr
                .Transaction = Trans
                ' ExecuteNonQuery gives the number of rows deleted, which is returned directly, so
                ' 0 means the table already held no rows.
                Dim Count As Integer = .ExecuteNonQuery()
                Return Count
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, _
                                     Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            ' Condition is appended verbatim after WHERE, so "BillNumber = 5" yields DELETE FROM
            ' ProformaSalesCreditDebitInfo WHERE BillNumber = 5; it must be a complete predicate
            ' on its own.
            Dim SQLStr As String = "DELETE FROM ProformaSalesCreditDebitInfo WHERE " & Condition
            With Cmd
                .Connection = Con
                .CommandText = SQLStr
                .Transaction = Trans
                ' Returns how many rows matched the condition and were deleted, 0 when none
                ' matched.
                Dim Count As Integer = .ExecuteNonQuery()
                Return Count
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region
End Class
