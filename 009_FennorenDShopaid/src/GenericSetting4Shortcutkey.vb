' Maps one row of the Settings4Shortcutkey table onto typed members of an abstract GenericWrapper
' subclass: the key text, caption, shortcut number, Control/Alt/Shift flags, visibility flags,
' descriptions and linked ids. Each property reads or writes a private member. Every get and set
' first checks the inherited IsAffected flag and throws NoCurrentSetting4ShortcutkeyException when
' it is True. A setter also refuses a column that already has an entry in ExpressionParams;
' otherwise it records the column name in DirtyFields and the value in AssignmentParams under
' "@param_" plus the column name. The constructors name the table for the base class, and
' SetFieldValuesToFieldMembers copies a reader row straight into the members without touching
' those collections.
Imports Fennoren

''' <summary>Provides a set of properties that can be used to manage a Settings4Shortcutkey.</summary>
<Serializable()> _
Public MustInherit Class GenericSetting4Shortcutkey
	Inherits GenericWrapper

	''' <summary>
	''' Backing members, one per column, written both by the loader and by the setters; a column
	''' that is never loaded or set keeps its type default (0, Nothing, False or the default Date).
	''' </summary>
	Private m_ModuleId As Integer
	Private m_Keys As String
	Private m_Caption As String
	Private m_Shortcut As Integer
	Private m_ControlKey As Boolean
	Private m_AltKey As Boolean
	Private m_ShiftKey As Boolean
	Private m_LastModifiedUser As String
	Private m_LastModifiedDate As Date
	Private m_DefaultVisibility As Boolean
	Private m_CustomVisibility As Boolean
	Private m_ShortcutDescription As String
	Private m_OptionGroupId As Integer
	Private m_ParameterId As Integer
	Private m_PackageId As Integer
	Private m_HelpDescription As String
	Private m_ReportId As String

	''' <summary>Gets or sets ModuleId.</summary>
	Public Property ModuleId() As Integer
		Get
			' Reads are blocked once IsAffected is True, so a caller must check it before reading;
			' the same guard opens every getter and setter in this class.
			If IsAffected = False Then
				Return m_ModuleId
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Integer)
			' The IsAffected guard runs before the expression check, so on such an instance
			' NoCurrentSetting4ShortcutkeyException is thrown even when an expression is also
			' present.
			If IsAffected = False Then
				' A plain value and an expression for the same column are kept mutually exclusive:
				' if ExpressionParams already holds "@param_ModuleId", the assignment is refused
				' and the member is left unchanged.
				If ExpressionParams.ContainsKey("@param_ModuleId") Then
					Throw New ExpressionFoundException("ModuleId")
				Else
					m_ModuleId = Value
					' The three writes belong together: the member for later reads, the column
					' name in DirtyFields, and the value in AssignmentParams under the same
					' "@param_" key that the check above uses. A new property must spell its
					' column name identically in all four places.
					DirtyFields.Item("ModuleId") = "ModuleId"
					AssignmentParams.Item("@param_ModuleId") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets Keys.</summary>
	Public Property Keys() As String
		Get
			If IsAffected = False Then
				Return m_Keys
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Keys") Then
					Throw New ExpressionFoundException("Keys")
				Else
					' No validation is applied, so Nothing or an empty string is stored and passed
					' to AssignmentParams as given.
					m_Keys = Value
					DirtyFields.Item("Keys") = "Keys"
					AssignmentParams.Item("@param_Keys") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets Caption.</summary>
	Public Property Caption() As String
		Get
			If IsAffected = False Then
				Return m_Caption
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Caption") Then
					Throw New ExpressionFoundException("Caption")
				Else
					m_Caption = Value
					DirtyFields.Item("Caption") = "Caption"
					AssignmentParams.Item("@param_Caption") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets Shortcut.</summary>
	Public Property Shortcut() As Integer
		Get
			If IsAffected = False Then
				Return m_Shortcut
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Shortcut") Then
					Throw New ExpressionFoundException("Shortcut")
				Else
					' The number is stored with no range check, and the ControlKey, AltKey and
					' ShiftKey flags are held in separate members and are never combined into it
					' here.
					m_Shortcut = Value
					DirtyFields.Item("Shortcut") = "Shortcut"
					AssignmentParams.Item("@param_Shortcut") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets ControlKey.</summary>
	Public Property ControlKey() As Boolean
		Get
			If IsAffected = False Then
				Return m_ControlKey
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ControlKey") Then
					Throw New ExpressionFoundException("ControlKey")
				Else
					m_ControlKey = Value
					DirtyFields.Item("ControlKey") = "ControlKey"
					AssignmentParams.Item("@param_ControlKey") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets AltKey.</summary>
	Public Property AltKey() As Boolean
		Get
			If IsAffected = False Then
				Return m_AltKey
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_AltKey") Then
					Throw New ExpressionFoundException("AltKey")
				Else
					m_AltKey = Value
					DirtyFields.Item("AltKey") = "AltKey"
					AssignmentParams.Item("@param_AltKey") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets ShiftKey.</summary>
	Public Property ShiftKey() As Boolean
		Get
			If IsAffected = False Then
				Return m_ShiftKey
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ShiftKey") Then
					Throw New ExpressionFoundException("ShiftKey")
				Else
					m_ShiftKey = Value
					DirtyFields.Item("ShiftKey") = "ShiftKey"
					AssignmentParams.Item("@param_ShiftKey") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets LastModifiedUser.</summary>
	Public Property LastModifiedUser() As String
		Get
			If IsAffected = False Then
				Return m_LastModifiedUser
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
					Throw New ExpressionFoundException("LastModifiedUser")
				Else
					' Nothing is filled in automatically; LastModifiedUser and LastModifiedDate
					' change only when a caller sets them or a row is loaded.
					m_LastModifiedUser = Value
					DirtyFields.Item("LastModifiedUser") = "LastModifiedUser"
					AssignmentParams.Item("@param_LastModifiedUser") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets LastModifiedDate.</summary>
	Public Property LastModifiedDate() As Date
		Get
			If IsAffected = False Then
				Return m_LastModifiedDate
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
					Throw New ExpressionFoundException("LastModifiedDate")
				Else
					m_LastModifiedDate = Value
					DirtyFields.Item("LastModifiedDate") = "LastModifiedDate"
					AssignmentParams.Item("@param_LastModifiedDate") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets DefaultVisibility.</summary>
	Public Property DefaultVisibility() As Boolean
		Get
			If IsAffected = False Then
				Return m_DefaultVisibility
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DefaultVisibility") Then
					Throw New ExpressionFoundException("DefaultVisibility")
				Else
					m_DefaultVisibility = Value
					DirtyFields.Item("DefaultVisibility") = "DefaultVisibility"
					AssignmentParams.Item("@param_DefaultVisibility") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets CustomVisibility.</summary>
	Public Property CustomVisibility() As Boolean
		Get
			If IsAffected = False Then
				Return m_CustomVisibility
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CustomVisibility") Then
					Throw New ExpressionFoundException("CustomVisibility")
				Else
					' Independent of DefaultVisibility; no code here derives one visibility value
					' from the other.
					m_CustomVisibility = Value
					DirtyFields.Item("CustomVisibility") = "CustomVisibility"
					AssignmentParams.Item("@param_CustomVisibility") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets ShortcutDescription.</summary>
	Public Property ShortcutDescription() As String
		Get
			If IsAffected = False Then
				Return m_ShortcutDescription
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ShortcutDescription") Then
					Throw New ExpressionFoundException("ShortcutDescription")
				Else
					m_ShortcutDescription = Value
					DirtyFields.Item("ShortcutDescription") = "ShortcutDescription"
					AssignmentParams.Item("@param_ShortcutDescription") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets OptionGroupId.</summary>
	Public Property OptionGroupId() As Integer
		Get
			If IsAffected = False Then
				Return m_OptionGroupId
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_OptionGroupId") Then
					Throw New ExpressionFoundException("OptionGroupId")
				Else
					' The id is taken as given; no lookup or existence check against any other
					' table happens in this class.
					m_OptionGroupId = Value
					DirtyFields.Item("OptionGroupId") = "OptionGroupId"
					AssignmentParams.Item("@param_OptionGroupId") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets ParameterId.</summary>
	Public Property ParameterId() As Integer
		Get
			If IsAffected = False Then
				Return m_ParameterId
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ParameterId") Then
					Throw New ExpressionFoundException("ParameterId")
				Else
					m_ParameterId = Value
					DirtyFields.Item("ParameterId") = "ParameterId"
					AssignmentParams.Item("@param_ParameterId") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets PackageId.</summary>
	Public Property PackageId() As Integer
		Get
			If IsAffected = False Then
				Return m_PackageId
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PackageId") Then
					Throw New ExpressionFoundException("PackageId")
				Else
					m_PackageId = Value
					DirtyFields.Item("PackageId") = "PackageId"
					AssignmentParams.Item("@param_PackageId") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets HelpDescription.</summary>
	Public Property HelpDescription() As String
		Get
			If IsAffected = False Then
				Return m_HelpDescription
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_HelpDescription") Then
					Throw New ExpressionFoundException("HelpDescription")
				Else
					m_HelpDescription = Value
					DirtyFields.Item("HelpDescription") = "HelpDescription"
					AssignmentParams.Item("@param_HelpDescription") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Gets or sets ReportId.</summary>
	Public Property ReportId() As String
		Get
			If IsAffected = False Then
				Return m_ReportId
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReportId") Then
					Throw New ExpressionFoundException("ReportId")
				Else
					' Last of the seventeen columns. Each column has a member, a property and a
					' matching block in SetFieldValuesToFieldMembers, and these three must be kept
					' in step when a column is added or renamed.
					m_ReportId = Value
					DirtyFields.Item("ReportId") = "ReportId"
					AssignmentParams.Item("@param_ReportId") = Value
				End If
			Else
				Throw New NoCurrentSetting4ShortcutkeyException
			End If
		End Set
	End Property

	''' <summary>Creates a new GenericSetting4Shortcutkey instance.</summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		' The base constructor runs first and Table is set only afterwards, so anything the base
		' constructor itself does runs before this table name is assigned.
		MyBase.New(Connection, Transaction)
		MyBase.Table = "Settings4Shortcutkey"
	End Sub

	''' <summary>Opens a GenericSetting4Shortcutkey.</summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Condition is passed through as given with no checks here, and Table is again set only
		' after the base constructor returns.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "Settings4Shortcutkey"
	End Sub

	''' <summary>
	''' Copies one reader row into the members directly, bypassing the property setters. No
	''' IsAffected check runs and nothing is added to DirtyFields or AssignmentParams, so loaded
	''' values do not count as pending changes. The reader must already be positioned on a row and
	''' expose all seventeen column names, since GetOrdinal fails for a name the reader lacks.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' A DBNull column is skipped rather than cleared, so the member keeps what it held
			' before; for example, a ModuleId of 5 set earlier stays 5 if the row has NULL there.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
				' GetValue returns Object, and assigning it to an Integer member relies on Visual
				' Basic implicit conversion, so a column value that cannot convert raises an
				' exception at this point.
				m_ModuleId = Reader.GetValue(Reader.GetOrdinal("ModuleId"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Keys")) Then
				m_Keys = Reader.GetValue(Reader.GetOrdinal("Keys"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Caption")) Then
				m_Caption = Reader.GetValue(Reader.GetOrdinal("Caption"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Shortcut")) Then
				m_Shortcut = Reader.GetValue(Reader.GetOrdinal("Shortcut"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ControlKey")) Then
				' The Boolean flags convert the same way, so a numeric column value becomes True
				' when nonzero and False when zero.
				m_ControlKey = Reader.GetValue(Reader.GetOrdinal("ControlKey"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AltKey")) Then
				m_AltKey = Reader.GetValue(Reader.GetOrdinal("AltKey"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftKey")) Then
				m_ShiftKey = Reader.GetValue(Reader.GetOrdinal("ShiftKey"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
				m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then
				' When the column is NULL, LastModifiedDate keeps its earlier value, not the
				' current time.
				m_LastModifiedDate = Reader.GetValue(Reader.GetOrdinal("LastModifiedDate"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultVisibility")) Then
				m_DefaultVisibility = Reader.GetValue(Reader.GetOrdinal("DefaultVisibility"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomVisibility")) Then
				m_CustomVisibility = Reader.GetValue(Reader.GetOrdinal("CustomVisibility"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ShortcutDescription")) Then
				m_ShortcutDescription = Reader.GetValue(Reader.GetOrdinal("ShortcutDescription"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupId")) Then
				m_OptionGroupId = Reader.GetValue(Reader.GetOrdinal("OptionGroupId"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterId")) Then
				m_ParameterId = Reader.GetValue(Reader.GetOrdinal("ParameterId"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PackageId")) Then
				m_PackageId = Reader.GetValue(Reader.GetOrdinal("PackageId"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("HelpDescription")) Then
				m_HelpDescription = Reader.GetValue(Reader.GetOrdinal("HelpDescription"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
				' ReportId is converted to String from whatever type the column holds, so a
				' numeric column loads as its text form.
				m_ReportId = Reader.GetValue(Reader.GetOrdinal("ReportId"))
			End If
		Catch ex As Exception
			' Any failure is rethrown, but members already assigned from earlier columns in this
			' row keep their new values, so a failed load can leave a mix of old and new data.
			Throw ex
		End Try
	End Sub

End Class
