<Serializable()> _
Public MustInherit Class GenericCreditDebitNote
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing field for the Notenumber column. It is written by the setter or by
    ''' SetFieldValuesToFieldMembers, and holds 0 until either one runs.
    ''' </summary>
    Private m_Notenumber As Integer

    ''' <summary>
    ''' Every property below repeats this guard and bookkeeping, differing only in the column name,
    ''' the field and the type. A change to the pattern has to be made in each of them.
    ''' </summary>
    Public Property Notenumber() As Integer
        Get
            ' Reading is only allowed while IsAffected is false. In any other state the getter
            ' throws instead of returning the last loaded value.
            If Not (IsAffected) Then Return m_Notenumber
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                ' A column cannot take both an expression and a plain value through this setter.
                ' If the "@param_" key is already in ExpressionParams, the assignment is rejected
                ' before any state changes.
                If ExpressionParams.ContainsKey("@param_Notenumber") Then
                    Throw New ExpressionFoundException("Notenumber")
                Else
                    m_Notenumber = Value
                    ' The column name is used as both key and value, so setting the same property
                    ' twice leaves a single dirty entry.
                    DirtyFields("Notenumber") = "Notenumber"
                    ' Each assignment overwrites the queued parameter, so the last value wins. For
                    ' example, setting Notenumber to 5 and then 7 leaves one dirty entry and
                    ' "@param_Notenumber" holding 7.
                    AssignmentParams("@param_Notenumber") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as Byte, so only 0 to 255 can be stored. The setter's Byte parameter means the caller
    ''' must convert first, and an out-of-range number fails before this code runs.
    ''' </summary>
    Private m_SeriesTransId As Byte

    Public Property SeriesTransId() As Byte
        Get
            If Not (IsAffected) Then Return m_SeriesTransId
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As Byte)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = Value
                    DirtyFields("SeriesTransId") = "SeriesTransId"
                    AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    Private m_SeriesName As String

    Public Property SeriesName() As String
        Get
            If Not (IsAffected) Then Return m_SeriesName
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    Private m_TransNo As String

    Public Property TransNo() As String
        Get
            If Not (IsAffected) Then Return m_TransNo
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    DirtyFields("TransNo") = "TransNo"
                    AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An unset or NULL-loaded date stays at the Date default (Date.MinValue) rather than Nothing.
    ''' </summary>
    Private m_TransactionDate As Date

    Public Property TransactionDate() As Date
        Get
            If Not (IsAffected) Then Return m_TransactionDate
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransactionDate") Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    m_TransactionDate = Value
                    DirtyFields("TransactionDate") = "TransactionDate"
                    AssignmentParams("@param_TransactionDate") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    Private m_Type As Integer

    Public Property Type() As Integer
        Get
            If Not (IsAffected) Then Return m_Type
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Type") Then
                    Throw New ExpressionFoundException("Type")
                Else
                    m_Type = Value
                    DirtyFields("Type") = "Type"
                    AssignmentParams("@param_Type") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CustomerCode is an Integer while SupplierCode is a String. A NULL customer code therefore
    ''' reads as 0, but a NULL supplier code reads as Nothing.
    ''' </summary>
    Private m_CustomerCode As Integer

    Public Property CustomerCode() As Integer
        Get
            If Not (IsAffected) Then Return m_CustomerCode
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    Private m_SupplierCode As String

    Public Property SupplierCode() As String
        Get
            If Not (IsAffected) Then Return m_SupplierCode
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    Private m_Description As String

    Public Property Description() As String
        Get
            If Not (IsAffected) Then Return m_Description
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    m_Description = Value
                    DirtyFields("Description") = "Description"
                    AssignmentParams("@param_Description") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as Double. A decimal column value is converted by CType when loaded and may lose
    ''' precision beyond what Double can hold.
    ''' </summary>
    Private m_Amount As Double

    Public Property Amount() As Double
        Get
            If Not (IsAffected) Then Return m_Amount
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                Else
                    m_Amount = Value
                    DirtyFields("Amount") = "Amount"
                    AssignmentParams("@param_Amount") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    Private m_TransactionValidity As Integer

    Public Property TransactionValidity() As Integer
        Get
            If Not (IsAffected) Then Return m_TransactionValidity
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CancelledDate and CancelledTime are separate Date fields, each loaded from its own column.
    ''' Nothing here combines them.
    ''' </summary>
    Private m_CancelledDate As Date

    Public Property CancelledDate() As Date
        Get
            If Not (IsAffected) Then Return m_CancelledDate
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CancelledDate") Then
                    Throw New ExpressionFoundException("CancelledDate")
                Else
                    m_CancelledDate = Value
                    DirtyFields("CancelledDate") = "CancelledDate"
                    AssignmentParams("@param_CancelledDate") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    Private m_CancelledTime As Date

    Public Property CancelledTime() As Date
        Get
            If Not (IsAffected) Then Return m_CancelledTime
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CancelledTime") Then
                    Throw New ExpressionFoundException("CancelledTime")
                Else
                    m_CancelledTime = Value
                    DirtyFields("CancelledTime") = "CancelledTime"
                    AssignmentParams("@param_CancelledTime") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    Private m_CancelledUser As String

    Public Property CancelledUser() As String
        Get
            If Not (IsAffected) Then Return m_CancelledUser
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CancelledUser") Then
                    Throw New ExpressionFoundException("CancelledUser")
                Else
                    m_CancelledUser = Value
                    DirtyFields("CancelledUser") = "CancelledUser"
                    AssignmentParams("@param_CancelledUser") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property
    Private m_CancellationReason As String

    Public Property CancellationReason() As String
        Get
            If Not (IsAffected) Then Return m_CancellationReason
            Throw New NoCurrentCreditDebitNoteException
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CancellationReason") Then
                    Throw New ExpressionFoundException("CancellationReason")
                Else
                    m_CancellationReason = Value
                    DirtyFields("CancellationReason") = "CancellationReason"
                    AssignmentParams("@param_CancellationReason") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after the base constructor returns. Anything the base constructor
    ''' itself does runs before Table holds "CreditDebitNote".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CreditDebitNote"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged. This class
    ''' only adds the table name afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CreditDebitNote"
    End Sub

    ''' <summary>
    ''' Each column is looked up by name, so column order in the reader does not matter. A NULL
    ''' column leaves its field as it was, keeping either the type default or a value set earlier,
    ''' and no field loaded here is marked dirty or queued as a parameter.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Notenumber")) Then m_Notenumber = CType(Reader.GetValue(Reader.GetOrdinal("Notenumber")), Integer)
            ' CType converts the boxed column value to Byte. A stored value such as 300 raises
            ' OverflowException, which falls into the general Catch below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), Date)
            ' A column named Type is read like any other. Its value becomes the Integer m_Type.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Type")) Then m_Type = CType(Reader.GetValue(Reader.GetOrdinal("Type")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            ' A numeric column of another type, such as decimal, is converted to Double here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledTime")) Then m_CancelledTime = CType(Reader.GetValue(Reader.GetOrdinal("CancelledTime")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationReason")) Then m_CancellationReason = CType(Reader.GetValue(Reader.GetOrdinal("CancellationReason")), String)

        Catch Ex As IndexOutOfRangeException
            ' The reader is closed before the error is raised, so a caller catching either
            ' exception receives a reader that can no longer be read.
            Reader.Close()
            ' GetOrdinal throws IndexOutOfRangeException when a column name is not in the result
            ' set. The message is rebuilt from that exception's text plus the Table name.
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
        Catch E As Exception
            ' Any other failure, such as a conversion overflow or an invalid cast, also closes the
            ' reader and is then rethrown.
            Reader.Close()
            Throw E
        End Try
    End Sub
End Class
