''' <summary>
''' Base for rows of the reportsprintdesign table. Each column has a property guarded by
''' IsAffected, and every set records the field in DirtyFields and its value in AssignmentParams
''' for saving.
''' </summary>
<Serializable()> Public MustInherit Class Genericreportsprintdesign
	Inherits Fennoren.GenericWrapper
'Implement Property for field settingNo
		Private m_settingNo As Integer
		Public Property settingNo() As Integer
		Get
			' Get and Set both throw while IsAffected is True, so a field can be read or
			' written only while IsAffected is False.
			If Not IsAffected Then
				Return m_settingNo
			Else
				Throw New NoCurrentreportsprintdesignException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' A field already bound to an expression in ExpressionParams cannot also take
				' a plain value. The check runs before anything is written, so a throw leaves
				' the member, DirtyFields and AssignmentParams unchanged.
				If ExpressionParams.ContainsKey("@param_settingNo") Then
					Throw New Fennoren.ExpressionFoundException("settingNo")
				End If
				' The member, DirtyFields and AssignmentParams are updated together. The
				' parameter name is always "@param_" plus the exact field name, which matches
				' what SetProperties builds.
				m_settingNo = Value
				DirtyFields("settingNo") = "settingNo"
				AssignmentParams("@param_settingNo") = Value
			Else
				Throw New NoCurrentreportsprintdesignException
			End If
		End Set
		End Property
'Implement Property for field Design
		Private m_Design As String
		Public Property Design() As String
		Get
			If Not IsAffected Then
				Return m_Design
			Else
				Throw New NoCurrentreportsprintdesignException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Design") Then
					Throw New Fennoren.ExpressionFoundException("Design")
				End If
				m_Design = Value
				DirtyFields("Design") = "Design"
				AssignmentParams("@param_Design") = Value
			Else
				Throw New NoCurrentreportsprintdesignException
			End If
		End Set
		End Property
Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      MyBase.New(Connection, Transaction)
      ' Table is set only after the base constructor returns, so any work done inside MyBase.New
      ' runs before Table holds this name.
      Table = "reportsprintdesign"
End Sub					'Connection is mandatory parameter , Transaction is optional
''' <summary>
''' Condition, Transaction and IsLockRequired are passed unchanged to GenericWrapper, and
''' IsLockRequired defaults to False.
''' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
      MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      Table = "reportsprintdesign"
End Sub
''' <summary>
''' Fills the m_ members from the reader's current row. A NULL column leaves its member as it was:
''' 0, Nothing or False on a new object, or the earlier row's value on a reused one. A column absent
''' from the result set makes GetOrdinal throw.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
'Set the field members of current object by current record pointed to by reader
Try
'Implement Code to assign value to field member m_settingNo 
		If Not Reader.IsDBNull(Reader.GetOrdinal("settingNo")) Then
			' GetValue returns Object, and the assignment converts it at run time, throwing
			' InvalidCastException if the column value cannot become an Integer.
			m_settingNo = Reader.GetValue(Reader.GetOrdinal("settingNo"))
		End If
'Implement Code to assign value to field member m_Design 
		If Not Reader.IsDBNull(Reader.GetOrdinal("Design")) Then
			m_Design = Reader.GetValue(Reader.GetOrdinal("Design"))
		End If
Catch exp As Exception
	Throw exp
End Try
End Sub

Public Sub SetProperties(ByVal PropertyTable As Hashtable)
'This function's purpose is to set the value of each object in argument hashtable to the respective proeprty of the object
'The key of hashtable must be the property name to which the value (for the key) assigned
Try
	Dim KeyField As String
	For Each KeyField In PropertyTable.Keys()
		' Keys go straight into DirtyFields and AssignmentParams without calling the setters.
		' The IsAffected and ExpressionParams checks are skipped, and the m_ members keep
		' their old values, so the getters return the loaded value rather than the one queued
		' here.
		DirtyFields(Replace(KeyField.ToString(), " ", "")) = "" & Replace(KeyField.ToString(), " ", "") & ""
		' Spaces are dropped from both the parameter name and the DirtyFields key. For
		' example, the key "Set ting No" gives DirtyFields("SettingNo") and
		' AssignmentParams("@param_SettingNo").
		AssignmentParams("@param_" & Replace(KeyField.ToString(), " ", "")) = PropertyTable(KeyField)
	Next
Catch exp As Exception
	Throw exp
End Try
End Sub
''' <summary>
''' Writes the current value of each named property into the caller's table in place. An empty table
''' comes back unchanged.
''' </summary>
Public Sub GetProperties(ByRef PropertyTable As Hashtable)
Dim ObjectType As Type
Dim PropInfo As System.Reflection.PropertyInfo
Dim KeyField As String
Dim PropTable As Hashtable = New Hashtable()
Try
	'The information about the reflected type is obtained
	'To obtain the property info for each field is required so that the value to be retrieved from object
	ObjectType = Me.GetType()
	' The keys are copied into a second table first, because writing PropertyTable(KeyField)
	' while enumerating PropertyTable.Keys would throw InvalidOperationException.
	For Each KeyField In PropertyTable.Keys
			PropTable.Add(KeyField, PropertyTable(KeyField))
	Next
	For Each KeyField In PropTable.Keys
		' Spaces are removed only for the lookup, and the value is stored back under the
		' caller's original key. Type.GetProperty is case-sensitive, so "settingno" is not
		' found.
		PropInfo = ObjectType.GetProperty(Replace(KeyField, " ", ""))
		If Not PropInfo Is Nothing Then
			' Getters are called through reflection, so a NoCurrent exception they throw
			' arrives wrapped in TargetInvocationException.
			PropertyTable(KeyField) = PropInfo.GetValue(Me, Nothing)
		Else
			' Keys handled before the unknown one already hold their new values when this
			' throws, so the caller's table can be left partly filled.
			Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(KeyField, " ", "") & " in type reportsprintdesign", Replace(KeyField, " ", ""), "reportsprintdesign")
		End If
	Next
Catch exp As Exception
	Throw exp
End Try
End Sub
End Class
''' <summary>
''' Base for rows of the reportsprintmaster table, which holds the stored procedure name, result
''' table names, input parameters and their default values as plain strings. Access and change
''' tracking follow the same rules as the other classes here.
''' </summary>
<Serializable()> Public MustInherit Class Genericreportsprintmaster
	Inherits Fennoren.GenericWrapper
'Implement Property for field reportid
		Private m_reportid As Integer
		Public Property reportid() As Integer
		Get
			If Not IsAffected Then
				Return m_reportid
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' As in every setter, the expression check comes before the write, so a
				' rejected value changes nothing.
				If ExpressionParams.ContainsKey("@param_reportid") Then
					Throw New Fennoren.ExpressionFoundException("reportid")
				End If
				m_reportid = Value
				DirtyFields("reportid") = "reportid"
				AssignmentParams("@param_reportid") = Value
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Set
		End Property
'Implement Property for field selectmode
		Private m_selectmode As String
		Public Property selectmode() As String
		Get
			If Not IsAffected Then
				Return m_selectmode
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_selectmode") Then
					Throw New Fennoren.ExpressionFoundException("selectmode")
				End If
				m_selectmode = Value
				DirtyFields("selectmode") = "selectmode"
				AssignmentParams("@param_selectmode") = Value
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Set
		End Property
'Implement Property for field storedprocname
		Private m_storedprocname As String
		Public Property storedprocname() As String
		Get
			If Not IsAffected Then
				Return m_storedprocname
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_storedprocname") Then
					Throw New Fennoren.ExpressionFoundException("storedprocname")
				End If
				m_storedprocname = Value
				DirtyFields("storedprocname") = "storedprocname"
				AssignmentParams("@param_storedprocname") = Value
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Set
		End Property
'Implement Property for field ResultTablenames
		Private m_ResultTablenames As String
		Public Property ResultTablenames() As String
		Get
			If Not IsAffected Then
				Return m_ResultTablenames
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ResultTablenames") Then
					Throw New Fennoren.ExpressionFoundException("ResultTablenames")
				End If
				m_ResultTablenames = Value
				DirtyFields("ResultTablenames") = "ResultTablenames"
				AssignmentParams("@param_ResultTablenames") = Value
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Set
		End Property
'Implement Property for field Inputparameters
		Private m_Inputparameters As String
		Public Property Inputparameters() As String
		Get
			If Not IsAffected Then
				Return m_Inputparameters
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Inputparameters") Then
					Throw New Fennoren.ExpressionFoundException("Inputparameters")
				End If
				m_Inputparameters = Value
				DirtyFields("Inputparameters") = "Inputparameters"
				AssignmentParams("@param_Inputparameters") = Value
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Set
		End Property
'Implement Property for field DefaultParametervalues
		Private m_DefaultParametervalues As String
		Public Property DefaultParametervalues() As String
		Get
			If Not IsAffected Then
				Return m_DefaultParametervalues
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DefaultParametervalues") Then
					Throw New Fennoren.ExpressionFoundException("DefaultParametervalues")
				End If
				m_DefaultParametervalues = Value
				DirtyFields("DefaultParametervalues") = "DefaultParametervalues"
				AssignmentParams("@param_DefaultParametervalues") = Value
			Else
				Throw New NoCurrentreportsprintmasterException
			End If
		End Set
		End Property
Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      MyBase.New(Connection, Transaction)
      Table = "reportsprintmaster"
End Sub					'Connection is mandatory parameter , Transaction is optional
Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
      MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      Table = "reportsprintmaster"
End Sub
''' <summary>
''' A NULL column keeps the member's previous value, so reusing one object for several rows can
''' carry old values forward.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
'Set the field members of current object by current record pointed to by reader
Try
'Implement Code to assign value to field member m_reportid 
		If Not Reader.IsDBNull(Reader.GetOrdinal("reportid")) Then
			m_reportid = Reader.GetValue(Reader.GetOrdinal("reportid"))
		End If
'Implement Code to assign value to field member m_selectmode 
		If Not Reader.IsDBNull(Reader.GetOrdinal("selectmode")) Then
			m_selectmode = Reader.GetValue(Reader.GetOrdinal("selectmode"))
		End If
'Implement Code to assign value to field member m_storedprocname 
		If Not Reader.IsDBNull(Reader.GetOrdinal("storedprocname")) Then
			m_storedprocname = Reader.GetValue(Reader.GetOrdinal("storedprocname"))
		End If
'Implement Code to assign value to field member m_ResultTablenames 
		If Not Reader.IsDBNull(Reader.GetOrdinal("ResultTablenames")) Then
			m_ResultTablenames = Reader.GetValue(Reader.GetOrdinal("ResultTablenames"))
		End If
'Implement Code to assign value to field member m_Inputparameters 
		If Not Reader.IsDBNull(Reader.GetOrdinal("Inputparameters")) Then
			m_Inputparameters = Reader.GetValue(Reader.GetOrdinal("Inputparameters"))
		End If
'Implement Code to assign value to field member m_DefaultParametervalues 
		If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultParametervalues")) Then
			m_DefaultParametervalues = Reader.GetValue(Reader.GetOrdinal("DefaultParametervalues"))
		End If
Catch exp As Exception
	Throw exp
End Try
End Sub

Public Sub SetProperties(ByVal PropertyTable As Hashtable)
'This function's purpose is to set the value of each object in argument hashtable to the respective proeprty of the object
'The key of hashtable must be the property name to which the value (for the key) assigned
Try
	Dim KeyField As String
	For Each KeyField In PropertyTable.Keys()
		' The setters are bypassed here, so a value queued this way is saved but not seen by
		' the getters, and no IsAffected or ExpressionParams check runs.
		DirtyFields(Replace(KeyField.ToString(), " ", "")) = "" & Replace(KeyField.ToString(), " ", "") & ""
		' For example, the key "Result Tablenames" gives
		' AssignmentParams("@param_ResultTablenames") and DirtyFields("ResultTablenames"),
		' both without the space.
		AssignmentParams("@param_" & Replace(KeyField.ToString(), " ", "")) = PropertyTable(KeyField)
	Next
Catch exp As Exception
	Throw exp
End Try
End Sub
Public Sub GetProperties(ByRef PropertyTable As Hashtable)
Dim ObjectType As Type
Dim PropInfo As System.Reflection.PropertyInfo
Dim KeyField As String
Dim PropTable As Hashtable = New Hashtable()
Try
	'The information about the reflected type is obtained
	'To obtain the property info for each field is required so that the value to be retrieved from object
	ObjectType = Me.GetType()
	' Copying first keeps the assignment below from changing the collection being enumerated.
	For Each KeyField In PropertyTable.Keys
			PropTable.Add(KeyField, PropertyTable(KeyField))
	Next
	For Each KeyField In PropTable.Keys
		PropInfo = ObjectType.GetProperty(Replace(KeyField, " ", ""))
		If Not PropInfo Is Nothing Then
			PropertyTable(KeyField) = PropInfo.GetValue(Me, Nothing)
		Else
			' Earlier keys in the table are already overwritten when this is thrown.
			Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(KeyField, " ", "") & " in type reportsprintmaster", Replace(KeyField, " ", ""), "reportsprintmaster")
		End If
	Next
Catch exp As Exception
	Throw exp
End Try
End Sub
End Class
''' <summary>
''' Base for rows of the ReportPrintLink table. It has no SetProperties or GetProperties, and a
''' missing column is reported as an ApplicationException naming the table.
''' </summary>
<Serializable()> Public MustInherit Class GenericReportPrintLink
	Inherits Fennoren.GenericWrapper
'Implement Property for field ReportId
		Private m_ReportId As Integer
		Public Property ReportId() As Integer
		Get
			If Not IsAffected Then
				Return m_ReportId
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReportId") Then
					Throw New Fennoren.ExpressionFoundException("ReportId")
				End If
				m_ReportId = Value
				DirtyFields("ReportId") = "ReportId"
				AssignmentParams("@param_ReportId") = Value
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Set
		End Property
'Implement Property for field PrintId
		Private m_PrintId As Integer
		Public Property PrintId() As Integer
		Get
			If Not IsAffected Then
				Return m_PrintId
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PrintId") Then
					Throw New Fennoren.ExpressionFoundException("PrintId")
				End If
				m_PrintId = Value
				DirtyFields("PrintId") = "PrintId"
				AssignmentParams("@param_PrintId") = Value
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Set
		End Property
'Implement Property for field PrintName
		Private m_PrintName As String
		Public Property PrintName() As String
		Get
			If Not IsAffected Then
				Return m_PrintName
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PrintName") Then
					Throw New Fennoren.ExpressionFoundException("PrintName")
				End If
				m_PrintName = Value
				DirtyFields("PrintName") = "PrintName"
				AssignmentParams("@param_PrintName") = Value
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Set
		End Property
'Implement Property for field LinkReportId
		Private m_LinkReportId As Integer
		Public Property LinkReportId() As Integer
		Get
			If Not IsAffected Then
				Return m_LinkReportId
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_LinkReportId") Then
					Throw New Fennoren.ExpressionFoundException("LinkReportId")
				End If
				m_LinkReportId = Value
				DirtyFields("LinkReportId") = "LinkReportId"
				AssignmentParams("@param_LinkReportId") = Value
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Set
		End Property
'Implement Property for field LinkReportMode
		Private m_LinkReportMode As String
		Public Property LinkReportMode() As String
		Get
			If Not IsAffected Then
				Return m_LinkReportMode
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_LinkReportMode") Then
					Throw New Fennoren.ExpressionFoundException("LinkReportMode")
				End If
				m_LinkReportMode = Value
				DirtyFields("LinkReportMode") = "LinkReportMode"
				AssignmentParams("@param_LinkReportMode") = Value
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Set
		End Property
'Implement Property for field OrderCol
		Private m_OrderCol As Integer
		Public Property OrderCol() As Integer
		Get
			If Not IsAffected Then
				Return m_OrderCol
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OrderCol") Then
					Throw New Fennoren.ExpressionFoundException("OrderCol")
				End If
				m_OrderCol = Value
				DirtyFields("OrderCol") = "OrderCol"
				AssignmentParams("@param_OrderCol") = Value
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Set
		End Property
'Implement Property for field IsVisible
		Private m_IsVisible As Boolean
		''' <summary>
		''' IsVisible reads as False on a new object and stays unchanged when the column is
		''' NULL.
		''' </summary>
		Public Property IsVisible() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsVisible
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsVisible") Then
					Throw New Fennoren.ExpressionFoundException("IsVisible")
				End If
				m_IsVisible = Value
				DirtyFields("IsVisible") = "IsVisible"
				AssignmentParams("@param_IsVisible") = Value
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Set
		End Property
'Implement Property for field DefaultFormat
		Private m_DefaultFormat As Integer
		Public Property DefaultFormat() As Integer
		Get
			If Not IsAffected Then
				Return m_DefaultFormat
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DefaultFormat") Then
					Throw New Fennoren.ExpressionFoundException("DefaultFormat")
				End If
				m_DefaultFormat = Value
				DirtyFields("DefaultFormat") = "DefaultFormat"
				AssignmentParams("@param_DefaultFormat") = Value
			Else
				Throw New NoCurrentReportPrintLinkException
			End If
		End Set
		End Property
Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      MyBase.New(Connection, Transaction)
      Table = "ReportPrintLink"
End Sub					'Connection is mandatory parameter , Transaction is optional
Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
      MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      Table = "ReportPrintLink"
End Sub
''' <summary>
''' Unlike the other two classes, a failure here closes the reader before rethrowing.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
'Set the field members of current object by current record pointed to by reader
Try
'Implement Code to assign value to field member m_ReportId 
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
			m_ReportId = Reader.GetValue(Reader.GetOrdinal("ReportId"))
		End If
'Implement Code to assign value to field member m_PrintId 
		If Not Reader.IsDBNull(Reader.GetOrdinal("PrintId")) Then
			m_PrintId = Reader.GetValue(Reader.GetOrdinal("PrintId"))
		End If
'Implement Code to assign value to field member m_PrintName 
		If Not Reader.IsDBNull(Reader.GetOrdinal("PrintName")) Then
			m_PrintName = Reader.GetValue(Reader.GetOrdinal("PrintName"))
		End If
'Implement Code to assign value to field member m_LinkReportId 
		If Not Reader.IsDBNull(Reader.GetOrdinal("LinkReportId")) Then
			m_LinkReportId = Reader.GetValue(Reader.GetOrdinal("LinkReportId"))
		End If
'Implement Code to assign value to field member m_LinkReportMode 
		If Not Reader.IsDBNull(Reader.GetOrdinal("LinkReportMode")) Then
			m_LinkReportMode = Reader.GetValue(Reader.GetOrdinal("LinkReportMode"))
		End If
'Implement Code to assign value to field member m_OrderCol 
		If Not Reader.IsDBNull(Reader.GetOrdinal("OrderCol")) Then
			m_OrderCol = Reader.GetValue(Reader.GetOrdinal("OrderCol"))
		End If
'Implement Code to assign value to field member m_IsVisible 
		If Not Reader.IsDBNull(Reader.GetOrdinal("IsVisible")) Then
			' A non-NULL column value is converted to Boolean at run time. A value that does
			' not convert throws, and the reader is then closed.
			m_IsVisible = Reader.GetValue(Reader.GetOrdinal("IsVisible"))
		End If
'Implement Code to assign value to field member m_DefaultFormat 
		If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultFormat")) Then
			m_DefaultFormat = Reader.GetValue(Reader.GetOrdinal("DefaultFormat"))
		End If
Catch exp As IndexOutOfRangeException
	' The reader is closed on any failure, so the caller cannot read further rows after an
	' exception from this method.
	Reader.Close()
	Throw New ApplicationException("The Field " & exp.Message & " does not exist in table " & Table)
Catch exp As Exception
	Reader.Close()
	Throw exp
End Try
End Sub

End Class
