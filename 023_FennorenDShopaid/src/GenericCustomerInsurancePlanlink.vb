' Base of 025's CustomerInsurancePlanlink, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the CustomerInsurancePlanlink table.

<Serializable()> _
Public MustInherit Class GenericCustomerInsurancePlanlink
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Copies one row into the m_ members by column name, so the order of columns in the result set
    ''' does not matter, but all ten names must be present. A NULL column is skipped and its member
    ''' keeps what it held, which on a fresh object is 0, Nothing, False or DateTime.MinValue. The
    ''' members are written directly, so a load marks nothing in DirtyFields or AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each ordinal is looked up once and then used for both the NULL test and the read of
            ' that column.
            Dim FieldOrdinal As Integer
            FieldOrdinal = Reader.GetOrdinal("CustomerCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType to Integer converts whatever the provider returns. A decimal 7.5 rounds to
                ' 8 (to even), text "42" parses to 42, and a value outside the Integer range
                ' throws OverflowException.
                Me.m_CustomerCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("Plancode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Plancode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("PolicyNo")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType to String turns a numeric column into text, so a PolicyNo stored as 1001
                ' arrives as "1001".
                Me.m_PolicyNo = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("PolicyStartDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A text column is parsed with the current culture, so the same string can load as
                ' a different date on a machine with other regional settings.
                Me.m_PolicyStartDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("PolicyEndDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_PolicyEndDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("IsActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A numeric column converts 0 to False and any other number to True. Text must
                ' read "True" or "False" or the cast throws.
                Me.m_IsActive = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreatedbyUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreatedbyUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreationDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreationDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedbyUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedbyUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the exception leaves, so a caller that catches it cannot
            ' go on reading rows from that reader.
            Reader.Close()
            ' GetOrdinal raises IndexOutOfRangeException for a name that is not in the result set.
            ' It is reported as an ApplicationException whose text embeds the original message and
            ' the current value of Table.
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Any other failure, such as an invalid cast or an overflow from a conversion, also
            ' closes the reader and rethrows the same exception object. Members set before the
            ' failure keep their new values.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' These are the backing members for the ten column properties. SetFieldValuesToFieldMembers
    ''' fills them from a reader and the setters fill them from callers. They are read only through
    ''' the getters, which refuse while IsAffected is true.
    ''' </summary>
    Private m_CustomerCode As Integer
    Private m_Plancode As Integer
    Private m_PolicyNo As String
    Private m_PolicyStartDate As DateTime
    Private m_PolicyEndDate As DateTime
    Private m_IsActive As Boolean
    Private m_CreatedbyUser As String
    Private m_CreationDate As DateTime
    Private m_ModifiedbyUser As String
    Private m_ModifiedDate As DateTime

    ''' <summary>
    ''' The table name is assigned after the base constructor returns. Both constructors set the
    ''' same name, so a rename must change both.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CustomerInsurancePlanlink"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base unchanged, and what they select or
    ''' lock is decided there.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CustomerInsurancePlanlink"
    End Sub

    ''' <summary>
    ''' Every property below has this shape. The getter throws
    ''' NoCurrentCustomerInsurancePlanlinkException while IsAffected is true instead of returning
    ''' the member. The setter checks IsAffected and then the expression guard, both before anything
    ''' is changed.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                CustomerCode = Me.m_CustomerCode
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' A column already bound to an expression under "@param_CustomerCode" cannot also
                ' take a plain value. The refusal comes before the member, DirtyFields or
                ' AssignmentParams change.
                If (Me.ExpressionParams.ContainsKey("@param_CustomerCode")) Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    Me.m_CustomerCode = Value
                    ' DirtyFields is keyed by the column name and AssignmentParams by "@param_"
                    ' plus that name. Both spellings must match the key tested in
                    ' ExpressionParams, or the guard stops applying to this column.
                    Me.DirtyFields("CustomerCode") = ("CustomerCode")
                    ' The value is both queued and kept in the member, so the getter returns it at
                    ' once: after setting 5, CustomerCode reads 5.
                    Me.AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Set
    End Property

    Public Property Plancode() As Integer
        Get
            If (Not Me.IsAffected) Then
                Plancode = Me.m_Plancode
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Plancode")) Then
                    Throw New ExpressionFoundException("Plancode")
                Else
                    Me.m_Plancode = Value
                    Me.DirtyFields("Plancode") = ("Plancode")
                    Me.AssignmentParams("@param_Plancode") = Value
                End If
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Set
    End Property

    Public Property PolicyNo() As String
        Get
            If (Not Me.IsAffected) Then
                PolicyNo = Me.m_PolicyNo
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_PolicyNo")) Then
                    Throw New ExpressionFoundException("PolicyNo")
                Else
                    ' Nothing is accepted and is queued as Nothing in AssignmentParams. No length
                    ' or format check is made.
                    Me.m_PolicyNo = Value
                    Me.DirtyFields("PolicyNo") = ("PolicyNo")
                    Me.AssignmentParams("@param_PolicyNo") = Value
                End If
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Set
    End Property

    Public Property PolicyStartDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                PolicyStartDate = Me.m_PolicyStartDate
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_PolicyStartDate")) Then
                    Throw New ExpressionFoundException("PolicyStartDate")
                Else
                    ' No order is enforced between PolicyStartDate and PolicyEndDate, so an end
                    ' before the start is stored as given.
                    Me.m_PolicyStartDate = Value
                    Me.DirtyFields("PolicyStartDate") = ("PolicyStartDate")
                    Me.AssignmentParams("@param_PolicyStartDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Set
    End Property

    Public Property PolicyEndDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                PolicyEndDate = Me.m_PolicyEndDate
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_PolicyEndDate")) Then
                    Throw New ExpressionFoundException("PolicyEndDate")
                Else
                    Me.m_PolicyEndDate = Value
                    Me.DirtyFields("PolicyEndDate") = ("PolicyEndDate")
                    Me.AssignmentParams("@param_PolicyEndDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                IsActive = Me.m_IsActive
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IsActive")) Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    Me.m_IsActive = Value
                    Me.DirtyFields("IsActive") = ("IsActive")
                    Me.AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedbyUser = Me.m_CreatedbyUser
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    Me.m_CreatedbyUser = Value
                    Me.DirtyFields("CreatedbyUser") = ("CreatedbyUser")
                    Me.AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreationDate = Me.m_CreationDate
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    ' CreationDate and the other audit columns are set like any other column, and
                    ' nothing in this class fills them on its own.
                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = ("CreationDate")
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                ModifiedbyUser = Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    Me.m_ModifiedbyUser = Value
                    Me.DirtyFields("ModifiedbyUser") = ("ModifiedbyUser")
                    Me.AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ModifiedDate = Me.m_ModifiedDate
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    ' Setting the same column again overwrites the member and writes the same
                    ' AssignmentParams key again, so the getter shows the last value assigned.
                    Me.m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = ("ModifiedDate")
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentCustomerInsurancePlanlinkException
            End If
        End Set
    End Property

End Class
