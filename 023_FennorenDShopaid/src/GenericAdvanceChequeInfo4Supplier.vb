<Serializable()> _
Public MustInherit Class GenericAdvanceChequeInfo4Supplier
Inherits Fennoren.GenericWrapper
#Region "Private member fields"

    ''' <summary>
    ''' Each backing field keeps the value most recently set or loaded. A new instance starts at
    ''' type defaults: 0, Nothing, False, or Date's default of midnight 1 January 0001. A NULL
    ''' column seen by SetFieldValuesToFieldMembers leaves whatever value the field already had.
    ''' </summary>
    Dim m_Id As Integer
    Dim m_SupplierCode As String
    Dim m_OurBankCode As Integer
    ''' <summary>
    ''' Held as a String rather than a number, so a value read from a text column keeps its exact
    ''' characters, including leading zeros such as "000123".
    ''' </summary>
    Dim m_ChequeNo As String
    Dim m_ChequeDate As Date
    Dim m_ChequeAmount As Double
    Dim m_IssuedDate As Date
    ''' <summary>
    ''' Byte limits the stored code to 0 through 255. A larger column value, such as 300, fails the
    ''' conversion in SetFieldValuesToFieldMembers with an OverflowException instead of being
    ''' truncated.
    ''' </summary>
    Dim m_PaymentMode As Byte
    Dim m_LastModifiedDate As Date
    Dim m_LastModifiedUser As String
    ''' <summary>
    ''' Loaded through CType to Boolean, so a numeric column maps 0 to False and any other number,
    ''' such as 2, to True.
    ''' </summary>
    Dim m_TransactionValidity As Boolean
    Dim m_Status As Byte
    Dim m_CreatedDate As Date
    Dim m_CreatedUser As String
    Dim m_ShiftNumber As Integer
    Dim m_ShiftDate As Date
#End Region

#Region "Public properties"
    ''' <summary>
    ''' All properties in this class share this shape. The IsAffected test comes first, so while
    ''' that flag is set a caller gets NoCurrentAdvanceChequeInfo4SupplierException even when the
    ''' key is also in ExpressionParams. Only after that does the setter refuse a column that
    ''' already has an expression entry, so one parameter key never carries both an expression and a
    ''' literal value.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If Not IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The key check uses the "@param_" prefixed name, while DirtyFields uses the bare
                ' name. Renaming a property means changing all four string literals together, or
                ' the lookups stop matching each other.
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New Fennoren.ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    DirtyFields("Id") = "Id"
                    ' After Id = 42, DirtyFields("Id") holds "Id" and
                    ' AssignmentParams("@param_Id") holds 42. A second assignment writes to the
                    ' same two keys again.
                    AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing is accepted. The field and the AssignmentParams entry both become Nothing, and no
    ''' length or format check is made.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New Fennoren.ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    Public Property OurBankCode() As Integer
        Get
            If Not IsAffected Then
                Return m_OurBankCode
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OurBankCode") Then
                    Throw New Fennoren.ExpressionFoundException("OurBankCode")
                Else
                    m_OurBankCode = Value
                    DirtyFields("OurBankCode") = "OurBankCode"
                    AssignmentParams("@param_OurBankCode") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    Public Property ChequeNo() As String
        Get
            If Not IsAffected Then
                Return m_ChequeNo
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeNo") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeNo")
                Else
                    m_ChequeNo = Value
                    DirtyFields("ChequeNo") = "ChequeNo"
                    AssignmentParams("@param_ChequeNo") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check is made: any Date is stored and queued exactly as given, including the
    ''' default 1 January 0001.
    ''' </summary>
    Public Property ChequeDate() As Date
        Get
            If Not IsAffected Then
                Return m_ChequeDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeDate") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeDate")
                Else
                    m_ChequeDate = Value
                    DirtyFields("ChequeDate") = "ChequeDate"
                    AssignmentParams("@param_ChequeDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Zero or negative amounts are stored as given. The only checks are the IsAffected flag and
    ''' the expression key.
    ''' </summary>
    Public Property ChequeAmount() As Double
        Get
            If Not IsAffected Then
                Return m_ChequeAmount
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeAmount") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeAmount")
                Else
                    m_ChequeAmount = Value
                    DirtyFields("ChequeAmount") = "ChequeAmount"
                    AssignmentParams("@param_ChequeAmount") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    Public Property IssuedDate() As Date
        Get
            If Not IsAffected Then
                Return m_IssuedDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuedDate") Then
                    Throw New Fennoren.ExpressionFoundException("IssuedDate")
                Else
                    m_IssuedDate = Value
                    DirtyFields("IssuedDate") = "IssuedDate"
                    AssignmentParams("@param_IssuedDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The parameter is a Byte, so an Integer argument such as 300 never reaches this body:
    ''' converting it to Byte fails at the call.
    ''' </summary>
    Public Property PaymentMode() As Byte
        Get
            If Not IsAffected Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then
                    Throw New Fennoren.ExpressionFoundException("PaymentMode")
                Else
                    m_PaymentMode = Value
                    DirtyFields("PaymentMode") = "PaymentMode"
                    AssignmentParams("@param_PaymentMode") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing shown here fills LastModifiedDate or LastModifiedUser automatically. They change
    ''' only when a caller assigns them or a row is loaded.
    ''' </summary>
    Public Property LastModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastModifiedDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("LastModifiedDate")
                Else
                    m_LastModifiedDate = Value
                    DirtyFields("LastModifiedDate") = "LastModifiedDate"
                    AssignmentParams("@param_LastModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    Public Property LastModifiedUser() As String
        Get
            If Not IsAffected Then
                Return m_LastModifiedUser
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw New Fennoren.ExpressionFoundException("LastModifiedUser")
                Else
                    m_LastModifiedUser = Value
                    DirtyFields("LastModifiedUser") = "LastModifiedUser"
                    AssignmentParams("@param_LastModifiedUser") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New Fennoren.ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    Public Property Status() As Byte
        Get
            If Not IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New Fennoren.ExpressionFoundException("Status")
                Else
                    m_Status = Value
                    DirtyFields("Status") = "Status"
                    AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreatedDate and CreatedUser stay writable after creation; no code here makes them read-only
    ''' once loaded.
    ''' </summary>
    Public Property CreatedDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreatedDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedDate")
                Else
                    m_CreatedDate = Value
                    DirtyFields("CreatedDate") = "CreatedDate"
                    AssignmentParams("@param_CreatedDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    Public Property CreatedUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedUser
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedUser")
                Else
                    m_CreatedUser = Value
                    DirtyFields("CreatedUser") = "CreatedUser"
                    AssignmentParams("@param_CreatedUser") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ShiftNumber and ShiftDate are set independently; nothing here checks that they belong
    ''' together.
    ''' </summary>
    Public Property ShiftNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ShiftNumber
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShiftNumber") Then
                    Throw New Fennoren.ExpressionFoundException("ShiftNumber")
                Else
                    m_ShiftNumber = Value
                    DirtyFields("ShiftNumber") = "ShiftNumber"
                    AssignmentParams("@param_ShiftNumber") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
    Public Property ShiftDate() As Date
        Get
            If Not IsAffected Then
                Return m_ShiftDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShiftDate") Then
                    Throw New Fennoren.ExpressionFoundException("ShiftDate")
                Else
                    m_ShiftDate = Value
                    DirtyFields("ShiftDate") = "ShiftDate"
                    AssignmentParams("@param_ShiftDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4SupplierException
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Builds an instance without reading any row. Table is assigned only after MyBase.New returns,
    ''' so anything the base constructor does runs before Table holds "AdvanceChequeInfo4Supplier".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "AdvanceChequeInfo4Supplier"
    End Sub
    ''' <summary>
    ''' Passes Condition, Transaction and IsLockRequired straight to the base constructor, which
    ''' decides what they select or lock. Table is assigned after the base call here too.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "AdvanceChequeInfo4Supplier"
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Copies the reader's current row into the backing fields by column name. Column order in the
    ''' query does not matter, but all sixteen names must be present. The reader must already sit on
    ''' a row, because this method never calls Read. Fields are written directly rather than through
    ''' the properties. So a load neither trips the IsAffected or expression checks nor adds to
    ''' DirtyFields or AssignmentParams. An override that still wants these fields filled must call
    ''' the base version.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal runs twice per column, once for the NULL test and once for the read. A
            ' NULL keeps the previous value, so an instance reused for a new row keeps an old Id
            ' of 7 when the new row's Id is NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' CType from Object follows Visual Basic conversion rules. A Decimal 6.5 becomes 6
                ' and 7.5 becomes 8, because halves round to the even number.
                m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' A non-text column is converted to its string form, so a numeric 1001 becomes
                ' "1001".
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OurBankCode")) Then
                m_OurBankCode = CType(Reader.GetValue(Reader.GetOrdinal("OurBankCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then
                m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then
                m_ChequeDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then
                m_ChequeAmount = CType(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedDate")) Then
                m_IssuedDate = CType(Reader.GetValue(Reader.GetOrdinal("IssuedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
                ' A value above 255 raises OverflowException here, which the general Catch below
                ' handles.
                m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then
                m_LastModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
                m_LastModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then
                m_CreatedDate = CType(Reader.GetValue(Reader.GetOrdinal("CreatedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then
                m_CreatedUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) Then
                m_ShiftNumber = CType(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftDate")) Then
                m_ShiftDate = CType(Reader.GetValue(Reader.GetOrdinal("ShiftDate")), Date)
            End If
        Catch eI As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column name the reader lacks. The
            ' reader is closed before the ApplicationException naming Table is raised. Columns
            ' read before the missing one have already overwritten their fields.
            Reader.Close()
            Throw New ApplicationException("The Field " & eI.Message & " does not exist in table " & Me.Table)
        Catch e As Exception
            ' Any other failure, such as an InvalidCastException from CType or the Byte overflow
            ' above, also closes the reader before the exception leaves the method.
            Reader.Close()
            Throw e
        End Try
    End Sub
#End Region

End Class
