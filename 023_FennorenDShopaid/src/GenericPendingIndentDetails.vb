''' <summary>
''' Record for one row of the PendingIndentDetails table. It is MustInherit and its constructors are
''' Protected, so only a derived class creates instances. Each column is kept in an m_ member and
''' reached through a property of the same name, and SetProperties and GetProperties map Hashtable
''' keys onto those names.
''' </summary>
<Serializable()> Public MustInherit Class GenericPendingIndentDetails
  Inherits Fennoren.GenericWrapper

#Region "Constructors"
  ''' <summary>
  ''' Initializes a new instance of the GenericPendingIndentDetails class based on a valid database connection. Use SaveToDb to save insertion of any new record.
  ''' </summary>
  ''' <param name="Connection">The valid Connection object to the Database on which the PendingIndentDetails table is defined.</param>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ' Table is assigned only after the base constructor has returned, so anything the base
    ' constructor runs happens before this name is set.
    Table = "PendingIndentDetails"
  End Sub

  ''' <summary>
  ''' Initializes an instance of the GenericPendingIndentDetails class based on a condition expression applied on the database. Sets the CurrentRecord to the first record matching the condition.
  ''' </summary>
  ''' <param name="Condition">The SQL condition expression used to extract the PendingIndentDetails object.</param>
  ''' <param name="Connection">The valid Connection object to the Database on which the PendingIndentDetails table is defined.</param>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ' Same order as the other constructor: the base constructor, given Condition, Transaction and
    ' IsLockRequired, runs before Table is set.
    Table = "PendingIndentDetails"
  End Sub
#End Region

#Region "Member Variables, Properties / Methods implemented as abstract in the base class"

#Region "Inherited Methods"
  ''' <summary>
  ''' Copies the current row of Reader into the m_ members. It assigns the members directly, so
  ''' nothing is marked in DirtyFields or AssignmentParams, and a loaded row produces no save
  ''' parameters by itself.
  ''' </summary>
  Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      ' GetOrdinal throws IndexOutOfRangeException for an unknown column name, so the reader must
      ' return every column listed in this method. A NULL column leaves its member unchanged, so
      ' the member keeps the value from an earlier read or the type default: 0, Nothing for
      ' strings, False, or #1/1/0001# for dates.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
        ' CType converts the boxed column value by Visual Basic rules, so a column of another
        ' numeric type is accepted as long as the value fits; a value outside Integer range raises
        ' OverflowException.
        m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("IndentSeries")) Then
        m_IndentSeries = CType(Reader.GetValue(Reader.GetOrdinal("IndentSeries")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("IndentNumber")) Then
        m_IndentNumber = CType(Reader.GetValue(Reader.GetOrdinal("IndentNumber")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("IndentDate")) Then
        m_IndentDate = CType(Reader.GetValue(Reader.GetOrdinal("IndentDate")), Date)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("IndentTime")) Then
        m_IndentTime = CType(Reader.GetValue(Reader.GetOrdinal("IndentTime")), Date)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
        m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("IndentQuantity")) Then
        m_IndentQuantity = CType(Reader.GetValue(Reader.GetOrdinal("IndentQuantity")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then
        m_OrderQuantity = CType(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SentQuantity")) Then
        m_SentQuantity = CType(Reader.GetValue(Reader.GetOrdinal("SentQuantity")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
        m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
        m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
        m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
        m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
        m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
        m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
        m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
        m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
        m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
        m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then
        m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("WarehouseCode")) Then
        m_WarehouseCode = CType(Reader.GetValue(Reader.GetOrdinal("WarehouseCode")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("IsProcessed")) Then
        ' A numeric column converts as well: zero gives False and any other number gives True.
        m_IsProcessed = CType(Reader.GetValue(Reader.GetOrdinal("IsProcessed")), Boolean)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("TobesentQuantity")) Then
        m_TobesentQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TobesentQuantity")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
        m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute1")) Then
        m_Attribute1 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute1")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute2")) Then
        m_Attribute2 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute2")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute3")) Then
        m_Attribute3 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute3")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute4")) Then
        m_Attribute4 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute4")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute5")) Then
        m_Attribute5 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute5")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("BatchId")) Then
        m_BatchId = CType(Reader.GetValue(Reader.GetOrdinal("BatchId")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("AlphaBatchId")) Then
        m_AlphaBatchId = CType(Reader.GetValue(Reader.GetOrdinal("AlphaBatchId")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
        ' SeriesTransId is a Byte, so only values 0 to 255 load, and a larger value raises
        ' OverflowException. Members assigned earlier in this method keep their new values, so a
        ' failing column leaves the object partly loaded.
        m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
      End If
    Catch innerExc As Exception
      Throw innerExc
    End Try
  End Sub

  ''' <summary>
  ''' Marks the fields named by the keys of a Hashtable as changed and takes their values for the next save.
  ''' </summary>
  ''' <param name="PropertyTable">The Hashtable containing the values to be read into this class's properties.</param>
  Public Sub SetProperties(ByVal PropertyTable As Hashtable)
    ' Each key names a field and each value is stored as given, with no conversion or check
    ' against the property's type. An empty table changes nothing, and a null table fails with
    ' NullReferenceException on .Keys.
    Dim k As String
    Try
      With PropertyTable
        For Each k In .Keys
          ' Unlike the property setters, this path checks neither IsAffected nor ExpressionParams,
          ' so it can mark a field that a setter would refuse. The key is stored with its spaces
          ' removed. Setting a key again overwrites its entry, so repeated keys add no duplicates.
          DirtyFields(Replace(k.ToString(), " ", "")) = "" & Replace(k.ToString(), " ", "") & ""
          ' Spaces are removed from both the parameter name and the DirtyFields key. For example, a
          ' key "Batch Id" becomes "@param_BatchId" and DirtyFields "BatchId". The value goes to the
          ' save parameters only, so the m_ member and its getter keep the old value until the
          ' record is read again.
          AssignmentParams("@param_" + Replace(k.ToString(), " ", "")) = .Item(k)
        Next
      End With
    Catch appExc As Exception
      Throw appExc
    End Try
  End Sub

  ''' <summary>
  ''' Reads the local Property values of the class one by one into the entries of the Hashtable named by its keys.
  ''' </summary>
  ''' <param name="PropertyTable">The Hashtable containing the values to be extracted from properties of this class.</param>
  Public Sub GetProperties(ByRef PropertyTable As Hashtable)
    ' Fills the caller's table in place: each key names a property, and its value is replaced by
    ' that property's current value. Only existing keys are written; none are added or removed. An
    ' empty table is returned unchanged.
    Dim k As String
    Dim propInfo As System.Reflection.PropertyInfo
    Dim type As Type
    Dim TempTable As New Hashtable
    Try
      type = Me.GetType()
      With PropertyTable
        For Each k In .Keys
          ' The keys are copied into a separate table first because the loop below writes back
          ' into PropertyTable, and a Hashtable enumerator throws InvalidOperationException once
          ' its table is changed during enumeration.
          TempTable.Add(k, .Item(k))
        Next
      End With
      For Each k In TempTable.Keys
        ' Spaces are removed before the lookup, so a key "Indent Number" reads the IndentNumber
        ' property while the entry stays under "Indent Number". The lookup runs on the runtime
        ' type, so public properties of a derived class are found too, and names must match in
        ' case.
        propInfo = type.GetProperty(Replace(k, " ", ""))
        If Not propInfo Is Nothing Then
          ' The value comes through the property getter, so this throws when IsAffected is set.
          ' Reflection reports that as a TargetInvocationException wrapping
          ' NoCurrentPendingIndentDetailsException. Value types arrive boxed, for example an
          ' Integer as Object.
          PropertyTable(k) = propInfo.GetValue(Me, Nothing)
        Else
          ' An unknown key stops the loop here, but entries handled before it have already been
          ' overwritten, so the caller's table can be left partly filled. The type name in the
          ' message is always PendingIndentDetails, even for a derived class.
          Throw New PropertyNotFoundException("Property Not Found : " + Replace(k, " ", "") + " in type " + "PendingIndentDetails", Replace(k, " ", ""), "PendingIndentDetails")
        End If
      Next
    Catch appExc As Exception
      Throw appExc
    End Try
  End Sub
#End Region
#Region "Perscribed Fields as Public Properties"
  Private m_Id As Integer
  ''' <summary>
  ''' Represents the SQL field Id as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property Id() As Integer
    Get
      ' The getter throws whenever IsAffected is set, so no stored value can be read in that
      ' state; every property below behaves the same way.
      If Not IsAffected Then
        Return m_Id
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        ' A field already used as a condition parameter in ExpressionParams cannot also be
        ' assigned. The check runs before anything changes, so a refused assignment leaves the
        ' member, DirtyFields and AssignmentParams as they were. Every property below follows the
        ' same rule.
        If ExpressionParams.ContainsKey("@param_Id") Then
          Throw New ExpressionFoundException("Id")
        End If
        ' The member, the dirty mark and the save parameter are set together, so the getter
        ' returns what the next save writes. The parameter name is "@param_" plus the field name,
        ' the same form SetProperties builds. Assigning an unchanged value still marks the field
        ' dirty.
        m_Id = Value
        ' The entry's value is the field name itself, and setting it again overwrites it, so a
        ' field that is set several times is listed once.
        DirtyFields.Item("Id") = "Id"
        AssignmentParams.Item("@param_Id") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  ''' <summary>
  ''' String members stay Nothing until they are set or read from a non-NULL column, and the setter
  ''' accepts Nothing as well.
  ''' </summary>
  Private m_IndentSeries As String
  ''' <summary>
  ''' Represents the SQL field IndentSeries as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property IndentSeries() As String
    Get
      If Not IsAffected Then
        Return m_IndentSeries
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_IndentSeries") Then
          Throw New ExpressionFoundException("IndentSeries")
        End If
        m_IndentSeries = Value
        DirtyFields.Item("IndentSeries") = "IndentSeries"
        AssignmentParams.Item("@param_IndentSeries") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_IndentNumber As Integer
  ''' <summary>
  ''' Represents the SQL field IndentNumber as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property IndentNumber() As Integer
    Get
      If Not IsAffected Then
        Return m_IndentNumber
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_IndentNumber") Then
          Throw New ExpressionFoundException("IndentNumber")
        End If
        m_IndentNumber = Value
        DirtyFields.Item("IndentNumber") = "IndentNumber"
        AssignmentParams.Item("@param_IndentNumber") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  ''' <summary>
  ''' IndentDate and IndentTime are both full Date values; the setter stores whatever date and time
  ''' parts it is given.
  ''' </summary>
  Private m_IndentDate As Date
  ''' <summary>
  ''' Represents the SQL field IndentDate as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property IndentDate() As Date
    Get
      If Not IsAffected Then
        Return m_IndentDate
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_IndentDate") Then
          Throw New ExpressionFoundException("IndentDate")
        End If
        m_IndentDate = Value
        DirtyFields.Item("IndentDate") = "IndentDate"
        AssignmentParams.Item("@param_IndentDate") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_IndentTime As Date
  ''' <summary>
  ''' Represents the SQL field IndentTime as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property IndentTime() As Date
    Get
      If Not IsAffected Then
        Return m_IndentTime
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_IndentTime") Then
          Throw New ExpressionFoundException("IndentTime")
        End If
        m_IndentTime = Value
        DirtyFields.Item("IndentTime") = "IndentTime"
        AssignmentParams.Item("@param_IndentTime") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_ProductCode As Integer
  ''' <summary>
  ''' Represents the SQL field ProductCode as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property ProductCode() As Integer
    Get
      If Not IsAffected Then
        Return m_ProductCode
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ProductCode") Then
          Throw New ExpressionFoundException("ProductCode")
        End If
        m_ProductCode = Value
        DirtyFields.Item("ProductCode") = "ProductCode"
        AssignmentParams.Item("@param_ProductCode") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Quantities and amounts are Double, so a value such as 0.1 is held as a binary approximation,
  ''' and sums of them can show small rounding differences.
  ''' </summary>
  Private m_IndentQuantity As Double
  ''' <summary>
  ''' Represents the SQL field IndentQuantity as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property IndentQuantity() As Double
    Get
      If Not IsAffected Then
        Return m_IndentQuantity
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_IndentQuantity") Then
          Throw New ExpressionFoundException("IndentQuantity")
        End If
        m_IndentQuantity = Value
        DirtyFields.Item("IndentQuantity") = "IndentQuantity"
        AssignmentParams.Item("@param_IndentQuantity") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_OrderQuantity As Double
  ''' <summary>
  ''' Represents the SQL field OrderQuantity as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property OrderQuantity() As Double
    Get
      If Not IsAffected Then
        Return m_OrderQuantity
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_OrderQuantity") Then
          Throw New ExpressionFoundException("OrderQuantity")
        End If
        m_OrderQuantity = Value
        DirtyFields.Item("OrderQuantity") = "OrderQuantity"
        AssignmentParams.Item("@param_OrderQuantity") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_SentQuantity As Double
  ''' <summary>
  ''' Represents the SQL field SentQuantity as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property SentQuantity() As Double
    Get
      If Not IsAffected Then
        Return m_SentQuantity
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SentQuantity") Then
          Throw New ExpressionFoundException("SentQuantity")
        End If
        m_SentQuantity = Value
        DirtyFields.Item("SentQuantity") = "SentQuantity"
        AssignmentParams.Item("@param_SentQuantity") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_MRP As Double
  ''' <summary>
  ''' Represents the SQL field MRP as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property MRP() As Double
    Get
      If Not IsAffected Then
        Return m_MRP
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MRP") Then
          Throw New ExpressionFoundException("MRP")
        End If
        m_MRP = Value
        DirtyFields.Item("MRP") = "MRP"
        AssignmentParams.Item("@param_MRP") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_PurchasePrice As Double
  ''' <summary>
  ''' Represents the SQL field PurchasePrice as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property PurchasePrice() As Double
    Get
      If Not IsAffected Then
        Return m_PurchasePrice
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
          Throw New ExpressionFoundException("PurchasePrice")
        End If
        m_PurchasePrice = Value
        DirtyFields.Item("PurchasePrice") = "PurchasePrice"
        AssignmentParams.Item("@param_PurchasePrice") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_PurchaseTaxCode As Integer
  ''' <summary>
  ''' Represents the SQL field PurchaseTaxCode as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property PurchaseTaxCode() As Integer
    Get
      If Not IsAffected Then
        Return m_PurchaseTaxCode
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
          Throw New ExpressionFoundException("PurchaseTaxCode")
        End If
        m_PurchaseTaxCode = Value
        DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
        AssignmentParams.Item("@param_PurchaseTaxCode") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_PurchaseUnit As Integer
  ''' <summary>
  ''' Represents the SQL field PurchaseUnit as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property PurchaseUnit() As Integer
    Get
      If Not IsAffected Then
        Return m_PurchaseUnit
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
          Throw New ExpressionFoundException("PurchaseUnit")
        End If
        m_PurchaseUnit = Value
        DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"
        AssignmentParams.Item("@param_PurchaseUnit") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_SalePrice As Double
  ''' <summary>
  ''' Represents the SQL field SalePrice as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property SalePrice() As Double
    Get
      If Not IsAffected Then
        Return m_SalePrice
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SalePrice") Then
          Throw New ExpressionFoundException("SalePrice")
        End If
        m_SalePrice = Value
        DirtyFields.Item("SalePrice") = "SalePrice"
        AssignmentParams.Item("@param_SalePrice") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_SalesTaxCode As Integer
  ''' <summary>
  ''' Represents the SQL field SalesTaxCode as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property SalesTaxCode() As Integer
    Get
      If Not IsAffected Then
        Return m_SalesTaxCode
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
          Throw New ExpressionFoundException("SalesTaxCode")
        End If
        m_SalesTaxCode = Value
        DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
        AssignmentParams.Item("@param_SalesTaxCode") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_SaleUnit As Integer
  ''' <summary>
  ''' Represents the SQL field SaleUnit as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property SaleUnit() As Integer
    Get
      If Not IsAffected Then
        Return m_SaleUnit
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SaleUnit") Then
          Throw New ExpressionFoundException("SaleUnit")
        End If
        m_SaleUnit = Value
        DirtyFields.Item("SaleUnit") = "SaleUnit"
        AssignmentParams.Item("@param_SaleUnit") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_ItemCost As Double
  ''' <summary>
  ''' Represents the SQL field ItemCost as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property ItemCost() As Double
    Get
      If Not IsAffected Then
        Return m_ItemCost
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ItemCost") Then
          Throw New ExpressionFoundException("ItemCost")
        End If
        m_ItemCost = Value
        DirtyFields.Item("ItemCost") = "ItemCost"
        AssignmentParams.Item("@param_ItemCost") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_TaxAmount As Double
  ''' <summary>
  ''' Represents the SQL field TaxAmount as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property TaxAmount() As Double
    Get
      If Not IsAffected Then
        Return m_TaxAmount
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TaxAmount") Then
          Throw New ExpressionFoundException("TaxAmount")
        End If
        m_TaxAmount = Value
        DirtyFields.Item("TaxAmount") = "TaxAmount"
        AssignmentParams.Item("@param_TaxAmount") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_GrossAmount As Double
  ''' <summary>
  ''' Represents the SQL field GrossAmount as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property GrossAmount() As Double
    Get
      If Not IsAffected Then
        Return m_GrossAmount
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_GrossAmount") Then
          Throw New ExpressionFoundException("GrossAmount")
        End If
        m_GrossAmount = Value
        DirtyFields.Item("GrossAmount") = "GrossAmount"
        AssignmentParams.Item("@param_GrossAmount") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_StoreCode As Integer
  ''' <summary>
  ''' Represents the SQL field StoreCode as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property StoreCode() As Integer
    Get
      If Not IsAffected Then
        Return m_StoreCode
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_StoreCode") Then
          Throw New ExpressionFoundException("StoreCode")
        End If
        m_StoreCode = Value
        DirtyFields.Item("StoreCode") = "StoreCode"
        AssignmentParams.Item("@param_StoreCode") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_WarehouseCode As Integer
  ''' <summary>
  ''' Represents the SQL field WarehouseCode as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property WarehouseCode() As Integer
    Get
      If Not IsAffected Then
        Return m_WarehouseCode
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_WarehouseCode") Then
          Throw New ExpressionFoundException("WarehouseCode")
        End If
        m_WarehouseCode = Value
        DirtyFields.Item("WarehouseCode") = "WarehouseCode"
        AssignmentParams.Item("@param_WarehouseCode") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_IsProcessed As Boolean
  ''' <summary>
  ''' Represents the SQL field IsProcessed as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property IsProcessed() As Boolean
    Get
      If Not IsAffected Then
        Return m_IsProcessed
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_IsProcessed") Then
          Throw New ExpressionFoundException("IsProcessed")
        End If
        m_IsProcessed = Value
        DirtyFields.Item("IsProcessed") = "IsProcessed"
        AssignmentParams.Item("@param_IsProcessed") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_TobesentQuantity As Double
  ''' <summary>
  ''' Represents the SQL field TobesentQuantity as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property TobesentQuantity() As Double
    Get
      If Not IsAffected Then
        Return m_TobesentQuantity
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_TobesentQuantity") Then
          Throw New ExpressionFoundException("TobesentQuantity")
        End If
        m_TobesentQuantity = Value
        DirtyFields.Item("TobesentQuantity") = "TobesentQuantity"
        AssignmentParams.Item("@param_TobesentQuantity") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_BatchDescription As String
  ''' <summary>
  ''' Represents the SQL field BatchDescription as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property BatchDescription() As String
    Get
      If Not IsAffected Then
        Return m_BatchDescription
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_BatchDescription") Then
          Throw New ExpressionFoundException("BatchDescription")
        End If
        m_BatchDescription = Value
        DirtyFields.Item("BatchDescription") = "BatchDescription"
        AssignmentParams.Item("@param_BatchDescription") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_Attribute1 As String
  ''' <summary>
  ''' Represents the SQL field Attribute1 as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property Attribute1() As String
    Get
      If Not IsAffected Then
        Return m_Attribute1
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Attribute1") Then
          Throw New ExpressionFoundException("Attribute1")
        End If
        m_Attribute1 = Value
        DirtyFields.Item("Attribute1") = "Attribute1"
        AssignmentParams.Item("@param_Attribute1") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_Attribute2 As String
  ''' <summary>
  ''' Represents the SQL field Attribute2 as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property Attribute2() As String
    Get
      If Not IsAffected Then
        Return m_Attribute2
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Attribute2") Then
          Throw New ExpressionFoundException("Attribute2")
        End If
        m_Attribute2 = Value
        DirtyFields.Item("Attribute2") = "Attribute2"
        AssignmentParams.Item("@param_Attribute2") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_Attribute3 As String
  ''' <summary>
  ''' Represents the SQL field Attribute3 as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property Attribute3() As String
    Get
      If Not IsAffected Then
        Return m_Attribute3
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Attribute3") Then
          Throw New ExpressionFoundException("Attribute3")
        End If
        m_Attribute3 = Value
        DirtyFields.Item("Attribute3") = "Attribute3"
        AssignmentParams.Item("@param_Attribute3") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_Attribute4 As String
  ''' <summary>
  ''' Represents the SQL field Attribute4 as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property Attribute4() As String
    Get
      If Not IsAffected Then
        Return m_Attribute4
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Attribute4") Then
          Throw New ExpressionFoundException("Attribute4")
        End If
        m_Attribute4 = Value
        DirtyFields.Item("Attribute4") = "Attribute4"
        AssignmentParams.Item("@param_Attribute4") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_Attribute5 As String
  ''' <summary>
  ''' Represents the SQL field Attribute5 as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property Attribute5() As String
    Get
      If Not IsAffected Then
        Return m_Attribute5
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Attribute5") Then
          Throw New ExpressionFoundException("Attribute5")
        End If
        m_Attribute5 = Value
        DirtyFields.Item("Attribute5") = "Attribute5"
        AssignmentParams.Item("@param_Attribute5") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_BatchId As String
  ''' <summary>
  ''' Represents the SQL field BatchId as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property BatchId() As String
    Get
      If Not IsAffected Then
        Return m_BatchId
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_BatchId") Then
          Throw New ExpressionFoundException("BatchId")
        End If
        m_BatchId = Value
        DirtyFields.Item("BatchId") = "BatchId"
        AssignmentParams.Item("@param_BatchId") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  Private m_AlphaBatchId As String
  ''' <summary>
  ''' Represents the SQL field AlphaBatchId as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property AlphaBatchId() As String
    Get
      If Not IsAffected Then
        Return m_AlphaBatchId
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_AlphaBatchId") Then
          Throw New ExpressionFoundException("AlphaBatchId")
        End If
        m_AlphaBatchId = Value
        DirtyFields.Item("AlphaBatchId") = "AlphaBatchId"
        AssignmentParams.Item("@param_AlphaBatchId") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Byte, so this field holds only 0 to 255, both when it is read and when it is set.
  ''' </summary>
  Private m_SeriesTransId As Byte
  ''' <summary>
  ''' Represents the SQL field SeriesTransId as a property with the same name. May be used both to get as well as set the property.
  ''' </summary>
  Public Property SeriesTransId() As Byte
    Get
      If Not IsAffected Then
        Return m_SeriesTransId
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Get
    Set(ByVal Value As Byte)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
          Throw New ExpressionFoundException("SeriesTransId")
        End If
        m_SeriesTransId = Value
        DirtyFields.Item("SeriesTransId") = "SeriesTransId"
        AssignmentParams.Item("@param_SeriesTransId") = Value
      Else
        Throw New NoCurrentPendingIndentDetailsException
      End If
    End Set
  End Property
#End Region

#End Region

End Class
