' Two abstract row wrappers for the ProformaSalesCreditDebitInfo and PurchaseBasedRateMaster
' tables, each built on GenericWrapper. A concrete subclass calls a protected constructor, which
' passes the connection, transaction and optional condition to the base and then names the table.
' Column values are copied from an IDataReader into private fields by
' SetFieldValuesToFieldMembers. They are then read and changed through properties that refuse all
' access while IsAffected is true. Each setter records the change in DirtyFields and
' AssignmentParams, both inherited state. The first class also offers shared DeleteAll helpers
' that run a DELETE on a caller-supplied command.
Imports Fennoren

''' <summary>
''' Abstract, and both constructors are Protected, so only a subclass can be created. It holds one
''' row's columns plus the change-tracking entries its setters write into the inherited
''' dictionaries.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProformaSalesCreditDebitInfo
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields hold the last loaded or assigned column values. A column that was NULL at
    ''' load time leaves its field at the type default on a fresh instance: 0, Nothing, False or
    ''' Date.MinValue.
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
    ''' Byte limits this column to 0 through 255, both in the setter and in the CByte conversion at
    ''' load time.
    ''' </summary>
    Private m_SeriesTransID As Byte

    ''' <summary>
    ''' Every property in both classes follows this pattern, differing only in column name, type and
    ''' exception class. While IsAffected is true, both get and set throw instead of touching the
    ''' field.
    ''' </summary>
    Public Property BillNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_BillNumber
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The key checked here is the same key the setter writes into AssignmentParams
                ' below. A column that already has an entry in ExpressionParams cannot also take a
                ' plain value through its setter, and the attempt throws with the column name.
                If Me.ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException("BillNumber")
                Else
                    m_BillNumber = Value
                    ' The key and the value are both the column name, so setting the same property
                    ' twice leaves a single entry.
                    Me.DirtyFields("BillNumber") = "BillNumber"
                    ' The value is stored under the parameter name "@param_" plus the column name,
                    ' so a later assignment overwrites the earlier one rather than adding a
                    ' second.
                    Me.AssignmentParams("@param_BillNumber") = Value
                End If
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BillDate() As Date
        Get
            If Not IsAffected Then
                Return m_BillDate
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw New ExpressionFoundException("BillDate")
                Else
                    m_BillDate = Value
                    Me.DirtyFields("BillDate") = "BillDate"
                    Me.AssignmentParams("@param_BillDate") = Value
                End If
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BillSeries() As String
        Get
            If Not IsAffected Then
                Return m_BillSeries
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillSeries") Then
                    Throw New ExpressionFoundException("BillSeries")
                Else
                    m_BillSeries = Value
                    Me.DirtyFields("BillSeries") = "BillSeries"
                    Me.AssignmentParams("@param_BillSeries") = Value
                End If
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return m_BNumber
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    m_BNumber = Value
                    Me.DirtyFields("BNumber") = "BNumber"
                    Me.AssignmentParams("@param_BNumber") = Value
                End If
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property CreditDebitId() As Integer
        Get
            If Not IsAffected Then
                Return m_CreditDebitId
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreditDebitId") Then
                    Throw New ExpressionFoundException("CreditDebitId")
                Else
                    m_CreditDebitId = Value
                    Me.DirtyFields("CreditDebitId") = "CreditDebitId"
                    Me.AssignmentParams("@param_CreditDebitId") = Value
                End If
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property TransactionType() As String
        Get
            If Not IsAffected Then
                Return m_TransactionType
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionType") Then
                    Throw New ExpressionFoundException("TransactionType")
                Else
                    m_TransactionType = Value
                    Me.DirtyFields("TransactionType") = "TransactionType"
                    Me.AssignmentParams("@param_TransactionType") = Value
                End If
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as Double exactly as given; neither the setter nor the load step rounds it.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If Not IsAffected Then
                Return m_Amount
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                Else
                    m_Amount = Value
                    Me.DirtyFields("Amount") = "Amount"
                    Me.AssignmentParams("@param_Amount") = Value
                End If
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept separately from BillDate, and each is set and loaded on its own. Changing one leaves
    ''' the other untouched, and each marks only its own column dirty.
    ''' </summary>
    Public Property BillTime() As Date
        Get
            If Not IsAffected Then
                Return m_BillTime
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw New ExpressionFoundException("BillTime")
                Else
                    m_BillTime = Value
                    Me.DirtyFields("BillTime") = "BillTime"
                    Me.AssignmentParams("@param_BillTime") = Value
                End If
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes a Byte, so callers holding a wider integer must convert it themselves. A
    ''' value above 255 fails at that conversion, before this code runs.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                    Me.AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentProformaSalesCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after the base constructor has returned. The table name is a fixed
    ''' literal, unlike the WHERE text that the other constructor and DeleteAll accept.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ProformaSalesCreditDebitInfo"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base unchanged. IsLockRequired
    ''' defaults to False and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProformaSalesCreditDebitInfo"
    End Sub

    ''' <summary>
    ''' Overridable, so a subclass can extend the load. Each column is looked up by name with
    ''' GetOrdinal, so the column order in the reader does not matter, but every named column must
    ''' be present.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' NULL columns are skipped rather than cleared, so a reused instance keeps its
            ' previous value for them. CInt rounds half to even, so a stored 2.5 becomes 2 and 3.5
            ' becomes 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then m_BillNumber = CInt(Reader.GetValue(Reader.GetOrdinal("BillNumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then m_BillDate = CDate(Reader.GetValue(Reader.GetOrdinal("BillDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillSeries")) Then m_BillSeries = CStr(Reader.GetValue(Reader.GetOrdinal("BillSeries")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CStr(Reader.GetValue(Reader.GetOrdinal("BNumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) Then m_CreditDebitId = CInt(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionType")) Then m_TransactionType = CStr(Reader.GetValue(Reader.GetOrdinal("TransactionType")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Amount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then m_BillTime = CDate(Reader.GetValue(Reader.GetOrdinal("BillTime")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            ' A stored value outside 0 to 255 makes CByte throw OverflowException. The general
            ' handler below catches it, closes the reader and rethrows.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
        Catch IndexOutOfRange As IndexOutOfRangeException
            ' The reader is closed before the exception leaves, so a failed load does not leave it
            ' open for the caller.
            Reader.Close()
            Throw New ApplicationException("The Field " + IndexOutOfRange.Message + " does not exist in table " + Table)
        Catch Exception As Exception
            ' Any other failure, such as a cast or overflow error, also closes the reader before
            ' being passed on.
            Reader.Close()
            Throw Exception
        End Try
    End Sub

    ''' <summary>
    ''' With no condition this removes every row in the table. It returns the count that
    ''' ExecuteNonQuery reports.
    ''' </summary>
    Public Overloads Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim CommandString As String
        Dim Result As Integer
        Try
            CommandString = "DELETE FROM ProformaSalesCreditDebitInfo"
            With Cmd
                ' The caller's command object has its Connection, CommandText and Transaction
                ' overwritten and is left set up for this DELETE afterwards. Passing Nothing for
                ' Trans runs the statement outside any transaction.
                .Connection = Con
                .CommandText = CommandString
                .Transaction = Trans
                Result = .ExecuteNonQuery
            End With
            Return Result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Condition is appended verbatim after WHERE. For example, "BillNumber = 5" produces "DELETE
    ''' FROM ProformaSalesCreditDebitInfo WHERE BillNumber = 5". An empty condition leaves a
    ''' dangling WHERE that the database rejects.
    ''' </summary>
    Public Overloads Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim CommandString As String
        Dim Result As Integer
        Try
            CommandString = "DELETE FROM ProformaSalesCreditDebitInfo WHERE " & Condition
            With Cmd
                .Connection = Con
                .CommandText = CommandString
                .Transaction = Trans
                Result = .ExecuteNonQuery
            End With
            Return Result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class

''' <summary>
''' Same structure as the class above, for PurchaseBasedRateMaster. Here the property guards throw
''' NoCurrentPurchaseBasedRateMasterException.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPurchaseBasedRateMaster
    Inherits GenericWrapper

    ''' <summary>
    ''' Filled by SetFieldValuesToFieldMembers and by the setters. NULL columns leave the type
    ''' defaults of 0, 0.0, Date.MinValue and Nothing on a fresh instance.
    ''' </summary>
    Private m_RateCode As Integer
    Private m_ProductCode As Integer
    Private m_Rate As Double
    Private m_GrnDate As Date
    Private m_Transno As String

    Public Property RateCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RateCode
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RateCode") Then
                    Throw New ExpressionFoundException("RateCode")
                Else
                    m_RateCode = Value
                    Me.DirtyFields("RateCode") = "RateCode"
                    Me.AssignmentParams("@param_RateCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    Me.DirtyFields("ProductCode") = "ProductCode"
                    Me.AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Double is stored unrounded, and the load step uses CDbl, so decimal column values become
    ''' the nearest Double.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Not IsAffected Then
                Return m_Rate
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    m_Rate = Value
                    Me.DirtyFields("Rate") = "Rate"
                    Me.AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The full Date value is stored as given, including any time part.
    ''' </summary>
    Public Property GrnDate() As Date
        Get
            If Not IsAffected Then
                Return m_GrnDate
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrnDate") Then
                    Throw New ExpressionFoundException("GrnDate")
                Else
                    m_GrnDate = Value
                    Me.DirtyFields("GrnDate") = "GrnDate"
                    Me.AssignmentParams("@param_GrnDate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String field may hold Nothing, either when the column was NULL at load or when the caller
    ''' assigns Nothing.
    ''' </summary>
    Public Property Transno() As String
        Get
            If Not IsAffected Then
                Return m_Transno
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Transno") Then
                    Throw New ExpressionFoundException("Transno")
                Else
                    m_Transno = Value
                    Me.DirtyFields("Transno") = "Transno"
                    Me.AssignmentParams("@param_Transno") = Value
                End If
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The connection and optional transaction go to the base first, and then the table name is
    ''' set.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "PurchaseBasedRateMaster"
    End Sub

    ''' <summary>
    ''' The condition and lock flag are forwarded unchanged. Table is set only after the base
    ''' constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PurchaseBasedRateMaster"
    End Sub

    ''' <summary>
    ''' Reads the five columns by name, so their order in the reader is irrelevant. A subclass may
    ''' override it to read extra columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' NULL values are skipped, so the field keeps whatever it held before. The CInt
            ' conversion of a fractional value rounds half to even, so 7.5 becomes 8.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateCode")) Then m_RateCode = CInt(Reader.GetValue(Reader.GetOrdinal("RateCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then m_Rate = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then m_GrnDate = CDate(Reader.GetValue(Reader.GetOrdinal("GrnDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transno")) Then m_Transno = CStr(Reader.GetValue(Reader.GetOrdinal("Transno")))
        Catch IndexOutOfRange As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + IndexOutOfRange.Message + " does not exist in table " + Table)
        Catch Exception As Exception
            Reader.Close()
            Throw Exception
        End Try
    End Sub

End Class
