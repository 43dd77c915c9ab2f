' Holds one row of the PNetRegister table in typed protected fields, exposes them through guarded
' properties, and tracks which columns a caller changes. SetFieldValuesToFieldMembers loads values
' from a data reader without marking them as changed. Each property setter stores the new value
' and records it in the inherited DirtyFields collection under the column name, and in
' AssignmentParams under a "p_" key. SetProperties and GetProperties work by name from a
' Hashtable: the first writes only the change records, and the second reads live values through
' reflection. Every property access needs the inherited IsAffected flag to be False, and a setter
' refuses a column that already has an ExpressionParams entry.
Imports Fennoren

''' <summary>
''' The class cannot be created directly, because it is MustInherit and both constructors are
''' Protected. A derived class supplies the concrete runtime type that GetProperties reflects over.
''' Because of the Serializable attribute, the protected fields below are part of the object's
''' serialized state.
''' </summary>
<Serializable()> Public MustInherit Class GenericPNetRegister
    Inherits GenericWrapper

#Region "Class Member Declarations"
    ''' <summary>
    ''' In a Visual Basic declarator list, an As clause applies to every name before it. So the
    ''' names up to m_Antivirus are Integer, and the names from m_UserName to m_ApprovedBy are
    ''' String. Integer fields start at 0 and String fields at Nothing. A NULL column read by
    ''' SetFieldValuesToFieldMembers leaves a field at whatever it already held.
    ''' </summary>
    Protected m_Id, m_Pincode, m_Area, m_City, m_District, m_Software, m_CustomerType, _
    m_PlanType, m_PlanPeriod, m_SoftwareVersion, m_Package, m_NoOfSystems, _
    m_InternetConnection, m_OperatingSystem, m_Antivirus As Integer, _
    m_UserName, m_Password, m_SubscriberName, m_ChiefExecutiveName, m_MobileNo, m_Address1, _
    m_Address2, m_Address3, m_State, m_StdCode, m_PhoneNo, m_EmailId, m_WebAddress, m_LicenceNo, _
    m_OtherType, m_ITIncharge, m_ITMobileNo, m_Remarks, m_UniversalCustomerCode, _
    m_OtherAntivirus, m_ApprovedBy As String
    ''' <summary>
    ''' DateTime is a value type, so these start at DateTime.MinValue until a setter or a non-NULL
    ''' column assigns them. An unset date therefore reads back as that value.
    ''' </summary>
    Protected m_ApplicationDate, m_PlanStartDate, m_PlanEndDate, m_ApprovedDate As DateTime
    ''' <summary>
    ''' Starts False, so a NULL IsActive column read into a fresh instance looks the same as a
    ''' stored False.
    ''' </summary>
    Protected m_IsActive As Boolean
#End Region

#Region "Class Property Declarations"
    ''' <summary>
    ''' Every property in this region follows the pattern shown here. Reads and writes go straight
    ''' to the m_ field, and both first need IsAffected to be False. The property name, the reader
    ''' column name, the DirtyFields key and the "p_" key must all match. Renaming a property
    ''' therefore means changing the string literals in its setter and in
    ''' SetFieldValuesToFieldMembers too. GetProperties also finds properties by this name.
    ''' </summary>
    Public Property Id() As Integer
        Get
            ' IsAffected is inherited and never set in this class. While it is True, both get and
            ' set throw NoCurrentPNetRegisterException, so no stored value is returned.
            If Me.IsAffected = False Then
                Return m_Id
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The flag is checked before anything else, so when the setter throws, neither the
            ' field nor DirtyFields nor AssignmentParams has changed.
            If Me.IsAffected = False Then
                ' If ExpressionParams already has an entry under "p_Id", a plain value is refused
                ' with ExpressionFoundException, and m_Id and both change records stay untouched.
                If ExpressionParams.ContainsKey("p_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    ' The key and the value are both the plain column name "Id", the same name
                    ' that SetFieldValuesToFieldMembers reads.
                    DirtyFields("Id") = "Id"
                    ' The parameter key adds the "p_" prefix, the same prefix ExpressionParams is
                    ' checked under. For example, setting Id = 42 records AssignmentParams("p_Id")
                    ' = 42 and DirtyFields("Id") = "Id".
                    AssignmentParams("p_Id") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' As with every String property, Nothing is accepted and recorded as it is in
    ''' AssignmentParams; no trimming or length check happens here.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Me.IsAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("p_UserName") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The value is returned and stored exactly as given, with no transformation in this class. It
    ''' also goes into AssignmentParams under "p_Password", and it is returned by GetProperties when
    ''' that key is requested.
    ''' </summary>
    Public Property Password() As String
        Get
            If Me.IsAffected = False Then
                Return m_Password
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_Password") Then
                    Throw New ExpressionFoundException("Password")
                Else
                    m_Password = Value
                    DirtyFields("Password") = "Password"
                    AssignmentParams("p_Password") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Holds DateTime.MinValue until it is loaded or set. The setter keeps the whole DateTime, time
    ''' of day included.
    ''' </summary>
    Public Property ApplicationDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_ApplicationDate
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_ApplicationDate") Then
                    Throw New ExpressionFoundException("ApplicationDate")
                Else
                    m_ApplicationDate = Value
                    DirtyFields("ApplicationDate") = "ApplicationDate"
                    AssignmentParams("p_ApplicationDate") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Calling SetProperties with the key "Subscriber Name" produces the same parameter key as this
    ''' setter, "p_SubscriberName". However, its DirtyFields key keeps the space, while this setter
    ''' writes "SubscriberName".
    ''' </summary>
    Public Property SubscriberName() As String
        Get
            If Me.IsAffected = False Then
                Return m_SubscriberName
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_SubscriberName") Then
                    Throw New ExpressionFoundException("SubscriberName")
                Else
                    m_SubscriberName = Value
                    DirtyFields("SubscriberName") = "SubscriberName"
                    AssignmentParams("p_SubscriberName") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A NULL ChiefExecutiveName column leaves this Nothing on a fresh instance, so callers reading
    ''' it must allow for Nothing.
    ''' </summary>
    Public Property ChiefExecutiveName() As String
        Get
            If Me.IsAffected = False Then
                Return m_ChiefExecutiveName
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_ChiefExecutiveName") Then
                    Throw New ExpressionFoundException("ChiefExecutiveName")
                Else
                    m_ChiefExecutiveName = Value
                    DirtyFields("ChiefExecutiveName") = "ChiefExecutiveName"
                    AssignmentParams("p_ChiefExecutiveName") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept as a String, so leading zeros and any separators are preserved; no format is checked
    ''' here.
    ''' </summary>
    Public Property MobileNo() As String
        Get
            If Me.IsAffected = False Then
                Return m_MobileNo
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_MobileNo") Then
                    Throw New ExpressionFoundException("MobileNo")
                Else
                    m_MobileNo = Value
                    DirtyFields("MobileNo") = "MobileNo"
                    AssignmentParams("p_MobileNo") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the first of three address lines. Nothing here requires it to be filled before
    ''' Address2 or Address3.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Me.IsAffected = False Then
                Return m_Address1
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                Else
                    m_Address1 = Value
                    DirtyFields("Address1") = "Address1"
                    AssignmentParams("p_Address1") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Address1, Address2 and Address3 are independent columns, each tracked on its own. Changing
    ''' only Address2 adds only "Address2" to DirtyFields.
    ''' </summary>
    Public Property Address2() As String
        Get
            If Me.IsAffected = False Then
                Return m_Address2
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                Else
                    m_Address2 = Value
                    DirtyFields("Address2") = "Address2"
                    AssignmentParams("p_Address2") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A NULL column or an unassigned value leaves this Nothing. Only an explicit set, even to
    ''' Nothing, adds it to DirtyFields.
    ''' </summary>
    Public Property Address3() As String
        Get
            If Me.IsAffected = False Then
                Return m_Address3
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                Else
                    m_Address3 = Value
                    DirtyFields("Address3") = "Address3"
                    AssignmentParams("p_Address3") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer column holding a number rather than text. A NULL Area read into a fresh instance
    ''' leaves 0, the same as a stored 0.
    ''' </summary>
    Public Property Area() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Area
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_Area") Then
                    Throw New ExpressionFoundException("Area")
                Else
                    m_Area = Value
                    DirtyFields("Area") = "Area"
                    AssignmentParams("p_Area") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer, like Area and District. No link between the three is checked here, so any
    ''' combination can be stored.
    ''' </summary>
    Public Property City() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_City
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_City") Then
                    Throw New ExpressionFoundException("City")
                Else
                    m_City = Value
                    DirtyFields("City") = "City"
                    AssignmentParams("p_City") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SetFieldValuesToFieldMembers converts this column with CType. A numeric column of another
    ''' type still loads if its value fits, but a value beyond Integer range throws
    ''' OverflowException during the load.
    ''' </summary>
    Public Property District() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_District
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_District") Then
                    Throw New ExpressionFoundException("District")
                Else
                    m_District = Value
                    DirtyFields("District") = "District"
                    AssignmentParams("p_District") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as an Integer, so any leading zero is lost. The range is that of Integer, and no
    ''' digit count is checked.
    ''' </summary>
    Public Property Pincode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Pincode
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                Else
                    m_Pincode = Value
                    DirtyFields("Pincode") = "Pincode"
                    AssignmentParams("p_Pincode") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike Area, City and District, this column is a String and is loaded and stored as text.
    ''' </summary>
    Public Property State() As String
        Get
            If Me.IsAffected = False Then
                Return m_State
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_State") Then
                    Throw New ExpressionFoundException("State")
                Else
                    m_State = Value
                    DirtyFields("State") = "State"
                    AssignmentParams("p_State") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept as a String, so a code that starts with zero keeps its leading zero, unlike Pincode.
    ''' </summary>
    Public Property StdCode() As String
        Get
            If Me.IsAffected = False Then
                Return m_StdCode
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_StdCode") Then
                    Throw New ExpressionFoundException("StdCode")
                Else
                    m_StdCode = Value
                    DirtyFields("StdCode") = "StdCode"
                    AssignmentParams("p_StdCode") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set independently of StdCode; nothing here combines the two.
    ''' </summary>
    Public Property PhoneNo() As String
        Get
            If Me.IsAffected = False Then
                Return m_PhoneNo
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_PhoneNo") Then
                    Throw New ExpressionFoundException("PhoneNo")
                Else
                    m_PhoneNo = Value
                    DirtyFields("PhoneNo") = "PhoneNo"
                    AssignmentParams("p_PhoneNo") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' No address format is checked; any String, including Nothing, is stored and recorded.
    ''' </summary>
    Public Property EmailId() As String
        Get
            If Me.IsAffected = False Then
                Return m_EmailId
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_EmailId") Then
                    Throw New ExpressionFoundException("EmailId")
                Else
                    m_EmailId = Value
                    DirtyFields("EmailId") = "EmailId"
                    AssignmentParams("p_EmailId") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as given, with no scheme or format check.
    ''' </summary>
    Public Property WebAddress() As String
        Get
            If Me.IsAffected = False Then
                Return m_WebAddress
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_WebAddress") Then
                    Throw New ExpressionFoundException("WebAddress")
                Else
                    m_WebAddress = Value
                    DirtyFields("WebAddress") = "WebAddress"
                    AssignmentParams("p_WebAddress") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer column, loaded with the same CType conversion as the other Integer fields.
    ''' </summary>
    Public Property Software() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Software
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_Software") Then
                    Throw New ExpressionFoundException("Software")
                Else
                    m_Software = Value
                    DirtyFields("Software") = "Software"
                    AssignmentParams("p_Software") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept as a String, so letters as well as digits are allowed. Nothing here ties it to
    ''' Software.
    ''' </summary>
    Public Property LicenceNo() As String
        Get
            If Me.IsAffected = False Then
                Return m_LicenceNo
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_LicenceNo") Then
                    Throw New ExpressionFoundException("LicenceNo")
                Else
                    m_LicenceNo = Value
                    DirtyFields("LicenceNo") = "LicenceNo"
                    AssignmentParams("p_LicenceNo") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer; the setter accepts any value, including 0 and negatives.
    ''' </summary>
    Public Property CustomerType() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_CustomerType
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_CustomerType") Then
                    Throw New ExpressionFoundException("CustomerType")
                Else
                    m_CustomerType = Value
                    DirtyFields("CustomerType") = "CustomerType"
                    AssignmentParams("p_CustomerType") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String set independently of CustomerType; the setter does not look at CustomerType before
    ''' storing it.
    ''' </summary>
    Public Property OtherType() As String
        Get
            If Me.IsAffected = False Then
                Return m_OtherType
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_OtherType") Then
                    Throw New ExpressionFoundException("OtherType")
                Else
                    m_OtherType = Value
                    DirtyFields("OtherType") = "OtherType"
                    AssignmentParams("p_OtherType") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This can also be marked as changed through SetProperties with the key "ITIncharge". That
    ''' path records the parameter but leaves m_ITIncharge, and so this getter's result, as it was.
    ''' </summary>
    Public Property ITIncharge() As String
        Get
            If Me.IsAffected = False Then
                Return m_ITIncharge
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_ITIncharge") Then
                    Throw New ExpressionFoundException("ITIncharge")
                Else
                    m_ITIncharge = Value
                    DirtyFields("ITIncharge") = "ITIncharge"
                    AssignmentParams("p_ITIncharge") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Separate from MobileNo, with its own field, DirtyFields key and parameter key.
    ''' </summary>
    Public Property ITMobileNo() As String
        Get
            If Me.IsAffected = False Then
                Return m_ITMobileNo
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_ITMobileNo") Then
                    Throw New ExpressionFoundException("ITMobileNo")
                Else
                    m_ITMobileNo = Value
                    DirtyFields("ITMobileNo") = "ITMobileNo"
                    AssignmentParams("p_ITMobileNo") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer; GetProperties returns it boxed as an Integer object.
    ''' </summary>
    Public Property PlanType() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_PlanType
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_PlanType") Then
                    Throw New ExpressionFoundException("PlanType")
                Else
                    m_PlanType = Value
                    DirtyFields("PlanType") = "PlanType"
                    AssignmentParams("p_PlanType") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter does not derive PlanEndDate from PlanStartDate and this value, so all three must
    ''' be set separately.
    ''' </summary>
    Public Property PlanPeriod() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_PlanPeriod
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_PlanPeriod") Then
                    Throw New ExpressionFoundException("PlanPeriod")
                Else
                    m_PlanPeriod = Value
                    DirtyFields("PlanPeriod") = "PlanPeriod"
                    AssignmentParams("p_PlanPeriod") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A value passed to SetProperties under "Plan Start Date" reaches
    ''' AssignmentParams("p_PlanStartDate") with no type check. This setter, in contrast, only
    ''' accepts a DateTime.
    ''' </summary>
    Public Property PlanStartDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_PlanStartDate
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_PlanStartDate") Then
                    Throw New ExpressionFoundException("PlanStartDate")
                Else
                    m_PlanStartDate = Value
                    DirtyFields("PlanStartDate") = "PlanStartDate"
                    AssignmentParams("p_PlanStartDate") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set independently of PlanStartDate; no ordering between the two dates is checked here.
    ''' </summary>
    Public Property PlanEndDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_PlanEndDate
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_PlanEndDate") Then
                    Throw New ExpressionFoundException("PlanEndDate")
                Else
                    m_PlanEndDate = Value
                    DirtyFields("PlanEndDate") = "PlanEndDate"
                    AssignmentParams("p_PlanEndDate") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' No length check happens here before the value is recorded.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Me.IsAffected = False Then
                Return m_Remarks
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("p_Remarks") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An ExpressionParams entry under "p_UniversalCustomerCode" blocks this setter, just as it
    ''' does for the other columns.
    ''' </summary>
    Public Property UniversalCustomerCode() As String
        Get
            If Me.IsAffected = False Then
                Return m_UniversalCustomerCode
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_UniversalCustomerCode") Then
                    Throw New ExpressionFoundException("UniversalCustomerCode")
                Else
                    m_UniversalCustomerCode = Value
                    DirtyFields("UniversalCustomerCode") = "UniversalCustomerCode"
                    AssignmentParams("p_UniversalCustomerCode") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer distinct from Software; the two are stored, loaded and tracked separately.
    ''' </summary>
    Public Property SoftwareVersion() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_SoftwareVersion
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_SoftwareVersion") Then
                    Throw New ExpressionFoundException("SoftwareVersion")
                Else
                    m_SoftwareVersion = Value
                    DirtyFields("SoftwareVersion") = "SoftwareVersion"
                    AssignmentParams("p_SoftwareVersion") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer column; a NULL Package read into a new instance leaves 0.
    ''' </summary>
    Public Property Package() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Package
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_Package") Then
                    Throw New ExpressionFoundException("Package")
                Else
                    m_Package = Value
                    DirtyFields("Package") = "Package"
                    AssignmentParams("p_Package") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter accepts any Integer, zero and negatives included; there is no range check here.
    ''' </summary>
    Public Property NoOfSystems() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_NoOfSystems
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_NoOfSystems") Then
                    Throw New ExpressionFoundException("NoOfSystems")
                Else
                    m_NoOfSystems = Value
                    DirtyFields("NoOfSystems") = "NoOfSystems"
                    AssignmentParams("p_NoOfSystems") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetProperties with the key "Internet Connection" finds this property, because spaces are
    ''' removed before the lookup.
    ''' </summary>
    Public Property InternetConnection() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_InternetConnection
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_InternetConnection") Then
                    Throw New ExpressionFoundException("InternetConnection")
                Else
                    m_InternetConnection = Value
                    DirtyFields("InternetConnection") = "InternetConnection"
                    AssignmentParams("p_InternetConnection") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter raises ExpressionFoundException with the text "OperatingSystem", the same name it
    ''' uses as its DirtyFields key.
    ''' </summary>
    Public Property OperatingSystem() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_OperatingSystem
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_OperatingSystem") Then
                    Throw New ExpressionFoundException("OperatingSystem")
                Else
                    m_OperatingSystem = Value
                    DirtyFields("OperatingSystem") = "OperatingSystem"
                    AssignmentParams("p_OperatingSystem") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer, while OtherAntivirus beside it is a String.
    ''' </summary>
    Public Property Antivirus() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Antivirus
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_Antivirus") Then
                    Throw New ExpressionFoundException("Antivirus")
                Else
                    m_Antivirus = Value
                    DirtyFields("Antivirus") = "Antivirus"
                    AssignmentParams("p_Antivirus") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String; nothing here clears it or marks it as changed when Antivirus changes.
    ''' </summary>
    Public Property OtherAntivirus() As String
        Get
            If Me.IsAffected = False Then
                Return m_OtherAntivirus
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_OtherAntivirus") Then
                    Throw New ExpressionFoundException("OtherAntivirus")
                Else
                    m_OtherAntivirus = Value
                    DirtyFields("OtherAntivirus") = "OtherAntivirus"
                    AssignmentParams("p_OtherAntivirus") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning this does not fill ApprovedDate, which must be set separately.
    ''' </summary>
    Public Property ApprovedBy() As String
        Get
            If Me.IsAffected = False Then
                Return m_ApprovedBy
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_ApprovedBy") Then
                    Throw New ExpressionFoundException("ApprovedBy")
                Else
                    m_ApprovedBy = Value
                    DirtyFields("ApprovedBy") = "ApprovedBy"
                    AssignmentParams("p_ApprovedBy") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays DateTime.MinValue on a fresh instance until it is assigned or loaded from a non-NULL
    ''' column.
    ''' </summary>
    Public Property ApprovedDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_ApprovedDate
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_ApprovedDate") Then
                    Throw New ExpressionFoundException("ApprovedDate")
                Else
                    m_ApprovedDate = Value
                    DirtyFields("ApprovedDate") = "ApprovedDate"
                    AssignmentParams("p_ApprovedDate") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Loaded with CType to Boolean, so a numeric column loads as True for any non-zero value and
    ''' as False for 0.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("p_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("p_IsActive") = Value
                End If
            Else
                Throw New NoCurrentPNetRegisterException()
            End If
        End Set
    End Property
#End Region

#Region "Class Function Declarations"
    ''' <summary>
    ''' Visual Basic requires MyBase.New to be the first statement, so Table is assigned after the
    ''' base constructor returns. The transaction is optional and defaults to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Connection As Common.DbConnection, Optional ByVal Transaction As Common.DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "PNetRegister"
    End Sub
    ''' <summary>
    ''' Passes a condition and the row-lock settings straight to the base constructor, then sets
    ''' Table to "PNetRegister". All five arguments are required here.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As Common.DbConnection, ByVal Transaction As Common.DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Me.Table = "PNetRegister"
    End Sub
    ''' <summary>
    ''' Copies one row from the reader into the fields without touching DirtyFields or
    ''' AssignmentParams, so the load itself leaves no pending changes. It does not check
    ''' IsAffected. The reader must already be on a row and must expose every column named below,
    ''' because GetOrdinal throws for a missing name. A derived class can override it, for example
    ''' to read extra columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name twice, once for IsDBNull and once for GetValue. A
            ' NULL leaves the field as it was, so on an instance loaded earlier the old value
            ' stays. For example, a row with Id = 7 sets m_Id to 7, while a NULL Id leaves 0 on a
            ' new object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If
            ' CType to String uses the Visual Basic conversion, so a non-text column value is
            ' turned into text rather than rejected.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Password")) Then
                m_Password = CType(Reader.GetValue(Reader.GetOrdinal("Password")), String)
            End If
            ' CType to DateTime uses the Visual Basic date conversion, so a text column holding a
            ' date is parsed. Text that cannot be parsed throws InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApplicationDate")) Then
                m_ApplicationDate = CType(Reader.GetValue(Reader.GetOrdinal("ApplicationDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubscriberName")) Then
                m_SubscriberName = CType(Reader.GetValue(Reader.GetOrdinal("SubscriberName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChiefExecutiveName")) Then
                m_ChiefExecutiveName = CType(Reader.GetValue(Reader.GetOrdinal("ChiefExecutiveName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MobileNo")) Then
                m_MobileNo = CType(Reader.GetValue(Reader.GetOrdinal("MobileNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Area")) Then
                m_Area = CType(Reader.GetValue(Reader.GetOrdinal("Area")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("City")) Then
                m_City = CType(Reader.GetValue(Reader.GetOrdinal("City")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("District")) Then
                m_District = CType(Reader.GetValue(Reader.GetOrdinal("District")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StdCode")) Then
                m_StdCode = CType(Reader.GetValue(Reader.GetOrdinal("StdCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PhoneNo")) Then
                m_PhoneNo = CType(Reader.GetValue(Reader.GetOrdinal("PhoneNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EmailId")) Then
                m_EmailId = CType(Reader.GetValue(Reader.GetOrdinal("EmailId")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WebAddress")) Then
                m_WebAddress = CType(Reader.GetValue(Reader.GetOrdinal("WebAddress")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Software")) Then
                m_Software = CType(Reader.GetValue(Reader.GetOrdinal("Software")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LicenceNo")) Then
                m_LicenceNo = CType(Reader.GetValue(Reader.GetOrdinal("LicenceNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerType")) Then
                m_CustomerType = CType(Reader.GetValue(Reader.GetOrdinal("CustomerType")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherType")) Then
                m_OtherType = CType(Reader.GetValue(Reader.GetOrdinal("OtherType")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ITIncharge")) Then
                m_ITIncharge = CType(Reader.GetValue(Reader.GetOrdinal("ITIncharge")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ITMobileNo")) Then
                m_ITMobileNo = CType(Reader.GetValue(Reader.GetOrdinal("ITMobileNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PlanType")) Then
                m_PlanType = CType(Reader.GetValue(Reader.GetOrdinal("PlanType")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PlanPeriod")) Then
                m_PlanPeriod = CType(Reader.GetValue(Reader.GetOrdinal("PlanPeriod")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PlanStartDate")) Then
                m_PlanStartDate = CType(Reader.GetValue(Reader.GetOrdinal("PlanStartDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PlanEndDate")) Then
                m_PlanEndDate = CType(Reader.GetValue(Reader.GetOrdinal("PlanEndDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UniversalCustomerCode")) Then
                m_UniversalCustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("UniversalCustomerCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SoftwareVersion")) Then
                m_SoftwareVersion = CType(Reader.GetValue(Reader.GetOrdinal("SoftwareVersion")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Package")) Then
                m_Package = CType(Reader.GetValue(Reader.GetOrdinal("Package")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfSystems")) Then
                m_NoOfSystems = CType(Reader.GetValue(Reader.GetOrdinal("NoOfSystems")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InternetConnection")) Then
                m_InternetConnection = CType(Reader.GetValue(Reader.GetOrdinal("InternetConnection")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OperatingSystem")) Then
                m_OperatingSystem = CType(Reader.GetValue(Reader.GetOrdinal("OperatingSystem")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Antivirus")) Then
                m_Antivirus = CType(Reader.GetValue(Reader.GetOrdinal("Antivirus")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherAntivirus")) Then
                m_OtherAntivirus = CType(Reader.GetValue(Reader.GetOrdinal("OtherAntivirus")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then
                m_ApprovedBy = CType(Reader.GetValue(Reader.GetOrdinal("ApprovedBy")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedDate")) Then
                m_ApprovedDate = CType(Reader.GetValue(Reader.GetOrdinal("ApprovedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            End If
        Catch ex As Exception
            ' Any failure, such as a missing column or a value that cannot be converted, goes back
            ' to the caller. Fields assigned before the failing column keep their new values, so
            ' the object can be left partly loaded.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Records changes by name without assigning any m_ field, so the getters keep returning the
    ''' old values. Unlike the property setters, it checks neither IsAffected nor ExpressionParams,
    ''' and it does not check that a key names a real property. Every key must be a String, or the
    ''' loop's conversion throws.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            For Each k As String In PropertyTable.Keys
                ' The DirtyFields key is the Hashtable key exactly as given, spaces included.
                DirtyFields(k) = "" & k & ""
                ' Spaces are removed only for the parameter key. For example, the entry "Plan
                ' Type" → 5 gives DirtyFields("Plan Type") = "Plan Type" and
                ' AssignmentParams("p_PlanType") = 5, so the DirtyFields name differs from the
                ' property's.
                AssignmentParams("p_" & Replace(k.ToString(), " ", "")) = PropertyTable(k)
            Next
        Catch ex As Exception
            ' If the loop fails partway, entries recorded before the failure stay in DirtyFields
            ' and AssignmentParams.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's table in place. Each key names a property, with spaces ignored, and its
    ''' value is replaced by that property's current value while the original key is kept. For
    ''' example, {"Subscriber Name": Nothing} becomes {"Subscriber Name": current SubscriberName}.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertySet As New Hashtable
        Dim s As String
        Dim pi As Reflection.PropertyInfo
        Dim CurrentType As Type
        Try
            ' Reflection runs on the runtime type, so properties declared on a derived class are
            ' found as well as the ones here.
            CurrentType = Me.GetType()
            ' The keys are first copied into a separate Hashtable. Assigning PropertyTable.Item
            ' while enumerating PropertyTable.Keys would invalidate that enumerator and throw
            ' InvalidOperationException.
            For Each s In PropertyTable.Keys
                PropertySet.Add(s, PropertyTable.Item(s))
            Next
            For Each s In PropertySet.Keys
                ' Type.GetProperty matches public properties by exact, case-sensitive name, so
                ' "subscriber name" is not found.
                pi = CurrentType.GetProperty(Replace(s, " ", ""))
                If pi IsNot Nothing Then
                    ' The value comes through the property getter. If IsAffected is True, the
                    ' getter's NoCurrentPNetRegisterException surfaces wrapped in a
                    ' TargetInvocationException.
                    PropertyTable.Item(s) = pi.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the whole call. Keys processed earlier already hold
                    ' their new values, while the rest keep what the caller put in.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(s, " ", "") & " in type PNetRegister", Replace(s, " ", ""), "PNetRegister")
                End If
            Next
        Catch ex As Exception
            ' Reflection errors and the missing-property exception both go back to the caller from
            ' here, with the table left partly filled.
            Throw ex
        End Try
    End Sub
#End Region

End Class
