' Maps one row of the PNetRegisterTemp table onto typed fields and exposes each column as a
' property that records changes for a later write. Each setter first refuses if ExpressionParams
' already holds the column's "p_" key, then stores the value in its field, marks the column in
' DirtyFields and puts the value in AssignmentParams under "p_" plus the property name.
' SetFieldValuesToFieldMembers fills the fields from a data reader without marking anything dirty.
' SetProperties and GetProperties move values in and out by name through a Hashtable. Every
' property accessor throws NoCurrentPNetRegisterTempException while IsAffected is true, so the
' inherited GenericWrapper state decides whether any value can be read or changed.
Imports Fennoren
Imports System.Collections

''' <summary>
''' The class is MustInherit and both constructors are Protected, so only a derived class can create
''' it. The derived class inherits the fields, the property bookkeeping and the reader mapping
''' unchanged, and can extend the mapping because SetFieldValuesToFieldMembers is Overridable.
''' </summary>
<Serializable()> Public MustInherit Class GenericPNetRegisterTemp
	Inherits GenericWrapper

	#Region "Local variables"
	''' <summary>
	''' Each field holds the last value loaded from a reader or assigned through its property.
	''' Nothing in this class resets them, so a NULL column read later leaves the earlier value in
	''' place rather than clearing it.
	''' </summary>
	Protected m_Id As Integer
	Protected m_UserName As String
	Protected m_Password As String
	''' <summary>
	''' A Date field starts at Date.MinValue and keeps that value until a non-null column or a
	''' setter replaces it.
	''' </summary>
	Protected m_ApplicationDate As Date
	Protected m_SubscriberName As String
	Protected m_ChiefExecutiveName As String
	Protected m_MobileNo As String
	Protected m_Address1 As String
	Protected m_Address2 As String
	Protected m_Address3 As String
	''' <summary>
	''' Area, City and District are plain Integers. An unloaded or NULL column leaves them at 0,
	''' which looks the same as a stored 0.
	''' </summary>
	Protected m_Area As Integer
	Protected m_City As Integer
	Protected m_District As Integer
	Protected m_Pincode As Integer
	Protected m_State As String
	Protected m_StdCode As String
	Protected m_PhoneNo As String
	Protected m_EmailId As String
	Protected m_WebAddress As String
	Protected m_Software As Integer
	Protected m_LicenceNo As String
	Protected m_CustomerType As Integer
	Protected m_OtherType As String
	Protected m_ITIncharge As String
	Protected m_ITMobileNo As String
	Protected m_PlanType As Integer
	Protected m_PlanPeriod As Integer
	Protected m_PlanStartDate As Date
	Protected m_PlanEndDate As Date
	Protected m_Remarks As String
	Protected m_UniversalCustomerCode As String
	Protected m_SoftwareVersion As Integer
	Protected m_Package As Integer
	Protected m_NoOfSystems As Integer
	Protected m_InternetConnection As Integer
	Protected m_OperatingSystem As Integer
	Protected m_Antivirus As Integer
	Protected m_OtherAntivirus As String

	#End Region

	#Region "Property Definitions"
	''' <summary>
	''' Each property below follows this pattern. The getter returns the field unless IsAffected is
	''' true. The setter checks ExpressionParams before it touches anything, so a rejected
	''' assignment leaves the field, DirtyFields and AssignmentParams exactly as they were.
	''' </summary>
	Public Property Id() As Integer
		Get
			If Not IsAffected Then
				Return m_Id
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				' The "p_Id" key is the same one SetProperties builds from the name "Id". A value
				' already supplied as an expression for this column therefore blocks a plain
				' assignment instead of being silently replaced.
				If ExpressionParams.ContainsKey("p_Id") Then Throw New ExpressionFoundException("Id")
				m_Id = Value
				' DirtyFields is keyed and valued by the column name, and AssignmentParams keeps
				' only the latest value. Setting Id to 5 and then to 7 leaves one DirtyFields
				' entry "Id" and AssignmentParams("p_Id") = 7.
				DirtyFields("Id") = "Id"
				AssignmentParams("p_Id") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' The string setters accept Nothing and empty strings with no length or format check. Whatever
	''' is given is stored in the field and passed on to AssignmentParams as is.
	''' </summary>
	Public Property UserName() As String
		Get
			If Not IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_UserName") Then Throw New ExpressionFoundException("UserName")
				m_UserName = Value
				DirtyFields("UserName") = "UserName"
				AssignmentParams("p_UserName") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' The getter and setter return and store the value exactly as given. No transformation of any
	''' kind happens in this class.
	''' </summary>
	Public Property Password() As String
		Get
			If Not IsAffected Then
				Return m_Password
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Password") Then Throw New ExpressionFoundException("Password")
				m_Password = Value
				DirtyFields("Password") = "Password"
				AssignmentParams("p_Password") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' The date is stored without any range check. A value of Date.MinValue assigned here is
	''' indistinguishable from an unloaded field.
	''' </summary>
	Public Property ApplicationDate() As Date
		Get
			If Not IsAffected Then
				Return m_ApplicationDate
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Date)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_ApplicationDate") Then Throw New ExpressionFoundException("ApplicationDate")
				m_ApplicationDate = Value
				DirtyFields("ApplicationDate") = "ApplicationDate"
				AssignmentParams("p_ApplicationDate") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property SubscriberName() As String
		Get
			If Not IsAffected Then
				Return m_SubscriberName
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_SubscriberName") Then Throw New ExpressionFoundException("SubscriberName")
				m_SubscriberName = Value
				DirtyFields("SubscriberName") = "SubscriberName"
				AssignmentParams("p_SubscriberName") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property ChiefExecutiveName() As String
		Get
			If Not IsAffected Then
				Return m_ChiefExecutiveName
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_ChiefExecutiveName") Then Throw New ExpressionFoundException("ChiefExecutiveName")
				m_ChiefExecutiveName = Value
				DirtyFields("ChiefExecutiveName") = "ChiefExecutiveName"
				AssignmentParams("p_ChiefExecutiveName") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property MobileNo() As String
		Get
			If Not IsAffected Then
				Return m_MobileNo
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_MobileNo") Then Throw New ExpressionFoundException("MobileNo")
				m_MobileNo = Value
				DirtyFields("MobileNo") = "MobileNo"
				AssignmentParams("p_MobileNo") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property Address1() As String
		Get
			If Not IsAffected Then
				Return m_Address1
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Address1") Then Throw New ExpressionFoundException("Address1")
				m_Address1 = Value
				DirtyFields("Address1") = "Address1"
				AssignmentParams("p_Address1") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property Address2() As String
		Get
			If Not IsAffected Then
				Return m_Address2
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Address2") Then Throw New ExpressionFoundException("Address2")
				m_Address2 = Value
				DirtyFields("Address2") = "Address2"
				AssignmentParams("p_Address2") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property Address3() As String
		Get
			If Not IsAffected Then
				Return m_Address3
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Address3") Then Throw New ExpressionFoundException("Address3")
				m_Address3 = Value
				DirtyFields("Address3") = "Address3"
				AssignmentParams("p_Address3") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' The integer is stored as given, and no lookup against any other table happens here.
	''' Assigning 0 still marks the column dirty, unlike a value that was never set.
	''' </summary>
	Public Property Area() As Integer
		Get
			If Not IsAffected Then
				Return m_Area
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Area") Then Throw New ExpressionFoundException("Area")
				m_Area = Value
				DirtyFields("Area") = "Area"
				AssignmentParams("p_Area") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property City() As Integer
		Get
			If Not IsAffected Then
				Return m_City
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_City") Then Throw New ExpressionFoundException("City")
				m_City = Value
				DirtyFields("City") = "City"
				AssignmentParams("p_City") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property District() As Integer
		Get
			If Not IsAffected Then
				Return m_District
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_District") Then Throw New ExpressionFoundException("District")
				m_District = Value
				DirtyFields("District") = "District"
				AssignmentParams("p_District") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' Pincode is held as an Integer, so the reader value must convert to Integer or the load in
	''' SetFieldValuesToFieldMembers throws.
	''' </summary>
	Public Property Pincode() As Integer
		Get
			If Not IsAffected Then
				Return m_Pincode
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Pincode") Then Throw New ExpressionFoundException("Pincode")
				m_Pincode = Value
				DirtyFields("Pincode") = "Pincode"
				AssignmentParams("p_Pincode") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property State() As String
		Get
			If Not IsAffected Then
				Return m_State
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_State") Then Throw New ExpressionFoundException("State")
				m_State = Value
				DirtyFields("State") = "State"
				AssignmentParams("p_State") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property StdCode() As String
		Get
			If Not IsAffected Then
				Return m_StdCode
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_StdCode") Then Throw New ExpressionFoundException("StdCode")
				m_StdCode = Value
				DirtyFields("StdCode") = "StdCode"
				AssignmentParams("p_StdCode") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property PhoneNo() As String
		Get
			If Not IsAffected Then
				Return m_PhoneNo
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_PhoneNo") Then Throw New ExpressionFoundException("PhoneNo")
				m_PhoneNo = Value
				DirtyFields("PhoneNo") = "PhoneNo"
				AssignmentParams("p_PhoneNo") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property EmailId() As String
		Get
			If Not IsAffected Then
				Return m_EmailId
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_EmailId") Then Throw New ExpressionFoundException("EmailId")
				m_EmailId = Value
				DirtyFields("EmailId") = "EmailId"
				AssignmentParams("p_EmailId") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property WebAddress() As String
		Get
			If Not IsAffected Then
				Return m_WebAddress
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_WebAddress") Then Throw New ExpressionFoundException("WebAddress")
				m_WebAddress = Value
				DirtyFields("WebAddress") = "WebAddress"
				AssignmentParams("p_WebAddress") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' Software, like the other Integer columns, takes any integer without a range check. Negative
	''' values pass straight into AssignmentParams.
	''' </summary>
	Public Property Software() As Integer
		Get
			If Not IsAffected Then
				Return m_Software
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Software") Then Throw New ExpressionFoundException("Software")
				m_Software = Value
				DirtyFields("Software") = "Software"
				AssignmentParams("p_Software") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property LicenceNo() As String
		Get
			If Not IsAffected Then
				Return m_LicenceNo
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_LicenceNo") Then Throw New ExpressionFoundException("LicenceNo")
				m_LicenceNo = Value
				DirtyFields("LicenceNo") = "LicenceNo"
				AssignmentParams("p_LicenceNo") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property CustomerType() As Integer
		Get
			If Not IsAffected Then
				Return m_CustomerType
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_CustomerType") Then Throw New ExpressionFoundException("CustomerType")
				m_CustomerType = Value
				DirtyFields("CustomerType") = "CustomerType"
				AssignmentParams("p_CustomerType") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' OtherType is set independently of CustomerType, and no setter compares or clears one when
	''' the other changes.
	''' </summary>
	Public Property OtherType() As String
		Get
			If Not IsAffected Then
				Return m_OtherType
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_OtherType") Then Throw New ExpressionFoundException("OtherType")
				m_OtherType = Value
				DirtyFields("OtherType") = "OtherType"
				AssignmentParams("p_OtherType") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property ITIncharge() As String
		Get
			If Not IsAffected Then
				Return m_ITIncharge
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_ITIncharge") Then Throw New ExpressionFoundException("ITIncharge")
				m_ITIncharge = Value
				DirtyFields("ITIncharge") = "ITIncharge"
				AssignmentParams("p_ITIncharge") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property ITMobileNo() As String
		Get
			If Not IsAffected Then
				Return m_ITMobileNo
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_ITMobileNo") Then Throw New ExpressionFoundException("ITMobileNo")
				m_ITMobileNo = Value
				DirtyFields("ITMobileNo") = "ITMobileNo"
				AssignmentParams("p_ITMobileNo") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' PlanType, PlanPeriod, PlanStartDate and PlanEndDate are each set on their own. Nothing here
	''' derives one from the others.
	''' </summary>
	Public Property PlanType() As Integer
		Get
			If Not IsAffected Then
				Return m_PlanType
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_PlanType") Then Throw New ExpressionFoundException("PlanType")
				m_PlanType = Value
				DirtyFields("PlanType") = "PlanType"
				AssignmentParams("p_PlanType") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property PlanPeriod() As Integer
		Get
			If Not IsAffected Then
				Return m_PlanPeriod
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_PlanPeriod") Then Throw New ExpressionFoundException("PlanPeriod")
				m_PlanPeriod = Value
				DirtyFields("PlanPeriod") = "PlanPeriod"
				AssignmentParams("p_PlanPeriod") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' Neither date setter compares the two plan dates, so an end date before the start date is
	''' accepted and recorded.
	''' </summary>
	Public Property PlanStartDate() As Date
		Get
			If Not IsAffected Then
				Return m_PlanStartDate
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Date)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_PlanStartDate") Then Throw New ExpressionFoundException("PlanStartDate")
				m_PlanStartDate = Value
				DirtyFields("PlanStartDate") = "PlanStartDate"
				AssignmentParams("p_PlanStartDate") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property PlanEndDate() As Date
		Get
			If Not IsAffected Then
				Return m_PlanEndDate
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Date)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_PlanEndDate") Then Throw New ExpressionFoundException("PlanEndDate")
				m_PlanEndDate = Value
				DirtyFields("PlanEndDate") = "PlanEndDate"
				AssignmentParams("p_PlanEndDate") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property Remarks() As String
		Get
			If Not IsAffected Then
				Return m_Remarks
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Remarks") Then Throw New ExpressionFoundException("Remarks")
				m_Remarks = Value
				DirtyFields("Remarks") = "Remarks"
				AssignmentParams("p_Remarks") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property UniversalCustomerCode() As String
		Get
			If Not IsAffected Then
				Return m_UniversalCustomerCode
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_UniversalCustomerCode") Then Throw New ExpressionFoundException("UniversalCustomerCode")
				m_UniversalCustomerCode = Value
				DirtyFields("UniversalCustomerCode") = "UniversalCustomerCode"
				AssignmentParams("p_UniversalCustomerCode") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property SoftwareVersion() As Integer
		Get
			If Not IsAffected Then
				Return m_SoftwareVersion
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_SoftwareVersion") Then Throw New ExpressionFoundException("SoftwareVersion")
				m_SoftwareVersion = Value
				DirtyFields("SoftwareVersion") = "SoftwareVersion"
				AssignmentParams("p_SoftwareVersion") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property Package() As Integer
		Get
			If Not IsAffected Then
				Return m_Package
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Package") Then Throw New ExpressionFoundException("Package")
				m_Package = Value
				DirtyFields("Package") = "Package"
				AssignmentParams("p_Package") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' Any integer is accepted here, including 0 and negative counts.
	''' </summary>
	Public Property NoOfSystems() As Integer
		Get
			If Not IsAffected Then
				Return m_NoOfSystems
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_NoOfSystems") Then Throw New ExpressionFoundException("NoOfSystems")
				m_NoOfSystems = Value
				DirtyFields("NoOfSystems") = "NoOfSystems"
				AssignmentParams("p_NoOfSystems") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property InternetConnection() As Integer
		Get
			If Not IsAffected Then
				Return m_InternetConnection
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_InternetConnection") Then Throw New ExpressionFoundException("InternetConnection")
				m_InternetConnection = Value
				DirtyFields("InternetConnection") = "InternetConnection"
				AssignmentParams("p_InternetConnection") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property OperatingSystem() As Integer
		Get
			If Not IsAffected Then
				Return m_OperatingSystem
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_OperatingSystem") Then Throw New ExpressionFoundException("OperatingSystem")
				m_OperatingSystem = Value
				DirtyFields("OperatingSystem") = "OperatingSystem"
				AssignmentParams("p_OperatingSystem") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	Public Property Antivirus() As Integer
		Get
			If Not IsAffected Then
				Return m_Antivirus
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As Integer)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Antivirus") Then Throw New ExpressionFoundException("Antivirus")
				m_Antivirus = Value
				DirtyFields("Antivirus") = "Antivirus"
				AssignmentParams("p_Antivirus") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	''' <summary>
	''' OtherAntivirus is independent of Antivirus. Changing one neither clears nor marks the other.
	''' </summary>
	Public Property OtherAntivirus() As String
		Get
			If Not IsAffected Then
				Return m_OtherAntivirus
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Get
		Set(ByVal Value As String)

			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_OtherAntivirus") Then Throw New ExpressionFoundException("OtherAntivirus")
				m_OtherAntivirus = Value
				DirtyFields("OtherAntivirus") = "OtherAntivirus"
				AssignmentParams("p_OtherAntivirus") = Value
			Else
				Throw New NoCurrentPNetRegisterTempException
			End If
		End Set

	End Property


	#End Region

	#Region "Constructor"
	''' <summary>
	''' The base constructor runs first, and Table is assigned only after MyBase.New returns. The
	''' table name is therefore in place before any method of this instance is called, but not
	''' during the base constructor.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.Common.DbConnection, Optional ByVal Transaction As System.Data.Common.DbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "PNetRegisterTemp"
	End Sub

	''' <summary>
	''' The condition, transaction and lock settings pass straight to the base constructor. As in
	''' the other constructor, Table is set only after that call has finished.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
		Me.Table = "PNetRegisterTemp"
	End Sub

	#End Region

	#Region "Methods"
	''' <summary>
	''' For each of the 38 columns, the method looks up the ordinal by name, skips DBNull and
	''' assigns the value through VB's implicit conversion to the field's type. The reader must
	''' expose every named column, because GetOrdinal throws IndexOutOfRangeException for a missing
	''' one. DirtyFields and AssignmentParams are not touched, so loaded values are never reported
	''' as changes.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			Dim NotNull As Boolean
			' The ordinal is looked up twice per column, once for the null test and once for the
			' read. Column order in the reader therefore does not matter, only the names.
			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Id"))
			' GetValue returns Object, and assigning it to an Integer field converts at run time.
			' A value that cannot convert raises InvalidCastException partway through the load.
			If NotNull Then m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("UserName"))
			If NotNull Then m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Password"))
			If NotNull Then m_Password = Reader.GetValue(Reader.GetOrdinal("Password"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("ApplicationDate"))
			If NotNull Then m_ApplicationDate = Reader.GetValue(Reader.GetOrdinal("ApplicationDate"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("SubscriberName"))
			If NotNull Then m_SubscriberName = Reader.GetValue(Reader.GetOrdinal("SubscriberName"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("ChiefExecutiveName"))
			If NotNull Then m_ChiefExecutiveName = Reader.GetValue(Reader.GetOrdinal("ChiefExecutiveName"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("MobileNo"))
			If NotNull Then m_MobileNo = Reader.GetValue(Reader.GetOrdinal("MobileNo"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Address1"))
			If NotNull Then m_Address1 = Reader.GetValue(Reader.GetOrdinal("Address1"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Address2"))
			If NotNull Then m_Address2 = Reader.GetValue(Reader.GetOrdinal("Address2"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Address3"))
			If NotNull Then m_Address3 = Reader.GetValue(Reader.GetOrdinal("Address3"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Area"))
			' A NULL Area leaves m_Area at 0 on a fresh instance, or at the previously loaded
			' value on a reused one.
			If NotNull Then m_Area = Reader.GetValue(Reader.GetOrdinal("Area"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("City"))
			If NotNull Then m_City = Reader.GetValue(Reader.GetOrdinal("City"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("District"))
			If NotNull Then m_District = Reader.GetValue(Reader.GetOrdinal("District"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Pincode"))
			If NotNull Then m_Pincode = Reader.GetValue(Reader.GetOrdinal("Pincode"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("State"))
			If NotNull Then m_State = Reader.GetValue(Reader.GetOrdinal("State"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("StdCode"))
			If NotNull Then m_StdCode = Reader.GetValue(Reader.GetOrdinal("StdCode"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("PhoneNo"))
			If NotNull Then m_PhoneNo = Reader.GetValue(Reader.GetOrdinal("PhoneNo"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("EmailId"))
			If NotNull Then m_EmailId = Reader.GetValue(Reader.GetOrdinal("EmailId"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("WebAddress"))
			If NotNull Then m_WebAddress = Reader.GetValue(Reader.GetOrdinal("WebAddress"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Software"))
			If NotNull Then m_Software = Reader.GetValue(Reader.GetOrdinal("Software"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("LicenceNo"))
			If NotNull Then m_LicenceNo = Reader.GetValue(Reader.GetOrdinal("LicenceNo"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("CustomerType"))
			If NotNull Then m_CustomerType = Reader.GetValue(Reader.GetOrdinal("CustomerType"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("OtherType"))
			If NotNull Then m_OtherType = Reader.GetValue(Reader.GetOrdinal("OtherType"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("ITIncharge"))
			If NotNull Then m_ITIncharge = Reader.GetValue(Reader.GetOrdinal("ITIncharge"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("ITMobileNo"))
			If NotNull Then m_ITMobileNo = Reader.GetValue(Reader.GetOrdinal("ITMobileNo"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("PlanType"))
			If NotNull Then m_PlanType = Reader.GetValue(Reader.GetOrdinal("PlanType"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("PlanPeriod"))
			If NotNull Then m_PlanPeriod = Reader.GetValue(Reader.GetOrdinal("PlanPeriod"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("PlanStartDate"))
			' A NULL date column leaves the field at Date.MinValue on a fresh instance, the same
			' as a date that was never set.
			If NotNull Then m_PlanStartDate = Reader.GetValue(Reader.GetOrdinal("PlanStartDate"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("PlanEndDate"))
			If NotNull Then m_PlanEndDate = Reader.GetValue(Reader.GetOrdinal("PlanEndDate"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Remarks"))
			If NotNull Then m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("UniversalCustomerCode"))
			If NotNull Then m_UniversalCustomerCode = Reader.GetValue(Reader.GetOrdinal("UniversalCustomerCode"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("SoftwareVersion"))
			If NotNull Then m_SoftwareVersion = Reader.GetValue(Reader.GetOrdinal("SoftwareVersion"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Package"))
			If NotNull Then m_Package = Reader.GetValue(Reader.GetOrdinal("Package"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("NoOfSystems"))
			If NotNull Then m_NoOfSystems = Reader.GetValue(Reader.GetOrdinal("NoOfSystems"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("InternetConnection"))
			If NotNull Then m_InternetConnection = Reader.GetValue(Reader.GetOrdinal("InternetConnection"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("OperatingSystem"))
			If NotNull Then m_OperatingSystem = Reader.GetValue(Reader.GetOrdinal("OperatingSystem"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("Antivirus"))
			If NotNull Then m_Antivirus = Reader.GetValue(Reader.GetOrdinal("Antivirus"))

			NotNull = Not Reader.IsDBNull(Reader.GetOrdinal("OtherAntivirus"))
			If NotNull Then m_OtherAntivirus = Reader.GetValue(Reader.GetOrdinal("OtherAntivirus"))

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Records each Hashtable entry as a pending assignment without going through the property
	''' setters. Unlike a setter, it does not check IsAffected or ExpressionParams, does not change
	''' the m_ fields and does not check that the name is a real column. The getters keep returning
	''' the old value until the row is loaded again.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Try
			Dim PropName As String
			' The For Each variable is typed As String, so a key that is not a String fails with
			' InvalidCastException. Entries already processed stay recorded.
			For Each PropName In PropertyTable.Keys
				' DirtyFields keeps the name exactly as given, spaces included, because
				' concatenating with empty strings yields the same text. Only the parameter key is
				' stripped of spaces.
				DirtyFields(PropName) = "" & PropName & ""
				' Spaces are removed only for the parameter key. For "Plan Type" with value 3,
				' this gives DirtyFields("Plan Type") = "Plan Type" and
				' AssignmentParams("p_PlanType") = 3.
				AssignmentParams("p_" + Replace(PropName.ToString, " ", "")) = PropertyTable(PropName)
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' The caller supplies the names as keys, and the method replaces each value with the current
	''' property value read by reflection. The same Hashtable is filled in place and returned
	''' through ByRef.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim PropName As String
		Dim ht As New Hashtable
		Dim Target As Type
		Dim prop As Reflection.PropertyInfo
		Try
			' Me.GetType() returns the runtime type, so properties declared in a derived class are
			' found as well as the ones here.
			Target = Me.GetType()
			For Each PropName In PropertyTable.Keys
				' The keys are copied into a separate table first because writing to PropertyTable
				' while enumerating its own Keys would throw InvalidOperationException.
				ht.Add(PropName, PropertyTable(PropName))
			Next
			For Each PropName In ht.Keys
				' GetProperty matches names case-sensitively after spaces are removed. "Plan Type"
				' finds PlanType, but "plantype" finds nothing and takes the exception branch.
				prop = Target.GetProperty(Replace(PropName, " ", ""))
				If Not prop Is Nothing Then
					' The value is read through the property getter, so an instance with
					' IsAffected true raises NoCurrentPNetRegisterTempException here. Reflection
					' delivers it wrapped in a TargetInvocationException.
					PropertyTable(PropName) = prop.GetValue(Me, Nothing)
				Else
					' Hashtable enumeration order is unspecified, so when an unknown name throws,
					' it cannot be predicted which other keys were already filled. The message and
					' arguments use the name with spaces removed.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropName, " ", "") & " in type PNetRegisterTemp", Replace(PropName, " ", ""), "PNetRegisterTemp")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	#End Region


End Class
