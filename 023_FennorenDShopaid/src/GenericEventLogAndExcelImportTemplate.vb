' Defines two abstract row wrappers for the tables "EventLog" and "ExcelImportTemplate", both
' built on Fennoren.GenericWrapper. Each column lives in a private field that is exposed through a
' property. A property can be read or written only while IsAffected is False. A setter stores the
' value, records the column in DirtyFields and puts the value into AssignmentParams under
' "@param_" plus the column name, but it refuses if ExpressionParams already holds that key. Each
' constructor forwards the connection, the optional transaction and, in one overload, a condition
' and a lock flag to the base, then sets Table. SetFieldValuesToFieldMembers fills the fields from
' an IDataReader row.
#Region "Wrapped Data Objects"


#Region "Event Log"

''' <summary>
''' Abstract, serializable wrapper for one EventLog row; a concrete subclass must derive from it
''' before it can be created, because both constructors are Protected and the class is MustInherit.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericEventLog
   	Inherits Fennoren.GenericWrapper
	'Field Member
   	Private m_EventID as Int32
   	Private m_EventType as String
   	Private m_EventDate as DateTime
   	''' <summary>
   	''' EventTime is a separate DateTime column from EventDate; each is loaded and assigned on its
   	''' own, and nothing here combines them.
   	''' </summary>
   	Private m_EventTime as DateTime
   	Private m_Master as Int32
   	Private m_MasterCode as String
   	Private m_MasterName as String
   	Private m_TransID as Int32
   	Private m_TransNo as String
   	Private m_TransDate as DateTime
   	Private m_UserName as String
   	Private m_Description as String
   	Private m_SystemName as String
   	Private m_Status as String
	'Property EventID
	Public Property EventID() as Int32
		Get
			' Every getter follows this guard: once IsAffected is True the row is treated as
			' unavailable, and reading throws NoCurrentEventLogException instead of returning a
			' stale field.
			If (Not IsAffected) Then
				Return m_EventID
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as Int32)
	        If (Not IsAffected) Then
				' A literal value is refused once ExpressionParams holds an entry for this
				' column's parameter key, so one pending assignment cannot carry both an
				' expression and a plain value for the same column.
				If ExpressionParams.ContainsKey("@param_EventID") Then
					Throw new ExpressionFoundException("EventID")
				Else
			    	m_EventID = value
					' DirtyFields is keyed by column name, so setting a property twice leaves one
					' entry; for example, setting EventType to "A" and then "B" gives one
					' DirtyFields entry and AssignmentParams("@param_EventType") = "B".
					DirtyFields("EventID") = "EventID"
					' The key is "@param_" followed by the exact column name, the same text
					' checked in ExpressionParams above; renaming a column means changing the
					' field name, the DirtyFields entry and both keys together.
					AssignmentParams("@param_EventID") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property EventType
	Public Property EventType() as String
		Get
			If (Not IsAffected) Then
				Return m_EventType
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_EventType") Then
					Throw new ExpressionFoundException("EventType")
				Else
			    	m_EventType = value
					DirtyFields("EventType") = "EventType"
					AssignmentParams("@param_EventType") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property EventDate
	Public Property EventDate() as DateTime
		Get
			If (Not IsAffected) Then
				Return m_EventDate
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as DateTime)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_EventDate") Then
					Throw new ExpressionFoundException("EventDate")
				Else
			    	m_EventDate = value
					DirtyFields("EventDate") = "EventDate"
					AssignmentParams("@param_EventDate") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property EventTime
	Public Property EventTime() as DateTime
		Get
			If (Not IsAffected) Then
				Return m_EventTime
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as DateTime)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_EventTime") Then
					Throw new ExpressionFoundException("EventTime")
				Else
			    	m_EventTime = value
					DirtyFields("EventTime") = "EventTime"
					AssignmentParams("@param_EventTime") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property Master
	Public Property Master() as Int32
		Get
			If (Not IsAffected) Then
				Return m_Master
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as Int32)
	        ' Master holds an Int32 column, while MasterCode and MasterName below hold strings;
	        ' each is tracked as its own dirty field and parameter.
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_Master") Then
					Throw new ExpressionFoundException("Master")
				Else
			    	m_Master = value
					DirtyFields("Master") = "Master"
					AssignmentParams("@param_Master") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property MasterCode
	Public Property MasterCode() as String
		Get
			If (Not IsAffected) Then
				Return m_MasterCode
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_MasterCode") Then
					Throw new ExpressionFoundException("MasterCode")
				Else
			    	m_MasterCode = value
					DirtyFields("MasterCode") = "MasterCode"
					AssignmentParams("@param_MasterCode") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property MasterName
	Public Property MasterName() as String
		Get
			If (Not IsAffected) Then
				Return m_MasterName
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_MasterName") Then
					Throw new ExpressionFoundException("MasterName")
				Else
			    	m_MasterName = value
					DirtyFields("MasterName") = "MasterName"
					AssignmentParams("@param_MasterName") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property TransID
	Public Property TransID() as Int32
		Get
			If (Not IsAffected) Then
				Return m_TransID
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as Int32)
	        ' TransID, TransNo and TransDate use the same guard, dirty-tracking and parameter
	        ' pattern as the event columns above.
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_TransID") Then
					Throw new ExpressionFoundException("TransID")
				Else
			    	m_TransID = value
					DirtyFields("TransID") = "TransID"
					AssignmentParams("@param_TransID") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property TransNo
	Public Property TransNo() as String
		Get
			If (Not IsAffected) Then
				Return m_TransNo
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw new ExpressionFoundException("TransNo")
				Else
			    	m_TransNo = value
					DirtyFields("TransNo") = "TransNo"
					AssignmentParams("@param_TransNo") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property TransDate
	Public Property TransDate() as DateTime
		Get
			If (Not IsAffected) Then
				Return m_TransDate
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as DateTime)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_TransDate") Then
					Throw new ExpressionFoundException("TransDate")
				Else
			    	m_TransDate = value
					DirtyFields("TransDate") = "TransDate"
					AssignmentParams("@param_TransDate") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property UserName
	Public Property UserName() as String
		Get
			If (Not IsAffected) Then
				Return m_UserName
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_UserName") Then
					Throw new ExpressionFoundException("UserName")
				Else
			    	m_UserName = value
					DirtyFields("UserName") = "UserName"
					AssignmentParams("@param_UserName") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property Description
	Public Property Description() as String
		Get
			If (Not IsAffected) Then
				Return m_Description
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_Description") Then
					Throw new ExpressionFoundException("Description")
				Else
			    	m_Description = value
					DirtyFields("Description") = "Description"
					AssignmentParams("@param_Description") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property SystemName
	Public Property SystemName() as String
		Get
			If (Not IsAffected) Then
				Return m_SystemName
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_SystemName") Then
					Throw new ExpressionFoundException("SystemName")
				Else
			    	m_SystemName = value
					DirtyFields("SystemName") = "SystemName"
					AssignmentParams("@param_SystemName") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	'Property Status
	Public Property Status() as String
		Get
			If (Not IsAffected) Then
				Return m_Status
			Else
				Throw new NoCurrentEventLogException
			End If
		End Get

		Set(value as String)
	        ' Status is the last column of the row; its parameter key "@param_Status" follows the
	        ' same naming rule as every other setter.
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_Status") Then
					Throw new ExpressionFoundException("Status")
				Else
			    	m_Status = value
					DirtyFields("Status") = "Status"
					AssignmentParams("@param_Status") = value
				End If
			Else
				Throw New NoCurrentEventLogException
			End If
		End Set
	End Property

	''' <summary>
	''' Overload without a condition: it only passes the connection and the optional transaction to
	''' the base.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction as System.Data.IDbTransaction = Nothing)
           MyBase.New(Connection, Transaction)
       	' Table is assigned after MyBase.New returns, so it holds "EventLog" only from this point
       	' on.
       	Table = "EventLog"
	End Sub

	''' <summary>
	''' Overload with a condition: the condition text and IsLockRequired, False unless given, go to
	''' the base constructor unchanged, and Table is set afterwards as in the other overload.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction as System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired as Boolean = False)
           MyBase.New(Condition, Connection, Transaction, IsLockRequired)
       	Table = "EventLog"
	End Sub

	''' <summary>
	''' Copies one reader row into the fields by column name, not by position, so column order in
	''' the result set does not matter; each line calls GetOrdinal twice for the same name.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
           Try
           	' Each column is skipped when it is DBNull; for example, a row whose EventID is NULL
           	' leaves m_EventID at its previous value, which is 0 on a new object.
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("EventID"))) THEN m_EventID = CType(Reader.GetValue(Reader.GetOrdinal("EventID")),System.Int32)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("EventType"))) THEN m_EventType = CType(Reader.GetValue(Reader.GetOrdinal("EventType")),System.String)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("EventDate"))) THEN m_EventDate = CType(Reader.GetValue(Reader.GetOrdinal("EventDate")),System.DateTime)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("EventTime"))) THEN m_EventTime = CType(Reader.GetValue(Reader.GetOrdinal("EventTime")),System.DateTime)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("Master"))) THEN m_Master = CType(Reader.GetValue(Reader.GetOrdinal("Master")),System.Int32)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("MasterCode"))) THEN m_MasterCode = CType(Reader.GetValue(Reader.GetOrdinal("MasterCode")),System.String)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("MasterName"))) THEN m_MasterName = CType(Reader.GetValue(Reader.GetOrdinal("MasterName")),System.String)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("TransID"))) THEN m_TransID = CType(Reader.GetValue(Reader.GetOrdinal("TransID")),System.Int32)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("TransNo"))) THEN m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")),System.String)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("TransDate"))) THEN m_TransDate = CType(Reader.GetValue(Reader.GetOrdinal("TransDate")),System.DateTime)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("UserName"))) THEN m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")),System.String)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("Description"))) THEN m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")),System.String)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("SystemName"))) THEN m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")),System.String)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("Status"))) THEN m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")),System.String)
           Catch eNotFound As IndexOutOfRangeException
           	' On the missing-column path the reader is closed before the new exception is thrown;
           	' on success the reader is left open for the caller.
           	Reader.Close()
           	' The message combines the reader's own exception text with the Table name; a column
           	' absent from the result set, such as one dropped from the query, ends up here.
           	Throw New System.ApplicationException("The Field " & eNotFound.Message & " does not exist in table " & Table)
           Catch e As Exception
           	' Any other failure, such as a CType conversion that does not match the column's
           	' stored type, also closes the reader first.
           	Reader.Close()
           	' Throw e rethrows the same exception object, with its stack trace restarting at this
           	' line.
           	Throw e
           End Try
       End Sub

End Class


#End Region


#Region "Excel Import Template"

''' <summary>
''' Abstract, serializable wrapper for one ExcelImportTemplate row; it uses the same guard,
''' dirty-tracking and loading pattern as GenericEventLog, but its getters and setters throw
''' NoCurrentExcelImportTemplateException.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericExcelImportTemplate
   	Inherits Fennoren.GenericWrapper
	'Field Member
   	Private m_ColID as Int32
   	Private m_ColName as String
   	Private m_ColType as String
   	Private m_DefaultValue as String
   	Private m_IsCompulsory as Boolean
   	Private m_RefColName as String
	'Property ColID
	Public Property ColID() as Int32
		Get
			' Reading any column while IsAffected is True throws instead of returning the last
			' loaded value.
			If (Not IsAffected) Then
				Return m_ColID
			Else
				Throw new NoCurrentExcelImportTemplateException
			End If
		End Get

		Set(value as Int32)
	        If (Not IsAffected) Then
				' An expression already registered under "@param_ColID" blocks a literal
				' assignment to ColID.
				If ExpressionParams.ContainsKey("@param_ColID") Then
					Throw new ExpressionFoundException("ColID")
				Else
			    	m_ColID = value
					' ColID is recorded as dirty and its value is queued under its parameter key;
					' a later set overwrites the queued value but keeps one dirty entry.
					DirtyFields("ColID") = "ColID"
					AssignmentParams("@param_ColID") = value
				End If
			Else
				Throw New NoCurrentExcelImportTemplateException
			End If
		End Set
	End Property

	'Property ColName
	Public Property ColName() as String
		Get
			If (Not IsAffected) Then
				Return m_ColName
			Else
				Throw new NoCurrentExcelImportTemplateException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_ColName") Then
					Throw new ExpressionFoundException("ColName")
				Else
			    	m_ColName = value
					DirtyFields("ColName") = "ColName"
					AssignmentParams("@param_ColName") = value
				End If
			Else
				Throw New NoCurrentExcelImportTemplateException
			End If
		End Set
	End Property

	'Property ColType
	Public Property ColType() as String
		Get
			If (Not IsAffected) Then
				Return m_ColType
			Else
				Throw new NoCurrentExcelImportTemplateException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_ColType") Then
					Throw new ExpressionFoundException("ColType")
				Else
			    	m_ColType = value
					DirtyFields("ColType") = "ColType"
					AssignmentParams("@param_ColType") = value
				End If
			Else
				Throw New NoCurrentExcelImportTemplateException
			End If
		End Set
	End Property

	'Property DefaultValue
	Public Property DefaultValue() as String
		Get
			If (Not IsAffected) Then
				Return m_DefaultValue
			Else
				Throw new NoCurrentExcelImportTemplateException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_DefaultValue") Then
					Throw new ExpressionFoundException("DefaultValue")
				Else
			    	m_DefaultValue = value
					DirtyFields("DefaultValue") = "DefaultValue"
					AssignmentParams("@param_DefaultValue") = value
				End If
			Else
				Throw New NoCurrentExcelImportTemplateException
			End If
		End Set
	End Property

	'Property IsCompulsory
	Public Property IsCompulsory() as Boolean
		Get
			If (Not IsAffected) Then
				Return m_IsCompulsory
			Else
				Throw new NoCurrentExcelImportTemplateException
			End If
		End Get

		Set(value as Boolean)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_IsCompulsory") Then
					Throw new ExpressionFoundException("IsCompulsory")
				Else
			    	' The Boolean is queued as-is in AssignmentParams; the code here does not
			    	' convert it for any particular database type.
			    	m_IsCompulsory = value
					DirtyFields("IsCompulsory") = "IsCompulsory"
					AssignmentParams("@param_IsCompulsory") = value
				End If
			Else
				Throw New NoCurrentExcelImportTemplateException
			End If
		End Set
	End Property

	'Property RefColName
	Public Property RefColName() as String
		Get
			If (Not IsAffected) Then
				Return m_RefColName
			Else
				Throw new NoCurrentExcelImportTemplateException
			End If
		End Get

		Set(value as String)
	        If (Not IsAffected) Then
				If ExpressionParams.ContainsKey("@param_RefColName") Then
					Throw new ExpressionFoundException("RefColName")
				Else
			    	' RefColName follows the same pattern; its key "@param_RefColName" must keep
			    	' matching the column name.
			    	m_RefColName = value
					DirtyFields("RefColName") = "RefColName"
					AssignmentParams("@param_RefColName") = value
				End If
			Else
				Throw New NoCurrentExcelImportTemplateException
			End If
		End Set
	End Property

	''' <summary>
	''' Overload without a condition: it forwards the connection and the optional transaction, then
	''' names the table.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction as System.Data.IDbTransaction = Nothing)
           MyBase.New(Connection, Transaction)
       	' Table is set only after the base constructor has finished.
       	Table = "ExcelImportTemplate"
	End Sub

	''' <summary>
	''' Overload with a condition: the condition and the lock flag, False by default, are passed to
	''' the base unchanged before Table is set.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction as System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired as Boolean = False)
           MyBase.New(Condition, Connection, Transaction, IsLockRequired)
       	Table = "ExcelImportTemplate"
	End Sub

	''' <summary>
	''' Fills the six fields from the current reader row by column name; DBNull columns are skipped,
	''' and a non-null value that CType cannot convert throws.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
           Try
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("ColID"))) THEN m_ColID = CType(Reader.GetValue(Reader.GetOrdinal("ColID")),System.Int32)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("ColName"))) THEN m_ColName = CType(Reader.GetValue(Reader.GetOrdinal("ColName")),System.String)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("ColType"))) THEN m_ColType = CType(Reader.GetValue(Reader.GetOrdinal("ColType")),System.String)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("DefaultValue"))) THEN m_DefaultValue = CType(Reader.GetValue(Reader.GetOrdinal("DefaultValue")),System.String)
           	' IsCompulsory is converted with CType to Boolean, so the stored value must be
           	' convertible to True or False.
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("IsCompulsory"))) THEN m_IsCompulsory = CType(Reader.GetValue(Reader.GetOrdinal("IsCompulsory")),System.Boolean)
           	If (Not Reader.IsDBNull(Reader.GetOrdinal("RefColName"))) THEN m_RefColName = CType(Reader.GetValue(Reader.GetOrdinal("RefColName")),System.String)
           Catch e As Exception
           	' Unlike the event log loader, this rethrows every exception as-is without closing the
           	' reader, so a missing column reaches the caller as the reader's own exception rather
           	' than an ApplicationException naming the table.
           	Throw e
           End Try
       End Sub

End Class


#End Region


#End Region
