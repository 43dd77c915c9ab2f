' Holds one AreaManager row as eighteen typed backing fields, loaded from a data reader and
' exposed through guarded properties. Each setter stores the value locally, records the column
' name in DirtyFields and queues the value in AssignmentParams under "@param_" plus the column
' name; SetProperties in the helper partial fills the same two tables. Every getter and setter
' throws NoCurrentAreaManagerException while IsAffected is True, and a setter refuses a column
' whose parameter already sits in ExpressionParams. Derived classes build instances through the
' protected constructors, which name the table after the base constructor returns.
Imports System.Data.SqlClient
<System.Serializable()> _
Partial Public MustInherit Class GenericAreaManager
	Inherits GenericWrapper

#Region "Class Member Declarations"
	''' <summary>
	''' Backing fields start at their type defaults (0, Nothing, DateTime.MinValue, False) and are
	''' written by the setters below and by SetFieldValuesToFieldMembers; SetProperties fills the
	''' pending tables but leaves these fields as they are.
	''' </summary>
	Private m_AManagerCode As Integer
	Private m_AManagerName As String
	Private m_DivisionCode As String
	Private m_RManagerCode As Integer
	Private m_Address1 As String
	Private m_Address2 As String
	Private m_Address3 As String
	Private m_CityCode As Integer
	Private m_State As String
	Private m_Pincode As String
	Private m_PhoneNo As String
	Private m_CellNo As String
	Private m_Emailid As String
	''' <summary>
	''' A row with a NULL CreationDate leaves this at DateTime.MinValue on a fresh object, because
	''' the loader skips NULL columns instead of clearing the field.
	''' </summary>
	Private m_CreationDate As DateTime
	Private m_ModifiedDate As DateTime
	Private m_Createdbyuser As String
	Private m_Modifiedbyuser As String
	Private m_Isactive As Boolean
#End Region

#Region "Properties"
	''' <summary>
	''' The getter returns the value last loaded or assigned through a setter; it never looks at
	''' AssignmentParams, so a value queued by SetProperties for the same column does not show up
	''' here.
	''' </summary>
	Public Property AManagerCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_AManagerCode
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				' The expression check runs before any assignment, so a rejected call leaves the
				' field, DirtyFields and AssignmentParams exactly as they were.
				If Me.ExpressionParams.ContainsKey("@param_AManagerCode") Then
					Throw New ExpressionFoundException("AManagerCode")
				End If
				m_AManagerCode = Value
				' Setting AManagerCode to 7 stores 7, sets DirtyFields("AManagerCode") to
				' "AManagerCode" and puts 7 under "@param_AManagerCode"; a second call overwrites
				' both entries, so only the last value is queued.
				DirtyFields("AManagerCode") = "AManagerCode"
				AssignmentParams("@param_AManagerCode") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	''' <summary>
	''' String values, Nothing included, are stored and queued as given; no length, emptiness or
	''' format test is made here or in the other string properties.
	''' </summary>
	Public Property AManagerName() As String
		Get
			If Not Me.IsAffected Then
				Return m_AManagerName
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AManagerName") Then
					Throw New ExpressionFoundException("AManagerName")
				End If
				m_AManagerName = Value
				DirtyFields("AManagerName") = "AManagerName"
				AssignmentParams("@param_AManagerName") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property DivisionCode() As String
		Get
			If Not Me.IsAffected Then
				Return m_DivisionCode
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
					Throw New ExpressionFoundException("DivisionCode")
				End If
				m_DivisionCode = Value
				DirtyFields("DivisionCode") = "DivisionCode"
				AssignmentParams("@param_DivisionCode") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	''' <summary>
	''' Integer codes read 0 until loaded or assigned, so 0 here can mean an unloaded object, a NULL
	''' column on a fresh object, or an explicit 0.
	''' </summary>
	Public Property RManagerCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_RManagerCode
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_RManagerCode") Then
					Throw New ExpressionFoundException("RManagerCode")
				End If
				m_RManagerCode = Value
				DirtyFields("RManagerCode") = "RManagerCode"
				AssignmentParams("@param_RManagerCode") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property Address1() As String
		Get
			If Not Me.IsAffected Then
				Return m_Address1
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Address1") Then
					Throw New ExpressionFoundException("Address1")
				End If
				m_Address1 = Value
				DirtyFields("Address1") = "Address1"
				AssignmentParams("@param_Address1") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property Address2() As String
		Get
			If Not Me.IsAffected Then
				Return m_Address2
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Address2") Then
					Throw New ExpressionFoundException("Address2")
				End If
				m_Address2 = Value
				DirtyFields("Address2") = "Address2"
				AssignmentParams("@param_Address2") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property Address3() As String
		Get
			If Not Me.IsAffected Then
				Return m_Address3
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Address3") Then
					Throw New ExpressionFoundException("Address3")
				End If
				m_Address3 = Value
				DirtyFields("Address3") = "Address3"
				AssignmentParams("@param_Address3") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property CityCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_CityCode
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CityCode") Then
					Throw New ExpressionFoundException("CityCode")
				End If
				m_CityCode = Value
				DirtyFields("CityCode") = "CityCode"
				AssignmentParams("@param_CityCode") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property State() As String
		Get
			If Not Me.IsAffected Then
				Return m_State
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_State") Then
					Throw New ExpressionFoundException("State")
				End If
				m_State = Value
				DirtyFields("State") = "State"
				AssignmentParams("@param_State") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property Pincode() As String
		Get
			If Not Me.IsAffected Then
				Return m_Pincode
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Pincode") Then
					Throw New ExpressionFoundException("Pincode")
				End If
				m_Pincode = Value
				DirtyFields("Pincode") = "Pincode"
				AssignmentParams("@param_Pincode") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property PhoneNo() As String
		Get
			If Not Me.IsAffected Then
				Return m_PhoneNo
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PhoneNo") Then
					Throw New ExpressionFoundException("PhoneNo")
				End If
				m_PhoneNo = Value
				' A SetProperties key of "Phone No" lands in AssignmentParams as "@param_PhoneNo",
				' the same slot this setter uses, but in DirtyFields under "Phone No" rather than
				' "PhoneNo".
				DirtyFields("PhoneNo") = "PhoneNo"
				AssignmentParams("@param_PhoneNo") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property CellNo() As String
		Get
			If Not Me.IsAffected Then
				Return m_CellNo
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CellNo") Then
					Throw New ExpressionFoundException("CellNo")
				End If
				m_CellNo = Value
				DirtyFields("CellNo") = "CellNo"
				AssignmentParams("@param_CellNo") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property Emailid() As String
		Get
			If Not Me.IsAffected Then
				Return m_Emailid
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Emailid") Then
					Throw New ExpressionFoundException("Emailid")
				End If
				m_Emailid = Value
				DirtyFields("Emailid") = "Emailid"
				AssignmentParams("@param_Emailid") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property CreationDate() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_CreationDate
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New ExpressionFoundException("CreationDate")
				End If
				m_CreationDate = Value
				DirtyFields("CreationDate") = "CreationDate"
				AssignmentParams("@param_CreationDate") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property ModifiedDate() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New ExpressionFoundException("ModifiedDate")
				End If
				m_ModifiedDate = Value
				DirtyFields("ModifiedDate") = "ModifiedDate"
				AssignmentParams("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property Createdbyuser() As String
		Get
			If Not Me.IsAffected Then
				Return m_Createdbyuser
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Createdbyuser") Then
					Throw New ExpressionFoundException("Createdbyuser")
				End If
				m_Createdbyuser = Value
				DirtyFields("Createdbyuser") = "Createdbyuser"
				AssignmentParams("@param_Createdbyuser") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	Public Property Modifiedbyuser() As String
		Get
			If Not Me.IsAffected Then
				Return m_Modifiedbyuser
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Modifiedbyuser") Then
					Throw New ExpressionFoundException("Modifiedbyuser")
				End If
				m_Modifiedbyuser = Value
				DirtyFields("Modifiedbyuser") = "Modifiedbyuser"
				AssignmentParams("@param_Modifiedbyuser") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property
	''' <summary>
	''' Isactive reads False on an object that was never loaded or assigned, which cannot be told
	''' apart from a stored False.
	''' </summary>
	Public Property Isactive() As Boolean
		Get
			If Not Me.IsAffected Then
				Return m_Isactive
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Isactive") Then
					Throw New ExpressionFoundException("Isactive")
				End If
				m_Isactive = Value
				DirtyFields("Isactive") = "Isactive"
				AssignmentParams("@param_Isactive") = Value
			Else
				Throw New NoCurrentAreaManagerException
			End If
		End Set
	End Property

#End Region

#Region "Constructor"
	''' <summary>
	''' Table is assigned only after MyBase.New returns, so while the base constructor runs it does
	''' not yet hold "AreaManager"; Transaction defaults to Nothing.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "AreaManager"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired (False by default) go unchanged to the base
	''' constructor; this class does nothing with them beyond passing them on and then setting
	''' Table.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "AreaManager"
	End Sub

#End Region

#Region "Private Methods"
	''' <Summary>Sets the Field values to the respective Field Members</Summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		' Fields are written directly rather than through the properties, so loading bypasses the
		' IsAffected and ExpressionParams guards and adds nothing to DirtyFields or
		' AssignmentParams.
		Try
			' Each column is looked up by name; if one is missing from the reader GetOrdinal
			' throws, and fields already set on earlier lines keep their new values while later
			' ones keep their old ones.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AManagerCode")) Then Me.m_AManagerCode = CType(Reader.GetValue(Reader.GetOrdinal("AManagerCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("AManagerName")) Then Me.m_AManagerName = CType(Reader.GetValue(Reader.GetOrdinal("AManagerName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then Me.m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RManagerCode")) Then Me.m_RManagerCode = CType(Reader.GetValue(Reader.GetOrdinal("RManagerCode")), Integer)
			' A NULL column is skipped, not cleared: a row with NULL Address2 leaves m_Address2 at
			' whatever it held before, Nothing on a fresh object.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then Me.m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then Me.m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then Me.m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
			' CityCode uses the same skip rule as the other Integer columns, so a NULL CityCode on
			' a fresh object reads back as 0 through the property.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then Me.m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then Me.m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then Me.m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PhoneNo")) Then Me.m_PhoneNo = CType(Reader.GetValue(Reader.GetOrdinal("PhoneNo")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CellNo")) Then Me.m_CellNo = CType(Reader.GetValue(Reader.GetOrdinal("CellNo")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Emailid")) Then Me.m_Emailid = CType(Reader.GetValue(Reader.GetOrdinal("Emailid")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then Me.m_Createdbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Modifiedbyuser")) Then Me.m_Modifiedbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Modifiedbyuser")), String)
			' CType converts the boxed column value; a value that does not convert to Boolean
			' raises an exception here after all the other fields have been set.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Isactive")) Then Me.m_Isactive = CType(Reader.GetValue(Reader.GetOrdinal("Isactive")), Boolean)
		Catch Ex As Exception
			' Any failure, from GetOrdinal or a conversion, reaches the caller as the same
			' exception object.
			Throw Ex
		End Try
	End Sub

#End Region

End Class
