Imports System.data
Imports System.xml.serialization

<Serializable()> _
Public MustInherit Class GenericPhysicalInventory
	Inherits GenericWrapper


#Region " Field Members "

	Private m_ReferenceNo As Integer
	Private m_SearchID As Byte
	Private m_SearchName As String
	Private m_PIDate As DateTime
	Private m_PITime As DateTime
	Private m_PIUser As String
	Private m_EnteredUser As String
	Private m_EntryStartDate As DateTime
	Private m_EntryStartTime As DateTime
	Private m_EntryEndDate As DateTime
	Private m_EntryEndTime As DateTime
	Private m_ConfirmedUser As String
	Private m_ConfirmedDate As DateTime
	Private m_ConfirmedTime As DateTime
	Private m_CountBy As Byte
	Private m_LocationID As Integer

#End Region

#Region " Properties "

#Region " Primary key(s) "

#Region " ReferenceNo "


	''' <summary>
	''' ReferenceNo sits in the primary key region, but its setter marks it dirty like any other
	''' field. Nothing here stops the key of a loaded row from being changed.
	''' </summary>
	Public Property ReferenceNo() As Integer
		Get
			' Reads are blocked under the same condition as writes, so once IsAffected is True
			' no value can be read, not even the key.
			If MyBase.IsAffected = False Then
				Return m_ReferenceNo
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_ReferenceNo") = True Then
					' An expression and a literal value for one column cannot both be set. The
					' check runs before any state changes, so a rejected write leaves the
					' member, DirtyFields and AssignmentParams as they were.
					Throw New ExpressionFoundException("ReferenceNo")
				Else
					' The member, DirtyFields and AssignmentParams are updated together. Both
					' dictionaries are keyed by fixed strings, so setting the field twice
					' overwrites one entry instead of adding a second. Assigning the value the
					' field already holds still marks it dirty.
					m_ReferenceNo = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("ReferenceNo") = "ReferenceNo"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_ReferenceNo") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#End Region

#Region " Other fields "

#Region " SearchID "


	''' <summary>
	''' The Byte type limits SearchID to 0 through 255.
	''' </summary>
	Public Property SearchID() As Byte
		Get
			If MyBase.IsAffected = False Then
				Return m_SearchID
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_SearchID") = True Then
					Throw New ExpressionFoundException("SearchID")
				Else
					m_SearchID = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("SearchID") = "SearchID"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_SearchID") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " SearchName "


	''' <summary>
	''' Nothing is not checked here. It is stored and placed in AssignmentParams as given.
	''' </summary>
	Public Property SearchName() As String
		Get
			If MyBase.IsAffected = False Then
				Return m_SearchName
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As String)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_SearchName") = True Then
					Throw New ExpressionFoundException("SearchName")
				Else
					m_SearchName = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("SearchName") = "SearchName"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_SearchName") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " PIDate "


	''' <summary>
	''' PIDate and PITime are separate DateTime columns, each loaded and saved on its own.
	''' Nothing here keeps the date part of one consistent with the time part of the other. The
	''' Entry and Confirmed date and time pairs below work the same way.
	''' </summary>
	Public Property PIDate() As DateTime
		Get
			If MyBase.IsAffected = False Then
				Return m_PIDate
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_PIDate") = True Then
					Throw New ExpressionFoundException("PIDate")
				Else
					m_PIDate = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("PIDate") = "PIDate"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_PIDate") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " PITime "


	Public Property PITime() As DateTime
		Get
			If MyBase.IsAffected = False Then
				Return m_PITime
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_PITime") = True Then
					Throw New ExpressionFoundException("PITime")
				Else
					m_PITime = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("PITime") = "PITime"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_PITime") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " PIUser "


	Public Property PIUser() As String
		Get
			If MyBase.IsAffected = False Then
				Return m_PIUser
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As String)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_PIUser") = True Then
					Throw New ExpressionFoundException("PIUser")
				Else
					m_PIUser = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("PIUser") = "PIUser"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_PIUser") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " EnteredUser "


	Public Property EnteredUser() As String
		Get
			If MyBase.IsAffected = False Then
				Return m_EnteredUser
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As String)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_EnteredUser") = True Then
					Throw New ExpressionFoundException("EnteredUser")
				Else
					m_EnteredUser = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("EnteredUser") = "EnteredUser"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_EnteredUser") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " EntryStartDate "


	Public Property EntryStartDate() As DateTime
		Get
			If MyBase.IsAffected = False Then
				Return m_EntryStartDate
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_EntryStartDate") = True Then
					Throw New ExpressionFoundException("EntryStartDate")
				Else
					m_EntryStartDate = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("EntryStartDate") = "EntryStartDate"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_EntryStartDate") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " EntryStartTime "


	Public Property EntryStartTime() As DateTime
		Get
			If MyBase.IsAffected = False Then
				Return m_EntryStartTime
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_EntryStartTime") = True Then
					Throw New ExpressionFoundException("EntryStartTime")
				Else
					m_EntryStartTime = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("EntryStartTime") = "EntryStartTime"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_EntryStartTime") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " EntryEndDate "


	Public Property EntryEndDate() As DateTime
		Get
			If MyBase.IsAffected = False Then
				Return m_EntryEndDate
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_EntryEndDate") = True Then
					Throw New ExpressionFoundException("EntryEndDate")
				Else
					m_EntryEndDate = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("EntryEndDate") = "EntryEndDate"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_EntryEndDate") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " EntryEndTime "


	Public Property EntryEndTime() As DateTime
		Get
			If MyBase.IsAffected = False Then
				Return m_EntryEndTime
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_EntryEndTime") = True Then
					Throw New ExpressionFoundException("EntryEndTime")
				Else
					m_EntryEndTime = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("EntryEndTime") = "EntryEndTime"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_EntryEndTime") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " ConfirmedUser "


	Public Property ConfirmedUser() As String
		Get
			If MyBase.IsAffected = False Then
				Return m_ConfirmedUser
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As String)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_ConfirmedUser") = True Then
					Throw New ExpressionFoundException("ConfirmedUser")
				Else
					m_ConfirmedUser = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("ConfirmedUser") = "ConfirmedUser"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_ConfirmedUser") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " ConfirmedDate "


	Public Property ConfirmedDate() As DateTime
		Get
			If MyBase.IsAffected = False Then
				Return m_ConfirmedDate
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_ConfirmedDate") = True Then
					Throw New ExpressionFoundException("ConfirmedDate")
				Else
					m_ConfirmedDate = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("ConfirmedDate") = "ConfirmedDate"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_ConfirmedDate") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " ConfirmedTime "


	Public Property ConfirmedTime() As DateTime
		Get
			If MyBase.IsAffected = False Then
				Return m_ConfirmedTime
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_ConfirmedTime") = True Then
					Throw New ExpressionFoundException("ConfirmedTime")
				Else
					m_ConfirmedTime = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("ConfirmedTime") = "ConfirmedTime"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_ConfirmedTime") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " CountBy "


	''' <summary>
	''' The Byte type limits CountBy to 0 through 255, the same as SearchID.
	''' </summary>
	Public Property CountBy() As Byte
		Get
			If MyBase.IsAffected = False Then
				Return m_CountBy
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_CountBy") = True Then
					Throw New ExpressionFoundException("CountBy")
				Else
					m_CountBy = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("CountBy") = "CountBy"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_CountBy") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#Region " LocationID "


	''' <summary>
	''' LocationID is an ordinary field here and not part of the key region.
	''' </summary>
	Public Property LocationID() As Integer
		Get
			If MyBase.IsAffected = False Then
				Return m_LocationID
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_LocationID") = True Then
					Throw New ExpressionFoundException("LocationID")
				Else
					m_LocationID = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("LocationID") = "LocationID"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_LocationID") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryException()
			End If
		End Set
	End Property

#End Region

#End Region

#End Region

#Region " Constructors "

	''' <summary>
	''' Table is assigned only after the base constructor has returned, so anything that
	''' constructor does runs before this instance has its table name.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "PhysicalInventory"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired are handed to the base unchanged. How they
	''' select and lock a row is decided by GenericWrapper.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "PhysicalInventory"
	End Sub

#End Region

#Region " Methods "

	''' <summary>
	''' Copies the reader's current row straight into the members, bypassing the property
	''' setters. A load therefore marks nothing dirty and adds no assignment params. It also
	''' ignores IsAffected and ExpressionParams. The reader must already be positioned on a row.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' A NULL column leaves its member untouched. On a fresh object that means 0,
			' Nothing or DateTime.MinValue. On a reused instance it means whatever value the
			' member held before. Every column name must exist in the result set. GetOrdinal
			' fails on a missing one, and the members copied before that point keep their new
			' values.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNo")) Then
				m_ReferenceNo = CInt(Reader.GetValue(Reader.GetOrdinal("ReferenceNo")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SearchID")) Then
				' CByte throws OverflowException for a stored value outside 0 through 255, for
				' example 300. The load stops there, and the earlier members have already been
				' overwritten.
				m_SearchID = CByte(Reader.GetValue(Reader.GetOrdinal("SearchID")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SearchName")) Then
				m_SearchName = CStr(Reader.GetValue(Reader.GetOrdinal("SearchName")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PIDate")) Then
				' CDate accepts a DateTime value or a string it can parse as a date.
				m_PIDate = CDate(Reader.GetValue(Reader.GetOrdinal("PIDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PITime")) Then
				m_PITime = CDate(Reader.GetValue(Reader.GetOrdinal("PITime")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PIUser")) Then
				m_PIUser = CStr(Reader.GetValue(Reader.GetOrdinal("PIUser")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("EnteredUser")) Then
				m_EnteredUser = CStr(Reader.GetValue(Reader.GetOrdinal("EnteredUser")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("EntryStartDate")) Then
				m_EntryStartDate = CDate(Reader.GetValue(Reader.GetOrdinal("EntryStartDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("EntryStartTime")) Then
				m_EntryStartTime = CDate(Reader.GetValue(Reader.GetOrdinal("EntryStartTime")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("EntryEndDate")) Then
				m_EntryEndDate = CDate(Reader.GetValue(Reader.GetOrdinal("EntryEndDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("EntryEndTime")) Then
				m_EntryEndTime = CDate(Reader.GetValue(Reader.GetOrdinal("EntryEndTime")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedUser")) Then
				m_ConfirmedUser = CStr(Reader.GetValue(Reader.GetOrdinal("ConfirmedUser")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedDate")) Then
				m_ConfirmedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ConfirmedDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedTime")) Then
				m_ConfirmedTime = CDate(Reader.GetValue(Reader.GetOrdinal("ConfirmedTime")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CountBy")) Then
				' The same 0 through 255 limit as SearchID applies to CountBy.
				m_CountBy = CByte(Reader.GetValue(Reader.GetOrdinal("CountBy")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LocationID")) Then
				m_LocationID = CInt(Reader.GetValue(Reader.GetOrdinal("LocationID")))
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

End Class
