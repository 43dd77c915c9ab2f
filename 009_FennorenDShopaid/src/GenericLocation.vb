' Represents one row of the Location table as eighteen typed members behind properties, using the
' shared GenericWrapper state. IsAffected blocks every read and write, and ExpressionParams blocks
' plain assignment to a column. DirtyFields and AssignmentParams record each changed column and
' its "@param_" value. SetFieldValuesToFieldMembers loads a reader row into the members. Two
' Hashtable-based methods work by name instead: SetProperties queues assignments straight into the
' change collections without touching the members. GetProperties fills a caller's table by reading
' the typed properties through reflection, so it returns the members rather than values queued by
' SetProperties.
Imports Fennoren.GlobalDefaults
Imports System.Reflection
Imports System.Data.SqlClient
<Serializable()> _
Public MustInherit Class GenericLocation
	Inherits GenericWrapper

#Region "Member Variables"
	''' <summary>
	''' Backing members. Each stays at its type default (0, Nothing, False or DateTime.MinValue)
	''' until the reader or a typed setter assigns it; SetProperties never writes them.
	''' </summary>
	Private m_Locationid As Int32
	Private m_Description As String
	Private m_Abbreviation As String
	Private m_Billing As String
	Private m_InwardEntry As String
	Private m_Issue As String
	Private m_Receipt As String
	Private m_TransferOut As String
	Private m_TransferIn As String
	''' <summary>
	''' These two are held as String, so a numeric column value such as 42 would be stored as the
	''' text "42" when the row is read.
	''' </summary>
	Private m_Lastreceiptnumber As String
	Private m_Lastissuenumber As String
	Private m_CreationDate As DateTime
	Private m_ModifiedDate As DateTime
	Private m_CreatedbyUser As String
	Private m_ModifiedbyUser As String
	Private m_isActive As Boolean
	Private m_LastPLNumber As Int32
	Private m_InHouseExpiry As String
#End Region

#Region "Public Properties"
	Public Property Locationid() As Int32
		Get
			If Not IsAffected Then
				Return m_Locationid
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As Int32)
			If Not IsAffected Then
				' A column that already holds an expression in ExpressionParams cannot take a
				' plain value. The throw happens before the member or either collection changes.
				If ExpressionParams.ContainsKey("@param_Locationid") Then
					Throw New ExpressionFoundException("Locationid")
				End If
				m_Locationid = Value
				' The column name is the key, so setting Locationid twice keeps one DirtyFields
				' entry, and AssignmentParams holds only the second value.
				DirtyFields.Item("Locationid") = "Locationid"
				AssignmentParams.Item("@param_Locationid") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property Description() As String
		Get
			If Not IsAffected Then
				Return m_Description
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Description") Then
					Throw New ExpressionFoundException("Description")
				End If
				m_Description = Value
				DirtyFields.Item("Description") = "Description"
				AssignmentParams.Item("@param_Description") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property Abbreviation() As String
		Get
			If Not IsAffected Then
				Return m_Abbreviation
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Abbreviation") Then
					Throw New ExpressionFoundException("Abbreviation")
				End If
				m_Abbreviation = Value
				DirtyFields.Item("Abbreviation") = "Abbreviation"
				AssignmentParams.Item("@param_Abbreviation") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property Billing() As String
		Get
			If Not IsAffected Then
				Return m_Billing
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Billing") Then
					Throw New ExpressionFoundException("Billing")
				End If
				m_Billing = Value
				DirtyFields.Item("Billing") = "Billing"
				AssignmentParams.Item("@param_Billing") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property InwardEntry() As String
		Get
			If Not IsAffected Then
				Return m_InwardEntry
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_InwardEntry") Then
					Throw New ExpressionFoundException("InwardEntry")
				End If
				m_InwardEntry = Value
				DirtyFields.Item("InwardEntry") = "InwardEntry"
				AssignmentParams.Item("@param_InwardEntry") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property Issue() As String
		Get
			If Not IsAffected Then
				Return m_Issue
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Issue") Then
					Throw New ExpressionFoundException("Issue")
				End If
				m_Issue = Value
				DirtyFields.Item("Issue") = "Issue"
				AssignmentParams.Item("@param_Issue") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property Receipt() As String
		Get
			If Not IsAffected Then
				Return m_Receipt
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Receipt") Then
					Throw New ExpressionFoundException("Receipt")
				End If
				m_Receipt = Value
				DirtyFields.Item("Receipt") = "Receipt"
				AssignmentParams.Item("@param_Receipt") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property TransferOut() As String
		Get
			If Not IsAffected Then
				Return m_TransferOut
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransferOut") Then
					Throw New ExpressionFoundException("TransferOut")
				End If
				m_TransferOut = Value
				DirtyFields.Item("TransferOut") = "TransferOut"
				AssignmentParams.Item("@param_TransferOut") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property TransferIn() As String
		Get
			If Not IsAffected Then
				Return m_TransferIn
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransferIn") Then
					Throw New ExpressionFoundException("TransferIn")
				End If
				m_TransferIn = Value
				DirtyFields.Item("TransferIn") = "TransferIn"
				AssignmentParams.Item("@param_TransferIn") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property Lastreceiptnumber() As String
		Get
			If Not IsAffected Then
				Return m_Lastreceiptnumber
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Lastreceiptnumber") Then
					Throw New ExpressionFoundException("Lastreceiptnumber")
				End If
				m_Lastreceiptnumber = Value
				DirtyFields.Item("Lastreceiptnumber") = "Lastreceiptnumber"
				AssignmentParams.Item("@param_Lastreceiptnumber") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property Lastissuenumber() As String
		Get
			If Not IsAffected Then
				Return m_Lastissuenumber
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Lastissuenumber") Then
					Throw New ExpressionFoundException("Lastissuenumber")
				End If
				m_Lastissuenumber = Value
				DirtyFields.Item("Lastissuenumber") = "Lastissuenumber"
				AssignmentParams.Item("@param_Lastissuenumber") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	''' <summary>
	''' CreationDate and ModifiedDate change only when assigned here or loaded from a row; nothing
	''' in this class sets them automatically on a write.
	''' </summary>
	Public Property CreationDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_CreationDate
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New ExpressionFoundException("CreationDate")
				End If
				m_CreationDate = Value
				DirtyFields.Item("CreationDate") = "CreationDate"
				AssignmentParams.Item("@param_CreationDate") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property ModifiedDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ModifiedDate
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New ExpressionFoundException("ModifiedDate")
				End If
				m_ModifiedDate = Value
				DirtyFields.Item("ModifiedDate") = "ModifiedDate"
				AssignmentParams.Item("@param_ModifiedDate") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property CreatedbyUser() As String
		Get
			If Not IsAffected Then
				Return m_CreatedbyUser
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
					Throw New ExpressionFoundException("CreatedbyUser")
				End If
				m_CreatedbyUser = Value
				DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
				AssignmentParams.Item("@param_CreatedbyUser") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property ModifiedbyUser() As String
		Get
			If Not IsAffected Then
				Return m_ModifiedbyUser
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
					Throw New ExpressionFoundException("ModifiedbyUser")
				End If
				m_ModifiedbyUser = Value
				DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
				AssignmentParams.Item("@param_ModifiedbyUser") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	''' <summary>
	''' If the isActive column is null and the member was never set, the member stays False, which
	''' looks the same as a stored False.
	''' </summary>
	Public Property isActive() As Boolean
		Get
			If Not IsAffected Then
				Return m_isActive
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_isActive") Then
					Throw New ExpressionFoundException("isActive")
				End If
				m_isActive = Value
				DirtyFields.Item("isActive") = "isActive"
				AssignmentParams.Item("@param_isActive") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	''' <summary>
	''' LastPLNumber is the only Int32 member besides Locationid, so only these two take part in
	''' integer conversion when a row is read.
	''' </summary>
	Public Property LastPLNumber() As Int32
		Get
			If Not IsAffected Then
				Return m_LastPLNumber
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_LastPLNumber") Then
					Throw New ExpressionFoundException("LastPLNumber")
				End If
				m_LastPLNumber = Value
				DirtyFields.Item("LastPLNumber") = "LastPLNumber"
				AssignmentParams.Item("@param_LastPLNumber") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

	Public Property InHouseExpiry() As String
		Get
			If Not IsAffected Then
				Return m_InHouseExpiry
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_InHouseExpiry") Then
					Throw New ExpressionFoundException("InHouseExpiry")
				End If
				m_InHouseExpiry = Value
				DirtyFields.Item("InHouseExpiry") = "InHouseExpiry"
				AssignmentParams.Item("@param_InHouseExpiry") = Value
			Else
				Throw (New NoCurrentLocationException())
			End If
		End Set

	End Property

#End Region

#Region "Constructors"
	''' <summary>
	''' Creates an instance with no row condition. Table is set after the base constructor returns,
	''' because VB runs MyBase.New first.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "Location"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired pass to the base constructor unchanged, so how a
	''' row is chosen or locked is decided there.
	''' </summary>
	Protected Sub New(ByVal Condition As String, _
										ByVal Connection As IDbConnection, _
										Optional ByVal Transaction As IDbTransaction = Nothing, _
										Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "Location"
	End Sub
#End Region

#Region "Rather Frightening"
	''' <summary>
	''' Copies the reader's current row into all eighteen members by column name. GetOrdinal throws
	''' IndexOutOfRangeException for a column absent from the result set. A DBNull column is
	''' skipped, leaving its member at its previous value. Each Object from GetValue is converted to
	''' the member's declared type at run time, so a value that cannot convert raises
	''' InvalidCastException.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try

			If (Not Reader.IsDBNull(Reader.GetOrdinal("Locationid"))) Then
				' For example, a bigint value of 3000000000 cannot fit in Int32, so this
				' assignment raises OverflowException.
				m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("Description"))) Then
				m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation"))) Then
				m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("Billing"))) Then
				m_Billing = Reader.GetValue(Reader.GetOrdinal("Billing"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("InwardEntry"))) Then
				m_InwardEntry = Reader.GetValue(Reader.GetOrdinal("InwardEntry"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("Issue"))) Then
				m_Issue = Reader.GetValue(Reader.GetOrdinal("Issue"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("Receipt"))) Then
				m_Receipt = Reader.GetValue(Reader.GetOrdinal("Receipt"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("TransferOut"))) Then
				m_TransferOut = Reader.GetValue(Reader.GetOrdinal("TransferOut"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("TransferIn"))) Then
				m_TransferIn = Reader.GetValue(Reader.GetOrdinal("TransferIn"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("Lastreceiptnumber"))) Then
				m_Lastreceiptnumber = Reader.GetValue(Reader.GetOrdinal("Lastreceiptnumber"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("Lastissuenumber"))) Then
				m_Lastissuenumber = Reader.GetValue(Reader.GetOrdinal("Lastissuenumber"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
				m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
				m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser"))) Then
				m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser"))) Then
				m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("isActive"))) Then
				' A bit column arrives as Boolean. If the value is numeric instead, 0 converts to
				' False and any other number to True.
				m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("LastPLNumber"))) Then
				m_LastPLNumber = Reader.GetValue(Reader.GetOrdinal("LastPLNumber"))
			End If

			If (Not Reader.IsDBNull(Reader.GetOrdinal("InHouseExpiry"))) Then
				m_InHouseExpiry = Reader.GetValue(Reader.GetOrdinal("InHouseExpiry"))
			End If

		Catch ex As Exception
			' Any failure reaches the caller. Members read before the failing column keep their
			' new values, so a partially loaded row can remain.
			Throw ex
		End Try
	End Sub


#End Region

#Region "Properties Set for State Machines as a Hashtable"
	''' <summary>
	''' Queues assignments from a table that maps column names to values. Unlike the typed setters,
	''' it runs no IsAffected or ExpressionParams check and never updates the members, so the
	''' properties keep returning their loaded values. An empty table changes nothing.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim Key As String
		Try
			For Each Key In PropertyTable.Keys()
				' DirtyFields keeps the key exactly as given, spaces included, while the parameter
				' name drops the spaces. For example, the key "Last PL Number" gives the
				' DirtyFields entry "Last PL Number" and the AssignmentParams entry
				' "@param_LastPLNumber".
				DirtyFields.Item(Key) = "" & Key & ""
				AssignmentParams("@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
			Next
		Catch ex As Exception
			' An exception stops the loop, and keys handled before it stay recorded.
			Throw (ex)
		End Try

	End Sub
#End Region

#Region "Populating the Properties to be retrieved"
	''' <summary>
	''' Fills the caller's table in place: each key names a property, and its value is replaced by
	''' that property's current value. Keys only select properties, so whatever values the caller
	''' put in are overwritten.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim Key As String
		Dim Prop As PropertyInfo
		Dim MyType As Type
		' Writing to a Hashtable while enumerating its Keys throws InvalidOperationException, so
		' the keys are enumerated from this copy while the original is updated.
		Dim PropertyTableCopy As Hashtable = New Hashtable
		Try
			MyType = Me.GetType()
			For Each Key In PropertyTable.Keys()
				PropertyTableCopy.Add(Key, PropertyTable(Key))
			Next

			For Each Key In PropertyTableCopy.Keys()
				' Spaces are stripped and the lookup runs on the runtime type, so public
				' properties a subclass declares are found too. The match is case-sensitive: "Last
				' PL Number" finds LastPLNumber, but "locationid" does not find Locationid.
				Prop = MyType.GetProperty(Replace(Key, " ", ""))
				If (Not Prop Is Nothing) Then
					' The value comes through the getter, so this throws
					' NoCurrentLocationException while IsAffected is True.
					PropertyTable(Key) = Prop.GetValue(Me, Nothing)
				Else
					' An unknown key aborts the method. For example, "Zone Code" produces the
					' message "Property Not Found : ZoneCode in type Location", and keys processed
					' earlier already hold their new values.
					Throw (New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type Location", Replace(Key, " ", ""), "Location"))
				End If
			Next

		Catch ex As Exception
			' Any exception propagates, leaving the caller's table partly updated.
			Throw (ex)
		End Try
	End Sub

#End Region

End Class
