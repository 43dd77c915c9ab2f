' Holds one PNetWishListProducts row as typed fields, guarding every access with state inherited
' from GenericWrapper. A reader row is copied into the m_ fields by SetFieldValuesToFieldMembers
' without marking anything changed. Each property setter updates its field and also writes
' DirtyFields and a "p_" entry in AssignmentParams. SetProperties writes those two tables in bulk
' from a Hashtable, and GetProperties reads current values back into one by reflection. Property
' access fails while IsAffected is True, and a setter fails when ExpressionParams already has that
' column's key.
Imports Fennoren
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Collections
Imports System.Reflection

''' <summary>
''' Only derived classes can be constructed, since both constructors are Protected. Binary
''' serialization also depends on GenericWrapper being serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPNetWishListProduct
    Inherits GenericWrapper
#Region "Data Members"

    Protected m_CustomerCode As String
    Protected m_SupplierCode As String
    ''' <summary>
    ''' ProductCode is an Integer and LastPurchasedQuantity a Double, so on a fresh object or after
    ''' a DBNull column they read as 0 rather than Nothing, and the date reads as Date.MinValue.
    ''' </summary>
    Protected m_ProductCode As Integer
    Protected m_ProductName As String
    Protected m_LastPurchasedDate As Date
    Protected m_LastPurchasedQuantity As Double
#End Region
#Region "Properties"
    ''' <summary>
    ''' Same pattern for every property here. The getter throws
    ''' NoCurrentPNetWishListProductException while IsAffected is True. The setter stores the field,
    ''' marks the column in DirtyFields and puts the value under "p_" plus the column name. For
    ''' example, CustomerCode = "C1" gives AssignmentParams("p_CustomerCode") = "C1".
    ''' </summary>
    Public Property CustomerCode() As String
        Get
            If (Not IsAffected) Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                ' A column that already has an expression parameter under the shared "p_" key
                ' cannot also receive a plain value, so the assignment is rejected.
                If (ExpressionParams.ContainsKey("p_CustomerCode")) Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    DirtyFields.Item("CustomerCode") = "CustomerCode"
                    AssignmentParams.Item("p_CustomerCode") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Set
    End Property
    Public Property SupplierCode() As String
        Get
            If (Not IsAffected) Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_SupplierCode")) Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields.Item("SupplierCode") = "SupplierCode"
                    AssignmentParams.Item("p_SupplierCode") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The value arrives already typed as Integer, so AssignmentParams receives a boxed Integer
    ''' rather than text.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If (Not IsAffected) Then
                Return m_ProductCode
            Else
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_ProductCode")) Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields.Item("ProductCode") = "ProductCode"
                    AssignmentParams.Item("p_ProductCode") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Set
    End Property
    Public Property ProductName() As String
        Get
            If (Not IsAffected) Then
                Return m_ProductName
            Else
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_ProductName")) Then
                    Throw New ExpressionFoundException("ProductName")
                Else
                    m_ProductName = Value
                    DirtyFields.Item("ProductName") = "ProductName"
                    AssignmentParams.Item("p_ProductName") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Set
    End Property
    Public Property LastPurchasedDate() As Date
        Get
            If (Not IsAffected) Then
                Return m_LastPurchasedDate
            Else
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_LastPurchasedDate")) Then
                    Throw New ExpressionFoundException("LastPurchasedDate")
                Else
                    m_LastPurchasedDate = Value
                    DirtyFields.Item("LastPurchasedDate") = "LastPurchasedDate"
                    AssignmentParams.Item("p_LastPurchasedDate") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double allows fractional quantities; the value is stored as given, with no range check.
    ''' </summary>
    Public Property LastPurchasedQuantity() As Double
        Get
            If (Not IsAffected) Then
                Return m_LastPurchasedQuantity
            Else
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_LastPurchasedQuantity")) Then
                    Throw New ExpressionFoundException("LastPurchasedQuantity")
                Else
                    m_LastPurchasedQuantity = Value
                    DirtyFields.Item("LastPurchasedQuantity") = "LastPurchasedQuantity"
                    AssignmentParams.Item("p_LastPurchasedQuantity") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetWishListProductException()
            End If
        End Set
    End Property

#End Region
#Region "Constructors"
    ''' <summary>
    ''' Table is set after the base constructor finishes. The name is the plural
    ''' "PNetWishListProducts", whereas GetProperties reports errors under "PNetWishListProduct".
    ''' </summary>
    Protected Sub New(ByVal Connection As Common.DbConnection, Optional ByVal Transaction As Common.DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "PNetWishListProducts"
    End Sub
    ''' <summary>
    ''' Forwards the condition and lock options to the base constructor unchanged before fixing the
    ''' table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As Common.DbConnection, ByVal Transaction As Common.DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Table = "PNetWishListProducts"
    End Sub
#End Region
#Region "Private Functions"
    ''' <summary>
    ''' Copies the current reader row into the fields by column name, leaving DirtyFields and
    ''' AssignmentParams untouched. A missing column makes GetOrdinal throw. A DBNull column is
    ''' skipped, so its field keeps its earlier value. Derived classes can override this to read
    ''' more columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode"))) Then
                m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then
                m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) Then
                ' The column's runtime value is converted to Integer implicitly on assignment; a
                ' non-numeric or out-of-range value throws here.
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ProductName"))) Then
                m_ProductName = Reader.GetValue(Reader.GetOrdinal("ProductName"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("LastPurchasedDate"))) Then
                m_LastPurchasedDate = Reader.GetValue(Reader.GetOrdinal("LastPurchasedDate"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("LastPurchasedQuantity"))) Then
                m_LastPurchasedQuantity = Reader.GetValue(Reader.GetOrdinal("LastPurchasedQuantity"))
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks each key dirty exactly as written and stores its value under "p_" plus the key without
    ''' spaces. For example, "Product Code" gives DirtyFields("Product Code") and
    ''' AssignmentParams("p_ProductCode"). No IsAffected or ExpressionParams check is made, and the
    ''' m_ fields are not updated.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            For Each KeyName As String In PropertyTable.Keys
                DirtyFields(KeyName) = KeyName
                AssignmentParams("p_" & Replace(KeyName.ToString(), " ", "")) = PropertyTable(KeyName)
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each value in the caller's table with the current value of the property named by
    ''' its key, with spaces stripped, looked up on the runtime type.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropCollection As New Hashtable
        Try
            Dim PropInfo As PropertyInfo
            Dim currType As Type
            currType = Me.GetType()
            Dim KeyName As String
            ' Copying the keys first lets the later loop overwrite PropertyTable entries without
            ' changing the collection being enumerated.
            For Each KeyName In PropertyTable.Keys
                PropCollection.Add(KeyName, PropertyTable.Item(KeyName))
            Next
            For Each KeyName In PropCollection.Keys
                PropInfo = currType.GetProperty(Replace(KeyName, " ", ""))
                If (PropInfo IsNot Nothing) Then
                    ' Reading goes through the property getter, so it throws while IsAffected is
                    ' True.
                    PropertyTable.Item(KeyName) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' Stops at the first name with no matching property. Entries already
                    ' processed, in Hashtable order, keep their new values.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(KeyName, " ", "") & " in type " & "PNetWishListProduct", Replace(KeyName, " ", ""), "PNetWishListProduct")
                End If
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
#End Region

End Class
