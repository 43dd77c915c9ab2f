' Base of 025's Productdeletionlog, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the Productdeletionlog table.

<Serializable()> _
Public MustInherit Class GenericProductdeletionlog
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Fills the fields from the reader's current row, looking up each of the fifteen
    ''' Productdeletionlog columns by name, and the reader must already be on a row. Reading stops
    ''' at the first failure, so fields handled before it hold the new row's values while later ones
    ''' keep their old values. A NULL column skips its assignment and leaves 0, Nothing or
    ''' DateTime.MinValue on a fresh object, so a NULL and a stored zero look the same through the
    ''' getters.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            FieldOrdinal = Reader.GetOrdinal("TransId")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The Integer fields convert through CType from Object. A decimal 12.5 in the
                ' column becomes 12 and 13.5 becomes 14, because VB rounds half to even. A value
                ' beyond the Integer range raises OverflowException, which the second Catch
                ' handles.
                Me.m_TransId = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("TransTime")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' TransTime needs a date value, or text that VB can read as a date, or the cast
                ' throws.
                Me.m_TransTime = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("ProductCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ProductCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("Quantity")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The Double fields accept any numeric type, so an Integer 5 becomes 5.0. A
                ' Decimal loses any digits beyond what a Double can hold.
                Me.m_Quantity = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("FreeQty")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_FreeQty = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("Rate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Rate = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("ProductDiscount")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ProductDiscount = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("OverallDiscount")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_OverallDiscount = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("ProductDiscountPercentage")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Percentages and amounts are read separately and neither is derived from the
                ' other here, so a row whose percentage and amount disagree is kept as read.
                Me.m_ProductDiscountPercentage = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("OverallDiscountPercentage")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_OverallDiscountPercentage = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("SalesrepCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_SalesrepCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("UserName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' UserName and TableName are read as text, and a NULL leaves the field unchanged,
                ' which is Nothing on a fresh object.
                Me.m_UserName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CustomerCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CustomerCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("HallCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_HallCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("TableName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' TableName is a column value of the row and is separate from the Table property,
                ' which names this object's own table.
                Me.m_TableName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
        Catch ex As IndexOutOfRangeException
            ' Closing the reader before throwing keeps a failed read from holding it open.
            ' GetOrdinal throws IndexOutOfRangeException for an unknown column name, and this
            ' Catch has to come before the general one, which would otherwise catch it.
            Reader.Close()
            ' The message joins the provider's exception text with the table name, which is
            ' "Productdeletionlog" once a constructor has set Table.
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Other failures, such as a conversion that cannot succeed, close the reader and are
            ' then rethrown.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The getters return these fields, and both the setters and SetFieldValuesToFieldMembers write
    ''' them.
    ''' </summary>
    Private m_TransId As Integer
    Private m_TransTime As DateTime
    Private m_ProductCode As Integer
    Private m_Quantity As Double
    Private m_FreeQty As Double
    Private m_Rate As Double
    Private m_ProductDiscount As Double
    Private m_OverallDiscount As Double
    Private m_ProductDiscountPercentage As Double
    Private m_OverallDiscountPercentage As Double
    Private m_SalesrepCode As Integer
    Private m_UserName As String
    Private m_CustomerCode As Integer
    Private m_HallCode As Integer
    Private m_TableName As String

    ''' <summary>
    ''' MyBase.New runs first and Table becomes "Productdeletionlog" only afterwards, so anything
    ''' the base constructor does happens before Table has this value.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Productdeletionlog"
    End Sub

    ''' <summary>
    ''' Passes the condition, transaction and lock flag straight to the base constructor, then sets
    ''' Table the same way as the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Productdeletionlog"
    End Sub

    Public Property TransId() As Integer
        Get
            If (Not Me.IsAffected) Then
                TransId = Me.m_TransId
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' If "@param_TransId" is already bound as an expression, the plain value is
                ' refused with ExpressionFoundException, and the field and both lists stay as they
                ' were.
                If (Me.ExpressionParams.ContainsKey("@param_TransId")) Then
                    Throw New ExpressionFoundException("TransId")
                Else
                    Me.m_TransId = Value
                    Me.DirtyFields("TransId") = ("TransId")
                    Me.AssignmentParams("@param_TransId") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransTime is marked dirty even when the new value equals the one read, since the setter
    ''' compares nothing.
    ''' </summary>
    Public Property TransTime() As DateTime
        Get
            If (Not Me.IsAffected) Then
                TransTime = Me.m_TransTime
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_TransTime")) Then
                    Throw New ExpressionFoundException("TransTime")
                Else
                    Me.m_TransTime = Value
                    Me.DirtyFields("TransTime") = ("TransTime")
                    Me.AssignmentParams("@param_TransTime") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                ProductCode = Me.m_ProductCode
            Else
                Throw New NoCurrentProductdeletionlogException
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
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Double is accepted, including zero and negative values, because no range is enforced
    ''' here.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If (Not Me.IsAffected) Then
                Quantity = Me.m_Quantity
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Quantity")) Then
                    Throw New ExpressionFoundException("Quantity")
                Else
                    Me.m_Quantity = Value
                    Me.DirtyFields("Quantity") = ("Quantity")
                    Me.AssignmentParams("@param_Quantity") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeQty is stored apart from Quantity, and neither setter changes the other.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If (Not Me.IsAffected) Then
                FreeQty = Me.m_FreeQty
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_FreeQty")) Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    Me.m_FreeQty = Value
                    Me.DirtyFields("FreeQty") = ("FreeQty")
                    Me.AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter returns m_Rate, not the pending value held in AssignmentParams, so both agree
    ''' only when the value is set through this setter.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If (Not Me.IsAffected) Then
                Rate = Me.m_Rate
            Else
                Throw New NoCurrentProductdeletionlogException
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
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning ProductDiscount does not recompute ProductDiscountPercentage. The caller must set
    ''' both if they are to agree.
    ''' </summary>
    Public Property ProductDiscount() As Double
        Get
            If (Not Me.IsAffected) Then
                ProductDiscount = Me.m_ProductDiscount
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ProductDiscount")) Then
                    Throw New ExpressionFoundException("ProductDiscount")
                Else
                    Me.m_ProductDiscount = Value
                    Me.DirtyFields("ProductDiscount") = ("ProductDiscount")
                    Me.AssignmentParams("@param_ProductDiscount") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' With IsAffected True, NoCurrentProductdeletionlogException is thrown even when an expression
    ''' is also bound, because IsAffected is tested first.
    ''' </summary>
    Public Property OverallDiscount() As Double
        Get
            If (Not Me.IsAffected) Then
                OverallDiscount = Me.m_OverallDiscount
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_OverallDiscount")) Then
                    Throw New ExpressionFoundException("OverallDiscount")
                Else
                    Me.m_OverallDiscount = Value
                    Me.DirtyFields("OverallDiscount") = ("OverallDiscount")
                    Me.AssignmentParams("@param_OverallDiscount") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as given, and nothing here requires it to fall between 0 and 100. Both
    ''' 15 and 0.15 are accepted unchanged.
    ''' </summary>
    Public Property ProductDiscountPercentage() As Double
        Get
            If (Not Me.IsAffected) Then
                ProductDiscountPercentage = Me.m_ProductDiscountPercentage
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ProductDiscountPercentage")) Then
                    Throw New ExpressionFoundException("ProductDiscountPercentage")
                Else
                    Me.m_ProductDiscountPercentage = Value
                    Me.DirtyFields("ProductDiscountPercentage") = ("ProductDiscountPercentage")
                    Me.AssignmentParams("@param_ProductDiscountPercentage") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An overall percentage of 10 is stored as 10 and does not change OverallDiscount or any other
    ''' field.
    ''' </summary>
    Public Property OverallDiscountPercentage() As Double
        Get
            If (Not Me.IsAffected) Then
                OverallDiscountPercentage = Me.m_OverallDiscountPercentage
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_OverallDiscountPercentage")) Then
                    Throw New ExpressionFoundException("OverallDiscountPercentage")
                Else
                    Me.m_OverallDiscountPercentage = Value
                    Me.DirtyFields("OverallDiscountPercentage") = ("OverallDiscountPercentage")
                    Me.AssignmentParams("@param_OverallDiscountPercentage") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is an Integer, so assigning Nothing gives 0. The column is then recorded with 0,
    ''' not left out.
    ''' </summary>
    Public Property SalesrepCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                SalesrepCode = Me.m_SalesrepCode
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_SalesrepCode")) Then
                    Throw New ExpressionFoundException("SalesrepCode")
                Else
                    Me.m_SalesrepCode = Value
                    Me.DirtyFields("SalesrepCode") = ("SalesrepCode")
                    Me.AssignmentParams("@param_SalesrepCode") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is accepted and stored in both the field and AssignmentParams, and the getter then
    ''' returns Nothing.
    ''' </summary>
    Public Property UserName() As String
        Get
            If (Not Me.IsAffected) Then
                UserName = Me.m_UserName
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_UserName")) Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    Me.m_UserName = Value
                    Me.DirtyFields("UserName") = ("UserName")
                    Me.AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExpressionParams, DirtyFields and AssignmentParams are used with no Nothing check, so all
    ''' three must exist before any setter runs.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                CustomerCode = Me.m_CustomerCode
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CustomerCode")) Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    Me.m_CustomerCode = Value
                    Me.DirtyFields("CustomerCode") = ("CustomerCode")
                    Me.AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' HallCode follows the same order of checks: a spent object throws first, then an expression
    ''' binding, and only then is the value stored.
    ''' </summary>
    Public Property HallCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                HallCode = Me.m_HallCode
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_HallCode")) Then
                    Throw New ExpressionFoundException("HallCode")
                Else
                    Me.m_HallCode = Value
                    Me.DirtyFields("HallCode") = ("HallCode")
                    Me.AssignmentParams("@param_HallCode") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like every setter here, this one writes the column name as both key and value in
    ''' DirtyFields, the same shape that Update(Assignments) writes in the new-row classes.
    ''' </summary>
    Public Property TableName() As String
        Get
            If (Not Me.IsAffected) Then
                TableName = Me.m_TableName
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_TableName")) Then
                    Throw New ExpressionFoundException("TableName")
                Else
                    Me.m_TableName = Value
                    Me.DirtyFields("TableName") = ("TableName")
                    Me.AssignmentParams("@param_TableName") = Value
                End If
            Else
                Throw New NoCurrentProductdeletionlogException
            End If
        End Set
    End Property

End Class
