' Maps one row of the UnitDescription table onto eight typed fields and queues column changes for
' the GenericWrapper base. A reader row fills the fields through SetFieldValuesToFieldMembers.
' Each setter, or SetProperties in bulk, records the column in DirtyFields and its value under
' "@param_" plus the column name in AssignmentParams. Every accessor first consults the base
' IsAffected flag. GetProperties copies current values out by property name using reflection.
Imports System.Reflection
Imports Fennoren
<System.Serializable()> Public MustInherit Class GenericUnitDescription
	Inherits Fennoren.ORMapper.GenericWrapper
#Region " Class Member Declarations "
	''' <summary>
	''' When a column is null or never loaded, m_isActive stays False, m_Unitcode stays 0 and the
	''' dates stay Date.MinValue.
	''' </summary>
	Private m_Unitcode As Integer, m_Unitdescription As String, m_CreationDate As Date, m_CreatedbyUser As String, m_ModifiedDate As Date, m_ModifiedbyUser As String, m_isActive As Boolean, m_OldCode As String
#End Region
	'Class Constructor
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "UnitDescription"
	End Sub
	'Class Constructor
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' The table name is set only after the base constructor returns.
		MyBase.Table = "UnitDescription"
	End Sub
	'Sets the values obtained from the database to the member variables of the class
	Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' All eight column names must be present in the reader, even for null values. A null
			' leaves the matching field unchanged.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Unitcode")) Then
				Me.m_Unitcode = CType(Reader.GetValue(Reader.GetOrdinal("Unitcode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Unitdescription")) Then
				Me.m_Unitdescription = CType(Reader.GetValue(Reader.GetOrdinal("Unitdescription")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
				Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
				Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
				Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
				Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
				' Visual Basic conversion turns a bit column straight into Boolean, and any
				' non-zero number becomes True.
				Me.m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
				Me.m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
			End If
		Catch ex As System.Exception
			Throw ex
		End Try
	End Sub
	'This property provides simplified access to values to be set to the fields of the current record. The property set assigns values to the assignment collection, which in turn is transformed by the base DataManager into parameters that are embedded into the relevant queries. The Get retrieves from FieldMembers

#Region "Properties for setting values of the fields to the Record. Also used for accessing the value retrieved from the Database"
	Public Property Unitcode() As Integer
		Get
			' While IsAffected is True, reading or writing any column throws
			' NoCurrentUnitDescriptionException.
			If Not IsAffected Then
				Return m_Unitcode
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' The setter refuses a column that already has a pending expression, and it
				' changes nothing before that check passes.
				If ExpressionParams.ContainsKey("@param_Unitcode") = True Then
					Throw New ExpressionFoundException("Unitcode")
				End If
				m_Unitcode = Value
				DirtyFields("Unitcode") = "Unitcode"
				AssignmentParams("@param_Unitcode") = Value
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Set
	End Property
	Public Property Unitdescription() As String
		Get
			If Not IsAffected Then
				Return m_Unitdescription
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Unitdescription") = True Then
					Throw New ExpressionFoundException("Unitdescription")
				End If
				m_Unitdescription = Value
				DirtyFields("Unitdescription") = "Unitdescription"
				AssignmentParams("@param_Unitdescription") = Value
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Set
	End Property
	Public Property CreationDate() As Date
		Get
			If Not IsAffected Then
				Return m_CreationDate
			Else
				Throw New NoCurrentUnitDescriptionException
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
				Throw New NoCurrentUnitDescriptionException
			End If
		End Set
	End Property
	Public Property CreatedbyUser() As String
		Get
			If Not IsAffected Then
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") = True Then
					Throw New ExpressionFoundException("CreatedbyUser")
				End If
				m_CreatedbyUser = Value
				DirtyFields("CreatedbyUser") = "CreatedbyUser"
				AssignmentParams("@param_CreatedbyUser") = Value
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Set
	End Property
	Public Property ModifiedDate() As Date
		Get
			If Not IsAffected Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentUnitDescriptionException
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
				Throw New NoCurrentUnitDescriptionException
			End If
		End Set
	End Property
	Public Property ModifiedbyUser() As String
		Get
			If Not IsAffected Then
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") = True Then
					Throw New ExpressionFoundException("ModifiedbyUser")
				End If
				m_ModifiedbyUser = Value
				DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
				AssignmentParams("@param_ModifiedbyUser") = Value
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Set
	End Property
	Public Property isActive() As Boolean
		Get
			If Not IsAffected Then
				Return m_isActive
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_isActive") = True Then
					Throw New ExpressionFoundException("isActive")
				End If
				' Assigning False still writes DirtyFields("isActive") and
				' AssignmentParams("@param_isActive") = False, so a value equal to the default is
				' queued like any other.
				m_isActive = Value
				DirtyFields("isActive") = "isActive"
				AssignmentParams("@param_isActive") = Value
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Set
	End Property
	Public Property OldCode() As String
		Get
			If Not IsAffected Then
				Return m_OldCode
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OldCode") = True Then
					Throw New ExpressionFoundException("OldCode")
				End If
				m_OldCode = Value
				DirtyFields("OldCode") = "OldCode"
				AssignmentParams("@param_OldCode") = Value
			Else
				Throw New NoCurrentUnitDescriptionException
			End If
		End Set
	End Property
#End Region

#Region "PropertySet object functionality. This can be used to set values to current record object."
	Public Sub SetProperties(ByVal PropertyTable As Collections.Hashtable)
		Dim Key As String
		Try
			For Each Key In PropertyTable.Keys
				DirtyFields(Key) = "" & Key & ""
				AssignmentParams("@param_" + Replace(Key.ToString(), " ", "", 1, -1, CompareMethod.Binary)) = PropertyTable(Key)
			Next
		Catch ex As System.Exception
			Throw ex
		End Try
	End Sub
	Public Sub GetProperties(ByRef PropertyTable As Collections.Hashtable)
		Dim TempPropTable As New Collections.Hashtable
		Try
			'Obtain the type of the current object instance
			Dim Obj As Type = Me.GetType()
			Dim Key As String

			' Copying the keys first lets the second loop overwrite PropertyTable entries without
			' changing the collection being enumerated.
			For Each Key In PropertyTable.Keys
				TempPropTable.Add(Key, PropertyTable(Key))
			Next

			'Loop through the copied keys and read each matching property
			For Each Key In TempPropTable.Keys
				Dim Prop As Reflection.PropertyInfo
				' The lookup is case-sensitive after spaces are removed: "Unit description" finds
				' Unitdescription, but "UnitDescription" finds nothing and leads to
				' PropertyNotFoundException.
				Prop = Obj.GetProperty(Replace(Key, " ", ""))
				If Not Prop Is Nothing Then
					' Reflection calls the getter, so the IsAffected check applies, and its
					' exception arrives wrapped in a TargetInvocationException.
					PropertyTable(Key) = Prop.GetValue(Me, Nothing)
				Else
					' The message and the type argument name the table, not the class, and entries
					' read before this key have already been replaced.
					Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type UnitDescription", Replace(Key, " ", ""), "UnitDescription")
				End If
			Next
		Catch ex As System.Exception
			Throw ex
		End Try
	End Sub
#End Region

End Class
