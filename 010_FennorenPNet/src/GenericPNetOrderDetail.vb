' Maps one row of the PNetOrderDetail table, one product line of an order, onto typed protected
' fields behind guarded properties for derived classes. Rows are loaded by
' SetFieldValuesToFieldMembers, and changes made through the setters or SetProperties are tracked
' in the inherited DirtyFields and AssignmentParams collections under the field name and "p_" plus
' that name. All accessors throw NoCurrentPNetOrderDetailException while the inherited IsAffected
' flag is True. GetProperties reads values back by reflection, so it is subject to the same guard.
Imports Fennoren
<Serializable()> _
Public MustInherit Class GenericPNetOrderDetail
    Inherits GenericWrapper
#Region " Member Variables "
''' <summary>
''' Member for field ID
''' </summary>
    Protected m_ID As Int32
''' <summary>
''' Member for field SupplierCode
''' </summary>
    Protected m_SupplierCode As String
''' <summary>
''' Member for field OrderNumber
''' </summary>
    Protected m_OrderNumber As Int32
''' <summary>
''' Member for field OrderDate
''' </summary>
    Protected m_OrderDate As Date
''' <summary>
''' Member for field ProductName
''' </summary>
    Protected m_ProductName As String
''' <summary>
''' Member for field ProductCode
''' </summary>
    Protected m_ProductCode As Int32
''' <summary>
''' Member for field ProductMRP
''' </summary>
    Protected m_ProductMRP As Double
''' <summary>
''' Member for field Quantity
''' </summary>
    Protected m_Quantity As Double
''' <summary>
''' Member for field PriceToRetailer
''' </summary>
    Protected m_PriceToRetailer As Double
''' <summary>
''' Member for field ApproxValue
''' </summary>
    Protected m_ApproxValue As Double
#End Region
#Region " Properties "
    ''' <summary>
    ''' ID follows the same get/set pattern as the other fields. Nothing stops a caller from
    ''' changing it, and the new value is queued as p_ID like any other field.
    ''' </summary>
    Public Property ID() As Int32
        Get
            If Not IsAffected Then
                Return (m_ID)
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' The expression check comes before the assignment, so a rejected value leaves the
                ' field, the dirty list and the parameters untouched.
                If ExpressionParams.ContainsKey("p_ID") Then _
         Throw New ExpressionFoundException("ID")
                m_ID = Value
                DirtyFields("ID") = "ID"
                ' Only the latest value per field survives in AssignmentParams, and DirtyFields
                ' holds one entry per field however often it is set.
                AssignmentParams("p_ID") = Value
                Return
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Set
    End Property
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return (m_SupplierCode)
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SupplierCode") Then _
         Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("p_SupplierCode") = Value
                Return
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Set
    End Property
    ''' <summary>
    ''' OrderNumber and OrderDate are held per detail row, and nothing in this class reads or checks
    ''' a header object for them.
    ''' </summary>
    Public Property OrderNumber() As Int32
        Get
            If Not IsAffected Then
                Return (m_OrderNumber)
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_OrderNumber") Then _
         Throw New ExpressionFoundException("OrderNumber")
                m_OrderNumber = Value
                DirtyFields("OrderNumber") = "OrderNumber"
                AssignmentParams("p_OrderNumber") = Value
                Return
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Set
    End Property
    Public Property OrderDate() As Date
        Get
            If Not IsAffected Then
                Return (m_OrderDate)
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_OrderDate") Then _
         Throw New ExpressionFoundException("OrderDate")
                m_OrderDate = Value
                DirtyFields("OrderDate") = "OrderDate"
                AssignmentParams("p_OrderDate") = Value
                Return
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Set
    End Property
    Public Property ProductName() As String
        Get
            If Not IsAffected Then
                Return (m_ProductName)
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ProductName") Then _
         Throw New ExpressionFoundException("ProductName")
                m_ProductName = Value
                DirtyFields("ProductName") = "ProductName"
                AssignmentParams("p_ProductName") = Value
                Return
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Set
    End Property
    ''' <summary>
    ''' ProductCode is an Int32 while SupplierCode is a String, so the setters and the reader
    ''' conversion expect those types.
    ''' </summary>
    Public Property ProductCode() As Int32
        Get
            If Not IsAffected Then
                Return (m_ProductCode)
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ProductCode") Then _
         Throw New ExpressionFoundException("ProductCode")
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("p_ProductCode") = Value
                Return
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Set
    End Property
    Public Property ProductMRP() As Double
        Get
            If Not IsAffected Then
                Return (m_ProductMRP)
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ProductMRP") Then _
         Throw New ExpressionFoundException("ProductMRP")
                m_ProductMRP = Value
                DirtyFields("ProductMRP") = "ProductMRP"
                AssignmentParams("p_ProductMRP") = Value
                Return
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Set
    End Property
    ''' <summary>
    ''' Quantity is a Double, so fractional quantities are accepted; there is no check against zero
    ''' or negative values.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If Not IsAffected Then
                Return (m_Quantity)
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_Quantity") Then _
         Throw New ExpressionFoundException("Quantity")
                m_Quantity = Value
                DirtyFields("Quantity") = "Quantity"
                AssignmentParams("p_Quantity") = Value
                Return
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Set
    End Property
    Public Property PriceToRetailer() As Double
        Get
            If Not IsAffected Then
                Return (m_PriceToRetailer)
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_PriceToRetailer") Then _
         Throw New ExpressionFoundException("PriceToRetailer")
                m_PriceToRetailer = Value
                DirtyFields("PriceToRetailer") = "PriceToRetailer"
                AssignmentParams("p_PriceToRetailer") = Value
                Return
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Set
    End Property
    ''' <summary>
    ''' ApproxValue is stored as given, not computed. For example, setting Quantity to 3 and
    ''' PriceToRetailer to 10 leaves ApproxValue unchanged until it is set itself.
    ''' </summary>
    Public Property ApproxValue() As Double
        Get
            If Not IsAffected Then
                Return (m_ApproxValue)
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ApproxValue") Then _
         Throw New ExpressionFoundException("ApproxValue")
                m_ApproxValue = Value
                DirtyFields("ApproxValue") = "ApproxValue"
                AssignmentParams("p_ApproxValue") = Value
                Return
            End If
            Throw (New NoCurrentPNetOrderDetailException())
        End Set
    End Property
#End Region
#Region " Constructors "
    ''' <summary>
    ''' Passes the connection and an optional transaction, which defaults to Nothing, to
    ''' GenericWrapper, then names the detail table.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.Common.DbConnection, Optional ByVal Transaction As System.Data.Common.DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "PNetOrderDetail"
    End Sub
    ''' <summary>
    ''' Forwards the condition and row-lock settings to GenericWrapper before setting the table
    ''' name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
     ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Me.Table = "PNetOrderDetail"
    End Sub
#End Region
#Region " SetFieldValuesToFieldMembers "
    ''' <summary>
    ''' Fills the m_ fields directly from the reader's current row, so a load never marks fields
    ''' dirty or queues parameters. All ten columns must be present because GetOrdinal throws for a
    ''' missing name. DBNull columns are skipped, leaving each such field at its previous value.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' CType converts at run time, so a compatible column type loads and an
                ' incompatible value throws out of the method.
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then
                m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
                m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductName")) Then
                m_ProductName = CType(Reader.GetValue(Reader.GetOrdinal("ProductName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductMRP")) Then
                m_ProductMRP = CType(Reader.GetValue(Reader.GetOrdinal("ProductMRP")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                ' An integer Quantity column converts to Double without loss, and a decimal column
                ' converts to the nearest Double.
                m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceToRetailer")) Then
                m_PriceToRetailer = CType(Reader.GetValue(Reader.GetOrdinal("PriceToRetailer")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApproxValue")) Then
                m_ApproxValue = CType(Reader.GetValue(Reader.GetOrdinal("ApproxValue")), Double)
            End If

        Catch e As Exception
            Throw (e)
        End Try
    End Sub
#End Region
#Region " SetProperties "
    ''' <summary>
    ''' Queues changes from a name-to-value table without setting the m_ fields and without the
    ''' IsAffected or ExpressionParams checks that the setters apply. For example, the key "Product
    ''' Name" gives DirtyFields("Product Name") and AssignmentParams("p_ProductName"); keys are not
    ''' checked against the property list.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim strPropertyName As String
        Try
            For Each strPropertyName In PropertyTable.Keys
                ' The empty-string concatenation leaves the key unchanged, so the dirty entry's
                ' key and value match.
                DirtyFields(strPropertyName) = "" + strPropertyName + ""
                AssignmentParams("p_" + Replace(strPropertyName.ToString(), " ", "")) = PropertyTable(strPropertyName)
            Next
        Catch e As Exception
            Throw (e)
        End Try
    End Sub
#End Region
#Region " GetProperties "
    ''' <summary>
    ''' Overwrites each supplied key's value with the matching public property of the runtime type,
    ''' with spaces removed from the name. Reads go through the guarded getters, so they throw while
    ''' IsAffected is True.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim strPropertyName As String
        'Temp - Avoids Collection was modified
        Dim tempHashtable As New Hashtable
        Dim currentType As Type
        Dim propertyInfo As System.Reflection.PropertyInfo
        Try
            currentType = Me.GetType
            For Each strPropertyName In PropertyTable.Keys
                ' The keys are copied because writing to PropertyTable while enumerating its own
                ' Keys would invalidate that enumeration.
                tempHashtable.Add(strPropertyName, PropertyTable(strPropertyName))
            Next
            For Each strPropertyName In tempHashtable.Keys
                propertyInfo = currentType.GetProperty(Replace(strPropertyName, " ", ""))
                If (Not (propertyInfo Is Nothing)) Then
                    ' The value goes back under the caller's original key, and value types come
                    ' back boxed.
                    PropertyTable(strPropertyName) = propertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unmatched name ends the loop, and entries handled before it in the
                    ' undefined Hashtable order have already been overwritten.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(strPropertyName, " ", "") + " in type PNetOrderDetail", Replace(strPropertyName, " ", ""), "PNetOrderDetail")
                End If
            Next
        Catch e As Exception
            Throw (e)
        End Try
    End Sub
#End Region
End Class
