<Serializable()> Public MustInherit Class GenericDetail
    Inherits Fennoren.GenericDetailWrapper

    ''  Fields   
    Protected md_ShopCode As Integer
    Protected md_ItemCode As Integer
    Protected md_BatchNo As String
    ''' <summary>
    ''' Held as a String rather than a DateTime; the loader's CType turns whatever type the column
    ''' returns into text.
    ''' </summary>
    Protected md_BatchExpiry As String
    ''' <summary>
    ''' Qty is a Double while LooseQty and PackageQty are Integers, so only this quantity can hold a
    ''' fraction.
    ''' </summary>
    Protected md_Qty As Double
    Protected md_LooseQty As Integer
    Protected md_PackageQty As Integer
    Protected md_Price As Double
    ''' <summary>
    ''' This class never computes this value: it is only loaded from the reader or assigned through
    ''' its property, exactly like Price.
    ''' </summary>
    Protected md_ComputedNetPrice As Double
    Protected md_PortionCode As Integer

    ''  Properties            

    Public Property ShopCode() As Integer
        Get
            ' While IsAffected is True the getter throws instead of returning, so the stored value
            ' cannot be read in that state even though the field still holds it.
            If IsAffected = False Then
                Return Me.md_ShopCode
            Else
                Throw New NoCurrentDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' A column that already has an expression queued cannot also take a plain value.
                ' The check runs before the field is written, so on this exception md_ShopCode
                ' keeps its old value and nothing is queued.
                If ExpressionParams.ContainsKey("@param_ShopCode") Then
                    Throw New ExpressionFoundException("ShopCode")
                Else
                    Me.md_ShopCode = Value
                    ' DirtyFields uses the column name as both key and value, and AssignmentParams
                    ' is assigned by key, so setting the property again replaces the earlier
                    ' entries under the same keys.
                    DirtyFields("ShopCode") = "ShopCode"
                    AssignmentParams("@param_ShopCode") = Value
                End If
            Else
                Throw New NoCurrentDetailException
            End If
        End Set
    End Property
    Public Property ItemCode() As Integer
        Get
            If IsAffected = False Then
                Return Me.md_ItemCode
            Else
                Throw New NoCurrentDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The guard order is the same as for ShopCode. IsAffected is tested first, so while it
            ' is True the setter throws NoCurrentDetailException even if an expression is also
            ' queued for this column.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ItemCode") Then
                    Throw New ExpressionFoundException("ItemCode")
                Else
                    Me.md_ItemCode = Value
                    DirtyFields("ItemCode") = "ItemCode"
                    AssignmentParams("@param_ItemCode") = Value
                End If
            Else
                Throw New NoCurrentDetailException
            End If
        End Set
    End Property
    Public Property BatchNo() As String
        Get
            If IsAffected = False Then
                Return Me.md_BatchNo
            Else
                Throw New NoCurrentDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchNo") Then
                    Throw New ExpressionFoundException("BatchNo")
                Else
                    ' A Nothing or empty value is stored and queued as is; neither this setter nor
                    ' the loader trims or validates batch text.
                    Me.md_BatchNo = Value
                    DirtyFields("BatchNo") = "BatchNo"
                    AssignmentParams("@param_BatchNo") = Value
                End If
            Else
                Throw New NoCurrentDetailException
            End If
        End Set
    End Property
    Public Property BatchExpiry() As String
        Get
            If IsAffected = False Then
                Return Me.md_BatchExpiry
            Else
                Throw New NoCurrentDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchExpiry") Then
                    Throw New ExpressionFoundException("BatchExpiry")
                Else
                    Me.md_BatchExpiry = Value
                    DirtyFields("BatchExpiry") = "BatchExpiry"
                    AssignmentParams("@param_BatchExpiry") = Value
                End If
            Else
                Throw New NoCurrentDetailException
            End If
        End Set
    End Property
    Public Property Qty() As Double
        Get
            If IsAffected = False Then
                Return Me.md_Qty
            Else
                Throw New NoCurrentDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Qty") Then
                    Throw New ExpressionFoundException("Qty")
                Else
                    ' Example: Qty = 2.5 sets md_Qty to 2.5, stores "Qty" under key "Qty" in
                    ' DirtyFields and 2.5 under "@param_Qty" in AssignmentParams. A later Qty = 3
                    ' replaces the 2.5 both in the field and under that parameter key.
                    Me.md_Qty = Value
                    DirtyFields("Qty") = "Qty"
                    AssignmentParams("@param_Qty") = Value
                End If
            Else
                Throw New NoCurrentDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting LooseQty or PackageQty never changes Qty, nor the reverse. Each quantity is tracked
    ''' as its own column and the class keeps no relation between them.
    ''' </summary>
    Public Property LooseQty() As Integer
        Get
            If IsAffected = False Then
                Return Me.md_LooseQty
            Else
                Throw New NoCurrentDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LooseQty") Then
                    Throw New ExpressionFoundException("LooseQty")
                Else
                    Me.md_LooseQty = Value
                    DirtyFields("LooseQty") = "LooseQty"
                    AssignmentParams("@param_LooseQty") = Value
                End If
            Else
                Throw New NoCurrentDetailException
            End If
        End Set
    End Property
    Public Property PackageQty() As Integer
        Get
            If IsAffected = False Then
                Return Me.md_PackageQty
            Else
                Throw New NoCurrentDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PackageQty") Then
                    Throw New ExpressionFoundException("PackageQty")
                Else
                    Me.md_PackageQty = Value
                    DirtyFields("PackageQty") = "PackageQty"
                    AssignmentParams("@param_PackageQty") = Value
                End If
            Else
                Throw New NoCurrentDetailException
            End If
        End Set
    End Property
    Public Property Price() As Double
        Get
            If IsAffected = False Then
                Return Me.md_Price
            Else
                Throw New NoCurrentDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Price") Then
                    Throw New ExpressionFoundException("Price")
                Else
                    Me.md_Price = Value
                    DirtyFields("Price") = "Price"
                    AssignmentParams("@param_Price") = Value
                End If
            Else
                Throw New NoCurrentDetailException
            End If
        End Set
    End Property
    Public Property ComputedNetPrice() As Double
        Get
            If IsAffected = False Then
                Return Me.md_ComputedNetPrice
            Else
                Throw New NoCurrentDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ComputedNetPrice") Then
                    Throw New ExpressionFoundException("ComputedNetPrice")
                Else
                    Me.md_ComputedNetPrice = Value
                    DirtyFields("ComputedNetPrice") = "ComputedNetPrice"
                    AssignmentParams("@param_ComputedNetPrice") = Value
                End If
            Else
                Throw New NoCurrentDetailException
            End If
        End Set
    End Property
    Public Property PortionCode() As Integer
        Get
            If IsAffected = False Then
                Return Me.md_PortionCode
            Else
                Throw New NoCurrentDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PortionCode") Then
                    Throw New ExpressionFoundException("PortionCode")
                Else
                    Me.md_PortionCode = Value
                    DirtyFields("PortionCode") = "PortionCode"
                    AssignmentParams("@param_PortionCode") = Value
                End If
            Else
                Throw New NoCurrentDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after MyBase.new returns, so any work the base constructor does runs
    ''' before this class names tbl_SaleDtl as its table.
    ''' </summary>
    Protected Sub New(ByVal trackingDetails As TrackingDetails, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.new(trackingDetails, Connection, Transaction)
        Me.Table = "tbl_SaleDtl"
    End Sub

    ''' <summary>
    ''' Condition, params and the lock flag go to the base constructor unchanged. The same ordering
    ''' applies, with Table set only once the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal params As Hashtable, ByVal trackingDetails As TrackingDetails, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, params, trackingDetails, Connection, Transaction, IsLockRequired)
        Me.Table = "tbl_SaleDtl"
    End Sub

    ''' <summary>
    ''' Declared Shadows, so a call made through a GenericDetailWrapper reference runs the base
    ''' member, not this one; Overridable lets subclasses replace it. Each column is copied only
    ''' when it is not DBNull. A null column therefore leaves its field at the value it already
    ''' held: zero or Nothing on a fresh object, or the earlier value when reloading.
    ''' </summary>
    Protected Overridable Shadows Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws IndexOutOfRangeException for a column the reader lacks. Fields are
            ' written in this order, so columns read before the missing one are already copied
            ' when it fires.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShopCode")) Then
                Me.md_ShopCode = CType(Reader.GetValue(Reader.GetOrdinal("ShopCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCode")) Then
                Me.md_ItemCode = CType(Reader.GetValue(Reader.GetOrdinal("ItemCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchNo")) Then
                Me.md_BatchNo = CType(Reader.GetValue(Reader.GetOrdinal("BatchNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchExpiry")) Then
                Me.md_BatchExpiry = CType(Reader.GetValue(Reader.GetOrdinal("BatchExpiry")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
                Me.md_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then
                Me.md_LooseQty = CType(Reader.GetValue(Reader.GetOrdinal("LooseQty")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageQty")) Then
                Me.md_PackageQty = CType(Reader.GetValue(Reader.GetOrdinal("PackageQty")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Price")) Then
                Me.md_Price = CType(Reader.GetValue(Reader.GetOrdinal("Price")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedNetPrice")) Then
                Me.md_ComputedNetPrice = CType(Reader.GetValue(Reader.GetOrdinal("ComputedNetPrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PortionCode")) Then
                Me.md_PortionCode = CType(Reader.GetValue(Reader.GetOrdinal("PortionCode")), Integer)
            End If
        Catch Ex As IndexOutOfRangeException
            ' Closing the reader before rethrowing means the caller gets a closed reader after any
            ' failure here; the new message embeds Ex.Message and the current Table.
            Reader.Close()
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            ' Other failures, such as an InvalidCastException from CType when a column value
            ' cannot convert, also close the reader and pass the same exception object on.
            Reader.Close()
            Throw (Ex)
        End Try
    End Sub
End Class
