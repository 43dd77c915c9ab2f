' Three abstract classes map the SpreadHeaderInfo, State and StatusChangeDetails tables onto
' GenericWrapper, one private field and one public property per column. Each getter and setter
' throws a table-specific exception while the inherited IsAffected flag is True. A setter also
' refuses a column that already has an entry in ExpressionParams. Otherwise it stores the value,
' records the column in DirtyFields and puts the value in AssignmentParams under "@param_" plus
' the column name. Each constructor sets Table after the base constructor returns, and
' SetFieldValuesToFieldMembers copies one reader row into the fields.
Imports Microsoft.VisualBasic
Imports Fennoren
Imports System
Imports System.Data


'------------------------------------------
'Generic Wrapper Class for table SpreadHeaderInfo
'------------------------------------------
<Serializable()> _
Public MustInherit Class GenericSpreadHeaderInfo
	Inherits GenericWrapper
	''' <summary>
	''' Column cache for SpreadHeaderInfo, all held as strings. The fields are filled either by
	''' SetFieldValuesToFieldMembers or by the property setters, and a field stays Nothing until one
	''' of them assigns it.
	''' </summary>
	Private m_ModuleName As String
	Private m_SpreadName As String
	Private m_ColumnIndexes As String
	Private m_ColumnWidth As String
	Private m_LockedColumn As String
	Private m_VisibleColumn As String
	Private m_CanFocusColumn As String

	Public Property ModuleName() As String
		Get
			If IsAffected = False Then
				Return m_ModuleName
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModuleName") Then
					Throw New ExpressionFoundException("ModuleName")
				Else
					' The field is updated before the column is recorded, so the getter returns
					' the new value at once, even before anything is written back.
					m_ModuleName = value
					' The key and the value are both the bare column name. Setting the property
					' twice writes the same key again and leaves one entry.
					DirtyFields("ModuleName") = "ModuleName"
					' The last assignment wins, so after setting "a" and then "b" the parameter
					' holds "b".
					AssignmentParams("@param_ModuleName") = value
				End If
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	''' <summary>
	''' Follows the same guard, refuse-if-expression and record steps as ModuleName, keyed on
	''' SpreadName.
	''' </summary>
	Public Property SpreadName() As String
		Get
			If IsAffected = False Then
				Return m_SpreadName
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SpreadName") Then
					Throw New ExpressionFoundException("SpreadName")
				Else
					m_SpreadName = value
					DirtyFields("SpreadName") = "SpreadName"
					AssignmentParams("@param_SpreadName") = value
				End If
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	''' <summary>
	''' Same pattern, keyed on ColumnIndexes. The value is kept as an opaque string, and nothing
	''' here parses or checks it.
	''' </summary>
	Public Property ColumnIndexes() As String
		Get
			If IsAffected = False Then
				Return m_ColumnIndexes
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ColumnIndexes") Then
					Throw New ExpressionFoundException("ColumnIndexes")
				Else
					m_ColumnIndexes = value
					DirtyFields("ColumnIndexes") = "ColumnIndexes"
					AssignmentParams("@param_ColumnIndexes") = value
				End If
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	''' <summary>
	''' Same pattern, keyed on ColumnWidth. The width is a string, so the caller gets no numeric
	''' check.
	''' </summary>
	Public Property ColumnWidth() As String
		Get
			If IsAffected = False Then
				Return m_ColumnWidth
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ColumnWidth") Then
					Throw New ExpressionFoundException("ColumnWidth")
				Else
					m_ColumnWidth = value
					DirtyFields("ColumnWidth") = "ColumnWidth"
					AssignmentParams("@param_ColumnWidth") = value
				End If
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	''' <summary>
	''' Same pattern, keyed on LockedColumn.
	''' </summary>
	Public Property LockedColumn() As String
		Get
			If IsAffected = False Then
				Return m_LockedColumn
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_LockedColumn") Then
					Throw New ExpressionFoundException("LockedColumn")
				Else
					m_LockedColumn = value
					DirtyFields("LockedColumn") = "LockedColumn"
					AssignmentParams("@param_LockedColumn") = value
				End If
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	''' <summary>
	''' Same pattern, keyed on VisibleColumn.
	''' </summary>
	Public Property VisibleColumn() As String
		Get
			If IsAffected = False Then
				Return m_VisibleColumn
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_VisibleColumn") Then
					Throw New ExpressionFoundException("VisibleColumn")
				Else
					m_VisibleColumn = value
					DirtyFields("VisibleColumn") = "VisibleColumn"
					AssignmentParams("@param_VisibleColumn") = value
				End If
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	''' <summary>
	''' Same pattern, keyed on CanFocusColumn.
	''' </summary>
	Public Property CanFocusColumn() As String
		Get
			If IsAffected = False Then
				Return m_CanFocusColumn
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CanFocusColumn") Then
					Throw New ExpressionFoundException("CanFocusColumn")
				Else
					m_CanFocusColumn = value
					DirtyFields("CanFocusColumn") = "CanFocusColumn"
					AssignmentParams("@param_CanFocusColumn") = value
				End If
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	''' <summary>
	''' Table is assigned only after MyBase.New returns. The name is therefore in place for every
	''' later call on the instance, including the error text built in SetFieldValuesToFieldMembers.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "SpreadHeaderInfo"

	End Sub

	''' <summary>
	''' Passes the condition, transaction and lock flag straight to the base constructor. The lock
	''' flag defaults to False and the transaction to Nothing when they are omitted.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "SpreadHeaderInfo"

	End Sub

	''' <summary>
	''' Expects Reader to be on a current row. Each column is found by name, so column order in the
	''' query does not matter. A DBNull column leaves its field at the value it already had, such as
	''' Nothing for a string never set, rather than clearing it.
	''' </summary>
	Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' GetOrdinal throws IndexOutOfRangeException when the result set lacks the named
			' column. The first catch below turns that into a clearer message.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleName")) Then
				' CType converts the boxed column value. A value that cannot become a String
				' raises an exception that the general catch handles.
				m_ModuleName = CType(Reader.GetValue(Reader.GetOrdinal("ModuleName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SpreadName")) Then
				m_SpreadName = CType(Reader.GetValue(Reader.GetOrdinal("SpreadName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnIndexes")) Then
				m_ColumnIndexes = CType(Reader.GetValue(Reader.GetOrdinal("ColumnIndexes")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnWidth")) Then
				m_ColumnWidth = CType(Reader.GetValue(Reader.GetOrdinal("ColumnWidth")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LockedColumn")) Then
				m_LockedColumn = CType(Reader.GetValue(Reader.GetOrdinal("LockedColumn")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VisibleColumn")) Then
				m_VisibleColumn = CType(Reader.GetValue(Reader.GetOrdinal("VisibleColumn")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CanFocusColumn")) Then
				m_CanFocusColumn = CType(Reader.GetValue(Reader.GetOrdinal("CanFocusColumn")), String)
			End If

		Catch ex As System.IndexOutOfRangeException
			' The reader is closed only on failure, and on success it stays open for the caller.
			' Closing it here means a caller that never reaches its own cleanup does not leave it
			' open after an error.
			Reader.Close()
			' The text is built from ex.Message and the table name, ending in "does not exist in
			' table SpreadHeaderInfo".
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			' Any other failure, such as a failed conversion, also closes the reader before the
			' exception is rethrown.
			Reader.Close()
			Throw ex
		End Try
	End Sub

End Class

'------------------------------------------
'Generic Wrapper Class for table State
'------------------------------------------
<Serializable()> _
Public MustInherit Class GenericState
	Inherits GenericWrapper
	''' <summary>
	''' The State columns mix types. StateCode, the two dates and isActive are value types, so
	''' before any load they read as 0, the default Date and False rather than Nothing.
	''' </summary>
	Private m_StateCode As Integer
	Private m_StateName As String
	Private m_Abbreviation As String
	Private m_CreationDate As Date
	Private m_ModifiedDate As Date
	Private m_CreatedbyUser As String
	Private m_ModifiedbyUser As String
	Private m_isActive As Boolean
	Private m_OldCode As String

	''' <summary>
	''' Same guard and record pattern as the string columns. The Integer value is boxed into
	''' AssignmentParams.
	''' </summary>
	Public Property StateCode() As Integer
		Get
			If IsAffected = False Then
				Return m_StateCode
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_StateCode") Then
					Throw New ExpressionFoundException("StateCode")
				Else
					m_StateCode = value
					DirtyFields("StateCode") = "StateCode"
					AssignmentParams("@param_StateCode") = value
				End If
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Public Property StateName() As String
		Get
			If IsAffected = False Then
				Return m_StateName
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_StateName") Then
					Throw New ExpressionFoundException("StateName")
				Else
					m_StateName = value
					DirtyFields("StateName") = "StateName"
					AssignmentParams("@param_StateName") = value
				End If
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Public Property Abbreviation() As String
		Get
			If IsAffected = False Then
				Return m_Abbreviation
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Abbreviation") Then
					Throw New ExpressionFoundException("Abbreviation")
				Else
					m_Abbreviation = value
					DirtyFields("Abbreviation") = "Abbreviation"
					AssignmentParams("@param_Abbreviation") = value
				End If
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	''' <summary>
	''' CreationDate and ModifiedDate use the pattern with Date values. A date never loaded reads as
	''' the default Date, not an empty value.
	''' </summary>
	Public Property CreationDate() As Date
		Get
			If IsAffected = False Then
				Return m_CreationDate
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New ExpressionFoundException("CreationDate")
				Else
					m_CreationDate = value
					DirtyFields("CreationDate") = "CreationDate"
					AssignmentParams("@param_CreationDate") = value
				End If
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Public Property ModifiedDate() As Date
		Get
			If IsAffected = False Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New ExpressionFoundException("ModifiedDate")
				Else
					m_ModifiedDate = value
					DirtyFields("ModifiedDate") = "ModifiedDate"
					AssignmentParams("@param_ModifiedDate") = value
				End If
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Public Property CreatedbyUser() As String
		Get
			If IsAffected = False Then
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
					Throw New ExpressionFoundException("CreatedbyUser")
				Else
					m_CreatedbyUser = value
					DirtyFields("CreatedbyUser") = "CreatedbyUser"
					AssignmentParams("@param_CreatedbyUser") = value
				End If
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Public Property ModifiedbyUser() As String
		Get
			If IsAffected = False Then
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
					Throw New ExpressionFoundException("ModifiedbyUser")
				Else
					m_ModifiedbyUser = value
					DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
					AssignmentParams("@param_ModifiedbyUser") = value
				End If
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	''' <summary>
	''' Holds False until it is set or loaded. A DBNull in the row also leaves it False, or at its
	''' previous value.
	''' </summary>
	Public Property isActive() As Boolean
		Get
			If IsAffected = False Then
				Return m_isActive
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_isActive") Then
					Throw New ExpressionFoundException("isActive")
				Else
					m_isActive = value
					DirtyFields("isActive") = "isActive"
					AssignmentParams("@param_isActive") = value
				End If
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	''' <summary>
	''' Same pattern, keyed on OldCode.
	''' </summary>
	Public Property OldCode() As String
		Get
			If IsAffected = False Then
				Return m_OldCode
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_OldCode") Then
					Throw New ExpressionFoundException("OldCode")
				Else
					m_OldCode = value
					DirtyFields("OldCode") = "OldCode"
					AssignmentParams("@param_OldCode") = value
				End If
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	''' <summary>
	''' Sets Table to "State" after the base constructor, as in the other classes.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "State"

	End Sub

	''' <summary>
	''' The condition overload, which forwards the lock flag unchanged.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "State"

	End Sub

	''' <summary>
	''' Reads the same way as the SpreadHeaderInfo version, with conversions to Integer, Date and
	''' Boolean where the field types need them.
	''' </summary>
	Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("StateCode")) Then
				' CType on the boxed value applies a Visual Basic conversion, so a numeric column
				' stored in another numeric type is converted rather than rejected.
				m_StateCode = CType(Reader.GetValue(Reader.GetOrdinal("StateCode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("StateName")) Then
				m_StateName = CType(Reader.GetValue(Reader.GetOrdinal("StateName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
				m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
				m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
				m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
				m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
				m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
				m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
				m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
			End If

		Catch ex As System.IndexOutOfRangeException
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Writes DirtyFields and AssignmentParams straight from the table and bypasses the property
	''' setters. There is no IsAffected or ExpressionParams check, the m_ fields are not updated,
	''' and keys that match no column are still recorded. After SetProperties, a getter still
	''' returns the old cached value.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Try
			Dim FieldName As String
			For Each FieldName In PropertyTable.Keys
				' Both the DirtyFields key and the parameter key have spaces removed. For the key
				' "State Name" this stores DirtyFields("StateName") and
				' AssignmentParams("@param_StateName").
				DirtyFields(Replace(FieldName.ToString(), " ", "")) = "" & Replace(FieldName.ToString(), " ", "") & ""
				' The value is stored as given, without conversion to the column's type.
				AssignmentParams("@param_" & Replace(FieldName.ToString(), " ", "")) = PropertyTable(FieldName)
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Fills the values of the caller's table in place. Each key names a property, with spaces
	''' allowed. For example, a key "State Name" receives the value of StateName.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		' The keys are copied into a second table first, because writing to PropertyTable while
		' enumerating its own Keys collection makes a Hashtable enumerator throw
		' InvalidOperationException.
		Dim FieldNames As New Hashtable
		Try
			Dim FieldName As String
			Dim objType As Type = Me.GetType
			Dim prop As System.Reflection.PropertyInfo

			For Each FieldName In PropertyTable.Keys
				FieldNames.Add(FieldName, PropertyTable(FieldName))
			Next
			For Each FieldName In FieldNames.Keys
				' Reflection looks on the runtime type, so properties declared by a derived class
				' are also found. The name match is case-sensitive, so "state name" finds nothing.
				prop = objType.GetProperty(Replace(FieldName, " ", ""))
				If Not prop Is Nothing Then
					' GetValue runs the property getter. When IsAffected is True, the
					' NoCurrentStateException reaches the caller wrapped in a
					' TargetInvocationException.
					PropertyTable(FieldName) = prop.GetValue(Me, Nothing)
				Else
					' The first unknown key stops the loop. Hashtable order is not defined, so
					' some other keys may already have been filled with values when this is
					' thrown.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(FieldName, " ", "") & " in type " & "State", Replace(FieldName, " ", ""), _
															                "State")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class

'------------------------------------------
'Generic Wrapper Class for table StatusChangeDetails
'------------------------------------------
<Serializable()> _
Public MustInherit Class GenericStatusChangeDetails
	Inherits GenericWrapper
	''' <summary>
	''' The StatusChangeDetails columns. The integer, date and double fields default to 0 or the
	''' default Date until loaded or set.
	''' </summary>
	Private m_CustomerCode As Integer
	Private m_SupplierCode As String
	Private m_FromStatus As Integer
	Private m_ToStatus As Integer
	Private m_ChangedDate As Date
	Private m_ChangedUser As String
	''' <summary>
	''' Kept as its own Date column, apart from ChangedDate. The two are read and written
	''' independently.
	''' </summary>
	Private m_ChangedTime As Date
	Private m_TransactionMode As Integer
	Private m_TransNo As String
	Private m_TransAmount As Double
	Private m_TransDate As Date

	''' <summary>
	''' Same guard and record pattern, keyed on CustomerCode.
	''' </summary>
	Public Property CustomerCode() As Integer
		Get
			If IsAffected = False Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then
					Throw New ExpressionFoundException("CustomerCode")
				Else
					m_CustomerCode = value
					DirtyFields("CustomerCode") = "CustomerCode"
					AssignmentParams("@param_CustomerCode") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Public Property SupplierCode() As String
		Get
			If IsAffected = False Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then
					Throw New ExpressionFoundException("SupplierCode")
				Else
					m_SupplierCode = value
					DirtyFields("SupplierCode") = "SupplierCode"
					AssignmentParams("@param_SupplierCode") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	''' <summary>
	''' FromStatus and ToStatus are plain integers. Nothing here checks that they differ or fall in
	''' any range.
	''' </summary>
	Public Property FromStatus() As Integer
		Get
			If IsAffected = False Then
				Return m_FromStatus
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FromStatus") Then
					Throw New ExpressionFoundException("FromStatus")
				Else
					m_FromStatus = value
					DirtyFields("FromStatus") = "FromStatus"
					AssignmentParams("@param_FromStatus") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Public Property ToStatus() As Integer
		Get
			If IsAffected = False Then
				Return m_ToStatus
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ToStatus") Then
					Throw New ExpressionFoundException("ToStatus")
				Else
					m_ToStatus = value
					DirtyFields("ToStatus") = "ToStatus"
					AssignmentParams("@param_ToStatus") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Public Property ChangedDate() As Date
		Get
			If IsAffected = False Then
				Return m_ChangedDate
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ChangedDate") Then
					Throw New ExpressionFoundException("ChangedDate")
				Else
					m_ChangedDate = value
					DirtyFields("ChangedDate") = "ChangedDate"
					AssignmentParams("@param_ChangedDate") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Public Property ChangedUser() As String
		Get
			If IsAffected = False Then
				Return m_ChangedUser
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ChangedUser") Then
					Throw New ExpressionFoundException("ChangedUser")
				Else
					m_ChangedUser = value
					DirtyFields("ChangedUser") = "ChangedUser"
					AssignmentParams("@param_ChangedUser") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Public Property ChangedTime() As Date
		Get
			If IsAffected = False Then
				Return m_ChangedTime
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ChangedTime") Then
					Throw New ExpressionFoundException("ChangedTime")
				Else
					m_ChangedTime = value
					DirtyFields("ChangedTime") = "ChangedTime"
					AssignmentParams("@param_ChangedTime") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	''' <summary>
	''' Same pattern, keyed on TransactionMode.
	''' </summary>
	Public Property TransactionMode() As Integer
		Get
			If IsAffected = False Then
				Return m_TransactionMode
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransactionMode") Then
					Throw New ExpressionFoundException("TransactionMode")
				Else
					m_TransactionMode = value
					DirtyFields("TransactionMode") = "TransactionMode"
					AssignmentParams("@param_TransactionMode") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Public Property TransNo() As String
		Get
			If IsAffected = False Then
				Return m_TransNo
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = value
					DirtyFields("TransNo") = "TransNo"
					AssignmentParams("@param_TransNo") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	''' <summary>
	''' Stored as Double. The value in AssignmentParams is the boxed Double exactly as assigned.
	''' </summary>
	Public Property TransAmount() As Double
		Get
			If IsAffected = False Then
				Return m_TransAmount
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransAmount") Then
					Throw New ExpressionFoundException("TransAmount")
				Else
					m_TransAmount = value
					DirtyFields("TransAmount") = "TransAmount"
					AssignmentParams("@param_TransAmount") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Public Property TransDate() As Date
		Get
			If IsAffected = False Then
				Return m_TransDate
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransDate") Then
					Throw New ExpressionFoundException("TransDate")
				Else
					m_TransDate = value
					DirtyFields("TransDate") = "TransDate"
					AssignmentParams("@param_TransDate") = value
				End If
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	''' <summary>
	''' Sets Table to "StatusChangeDetails" once the base constructor has run.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "StatusChangeDetails"

	End Sub

	''' <summary>
	''' The condition overload, which forwards its arguments unchanged.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "StatusChangeDetails"

	End Sub

	''' <summary>
	''' Reads the eleven columns by name, as in the other two classes. A DBNull column keeps its
	''' prior field value.
	''' </summary>
	Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
				m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
				m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FromStatus")) Then
				m_FromStatus = CType(Reader.GetValue(Reader.GetOrdinal("FromStatus")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ToStatus")) Then
				m_ToStatus = CType(Reader.GetValue(Reader.GetOrdinal("ToStatus")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedDate")) Then
				m_ChangedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChangedDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedUser")) Then
				m_ChangedUser = CType(Reader.GetValue(Reader.GetOrdinal("ChangedUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedTime")) Then
				m_ChangedTime = CType(Reader.GetValue(Reader.GetOrdinal("ChangedTime")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionMode")) Then
				m_TransactionMode = CType(Reader.GetValue(Reader.GetOrdinal("TransactionMode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransAmount")) Then
				' CType converts the boxed value to Double, so a column of another numeric type is
				' converted rather than rejected.
				m_TransAmount = CType(Reader.GetValue(Reader.GetOrdinal("TransAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransDate")) Then
				m_TransDate = CType(Reader.GetValue(Reader.GetOrdinal("TransDate")), Date)
			End If

		Catch ex As System.IndexOutOfRangeException
			' Closes the reader before reporting the missing column in the StatusChangeDetails
			' table.
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try
	End Sub

End Class
