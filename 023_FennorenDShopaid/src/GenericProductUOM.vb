' Base of 025's ProductUOM, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the ProductUOM table.

<Serializable()> _
Public MustInherit Class GenericProductUOM
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Copies the ProductUOM columns of the reader's current row into the backing fields, looking
    ''' each column up by name, so the column order of the query does not matter. The reader must
    ''' already be on a row. Columns are stored one at a time, so if a later one fails, the fields
    ''' read before it keep their new values. A NULL column skips its assignment and leaves the
    ''' field as it was, which on a fresh object is 0, Nothing or DateTime.MinValue.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            FieldOrdinal = Reader.GetOrdinal("ProductCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType from Object to Integer converts the value as well as unboxing it. A
                ' numeric column holding 7.5 gives 8 and one holding 6.5 gives 6, because VB
                ' rounds half to even. A value outside the Integer range throws and goes to the
                ' general Catch.
                Me.m_ProductCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("DesUOMCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_DesUOMCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("BaseUOMCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_BaseUOMCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("UOMQty")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The Double fields accept any numeric column, so an integer 3 becomes 3.0. A text
                ' column is parsed by VB's conversion rules and throws if it is not a number.
                Me.m_UOMQty = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("BaseUOMQty")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_BaseUOMQty = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("Rate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Rate = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreatedBy")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreatedBy = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreatedOn")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CreatedOn needs a date value, or text that VB can read as a date, or the cast
                ' throws.
                Me.m_CreatedOn = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastModifiedBy")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastModifiedBy = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LastModifiedDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastModifiedDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the error leaves, so a missing column does not leave the
            ' caller's reader open. GetOrdinal reports an unknown name with
            ' IndexOutOfRangeException, and this Catch must stay ahead of the general one, which
            ' would also catch it.
            Reader.Close()
            ' The text after "The Field " is whatever the provider put in the exception message.
            ' The table name comes from Table, set by the constructors.
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Any other failure, such as a value that cannot be converted, also closes the reader
            ' before it is rethrown.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The getters return these fields, and both the setters and SetFieldValuesToFieldMembers write
    ''' them.
    ''' </summary>
    Private m_ProductCode As Integer
    Private m_DesUOMCode As Integer
    Private m_BaseUOMCode As Integer
    Private m_UOMQty As Double
    Private m_BaseUOMQty As Double
    Private m_Rate As Double
    Private m_CreatedBy As String
    Private m_CreatedOn As DateTime
    Private m_LastModifiedBy As String
    Private m_LastModifiedDate As DateTime

    ''' <summary>
    ''' Table is assigned only after MyBase.New has returned, so any work inside the base
    ''' constructor runs before Table holds "ProductUOM".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ProductUOM"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged, and Table is
    ''' set after it returns, as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProductUOM"
    End Sub

    Public Property ProductCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                ProductCode = Me.m_ProductCode
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value, so the set throws ExpressionFoundException and changes nothing.
                ' ExpressionParams must not be Nothing at this point.
                If (Me.ExpressionParams.ContainsKey("@param_ProductCode")) Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    Me.m_ProductCode = Value
                    ' Setting ProductCode to 40 and then to 41 leaves one DirtyFields entry and
                    ' AssignmentParams("@param_ProductCode") = 41, because both indexers replace
                    ' an existing key.
                    Me.DirtyFields("ProductCode") = ("ProductCode")
                    Me.AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Set
    End Property

    Public Property DesUOMCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                DesUOMCode = Me.m_DesUOMCode
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is checked before ExpressionParams, so on a spent object the NoCurrent
            ' exception is thrown even when an expression is also bound.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_DesUOMCode")) Then
                    Throw New ExpressionFoundException("DesUOMCode")
                Else
                    Me.m_DesUOMCode = Value
                    Me.DirtyFields("DesUOMCode") = ("DesUOMCode")
                    Me.AssignmentParams("@param_DesUOMCode") = Value
                End If
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Set
    End Property

    Public Property BaseUOMCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                BaseUOMCode = Me.m_BaseUOMCode
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_BaseUOMCode")) Then
                    Throw New ExpressionFoundException("BaseUOMCode")
                Else
                    Me.m_BaseUOMCode = Value
                    Me.DirtyFields("BaseUOMCode") = ("BaseUOMCode")
                    Me.AssignmentParams("@param_BaseUOMCode") = Value
                End If
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter returns m_UOMQty, not the pending value held in AssignmentParams, so the two
    ''' agree only when the value is set through this setter.
    ''' </summary>
    Public Property UOMQty() As Double
        Get
            If (Not Me.IsAffected) Then
                UOMQty = Me.m_UOMQty
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_UOMQty")) Then
                    Throw New ExpressionFoundException("UOMQty")
                Else
                    Me.m_UOMQty = Value
                    Me.DirtyFields("UOMQty") = ("UOMQty")
                    Me.AssignmentParams("@param_UOMQty") = Value
                End If
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Set
    End Property

    Public Property BaseUOMQty() As Double
        Get
            If (Not Me.IsAffected) Then
                BaseUOMQty = Me.m_BaseUOMQty
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_BaseUOMQty")) Then
                    Throw New ExpressionFoundException("BaseUOMQty")
                Else
                    Me.m_BaseUOMQty = Value
                    Me.DirtyFields("BaseUOMQty") = ("BaseUOMQty")
                    Me.AssignmentParams("@param_BaseUOMQty") = Value
                End If
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is not checked, so zero or a negative rate is recorded like any other number.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If (Not Me.IsAffected) Then
                Rate = Me.m_Rate
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Rate")) Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    Me.m_Rate = Value
                    Me.DirtyFields("Rate") = ("Rate")
                    Me.AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is accepted here: it is stored in the field and in AssignmentParams, and the getter
    ''' then returns Nothing.
    ''' </summary>
    Public Property CreatedBy() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedBy = Me.m_CreatedBy
            Else
                Throw New NoCurrentProductUOMException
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
                Throw New NoCurrentProductUOMException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A DateTime never assigned stays at DateTime.MinValue and is absent from DirtyFields, because
    ''' only this setter marks the column.
    ''' </summary>
    Public Property CreatedOn() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreatedOn = Me.m_CreatedOn
            Else
                Throw New NoCurrentProductUOMException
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
                Throw New NoCurrentProductUOMException
            End If
        End Set
    End Property

    Public Property LastModifiedBy() As String
        Get
            If (Not Me.IsAffected) Then
                LastModifiedBy = Me.m_LastModifiedBy
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastModifiedBy")) Then
                    Throw New ExpressionFoundException("LastModifiedBy")
                Else
                    Me.m_LastModifiedBy = Value
                    Me.DirtyFields("LastModifiedBy") = ("LastModifiedBy")
                    Me.AssignmentParams("@param_LastModifiedBy") = Value
                End If
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastModifiedDate does not change by itself when other columns are set. It is marked dirty
    ''' only when the caller assigns it.
    ''' </summary>
    Public Property LastModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                LastModifiedDate = Me.m_LastModifiedDate
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastModifiedDate")) Then
                    Throw New ExpressionFoundException("LastModifiedDate")
                Else
                    Me.m_LastModifiedDate = Value
                    Me.DirtyFields("LastModifiedDate") = ("LastModifiedDate")
                    Me.AssignmentParams("@param_LastModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentProductUOMException
            End If
        End Set
    End Property

End Class
