''' <summary>
''' Holds one row of the ManualReceiptBookDetail table as private fields behind guarded properties,
''' on top of the GenericWrapper base it inherits from. Values come in through
''' SetFieldValuesToFieldMembers, which copies columns from a data reader straight into the fields.
''' Values go out through the property setters, which record each change in the base class's
''' DirtyFields and AssignmentParams collections. Every getter and setter first checks IsAffected
''' and throws NoCurrentManualReceiptBookDetailException when it is true, and a setter also refuses
''' a column that already has an entry in ExpressionParams. A derived class must call one of the two
''' protected constructors, each of which names the table after the base constructor has run.
''' </summary>
<Serializable()>
Public MustInherit Class GenericManualReceiptBookDetail

    Inherits GenericWrapper


    ''' <summary>
    ''' Backing fields, one per column; until the loader or a setter writes them they hold their
    ''' type's default value: 0 for numbers, Nothing for strings and Date's minimum value for dates.
    ''' </summary>
    Private m_BookID As Integer
    Private m_ManualNo As String
    Private m_ReceiptNo As String
    Private m_ReceiptDate As Date
    ''' <summary>
    ''' Byte mirrors the TinyInt column, so this field can only hold 0 through 255.
    ''' </summary>
    Private m_Status As Byte
    Private m_Remarks As String
    Private m_ModifiedByUser As String
    Private m_ModifiedDate As Date


#Region "Public Properties for manipulation of underlying database fields"

    'Underlying database field: BookID
    'Underlying database field type:Int/Integer
    Public Property BookID() As Integer
        Get
            ' Reads are blocked once IsAffected is true: the exception is thrown in place of the
            ' stored value, so no property can be read after that flag is set.
            If Not Me.IsAffected Then
                Return m_BookID
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected test comes before the expression test, so an affected object always
            ' reports NoCurrentManualReceiptBookDetailException, even when an expression is
            ' pending for this column.
            If Not Me.IsAffected Then
                ' A pending expression entry for this column wins over a plain value. The check
                ' runs before anything changes, so a rejected set leaves the field, DirtyFields
                ' and AssignmentParams exactly as they were.
                If Me.ExpressionParams.ContainsKey("@param_BookID") Then
                    Throw New ExpressionFoundException("BookID")
                Else
                    ' Example: setting BookID to 42 stores 42 here, puts the key "BookID" in
                    ' DirtyFields and 42 under "@param_BookID". Setting it again to 43 overwrites
                    ' both entries, leaving one of each.
                    m_BookID = Value
                    Me.DirtyFields("BookID") = "BookID"
                    ' The parameter key must match the one checked in ExpressionParams above, or
                    ' the conflict test would miss this column.
                    Me.AssignmentParams("@param_BookID") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Set
    End Property

    'Underlying database field: ManualNo
    'Underlying database field type:VarChar/String
    Public Property ManualNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_ManualNo
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ManualNo") Then
                    Throw New ExpressionFoundException("ManualNo")
                Else
                    ' Strings are stored as given, Nothing included; no length or content check is
                    ' made before the value is recorded.
                    m_ManualNo = Value
                    Me.DirtyFields("ManualNo") = "ManualNo"
                    Me.AssignmentParams("@param_ManualNo") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Set
    End Property

    'Underlying database field: ReceiptNo
    'Underlying database field type:VarChar/String
    Public Property ReceiptNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReceiptNo
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReceiptNo") Then
                    Throw New ExpressionFoundException("ReceiptNo")
                Else
                    m_ReceiptNo = Value
                    Me.DirtyFields("ReceiptNo") = "ReceiptNo"
                    Me.AssignmentParams("@param_ReceiptNo") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Set
    End Property

    'Underlying database field: ReceiptDate
    'Underlying database field type:DateTime/Date
    Public Property ReceiptDate() As Date
        Get
            If Not Me.IsAffected Then
                ' When the column was NULL at load time and no setter ran, this returns whatever
                ' the field held before, which is Date's minimum value on a new object.
                Return m_ReceiptDate
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReceiptDate") Then
                    Throw New ExpressionFoundException("ReceiptDate")
                Else
                    m_ReceiptDate = Value
                    Me.DirtyFields("ReceiptDate") = "ReceiptDate"
                    Me.AssignmentParams("@param_ReceiptDate") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookDetailException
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
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                Else
                    ' Values outside 0..255 never reach this point because the parameter is Byte;
                    ' any failed conversion happens at the call site instead.
                    m_Status = Value
                    Me.DirtyFields("Status") = "Status"
                    Me.AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Set
    End Property

    'Underlying database field: Remarks
    'Underlying database field type:VarChar/String
    Public Property Remarks() As String
        Get
            If Not Me.IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    Me.DirtyFields("Remarks") = "Remarks"
                    Me.AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Set
    End Property

    'Underlying database field: ModifiedByUser
    'Underlying database field type:VarChar/String
    Public Property ModifiedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = Value
                    Me.DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    Me.AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentManualReceiptBookDetailException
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
                Throw New NoCurrentManualReceiptBookDetailException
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
                Throw New NoCurrentManualReceiptBookDetailException
            End If
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Builds a wrapper without a condition, passing only the connection and the optional
    ''' transaction (Nothing by default) to the base.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Visual Basic requires MyBase.New to be the first statement, so Table is assigned only
        ' after the base constructor has returned. The name must agree with the columns the loader
        ' reads.
        Me.Table = "ManualReceiptBookDetail"

    End Sub

    ''' <summary>
    ''' The condition text and the lock flag go to the base unchanged; this class reads neither of
    ''' them.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        'Initialize the Condition string
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' set table name.
        Me.Table = "ManualReceiptBookDetail"

    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the backing fields, so the reader must already be
    ''' positioned on a row. It writes the fields directly, not through the properties. As a result,
    ''' loaded values are not entered in DirtyFields or AssignmentParams, and the IsAffected and
    ''' ExpressionParams checks do not apply. Overridable lets a derived class replace or extend the
    ''' load.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try

            ' GetOrdinal finds the column by name and throws if the result set lacks it, so the
            ' query must return all eight columns. A NULL column is skipped, and its field keeps
            ' its previous value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BookID")) Then
                ' GetValue returns Object, and the assignment relies on implicit conversion to the
                ' field's type; a value that cannot convert raises InvalidCastException.
                Me.m_BookID = Reader.GetValue(Reader.GetOrdinal("BookID"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ManualNo")) Then
                Me.m_ManualNo = Reader.GetValue(Reader.GetOrdinal("ManualNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptNo")) Then
                Me.m_ReceiptNo = Reader.GetValue(Reader.GetOrdinal("ReceiptNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptDate")) Then
                Me.m_ReceiptDate = Reader.GetValue(Reader.GetOrdinal("ReceiptDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                ' A TinyInt arrives as a Byte and converts directly into the Byte field.
                Me.m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                Me.m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                Me.m_ModifiedByUser = Reader.GetValue(Reader.GetOrdinal("ModifiedByUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If

        Catch ex As Exception

            ' Any exception from a lookup or conversion reaches the caller. Fields assigned before
            ' the failing column keep their new values, so the object can be left partly loaded.
            Throw ex

        End Try

    End Sub

End Class
