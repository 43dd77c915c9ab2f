Imports System.Collections
Imports Fennoren

<Serializable()> Public MustInherit Class GenericBundles 
    Inherits Fennoren.GenericWrapper
#Region "Instance Variables"
	''' <summary>
	''' Each field is changed only by its setter, which records the change, or by
	''' SetFieldValuesToFieldMembers, which does not. SetProperties never touches the fields.
	''' </summary>
	Private m_ProductCode As Integer
	Private m_BundledDate As Date
	Private m_BundleType As Integer
	Private m_BaseBundledProductCode As Integer
	''' <summary>
	''' ConversionQuantity and TotalValue are the only Double fields; every other numeric field is
	''' an Integer.
	''' </summary>
	Private m_ConversionQuantity As Double
	Private m_IsConversionQuantityEditable As Boolean
	Private m_LinkedBOM As Integer
	Private m_IsActive As Boolean
	Private m_CreatedDate As Date
	''' <summary>
	''' CreatedBy and ModifiedBy stay Nothing until they are set or loaded from a non-NULL column.
	''' </summary>
	Private m_CreatedBy As String
	Private m_ModifiedDate As Date
	Private m_ModifiedBy As String
	Private m_ValidDays As Integer
	Private m_NoOfTimes As Integer
	Private m_TotalValue As Double
	''' <summary>
	''' Stored as an Integer, unlike the Boolean IsActive and IsConversionQuantityEditable flags.
	''' Any integer is accepted here, and no conversion to True or False is made.
	''' </summary>
	Private m_IsSittings As Integer
#End Region
#Region "Class Property Declarations"
       ''' <summary>
       ''' While IsAffected is True, both accessors throw NoCurrentBundlesException, so no property
       ''' of this class can be read or written in that state.
       ''' </summary>
       Public Property [ProductCode]() As Integer
           Get
               ' Returns the field as last set or loaded, not AssignmentParams. A value recorded
               ' by SetProperties is therefore not visible here.
               If Not IsAffected Then Return m_ProductCode Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   ' Rejects a plain value for a column that already has an expression. Nothing
                   ' is written before this check, so after the exception the object is
                   ' unchanged.
                   If ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New ExpressionFoundException("ProductCode")
                   m_ProductCode = Value
                   ' Item assignment adds or overwrites. Setting ProductCode twice leaves one
                   ' DirtyFields entry and the second value in AssignmentParams.
                   DirtyFields.Item("ProductCode") = "ProductCode"
                   ' AssignmentParams is keyed with the same "@param_" prefix that
                   ' ExpressionParams uses, which is what lets the check above compare the two.
                   AssignmentParams.Item("@param_ProductCode") = Value
               Else
                   ' This exception is thrown before anything is written, so a rejected set while
                   ' IsAffected is True changes nothing.
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       ''' <summary>
       ''' BundledDate has no range check. Date.MinValue, the value of a field never loaded or set,
       ''' is stored like any other date.
       ''' </summary>
       Public Property [BundledDate]() As Date
           Get
               If Not IsAffected Then Return m_BundledDate Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Date)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_BundledDate") Then Throw New ExpressionFoundException("BundledDate")
                   m_BundledDate = Value
                   DirtyFields.Item("BundledDate") = "BundledDate"
                   AssignmentParams.Item("@param_BundledDate") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       ''' <summary>
       ''' Any Integer is accepted; the setter does not restrict BundleType to a set of codes.
       ''' </summary>
       Public Property [BundleType]() As Integer
           Get
               If Not IsAffected Then Return m_BundleType Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_BundleType") Then Throw New ExpressionFoundException("BundleType")
                   m_BundleType = Value
                   DirtyFields.Item("BundleType") = "BundleType"
                   AssignmentParams.Item("@param_BundleType") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       ''' <summary>
       ''' The code is stored as given; nothing here checks it against another row or table.
       ''' </summary>
       Public Property [BaseBundledProductCode]() As Integer
           Get
               If Not IsAffected Then Return m_BaseBundledProductCode Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_BaseBundledProductCode") Then Throw New ExpressionFoundException("BaseBundledProductCode")
                   m_BaseBundledProductCode = Value
                   DirtyFields.Item("BaseBundledProductCode") = "BaseBundledProductCode"
                   AssignmentParams.Item("@param_BaseBundledProductCode") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       ''' <summary>
       ''' A decimal value read into this Double through GetValue is converted and can lose digits.
       ''' The same holds for TotalValue.
       ''' </summary>
       Public Property [ConversionQuantity]() As Double
           Get
               If Not IsAffected Then Return m_ConversionQuantity Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Double)
               ' A Double takes NaN, infinities, negatives and zero. None of these is rejected
               ' before the value reaches AssignmentParams.
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_ConversionQuantity") Then Throw New ExpressionFoundException("ConversionQuantity")
                   m_ConversionQuantity = Value
                   DirtyFields.Item("ConversionQuantity") = "ConversionQuantity"
                   AssignmentParams.Item("@param_ConversionQuantity") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       ''' <summary>
       ''' Only the stored flag changes here. The ConversionQuantity setter does not read this flag,
       ''' so it does not stop ConversionQuantity from being set.
       ''' </summary>
       Public Property [IsConversionQuantityEditable]() As Boolean
           Get
               If Not IsAffected Then Return m_IsConversionQuantityEditable Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_IsConversionQuantityEditable") Then Throw New ExpressionFoundException("IsConversionQuantityEditable")
                   m_IsConversionQuantityEditable = Value
                   DirtyFields.Item("IsConversionQuantityEditable") = "IsConversionQuantityEditable"
                   AssignmentParams.Item("@param_IsConversionQuantityEditable") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       ''' <summary>
       ''' LinkedBOM is a plain Integer with no check. 0 is both the default and an accepted set
       ''' value, so the getter cannot tell an unset field from a 0.
       ''' </summary>
       Public Property [LinkedBOM]() As Integer
           Get
               If Not IsAffected Then Return m_LinkedBOM Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_LinkedBOM") Then Throw New ExpressionFoundException("LinkedBOM")
                   m_LinkedBOM = Value
                   DirtyFields.Item("LinkedBOM") = "LinkedBOM"
                   AssignmentParams.Item("@param_LinkedBOM") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       ''' <summary>
       ''' Upper-case "IsActive" here, while the header class uses "isActive". A key meant for
       ''' GetProperties must match each class's spelling because the lookup is case-sensitive.
       ''' </summary>
       Public Property [IsActive]() As Boolean
           Get
               If Not IsAffected Then Return m_IsActive Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_IsActive") Then Throw New ExpressionFoundException("IsActive")
                   m_IsActive = Value
                   DirtyFields.Item("IsActive") = "IsActive"
                   AssignmentParams.Item("@param_IsActive") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       ''' <summary>
       ''' CreatedDate and ModifiedDate are ordinary settable values. No setter fills them in
       ''' automatically, and nothing compares one with the other.
       ''' </summary>
       Public Property [CreatedDate]() As Date
           Get
               If Not IsAffected Then Return m_CreatedDate Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Date)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_CreatedDate") Then Throw New ExpressionFoundException("CreatedDate")
                   m_CreatedDate = Value
                   DirtyFields.Item("CreatedDate") = "CreatedDate"
                   AssignmentParams.Item("@param_CreatedDate") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       ''' <summary>
       ''' Any string, including Nothing, is accepted and passed into AssignmentParams unchanged.
       ''' </summary>
       Public Property [CreatedBy]() As String
           Get
               If Not IsAffected Then Return m_CreatedBy Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_CreatedBy") Then Throw New ExpressionFoundException("CreatedBy")
                   m_CreatedBy = Value
                   DirtyFields.Item("CreatedBy") = "CreatedBy"
                   AssignmentParams.Item("@param_CreatedBy") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       Public Property [ModifiedDate]() As Date
           Get
               If Not IsAffected Then Return m_ModifiedDate Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Date)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                   m_ModifiedDate = Value
                   DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                   AssignmentParams.Item("@param_ModifiedDate") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       Public Property [ModifiedBy]() As String
           Get
               If Not IsAffected Then Return m_ModifiedBy Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_ModifiedBy") Then Throw New ExpressionFoundException("ModifiedBy")
                   m_ModifiedBy = Value
                   DirtyFields.Item("ModifiedBy") = "ModifiedBy"
                   AssignmentParams.Item("@param_ModifiedBy") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       ''' <summary>
       ''' ValidDays and NoOfTimes accept any Integer, negative numbers and zero included.
       ''' </summary>
       Public Property [ValidDays]() As Integer
           Get
               If Not IsAffected Then Return m_ValidDays Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_ValidDays") Then Throw New ExpressionFoundException("ValidDays")
                   m_ValidDays = Value
                   DirtyFields.Item("ValidDays") = "ValidDays"
                   AssignmentParams.Item("@param_ValidDays") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       Public Property [NoOfTimes]() As Integer
           Get
               If Not IsAffected Then Return m_NoOfTimes Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_NoOfTimes") Then Throw New ExpressionFoundException("NoOfTimes")
                   m_NoOfTimes = Value
                   DirtyFields.Item("NoOfTimes") = "NoOfTimes"
                   AssignmentParams.Item("@param_NoOfTimes") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       Public Property [TotalValue]() As Double
           Get
               If Not IsAffected Then Return m_TotalValue Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Double)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_TotalValue") Then Throw New ExpressionFoundException("TotalValue")
                   m_TotalValue = Value
                   DirtyFields.Item("TotalValue") = "TotalValue"
                   AssignmentParams.Item("@param_TotalValue") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

       Public Property [IsSittings]() As Integer
           Get
               If Not IsAffected Then Return m_IsSittings Else Throw New NoCurrentBundlesException
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_IsSittings") Then Throw New ExpressionFoundException("IsSittings")
                   m_IsSittings = Value
                   DirtyFields.Item("IsSittings") = "IsSittings"
                   AssignmentParams.Item("@param_IsSittings") = Value
               Else
                   Throw New NoCurrentBundlesException
               End If
           End Set
       End Property

#End Region
#Region "Constructors"
       ''' <summary>
       ''' table is set only after MyBase.New has returned, so code in the base constructor runs
       ''' before this class has named its table.
       ''' </summary>
       Protected Sub New (ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
           MyBase.New(Connection, Transaction)
           ' The name set here also appears in the missing-column error text of
           ' SetFieldValuesToFieldMembers.
           table = "Bundles"
       End Sub
       ''' <summary>
       ''' Condition and IsLockRequired go unchanged to the base constructor; this class does not
       ''' read them itself.
       ''' </summary>
       Protected Sub New (ByVal [Condition] As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           MyBase.New([Condition],Connection,Transaction,IsLockRequired)
           table = "Bundles"
       End Sub
#End Region
#Region "Class Method Declarations"
       ''' <summary>
       ''' Copies one reader row into the fields without the setters, so DirtyFields and
       ''' AssignmentParams stay as they were. The reader must already be on a row. Columns holding
       ''' NULL are skipped, leaving the field's earlier value. For a new object, a Date stays at
       ''' Date.MinValue (1/1/0001 00:00:00) and a number at 0.
       ''' </summary>
       Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
           Try
               ' Each column is looked up by name, so column order in the query does not matter.
               ' Every one of the sixteen names must be present, or the load stops at the first
               ' missing one with the fields before it already overwritten.
               If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("BundledDate")) Then m_BundledDate = Reader.GetValue(Reader.GetOrdinal("BundledDate"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("BundleType")) Then m_BundleType = Reader.GetValue(Reader.GetOrdinal("BundleType"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("BaseBundledProductCode")) Then m_BaseBundledProductCode = Reader.GetValue(Reader.GetOrdinal("BaseBundledProductCode"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionQuantity")) Then m_ConversionQuantity = Reader.GetValue(Reader.GetOrdinal("ConversionQuantity"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("IsConversionQuantityEditable")) Then m_IsConversionQuantityEditable = Reader.GetValue(Reader.GetOrdinal("IsConversionQuantityEditable"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("LinkedBOM")) Then m_LinkedBOM = Reader.GetValue(Reader.GetOrdinal("LinkedBOM"))
               ' GetValue returns Object, and the implicit conversion to the field type throws
               ' when the value does not fit. That case goes to the general handler, not the
               ' missing-column one.
               If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then m_CreatedDate = Reader.GetValue(Reader.GetOrdinal("CreatedDate"))
               ' A string column is assigned as is. A column of another type is converted to
               ' String by the implicit conversion from the Object that GetValue returns.
               If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) Then m_CreatedBy = Reader.GetValue(Reader.GetOrdinal("CreatedBy"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) Then m_ModifiedBy = Reader.GetValue(Reader.GetOrdinal("ModifiedBy"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("ValidDays")) Then m_ValidDays = Reader.GetValue(Reader.GetOrdinal("ValidDays"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfTimes")) Then m_NoOfTimes = Reader.GetValue(Reader.GetOrdinal("NoOfTimes"))
               If Not Reader.IsDBNull(Reader.GetOrdinal("TotalValue")) Then m_TotalValue = Reader.GetValue(Reader.GetOrdinal("TotalValue"))
               ' IsSittings is the last column read. When every column is present and convertible,
               ' the method returns with all sixteen fields either loaded or, for NULL, kept.
               If Not Reader.IsDBNull(Reader.GetOrdinal("IsSittings")) Then m_IsSittings = Reader.GetValue(Reader.GetOrdinal("IsSittings"))
           Catch oEx As IndexOutOfRangeException
               ' Both handlers close the reader before passing the failure on, so after any
               ' exception here the reader is no longer usable.
               Reader.Close()
               ' The text joins the reader's own exception message with the table name set in the
               ' constructor, so its exact wording depends on the data provider.
               Throw New System.ApplicationException("The Field " + oEx.Message + " does not exist in table " + table)
           Catch Ex As Exception
               Reader.Close()
               Throw Ex
           End Try
       End Sub

       Public Sub SetProperties(ByVal PropertyTable As Hashtable)
           Dim strKey As String
           Try
               ' An empty table does nothing. Keys are not compared with the class's properties,
               ' so any name, even one with no column, is recorded without an error.
               For Each strKey In PropertyTable.Keys
                   ' Concatenating empty strings leaves the key unchanged. Each DirtyFields entry
                   ' therefore holds its own name as its value, as the setters do.
                   DirtyFields.Item(Replace(strKey.ToString, " ", "")) = "" + Replace(strKey.ToString, " ", "") + ""
                   ' A value of Nothing is stored as Nothing; no conversion to the column's type
                   ' happens here.
                   Me.AssignmentParams("@param_" + Replace(strKey.ToString, " ", "")) = PropertyTable.Item(strKey)
               Next
           Catch ex As Exception
               Throw ex
           End Try
       End Sub
       ''' <summary>
       ''' Replaces each value in PropertyTable with the current value of the public property named
       ''' by its key, spaces removed. The values passed in are ignored.
       ''' </summary>
       Public Sub GetProperties(ByRef PropertyTable As Hashtable)
           ' A PropertyTable of Nothing fails in the first loop with NullReferenceException, which
           ' the handler rethrows. An empty table comes back empty.
           Dim strKey As String
           Dim objPropertyInfo As System.Reflection.PropertyInfo
           Dim objPropertyInfos As System.Type
           Dim HashProperties As New Hashtable
           Try
               objPropertyInfos = Me.GetType
               ' The separate copy lets the loop below write into PropertyTable. Changing a
               ' Hashtable while enumerating its own Keys makes the enumerator throw.
               For Each strKey In PropertyTable.Keys
                   ' Add cannot meet a duplicate here, because the keys come from another
                   ' Hashtable, which holds each key once.
                   HashProperties.Add(strKey, PropertyTable.Item(strKey))
               Next
               For Each strKey In HashProperties.Keys
                   ' GetProperty searches the runtime type, so public properties added by a
                   ' derived class can be read too.
                   objPropertyInfo = objPropertyInfos.GetProperty(Replace(strKey, " ", ""))
                   ' GetProperty matches names with exact case, so "productcode" is not found.
                   ' Once spaces are removed, "Product Code" matches ProductCode, and the original
                   ' key, space included, is the one updated.
                   If Not objPropertyInfo Is Nothing Then
                       ' A getter that throws, for instance while IsAffected is True, reaches the
                       ' caller wrapped in TargetInvocationException.
                       PropertyTable.Item(strKey) = objPropertyInfo.GetValue(Me, Nothing)
                   Else
                       ' The error names the table, not the class. Keys processed before this one
                       ' keep their new values.
                       Throw New PropertyNotFoundException("Property Not Found : " + Replace(strKey, " ", "") + " in type Bundles", Replace(strKey, " ", ""), "Bundles")
                   End If
               Next
           Catch ex As Exception
               ' Every failure leaves through here, and the handler adds nothing to it.
               Throw ex
           End Try
       End Sub

#End Region
   End Class
