' Keeps one row of the DivisionTrans table as typed fields: division and manufacturer codes, a
' statistics month, and sale, purchase and tax amounts. Each property setter writes its field,
' marks the column in DirtyFields and stores the value in AssignmentParams under "@param_" plus
' the column name. Every getter and setter throws NoCurrentDivisionTransException while IsAffected
' is true. SetFieldValuesToFieldMembers loads the fields from a data reader and skips that
' tracking. SetProperties queues column values from a Hashtable without touching the fields, and
' GetProperties reads current values back into a Hashtable through reflection.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Security.Permissions
Imports Fennoren



#Region "GenericDivisionTrans"
''' <summary>
''' Being MustInherit, the class is only created through a derived type, whose constructors reach
''' the protected ones below. Serializable means the private fields below are part of the serialized
''' state.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericDivisionTrans
    Inherits GenericWrapper

#Region "Member Variables"

    ''' <summary>
    ''' Backing fields for the properties below. Each keeps its type default (Nothing, 0.0 or
    ''' DateTime.MinValue) until a setter or SetFieldValuesToFieldMembers assigns it.
    ''' </summary>
    Private m_DivisionCode As String
    Private m_Manufacturercode As String
    ''' <summary>
    ''' The only DateTime field. On a fresh instance, a NULL MonthOfStatistics column leaves it at
    ''' DateTime.MinValue rather than Nothing.
    ''' </summary>
    Private m_MonthOfStatistics As DateTime
    Private m_Salevaluetoday As Double
    Private m_Salevaluepreviousday As Double
    Private m_Salevaluepreviousmonth As Double
    Private m_SalesTaxcollectedtoday As Double
    Private m_SalesTaxcollecteduptopreviousday As Double
    Private m_SalesTaxcollecteduptopreviousmonth As Double
    Private m_Costofsale As Double
    Private m_Purchasevaluetoday As Double
    Private m_Purchasevaluepreviousday As Double
    Private m_Purchasevaluepreviousmonth As Double
    Private m_PurchaseTaxcollectedtoday As Double
    Private m_PurchaseTaxcollecteduptopreviousday As Double
    Private m_PurchaseTaxcollecteduptopreviousmonth As Double

#End Region

#Region "Property Definitions"

    ''' <summary>
    ''' Every property in this class has the same shape. Reads and writes both throw while
    ''' IsAffected is true. A write also fails if an expression is already registered for the
    ''' column.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_DivisionCode
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                ' A column holds either an expression or a plain value, not both. If
                ' ExpressionParams already has "@param_DivisionCode", the write throws
                ' ExpressionFoundException before anything changes, so the field, DirtyFields and
                ' AssignmentParams all keep their earlier contents.
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    Me.m_DivisionCode = value
                    ' The column name is both the key and the value. The parameter name is
                    ' "@param_" plus that same name, so the two entries stay paired.
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    Public Property Manufacturercode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Manufacturercode
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Manufacturercode") Then
                    Throw New ExpressionFoundException("Manufacturercode")
                Else
                    Me.m_Manufacturercode = value
                    DirtyFields("Manufacturercode") = "Manufacturercode"
                    AssignmentParams("@param_Manufacturercode") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    ''' <summary>
    ''' The date is stored as given, with no rounding to the start of a month in this setter.
    ''' </summary>
    Public Property MonthOfStatistics() As DateTime
        Get
            If Not Me.IsAffected Then
                Return Me.m_MonthOfStatistics
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
                    Throw New ExpressionFoundException("MonthOfStatistics")
                Else
                    Me.m_MonthOfStatistics = value
                    DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
                    AssignmentParams("@param_MonthOfStatistics") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    ''' <summary>
    ''' Salevaluetoday through PurchaseTaxcollecteduptopreviousmonth are Double amounts with the
    ''' same guarded get and tracked set as DivisionCode. Only the field, column and parameter names
    ''' differ.
    ''' </summary>
    Public Property Salevaluetoday() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Salevaluetoday
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                ' The expression check uses this property's own parameter name. An expression
                ' registered for another column does not block this write.
                If ExpressionParams.ContainsKey("@param_Salevaluetoday") Then
                    Throw New ExpressionFoundException("Salevaluetoday")
                Else
                    Me.m_Salevaluetoday = value
                    DirtyFields("Salevaluetoday") = "Salevaluetoday"
                    AssignmentParams("@param_Salevaluetoday") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    Public Property Salevaluepreviousday() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Salevaluepreviousday
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salevaluepreviousday") Then
                    Throw New ExpressionFoundException("Salevaluepreviousday")
                Else
                    Me.m_Salevaluepreviousday = value
                    DirtyFields("Salevaluepreviousday") = "Salevaluepreviousday"
                    AssignmentParams("@param_Salevaluepreviousday") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    Public Property Salevaluepreviousmonth() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Salevaluepreviousmonth
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salevaluepreviousmonth") Then
                    Throw New ExpressionFoundException("Salevaluepreviousmonth")
                Else
                    Me.m_Salevaluepreviousmonth = value
                    DirtyFields("Salevaluepreviousmonth") = "Salevaluepreviousmonth"
                    AssignmentParams("@param_Salevaluepreviousmonth") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    ''' <summary>
    ''' The tax amounts follow the same today, previous day and previous month grouping as the sale
    ''' values above. Each one is still tracked as a separate column and parameter.
    ''' </summary>
    Public Property SalesTaxcollectedtoday() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_SalesTaxcollectedtoday
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxcollectedtoday") Then
                    Throw New ExpressionFoundException("SalesTaxcollectedtoday")
                Else
                    Me.m_SalesTaxcollectedtoday = value
                    DirtyFields("SalesTaxcollectedtoday") = "SalesTaxcollectedtoday"
                    AssignmentParams("@param_SalesTaxcollectedtoday") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    Public Property SalesTaxcollecteduptopreviousday() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_SalesTaxcollecteduptopreviousday
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxcollecteduptopreviousday") Then
                    Throw New ExpressionFoundException("SalesTaxcollecteduptopreviousday")
                Else
                    Me.m_SalesTaxcollecteduptopreviousday = value
                    DirtyFields("SalesTaxcollecteduptopreviousday") = "SalesTaxcollecteduptopreviousday"
                    AssignmentParams("@param_SalesTaxcollecteduptopreviousday") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    Public Property SalesTaxcollecteduptopreviousmonth() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_SalesTaxcollecteduptopreviousmonth
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxcollecteduptopreviousmonth") Then
                    Throw New ExpressionFoundException("SalesTaxcollecteduptopreviousmonth")
                Else
                    Me.m_SalesTaxcollecteduptopreviousmonth = value
                    DirtyFields("SalesTaxcollecteduptopreviousmonth") = "SalesTaxcollecteduptopreviousmonth"
                    AssignmentParams("@param_SalesTaxcollecteduptopreviousmonth") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    ''' <summary>
    ''' Costofsale is a single amount, unlike the grouped sale and purchase values around it. It is
    ''' guarded and tracked the same way.
    ''' </summary>
    Public Property Costofsale() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Costofsale
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Costofsale") Then
                    Throw New ExpressionFoundException("Costofsale")
                Else
                    Me.m_Costofsale = value
                    DirtyFields("Costofsale") = "Costofsale"
                    AssignmentParams("@param_Costofsale") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    ''' <summary>
    ''' The purchase amounts mirror the sale amounts. Each setter queues a parameter named after its
    ''' own property. A renamed property would no longer line up with the reader column in
    ''' SetFieldValuesToFieldMembers or with the name GetProperties looks up by reflection.
    ''' </summary>
    Public Property Purchasevaluetoday() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Purchasevaluetoday
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasevaluetoday") Then
                    Throw New ExpressionFoundException("Purchasevaluetoday")
                Else
                    Me.m_Purchasevaluetoday = value
                    DirtyFields("Purchasevaluetoday") = "Purchasevaluetoday"
                    AssignmentParams("@param_Purchasevaluetoday") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    Public Property Purchasevaluepreviousday() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Purchasevaluepreviousday
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasevaluepreviousday") Then
                    Throw New ExpressionFoundException("Purchasevaluepreviousday")
                Else
                    Me.m_Purchasevaluepreviousday = value
                    DirtyFields("Purchasevaluepreviousday") = "Purchasevaluepreviousday"
                    AssignmentParams("@param_Purchasevaluepreviousday") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    Public Property Purchasevaluepreviousmonth() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Purchasevaluepreviousmonth
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasevaluepreviousmonth") Then
                    Throw New ExpressionFoundException("Purchasevaluepreviousmonth")
                Else
                    Me.m_Purchasevaluepreviousmonth = value
                    DirtyFields("Purchasevaluepreviousmonth") = "Purchasevaluepreviousmonth"
                    AssignmentParams("@param_Purchasevaluepreviousmonth") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    Public Property PurchaseTaxcollectedtoday() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_PurchaseTaxcollectedtoday
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxcollectedtoday") Then
                    Throw New ExpressionFoundException("PurchaseTaxcollectedtoday")
                Else
                    Me.m_PurchaseTaxcollectedtoday = value
                    DirtyFields("PurchaseTaxcollectedtoday") = "PurchaseTaxcollectedtoday"
                    AssignmentParams("@param_PurchaseTaxcollectedtoday") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    Public Property PurchaseTaxcollecteduptopreviousday() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_PurchaseTaxcollecteduptopreviousday
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxcollecteduptopreviousday") Then
                    Throw New ExpressionFoundException("PurchaseTaxcollecteduptopreviousday")
                Else
                    Me.m_PurchaseTaxcollecteduptopreviousday = value
                    DirtyFields("PurchaseTaxcollecteduptopreviousday") = "PurchaseTaxcollecteduptopreviousday"
                    AssignmentParams("@param_PurchaseTaxcollecteduptopreviousday") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
    ''' <summary>
    ''' This is the last tracked column. Adding a column means adding a field, a property with the
    ''' same guards, and a matching line in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property PurchaseTaxcollecteduptopreviousmonth() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_PurchaseTaxcollecteduptopreviousmonth
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxcollecteduptopreviousmonth") Then
                    Throw New ExpressionFoundException("PurchaseTaxcollecteduptopreviousmonth")
                Else
                    Me.m_PurchaseTaxcollecteduptopreviousmonth = value
                    DirtyFields("PurchaseTaxcollecteduptopreviousmonth") = "PurchaseTaxcollecteduptopreviousmonth"
                    AssignmentParams("@param_PurchaseTaxcollecteduptopreviousmonth") = value
                End If
            Else
                Throw New NoCurrentDivisionTransException
            End If
        End Set

    End Property
#End Region
#Region "Constructors"
    ''' <summary>
    ''' The connection and optional transaction go to GenericWrapper unchanged. Table is set to
    ''' "DivisionTrans" only after the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "DivisionTrans"

    End Sub

    ''' <summary>
    ''' The condition string and lock flag pass straight to the base constructor; this class does
    ''' not read them itself. As in the other constructor, Table is assigned after that call
    ''' completes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "DivisionTrans"


    End Sub

#End Region
    ''' <summary>
    ''' Copies one reader row into the backing fields directly, not through the setters. As a result
    ''' nothing is marked dirty, no parameter is queued, and neither IsAffected nor ExpressionParams
    ''' is checked. A NULL column leaves its field unchanged, so an instance loaded twice keeps the
    ''' earlier row's value wherever the later row is NULL.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Columns are looked up by name, so their order in the query does not matter.
            ' GetOrdinal fails if a column is absent, so the row must include all sixteen columns.
            ' CType converts the raw value; for example, a decimal 12.50 becomes the Double 12.5.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then Me.m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturercode")) Then Me.m_Manufacturercode = CType(Reader.GetValue(Reader.GetOrdinal("Manufacturercode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then Me.m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salevaluetoday")) Then Me.m_Salevaluetoday = CType(Reader.GetValue(Reader.GetOrdinal("Salevaluetoday")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salevaluepreviousday")) Then Me.m_Salevaluepreviousday = CType(Reader.GetValue(Reader.GetOrdinal("Salevaluepreviousday")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salevaluepreviousmonth")) Then Me.m_Salevaluepreviousmonth = CType(Reader.GetValue(Reader.GetOrdinal("Salevaluepreviousmonth")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxcollectedtoday")) Then Me.m_SalesTaxcollectedtoday = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxcollectedtoday")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxcollecteduptopreviousday")) Then Me.m_SalesTaxcollecteduptopreviousday = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxcollecteduptopreviousday")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxcollecteduptopreviousmonth")) Then Me.m_SalesTaxcollecteduptopreviousmonth = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxcollecteduptopreviousmonth")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Costofsale")) Then Me.m_Costofsale = CType(Reader.GetValue(Reader.GetOrdinal("Costofsale")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasevaluetoday")) Then Me.m_Purchasevaluetoday = CType(Reader.GetValue(Reader.GetOrdinal("Purchasevaluetoday")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasevaluepreviousday")) Then Me.m_Purchasevaluepreviousday = CType(Reader.GetValue(Reader.GetOrdinal("Purchasevaluepreviousday")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasevaluepreviousmonth")) Then Me.m_Purchasevaluepreviousmonth = CType(Reader.GetValue(Reader.GetOrdinal("Purchasevaluepreviousmonth")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcollectedtoday")) Then Me.m_PurchaseTaxcollectedtoday = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcollectedtoday")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcollecteduptopreviousday")) Then Me.m_PurchaseTaxcollecteduptopreviousday = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcollecteduptopreviousday")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcollecteduptopreviousmonth")) Then Me.m_PurchaseTaxcollecteduptopreviousmonth = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcollecteduptopreviousmonth")), Double)
        Catch Ex As Exception
            ' A lookup or conversion failure reaches the caller. Fields assigned before the
            ' failing column keep their new values, so the instance may hold part of a row.
            Throw Ex
        End Try

    End Sub

#Region "Object-Database Persistence"

#Region "Generic PersistentManager Code"
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            For Each PropertyName As String In PropertyTable.Keys
                ' Joining empty strings leaves the name as it is, so the key doubles as its own
                ' value, as it does in the setters.
                Me.DirtyFields(PropertyName) = "" & PropertyName & ""
                ' Spaces are removed only from the parameter name. The DirtyFields key keeps any
                ' spaces the caller used, so the two entries can differ in spelling.
                Me.AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills each key of the caller's table with the value of the property whose name is the key
    ''' with spaces removed. For example, "Sale value today" receives Salevaluetoday. Values come
    ''' through the getters, so an instance with IsAffected set fails on the first key, and
    ''' reflection wraps that getter's exception in a TargetInvocationException.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim ReflectionPropInfo As PropertyInfo
        Dim ThisTypeInfo As Type
        Dim TempPropertyTable As New Hashtable
        Dim PropertyName As String
        Try
            ThisTypeInfo = Me.GetType
            ' The keys are copied to a separate table first. Assigning to PropertyTable while
            ' enumerating its own Keys would invalidate the enumerator and throw.
            For Each PropertyName In PropertyTable.Keys
                TempPropertyTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            For Each PropertyName In TempPropertyTable.Keys
                ' GetProperty matches case-sensitively, so "costofsale" is not found. It searches
                ' the runtime type, so public properties of GenericWrapper or a derived class are
                ' also found, not only the ones declared here.
                ReflectionPropInfo = ThisTypeInfo.GetProperty(Replace(PropertyName, " ", ""))
                If Not ReflectionPropInfo Is Nothing Then
                    PropertyTable(PropertyName) = ReflectionPropInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name ends the loop. Entries filled before it remain updated,
                    ' because the caller's table is changed in place.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type DivisionTrans", Replace(PropertyName, " ", ""), "DivisionTrans")
                End If
            Next

        Catch Ex As Exception
            ' Passes any reflection or getter failure to the caller. Earlier entries of
            ' PropertyTable already hold their new values.
            Throw Ex
        End Try

    End Sub

#End Region

#End Region

End Class
#End Region
