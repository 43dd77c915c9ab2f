' Base of 025's CLP4Prod, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the CLP4Prod table.

<Serializable()> _
Public MustInherit Class GenericCLP4Prod
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Copies the current row of Reader into the private fields, one named column at a time in a
    ''' fixed order. The caller must already have moved Reader onto a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            ' GetOrdinal finds the column by name, so the column order in the SELECT does not
            ' matter. A missing name raises IndexOutOfRangeException, handled below, and any
            ' fields already assigned keep their new values.
            FieldOrdinal = Reader.GetOrdinal("CLPCode")
            ' A NULL column skips the assignment. On a fresh object the field keeps its default
            ' (0, False, Nothing); on a reused object it keeps the previous row's value.
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType from Object uses the Visual Basic runtime conversion, so a wider numeric
                ' column converts when it fits. When it does not fit, it raises OverflowException,
                ' which the general handler below catches.
                Me.m_CLPCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("ProductCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ProductCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CLPPercent")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A decimal column such as 12.50 becomes the Double 12.5 here.
                Me.m_CLPPercent = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("Value")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Value = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("IsActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The Boolean conversion turns a bit column directly into True or False, and any
                ' nonzero number into True.
                Me.m_IsActive = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreatedBy")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A NULL CreatedBy leaves Nothing in the field on a fresh object.
                Me.m_CreatedBy = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreatedOn")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A NULL date leaves the field at DateTime's default value.
                Me.m_CreatedOn = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedBy")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedBy = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedOn")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedOn = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before rethrowing, so a caller that catches this error cannot
            ' read further rows from it.
            Reader.Close()
            ' ex.Message carries the provider's text about the missing column, so the message
            ' names both that column and the table set by the constructor.
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Other failures, such as an invalid cast or an overflow in a CType, also close the
            ' reader before the exception is passed on.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' These fields are written only by SetFieldValuesToFieldMembers and by the matching property
    ''' setters.
    ''' </summary>
    Private m_CLPCode As Integer
    Private m_ProductCode As Integer
    Private m_CLPPercent As Double
    Private m_Value As Double
    Private m_IsActive As Boolean
    Private m_CreatedBy As String
    Private m_CreatedOn As DateTime
    Private m_ModifiedBy As String
    Private m_ModifiedOn As DateTime

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so anything the base constructor does runs
    ''' before Table names this table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CLP4Prod"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go unchanged to the base constructor; this class
    ''' adds only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CLP4Prod"
    End Sub

    ''' <summary>
    ''' Every property uses the same guard: while IsAffected is True, both reading and writing throw
    ''' NoCurrentCLP4ProdException.
    ''' </summary>
    Public Property CLPCode() As Integer
        Get
            ' The getter returns the cached field only; no database access happens here.
            If (Not Me.IsAffected) Then
                CLPCode = Me.m_CLPCode
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams, so when both hold the caller gets
            ' NoCurrentCLP4ProdException, not ExpressionFoundException.
            If (Not Me.IsAffected()) Then
                ' If the column is already bound under "@param_CLPCode" in ExpressionParams, the
                ' setter throws before the field or either collection is touched.
                If (Me.ExpressionParams.ContainsKey("@param_CLPCode")) Then
                    Throw New ExpressionFoundException("CLPCode")
                Else
                    ' Example: setting CLPCode to 7 stores 7 in m_CLPCode, "CLPCode" under key
                    ' "CLPCode" in DirtyFields, and 7 under "@param_CLPCode". Setting it again
                    ' writes to the same two keys.
                    Me.m_CLPCode = Value
                    Me.DirtyFields("CLPCode") = ("CLPCode")
                    Me.AssignmentParams("@param_CLPCode") = Value
                End If
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                ProductCode = Me.m_ProductCode
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ProductCode")) Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    Me.m_ProductCode = Value
                    Me.DirtyFields("ProductCode") = ("ProductCode")
                    Me.AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Set
    End Property

    Public Property CLPPercent() As Double
        Get
            If (Not Me.IsAffected) Then
                CLPPercent = Me.m_CLPPercent
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CLPPercent")) Then
                    Throw New ExpressionFoundException("CLPPercent")
                Else
                    Me.m_CLPPercent = Value
                    Me.DirtyFields("CLPPercent") = ("CLPPercent")
                    Me.AssignmentParams("@param_CLPPercent") = Value
                End If
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter's parameter is also named Value. Inside Set the name means the incoming number;
    ''' inside Get, assigning to Value sets the property's return value.
    ''' </summary>
    Public Property Value() As Double
        Get
            If (Not Me.IsAffected) Then
                Value = Me.m_Value
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Value")) Then
                    Throw New ExpressionFoundException("Value")
                Else
                    ' Value here is the parameter, not the property, so this line copies the new
                    ' number into m_Value without calling the property again.
                    Me.m_Value = Value
                    Me.DirtyFields("Value") = ("Value")
                    Me.AssignmentParams("@param_Value") = Value
                End If
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                IsActive = Me.m_IsActive
            Else
                Throw New NoCurrentCLP4ProdException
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
                Throw New NoCurrentCLP4ProdException
            End If
        End Set
    End Property

    Public Property CreatedBy() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedBy = Me.m_CreatedBy
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreatedBy")) Then
                    Throw New ExpressionFoundException("CreatedBy")
                Else
                    Me.m_CreatedBy = Value
                    Me.DirtyFields("CreatedBy") = ("CreatedBy")
                    Me.AssignmentParams("@param_CreatedBy") = Value
                End If
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The audit columns are ordinary settable properties; nothing in this class fills them
    ''' automatically.
    ''' </summary>
    Public Property CreatedOn() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreatedOn = Me.m_CreatedOn
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreatedOn")) Then
                    Throw New ExpressionFoundException("CreatedOn")
                Else
                    Me.m_CreatedOn = Value
                    Me.DirtyFields("CreatedOn") = ("CreatedOn")
                    Me.AssignmentParams("@param_CreatedOn") = Value
                End If
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Set
    End Property

    Public Property ModifiedBy() As String
        Get
            If (Not Me.IsAffected) Then
                ModifiedBy = Me.m_ModifiedBy
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedBy")) Then
                    Throw New ExpressionFoundException("ModifiedBy")
                Else
                    Me.m_ModifiedBy = Value
                    Me.DirtyFields("ModifiedBy") = ("ModifiedBy")
                    Me.AssignmentParams("@param_ModifiedBy") = Value
                End If
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Set
    End Property

    Public Property ModifiedOn() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ModifiedOn = Me.m_ModifiedOn
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedOn")) Then
                    Throw New ExpressionFoundException("ModifiedOn")
                Else
                    Me.m_ModifiedOn = Value
                    Me.DirtyFields("ModifiedOn") = ("ModifiedOn")
                    ' Only the setters record columns in DirtyFields and AssignmentParams; loading
                    ' a row with SetFieldValuesToFieldMembers leaves both untouched.
                    Me.AssignmentParams("@param_ModifiedOn") = Value
                End If
            Else
                Throw New NoCurrentCLP4ProdException
            End If
        End Set
    End Property

End Class
