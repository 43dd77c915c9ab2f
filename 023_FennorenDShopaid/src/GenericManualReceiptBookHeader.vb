
''' <summary>
''' Holds one row of the ManualReceiptBookHeader table in the same shape as the detail class: a
''' private field per column, properties that guard and record every write, two protected
''' constructors that name the table, and a loader that fills the fields from a data reader. Reads
''' and writes both throw NoCurrentManualReceiptBookHeaderException once the base class's IsAffected
''' flag is true. A write to a column that already has an ExpressionParams entry throws
''' ExpressionFoundException. Accepted writes update the field, DirtyFields and AssignmentParams
''' together, while SetFieldValuesToFieldMembers writes only the fields. BookID appears here as in
''' the detail table, but nothing in this class links the two.
''' </summary>
<Serializable()>
Public MustInherit Class GenericManualReceiptBookHeader

    Inherits GenericWrapper


    ''' <summary>
    ''' Backing fields for the fourteen columns. Each starts at its type's default and changes only
    ''' through its setter or the reader loader.
    ''' </summary>
    Private m_BookID As Integer
    Private m_Book As String
    Private m_SalesRepCode As Integer
    Private m_Series As String
    ''' <summary>
    ''' StartingNo and EndingNo are stored independently; no code in this class compares one with
    ''' the other.
    ''' </summary>
    Private m_StartingNo As Integer
    Private m_EndingNo As Integer
    Private m_CreatedByUser As String
    Private m_CreationDate As Date
    ''' <summary>
    ''' The lowercase b in ModifiedbyUser is repeated in the property name, the DirtyFields key, the
    ''' parameter key and the loader's column lookup, so renaming it means changing all four
    ''' together.
    ''' </summary>
    Private m_ModifiedbyUser As String
    Private m_ModifiedDate As Date
    ''' <summary>
    ''' Status and TransactionValidity are Byte to match TinyInt columns, which limits each to 0
    ''' through 255.
    ''' </summary>
    Private m_Status As Byte
    Private m_TransactionValidity As Byte
    Private m_DeletedByUser As String
    Private m_DeletedDate As Date


#Region "Public Properties for manipulation of underlying database fields"

    'Underlying database field: BookID
    'Underlying database field type:Int/Integer
    Public Property BookID() As Integer
        Get
            ' Every getter in this class follows the same rule: once IsAffected is true the stored
            ' value cannot be reached, and the exception is thrown instead.
            If Not Me.IsAffected Then
                Return m_BookID
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected test runs first, so an affected object raises
            ' NoCurrentManualReceiptBookHeaderException rather than ExpressionFoundException, even
            ' when an expression is also pending.
            If Not Me.IsAffected Then
                ' The key is the column name with an "@param_" prefix, the same key
                ' AssignmentParams uses below. Because of this, a plain value cannot be recorded
                ' through this setter for a column that already has an expression.
                If Me.ExpressionParams.ContainsKey("@param_BookID") Then
                    Throw New ExpressionFoundException("BookID")
                Else
                    m_BookID = Value
                    ' DirtyFields uses the column name as both key and value, so repeated writes
                    ' keep one entry per column instead of adding duplicates.
                    Me.DirtyFields("BookID") = "BookID"
                    Me.AssignmentParams("@param_BookID") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: Book
    'Underlying database field type:VarChar/String
    Public Property Book() As String
        Get
            If Not Me.IsAffected Then
                Return m_Book
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Book") Then
                    Throw New ExpressionFoundException("Book")
                Else
                    ' Book is stored as given, Nothing included; no trimming or length check is
                    ' made before it is recorded.
                    m_Book = Value
                    Me.DirtyFields("Book") = "Book"
                    Me.AssignmentParams("@param_Book") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: SalesRepCode
    'Underlying database field type:Int/Integer
    Public Property SalesRepCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SalesRepCode
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalesRepCode") Then
                    Throw New ExpressionFoundException("SalesRepCode")
                Else
                    ' Any Integer is accepted; the setter checks only the object state and the
                    ' expression conflict, not the value itself.
                    m_SalesRepCode = Value
                    Me.DirtyFields("SalesRepCode") = "SalesRepCode"
                    Me.AssignmentParams("@param_SalesRepCode") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: Series
    'Underlying database field type:VarChar/String
    Public Property Series() As String
        Get
            If Not Me.IsAffected Then
                Return m_Series
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Series") Then
                    Throw New ExpressionFoundException("Series")
                Else
                    ' Series is recorded the same way as Book, under the key "Series" in
                    ' DirtyFields and "@param_Series" in AssignmentParams.
                    m_Series = Value
                    Me.DirtyFields("Series") = "Series"
                    Me.AssignmentParams("@param_Series") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: StartingNo
    'Underlying database field type:Int/Integer
    Public Property StartingNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_StartingNo
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_StartingNo") Then
                    Throw New ExpressionFoundException("StartingNo")
                Else
                    ' Example: setting StartingNo to 1 and then to 51 leaves m_StartingNo at 51,
                    ' one DirtyFields entry "StartingNo", and 51 under "@param_StartingNo". The
                    ' earlier 1 is not kept anywhere.
                    m_StartingNo = Value
                    Me.DirtyFields("StartingNo") = "StartingNo"
                    Me.AssignmentParams("@param_StartingNo") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: EndingNo
    'Underlying database field type:Int/Integer
    Public Property EndingNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_EndingNo
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_EndingNo") Then
                    Throw New ExpressionFoundException("EndingNo")
                Else
                    ' With StartingNo set to 1 and EndingNo set to 50, AssignmentParams holds two
                    ' separate entries, "@param_StartingNo" = 1 and "@param_EndingNo" = 50, and
                    ' DirtyFields holds both column names.
                    m_EndingNo = Value
                    Me.DirtyFields("EndingNo") = "EndingNo"
                    Me.AssignmentParams("@param_EndingNo") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: CreatedByUser
    'Underlying database field type:VarChar/String
    Public Property CreatedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    m_CreatedByUser = Value
                    Me.DirtyFields("CreatedByUser") = "CreatedByUser"
                    Me.AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: CreationDate
    'Underlying database field type:DateTime/Date
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    ' A Date cannot be Nothing in the database sense. To leave the column out, a
                    ' caller simply doesn't assign it, since only assigned columns appear in
                    ' DirtyFields.
                    m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: ModifiedbyUser
    'Underlying database field type:VarChar/String
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    ' The setter's keys use the same lowercase b as the field, so code that looks
                    ' up "ModifiedByUser" with a capital B must agree with how those collections
                    ' compare keys.
                    m_ModifiedbyUser = Value
                    Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    Me.AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: ModifiedDate
    'Underlying database field type:DateTime/Date
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: Status
    'Underlying database field type:TinyInt/Byte
    Public Property Status() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                Else
                    m_Status = Value
                    Me.DirtyFields("Status") = "Status"
                    Me.AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: TransactionValidity
    'Underlying database field type:TinyInt/Byte
    Public Property TransactionValidity() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    ' TransactionValidity is recorded like Status; no range narrower than Byte is
                    ' enforced.
                    m_TransactionValidity = Value
                    Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: DeletedByUser
    'Underlying database field type:VarChar/String
    Public Property DeletedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_DeletedByUser
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DeletedByUser") Then
                    Throw New ExpressionFoundException("DeletedByUser")
                Else
                    ' DeletedByUser and DeletedDate are set independently; writing either one does
                    ' not touch the other or Status.
                    m_DeletedByUser = Value
                    Me.DirtyFields("DeletedByUser") = "DeletedByUser"
                    Me.AssignmentParams("@param_DeletedByUser") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

    'Underlying database field: DeletedDate
    'Underlying database field type:DateTime/Date
    Public Property DeletedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_DeletedDate
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DeletedDate") Then
                    Throw New ExpressionFoundException("DeletedDate")
                Else
                    m_DeletedDate = Value
                    Me.DirtyFields("DeletedDate") = "DeletedDate"
                    Me.AssignmentParams("@param_DeletedDate") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookHeaderException
            End If
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Names the table for a wrapper created without a condition; the transaction defaults to
    ''' Nothing.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Table is set after MyBase.New because Visual Basic requires the base call first; the
        ' name must agree with the columns the loader reads.
        Me.Table = "ManualReceiptBookHeader"

    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go to the base untouched; this class does not read either one.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        'Initialize the Condition string
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' set table name.
        Me.Table = "ManualReceiptBookHeader"

    End Sub

    ''' <summary>
    ''' Fills all fourteen fields from the reader's current row, in declaration order. Direct field
    ''' writes bypass the setters, so this method adds nothing to DirtyFields or AssignmentParams,
    ''' and loading proceeds whatever IsAffected holds.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try

            ' Each column is looked up by name twice, once for the NULL test and once for the
            ' read. A missing column throws at the first lookup; a NULL one leaves the field with
            ' its earlier value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BookID")) Then
                ' The Object from GetValue is converted implicitly to Integer, and a value that
                ' cannot convert raises InvalidCastException.
                Me.m_BookID = Reader.GetValue(Reader.GetOrdinal("BookID"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Book")) Then
                Me.m_Book = Reader.GetValue(Reader.GetOrdinal("Book"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCode")) Then
                Me.m_SalesRepCode = Reader.GetValue(Reader.GetOrdinal("SalesRepCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then
                Me.m_Series = Reader.GetValue(Reader.GetOrdinal("Series"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("StartingNo")) Then
                ' A NULL StartingNo or EndingNo leaves 0 on a new object, which looks the same
                ' afterwards as a stored 0.
                Me.m_StartingNo = Reader.GetValue(Reader.GetOrdinal("StartingNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("EndingNo")) Then
                Me.m_EndingNo = Reader.GetValue(Reader.GetOrdinal("EndingNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                Me.m_CreatedByUser = Reader.GetValue(Reader.GetOrdinal("CreatedByUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If

            ' A NULL Status likewise leaves m_Status at 0 on a new object, indistinguishable from
            ' a stored 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                Me.m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                Me.m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedByUser")) Then
                Me.m_DeletedByUser = Reader.GetValue(Reader.GetOrdinal("DeletedByUser"))
            End If

            ' When DeletedDate is NULL on a new object the field stays at Date's minimum value, so
            ' a NULL and that value look the same after loading.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedDate")) Then
                Me.m_DeletedDate = Reader.GetValue(Reader.GetOrdinal("DeletedDate"))
            End If

        Catch ex As Exception

            ' Any failure propagates to the caller. Columns read before it keep their new values,
            ' so the object may be left partly loaded.
            Throw ex

        End Try

    End Sub

End Class
