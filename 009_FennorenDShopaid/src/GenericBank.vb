' Holds one row of the Bank table as typed members on top of GenericWrapper, and records which
' columns a caller changes. Rows are loaded by SetFieldValuesToFieldMembers, which copies non-null
' reader columns straight into the private fields without marking anything dirty. Each property
' setter, and SetProperties for a whole hashtable, records pending changes in two places: the
' column name goes into DirtyFields, and the new value goes into AssignmentParams under an
' "@param_" key. Every accessor throws NoCurrentBankException while IsAffected is true, and a
' setter also refuses a column whose parameter is already in ExpressionParams. GetProperties reads
' current values back by name through reflection.
Option Explicit On
Option Strict On

#Region "Imports"

Imports System
Imports System.Data
Imports System.Collections
Imports System.Xml.XPath

#End Region

''' <summary>
''' Abstract, so only subclasses are ever built, and serializable so the field values travel with
''' the object. Every field below is private and is reached only through its matching property or
''' through the reader loader.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericBank
	Inherits GenericWrapper
	'Declaring class members
	Private m_Bankcode As Integer
	''' <summary>
	''' Each field mirrors the Bank column of the same name. String fields stay Nothing until a
	''' non-null value is read or set.
	''' </summary>
	Private m_Bankname As String
	Private m_Abbreviation As String
	Private m_Address1 As String
	Private m_Address2 As String
	Private m_Address3 As String
	''' <summary>
	''' Integer, so it is 0 on a fresh instance until a non-null column value is loaded or assigned.
	''' </summary>
	Private m_Citycode As Integer
	Private m_State As String
	Private m_Pincode As String
	Private m_Phone As String
	Private m_Email As String
	Private m_Accountnumber As String
	''' <summary>
	''' A plain Date cannot hold a database null, so before anything is loaded it holds
	''' Date.MinValue, and a null column later leaves the previous value in place.
	''' </summary>
	Private m_CreationDate As Date
	Private m_ModifiedDate As Date
	Private m_CreatedbyUser As String
	Private m_ModifiedbyUser As String
	''' <summary>
	''' Boolean default is False, so a NULL isActive column read into a fresh instance shows as
	''' False.
	''' </summary>
	Private m_isActive As Boolean
	Private m_MobileNumber As String
	Private m_OldCode As String
	''' <summary>
	''' Last of the twenty mapped columns; it is 0 until loaded or set.
	''' </summary>
	Private m_ChequeTemplateId As Integer


       Public Property Bankcode() As Integer
           Get
               ' IsAffected being true blocks reads as well as writes, so callers must check it,
               ' or catch NoCurrentBankException, before touching any property.
               If Not IsAffected Then
                   Return m_Bankcode
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   ' The check comes before the assignment. If a parameter of this name is already
                   ' in ExpressionParams, the field, DirtyFields and AssignmentParams are all left
                   ' unchanged when ExpressionFoundException is thrown.
                   If ExpressionParams.ContainsKey("@param_Bankcode") Then Throw (New ExpressionFoundException("Bankcode"))
                   m_Bankcode = Value
                   ' Keyed by the bare column name, so setting the same property twice still
                   ' leaves a single entry.
                   DirtyFields.Item("Bankcode") = "Bankcode"
                   ' Item assignment overwrites any earlier entry, so only the last value assigned
                   ' to this parameter is kept.
                   AssignmentParams.Item("@param_Bankcode") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' Assigning Nothing is accepted: the field becomes Nothing and Nothing is passed on to
       ''' AssignmentParams as the value.
       ''' </summary>
       Public Property Bankname() As String
           Get
               If Not IsAffected Then
                   Return m_Bankname
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Bankname") Then Throw (New ExpressionFoundException("Bankname"))
                   m_Bankname = Value
                   DirtyFields.Item("Bankname") = "Bankname"
                   AssignmentParams.Item("@param_Bankname") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       Public Property Abbreviation() As String
           Get
               If Not IsAffected Then
                   Return m_Abbreviation
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Abbreviation") Then Throw (New ExpressionFoundException("Abbreviation"))
                   m_Abbreviation = Value
                   DirtyFields.Item("Abbreviation") = "Abbreviation"
                   AssignmentParams.Item("@param_Abbreviation") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' Address1 to Address3 are independent columns, and each setter records only its own column
       ''' in DirtyFields.
       ''' </summary>
       Public Property Address1() As String
           Get
               If Not IsAffected Then
                   Return m_Address1
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Address1") Then Throw (New ExpressionFoundException("Address1"))
                   m_Address1 = Value
                   DirtyFields.Item("Address1") = "Address1"
                   AssignmentParams.Item("@param_Address1") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       Public Property Address2() As String
           Get
               If Not IsAffected Then
                   Return m_Address2
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Address2") Then Throw (New ExpressionFoundException("Address2"))
                   m_Address2 = Value
                   DirtyFields.Item("Address2") = "Address2"
                   AssignmentParams.Item("@param_Address2") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       Public Property Address3() As String
           Get
               If Not IsAffected Then
                   Return m_Address3
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Address3") Then Throw (New ExpressionFoundException("Address3"))
                   m_Address3 = Value
                   DirtyFields.Item("Address3") = "Address3"
                   AssignmentParams.Item("@param_Address3") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' The Integer value is boxed into AssignmentParams. During loading, CType converts a reader
       ''' value of another numeric type to Integer.
       ''' </summary>
       Public Property Citycode() As Integer
           Get
               If Not IsAffected Then
                   Return m_Citycode
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Citycode") Then Throw (New ExpressionFoundException("Citycode"))
                   m_Citycode = Value
                   DirtyFields.Item("Citycode") = "Citycode"
                   AssignmentParams.Item("@param_Citycode") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' Free text held in a String, unlike Citycode which is an Integer; neither value is
       ''' validated before it is recorded as a change.
       ''' </summary>
       Public Property State() As String
           Get
               If Not IsAffected Then
                   Return m_State
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_State") Then Throw (New ExpressionFoundException("State"))
                   m_State = Value
                   DirtyFields.Item("State") = "State"
                   AssignmentParams.Item("@param_State") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' Held as a String, so leading zeros survive the round trip through the field.
       ''' </summary>
       Public Property Pincode() As String
           Get
               If Not IsAffected Then
                   Return m_Pincode
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Pincode") Then Throw (New ExpressionFoundException("Pincode"))
                   m_Pincode = Value
                   DirtyFields.Item("Pincode") = "Pincode"
                   AssignmentParams.Item("@param_Pincode") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       Public Property Phone() As String
           Get
               If Not IsAffected Then
                   Return m_Phone
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Phone") Then Throw (New ExpressionFoundException("Phone"))
                   m_Phone = Value
                   DirtyFields.Item("Phone") = "Phone"
                   AssignmentParams.Item("@param_Phone") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' The value is stored exactly as given; no format check happens here.
       ''' </summary>
       Public Property Email() As String
           Get
               If Not IsAffected Then
                   Return m_Email
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Email") Then Throw (New ExpressionFoundException("Email"))
                   m_Email = Value
                   DirtyFields.Item("Email") = "Email"
                   AssignmentParams.Item("@param_Email") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       Public Property Accountnumber() As String
           Get
               If Not IsAffected Then
                   Return m_Accountnumber
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Accountnumber") Then Throw (New ExpressionFoundException("Accountnumber"))
                   m_Accountnumber = Value
                   DirtyFields.Item("Accountnumber") = "Accountnumber"
                   AssignmentParams.Item("@param_Accountnumber") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' Assigning Nothing to a Date gives Date.MinValue in Visual Basic, so this setter always
       ''' records an actual date, never a null.
       ''' </summary>
       Public Property CreationDate() As Date
           Get
               If Not IsAffected Then
                   Return m_CreationDate
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As Date)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw (New ExpressionFoundException("CreationDate"))
                   m_CreationDate = Value
                   DirtyFields.Item("CreationDate") = "CreationDate"
                   AssignmentParams.Item("@param_CreationDate") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' Setting ModifiedDate does not touch ModifiedbyUser or any other column.
       ''' </summary>
       Public Property ModifiedDate() As Date
           Get
               If Not IsAffected Then
                   Return m_ModifiedDate
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As Date)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw (New ExpressionFoundException("ModifiedDate"))
                   m_ModifiedDate = Value
                   DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                   AssignmentParams.Item("@param_ModifiedDate") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' Nothing in this class fills the creation and modification details automatically, so
       ''' callers set CreationDate, CreatedbyUser, ModifiedDate and ModifiedbyUser themselves.
       ''' </summary>
       Public Property CreatedbyUser() As String
           Get
               If Not IsAffected Then
                   Return m_CreatedbyUser
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw (New ExpressionFoundException("CreatedbyUser"))
                   m_CreatedbyUser = Value
                   DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                   AssignmentParams.Item("@param_CreatedbyUser") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       Public Property ModifiedbyUser() As String
           Get
               If Not IsAffected Then
                   Return m_ModifiedbyUser
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw (New ExpressionFoundException("ModifiedbyUser"))
                   m_ModifiedbyUser = Value
                   DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                   AssignmentParams.Item("@param_ModifiedbyUser") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' GetProperties looks this property up by exact name, and Type.GetProperty is
       ''' case-sensitive by default, so a key "IsActive" would raise PropertyNotFoundException.
       ''' </summary>
       Public Property isActive() As Boolean
           Get
               If Not IsAffected Then
                   Return m_isActive
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_isActive") Then Throw (New ExpressionFoundException("isActive"))
                   m_isActive = Value
                   DirtyFields.Item("isActive") = "isActive"
                   AssignmentParams.Item("@param_isActive") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' Kept apart from Phone; each has its own dirty entry and parameter.
       ''' </summary>
       Public Property MobileNumber() As String
           Get
               If Not IsAffected Then
                   Return m_MobileNumber
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_MobileNumber") Then Throw (New ExpressionFoundException("MobileNumber"))
                   m_MobileNumber = Value
                   DirtyFields.Item("MobileNumber") = "MobileNumber"
                   AssignmentParams.Item("@param_MobileNumber") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' A String, unlike the Integer Bankcode; no conversion happens between the two.
       ''' </summary>
       Public Property OldCode() As String
           Get
               If Not IsAffected Then
                   Return m_OldCode
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_OldCode") Then Throw (New ExpressionFoundException("OldCode"))
                   m_OldCode = Value
                   DirtyFields.Item("OldCode") = "OldCode"
                   AssignmentParams.Item("@param_OldCode") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


       ''' <summary>
       ''' Integer column; it is 0 until loaded or assigned.
       ''' </summary>
       Public Property ChequeTemplateId() As Integer
           Get
               If Not IsAffected Then
                   Return m_ChequeTemplateId
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_ChequeTemplateId") Then Throw (New ExpressionFoundException("ChequeTemplateId"))
                   m_ChequeTemplateId = Value
                   DirtyFields.Item("ChequeTemplateId") = "ChequeTemplateId"
                   AssignmentParams.Item("@param_ChequeTemplateId") = Value
               Else
                   Throw (New NoCurrentBankException())
               End If
           End Set
       End Property


#Region "Constructors"

	''' <summary>
	''' Table is assigned only after the base constructor returns, so the base constructor runs
	''' before Table holds "Bank". The CType calls cast to the types the arguments already have, so
	''' the arguments reach the base unchanged.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
           MyBase.New(CType(Connection, IDbConnection), CType(Transaction, IDbTransaction))
		Table = "Bank"
	End Sub

	''' <summary>
	''' Condition and IsLockRequired are handed to the base constructor untouched; this class does
	''' not read them itself.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           MyBase.New(Condition, CType(Connection, IDbConnection), CType(Transaction, IDbTransaction), IsLockRequired)
		Table = "Bank"
	End Sub

#End Region

	''' <summary>
	''' Reads the reader's current row into the private fields and bypasses the property setters, so
	''' no guard runs and DirtyFields and AssignmentParams stay as they were. A DBNull column leaves
	''' its field at its previous value rather than resetting it, so an instance reused across rows
	''' can carry values over. GetOrdinal throws if the reader lacks a column of that name, so the
	''' query must return all twenty columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' If a cast cannot convert a column value, every field assigned before it keeps its new
		' value and the exception reaches the caller.
		Try
			'Get values for member Bankcode from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Bankcode")) Then m_Bankcode = CType(Reader.GetValue(Reader.GetOrdinal("Bankcode")), Integer)
			'Get values for member Bankname from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Bankname")) Then m_Bankname = CType(Reader.GetValue(Reader.GetOrdinal("Bankname")), String)
			'Get values for member Abbreviation from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
			'Get values for member Address1 from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
			'Get values for member Address2 from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
			'Get values for member Address3 from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
			'Get values for member Citycode from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then m_Citycode = CType(Reader.GetValue(Reader.GetOrdinal("Citycode")), Integer)
			'Get values for member State from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), String)
			'Get values for member Pincode from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
			'Get values for member Phone from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
			'Get values for member Email from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then m_Email = CType(Reader.GetValue(Reader.GetOrdinal("Email")), String)
			'Get values for member Accountnumber from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Accountnumber")) Then m_Accountnumber = CType(Reader.GetValue(Reader.GetOrdinal("Accountnumber")), String)
			'Get values for member CreationDate from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
			'Get values for member ModifiedDate from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
			'Get values for member CreatedbyUser from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			'Get values for member ModifiedbyUser from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			'Get values for member isActive from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
			'Get values for member MobileNumber from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("MobileNumber")) Then m_MobileNumber = CType(Reader.GetValue(Reader.GetOrdinal("MobileNumber")), String)
			'Get values for member OldCode from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
			'Get values for member ChequeTemplateId from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeTemplateId")) Then m_ChequeTemplateId = CType(Reader.GetValue(Reader.GetOrdinal("ChequeTemplateId")), Integer)
		Catch ex As Exception
			Throw (ex)
		End Try
	End Sub

#Region "GetProperties/SetProperties method group"

	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Try
               Dim PropertyName As String
               For Each PropertyName In PropertyTable.Keys
                   ' Concatenating empty strings yields the name itself, so the value stored
                   ' equals the key.
                   DirtyFields.Item(PropertyName) = "" & PropertyName & ""
                   AssignmentParams.Item("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
               Next
		Catch ex As Exception
			Throw (ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the given table in place: each key names a property, with spaces ignored, and its
	''' value is overwritten with that property's current value. An empty table returns unchanged.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
               Dim PropertyName As String
               Dim PropertyTable1 As New Hashtable
               Dim Type As Type
		Try
               Type = Me.GetType
               ' Keys are copied into PropertyTable1 first because writing
               ' PropertyTable(PropertyName) while enumerating PropertyTable.Keys would invalidate
               ' the enumerator and throw InvalidOperationException.
               For Each PropertyName In PropertyTable.Keys
                   PropertyTable1.Add(PropertyName, PropertyTable(PropertyName))
               Next
               For Each PropertyName In PropertyTable1.Keys
                   Dim PropertyInfo As System.Reflection.PropertyInfo
                   ' Type is the runtime type, so properties declared by subclasses can be read
                   ' too. The lookup is public-only and case-sensitive.
                   PropertyInfo = Type.GetProperty(Replace(PropertyName, " ", ""))
                   If Not PropertyInfo Is Nothing Then
                       ' The getter runs through reflection, so a NoCurrentBankException raised
                       ' because IsAffected is true arrives wrapped in a
                       ' TargetInvocationException.
                       PropertyTable(PropertyName) = PropertyInfo.GetValue(Me, Nothing)
                   Else
                       ' An unknown name stops the loop, and keys handled before it already hold
                       ' their new values. Hashtable order is unspecified, so which keys were
                       ' updated is not predictable.
                       Throw (New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type Bank", Replace(PropertyName, " ", ""), "Bank"))
                   End If
               Next
		Catch ex As Exception
			Throw (ex)
		End Try
	End Sub

#End Region

End Class
