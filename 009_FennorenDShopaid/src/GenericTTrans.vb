' Maps one row of the TTrans table onto typed fields and records pending column changes for the
' GenericWrapper base to turn into query parameters. Values come in from a data reader through
' SetFieldValuesToFieldMembers into the private members. They go out through the property setters
' or SetProperties into DirtyFields and AssignmentParams, keyed by the column name and by
' "@param_" plus that name. Getters and setters share the base IsAffected flag and refuse to work
' while it is True. GetProperties reads values back by name through reflection, so it sees exactly
' what the getters return.
Imports System.Reflection
Imports Fennoren
<System.Serializable()> Public MustInherit Class GenericTTrans
	Inherits Fennoren.ORMapper.GenericWrapper
#Region " Class Member Declarations "
	''' <summary>
	''' One backing field per TTrans column. A column never loaded keeps its type default: m_MRP
	''' reads 0, strings read Nothing and dates read Date.MinValue until a non-null value arrives.
	''' </summary>
	Private m_BProductCode As Integer, m_BProductName As String, m_Strength As String, m_UnitDescription As String, m_BulkDescription As String, m_ManufacturerCode As Integer, m_MRP As Double, m_Ref1 As String, m_Ref2 As String, m_CreationDate As Date, m_ModifiedDate As Date
#End Region
	'Class Constructor
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' The table name is assigned only after the base constructor has returned, and derived
		' classes depend on this class to fix it as "TTrans".
		MyBase.Table = "TTrans"
	End Sub
	'Class Constructor
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "TTrans"
	End Sub
	'Sets the values obtained from the database to the member variables of the class
	Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		' Each column is looked up by name, so the reader must expose all eleven columns, because
		' GetOrdinal fails on a missing name even when the value would be null. Null columns are
		' skipped, which leaves the field's previous value in place instead of resetting it.
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("BProductCode")) Then
				' CType on the boxed value applies Visual Basic conversion rules, so a numeric
				' column of another width still converts, while a value outside the Integer range
				' raises an OverflowException.
				Me.m_BProductCode = CType(Reader.GetValue(Reader.GetOrdinal("BProductCode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BProductName")) Then
				Me.m_BProductName = CType(Reader.GetValue(Reader.GetOrdinal("BProductName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Strength")) Then
				Me.m_Strength = CType(Reader.GetValue(Reader.GetOrdinal("Strength")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("UnitDescription")) Then
				Me.m_UnitDescription = CType(Reader.GetValue(Reader.GetOrdinal("UnitDescription")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BulkDescription")) Then
				Me.m_BulkDescription = CType(Reader.GetValue(Reader.GetOrdinal("BulkDescription")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
				Me.m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
				' A decimal column is converted to Double here, so a stored 12.35 can come back as
				' the nearest binary double rather than the exact decimal.
				Me.m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Ref1")) Then
				Me.m_Ref1 = CType(Reader.GetValue(Reader.GetOrdinal("Ref1")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Ref2")) Then
				Me.m_Ref2 = CType(Reader.GetValue(Reader.GetOrdinal("Ref2")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
				Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
				Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
			End If
		Catch ex As System.Exception
			' Fields assigned before a failing column keep their new values, and the exception
			' reaches the caller.
			Throw ex
		End Try
	End Sub
	'This property provides simplified access to values to be set to the fields of the current record. The property set assigns values to the assignment collection, which in turn is transformed by the base DataManager into parameters that are embedded into the relevant queries. The Get retrieves from FieldMembers

#Region "Properties for setting values of the fields to the Record. Also used for accessing the value retrieved from the Database"
	Public Property BProductCode() As Integer
		Get
			' IsAffected comes from the base class. While it is True, no column value counts as
			' current, and every getter and setter throws NoCurrentTTransException instead.
			If Not IsAffected Then
				Return m_BProductCode
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' A column with a pending expression cannot also take a plain value. This check
				' runs before anything changes, so when it throws, the field, DirtyFields and
				' AssignmentParams all keep their old contents.
				If ExpressionParams.ContainsKey("@param_BProductCode") = True Then
					Throw New ExpressionFoundException("BProductCode")
				End If
				' Three updates keep the object consistent: the field lets the getter return the
				' new value at once, DirtyFields marks the column as changed, and AssignmentParams
				' carries the value as "@param_BProductCode". Setting the property twice writes
				' the same keys again with the later value.
				m_BProductCode = Value
				DirtyFields("BProductCode") = "BProductCode"
				AssignmentParams("@param_BProductCode") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
	Public Property BProductName() As String
		Get
			If Not IsAffected Then
				Return m_BProductName
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BProductName") = True Then
					Throw New ExpressionFoundException("BProductName")
				End If
				m_BProductName = Value
				DirtyFields("BProductName") = "BProductName"
				AssignmentParams("@param_BProductName") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
	Public Property Strength() As String
		Get
			If Not IsAffected Then
				Return m_Strength
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Strength") = True Then
					Throw New ExpressionFoundException("Strength")
				End If
				m_Strength = Value
				DirtyFields("Strength") = "Strength"
				AssignmentParams("@param_Strength") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
	Public Property UnitDescription() As String
		Get
			If Not IsAffected Then
				Return m_UnitDescription
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_UnitDescription") = True Then
					Throw New ExpressionFoundException("UnitDescription")
				End If
				m_UnitDescription = Value
				DirtyFields("UnitDescription") = "UnitDescription"
				AssignmentParams("@param_UnitDescription") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
	Public Property BulkDescription() As String
		Get
			If Not IsAffected Then
				Return m_BulkDescription
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BulkDescription") = True Then
					Throw New ExpressionFoundException("BulkDescription")
				End If
				m_BulkDescription = Value
				DirtyFields("BulkDescription") = "BulkDescription"
				AssignmentParams("@param_BulkDescription") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
	Public Property ManufacturerCode() As Integer
		Get
			If Not IsAffected Then
				Return m_ManufacturerCode
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ManufacturerCode") = True Then
					Throw New ExpressionFoundException("ManufacturerCode")
				End If
				m_ManufacturerCode = Value
				DirtyFields("ManufacturerCode") = "ManufacturerCode"
				AssignmentParams("@param_ManufacturerCode") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
	Public Property MRP() As Double
		Get
			If Not IsAffected Then
				Return m_MRP
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MRP") = True Then
					Throw New ExpressionFoundException("MRP")
				End If
				' For example, setting MRP to 12.5 leaves m_MRP at 12.5, DirtyFields("MRP") as
				' "MRP" and AssignmentParams("@param_MRP") as 12.5.
				m_MRP = Value
				DirtyFields("MRP") = "MRP"
				AssignmentParams("@param_MRP") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
	Public Property Ref1() As String
		Get
			If Not IsAffected Then
				Return m_Ref1
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Ref1") = True Then
					Throw New ExpressionFoundException("Ref1")
				End If
				m_Ref1 = Value
				DirtyFields("Ref1") = "Ref1"
				AssignmentParams("@param_Ref1") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
	Public Property Ref2() As String
		Get
			If Not IsAffected Then
				Return m_Ref2
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Ref2") = True Then
					Throw New ExpressionFoundException("Ref2")
				End If
				m_Ref2 = Value
				DirtyFields("Ref2") = "Ref2"
				AssignmentParams("@param_Ref2") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
	Public Property CreationDate() As Date
		Get
			If Not IsAffected Then
				Return m_CreationDate
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreationDate") = True Then
					Throw New ExpressionFoundException("CreationDate")
				End If
				m_CreationDate = Value
				DirtyFields("CreationDate") = "CreationDate"
				AssignmentParams("@param_CreationDate") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
	Public Property ModifiedDate() As Date
		Get
			If Not IsAffected Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentTTransException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") = True Then
					Throw New ExpressionFoundException("ModifiedDate")
				End If
				m_ModifiedDate = Value
				DirtyFields("ModifiedDate") = "ModifiedDate"
				AssignmentParams("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentTTransException
			End If
		End Set
	End Property
#End Region

#Region "PropertySet object functionality. This can be used to set values to current record object."
	''' <summary>
	''' Bulk assignment that skips the per-property guards: it checks neither IsAffected nor
	''' ExpressionParams and does not touch the private fields, so a getter still returns the
	''' earlier value after this call.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Collections.Hashtable)
		Dim Key As String
		Try
			For Each Key In PropertyTable.Keys
				DirtyFields(Key) = "" & Key & ""
				' The key goes into DirtyFields exactly as given, while every space is removed
				' from the parameter name, so "Bulk Description" becomes DirtyFields("Bulk
				' Description") and "@param_BulkDescription".
				AssignmentParams("@param_" + Replace(Key.ToString(), " ", "", 1, -1, CompareMethod.Binary)) = PropertyTable(Key)
			Next
		Catch ex As System.Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Fills in the keys the caller supplies, in place. Incoming values are ignored and replaced by
	''' the current property values.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Collections.Hashtable)
		Dim TempPropTable As New Collections.Hashtable
		Try
			'Obtain the type of the current object instance
			Dim Obj As Type = Me.GetType()
			Dim Key As String

			' The keys are copied first because writing into PropertyTable while enumerating its
			' own Keys collection would make the Hashtable enumerator throw.
			For Each Key In PropertyTable.Keys
				TempPropTable.Add(Key, PropertyTable(Key))
			Next

			'Loop through the copied keys and read each matching property
			For Each Key In TempPropTable.Keys
				Dim Prop As Reflection.PropertyInfo
				' Spaces are stripped before the lookup, so "Unit Description" reads
				' UnitDescription. The match is case-sensitive and also covers public properties
				' that a derived class adds.
				Prop = Obj.GetProperty(Replace(Key, " ", ""))
				If Not Prop Is Nothing Then
					' The value is read through the getter, so while IsAffected is True, the
					' NoCurrentTTransException surfaces wrapped in a TargetInvocationException.
					PropertyTable(Key) = Prop.GetValue(Me, Nothing)
				Else
					' An unknown name stops the loop at that key, and entries handled before it
					' have already been overwritten.
					Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type TTrans", Replace(Key, " ", ""), "TTrans")
				End If
			Next
		Catch ex As System.Exception
			Throw ex
		End Try
	End Sub
#End Region

End Class
