''' <summary>
''' Abstract record for one row of the Manufacturers table. Each property setter records its
''' change in DirtyFields and AssignmentParams so that only changed fields are written.
''' SetFieldValuesToFieldMembers fills the backing fields from a reader without marking anything
''' changed. SetProperties and GetProperties move values in and out by property name.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericManufacturer
    Inherits GenericWrapper

#Region "Member Variables"
    ''' <summary>
    ''' Backing fields stay at their type defaults until a reader row or a setter fills them:
    ''' Nothing for strings, 0 for integers, False for isActive and DateTime.MinValue for the
    ''' dates.
    ''' </summary>
    Private m_Manufacturercode As String
    ''' <summary>
    ''' No length or format rule applies to these strings in this class. A setter accepts Nothing or
    ''' an empty string and queues it like any other value.
    ''' </summary>
    Private m_Manufacturername As String
    Private m_Abbreviation As String
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    ''' <summary>
    ''' Citycode is an Integer and State is a String. The per-contact and per-agency State
    ''' fields below are Integers, so values passed by name must fit the type of the field they
    ''' target.
    ''' </summary>
    Private m_Citycode As Integer
    ''' <summary>
    ''' Filled from the State column by run-time conversion to String. A numeric column value of 5
    ''' is therefore stored as "5" rather than rejected.
    ''' </summary>
    Private m_State As String
    ''' <summary>
    ''' Held as text, so a value such as "0612" that reaches this field as a string keeps its
    ''' leading zero.
    ''' </summary>
    Private m_Pincode As String
    Private m_Contactperson1 As String
    Private m_Phone As String
    Private m_Fax As String
    Private m_Email As String
    ''' <summary>
    ''' A NULL CreationDate or ModifiedDate column leaves DateTime.MinValue on a new object. Through
    ''' the getter, a NULL date therefore looks the same as a date that was never loaded.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    ''' <summary>
    ''' CreatedbyUser and ModifiedbyUser are plain strings. Nothing in this class fills them from a
    ''' session or a login, or checks them.
    ''' </summary>
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    ''' <summary>
    ''' Filled by run-time conversion to Boolean, so a numeric column holding 0 gives False and 1
    ''' gives True.
    ''' </summary>
    Private m_isActive As Boolean
    Private m_Contactperson2 As String
    ''' <summary>
    ''' CstNo, TinNo, OldCode, PrintFormat and Tngstnumber get no format check in this class. Each
    ''' is copied from its column and queued back unchanged.
    ''' </summary>
    Private m_CstNo As String
    Private m_TinNo As String
    Private m_OldCode As String
    Private m_PrintFormat As String
    Private m_Tngstnumber As String
    ''' <summary>
    ''' The two contact blocks and two agency blocks that follow share one shape. Each has three
    ''' address strings, an Integer Citycode, an Integer State and a String Pincode.
    ''' </summary>
    Private m_Contactperson1Address1 As String
    Private m_Contactperson1Address2 As String
    Private m_Contactperson1Address3 As String
    ''' <summary>
    ''' An Integer, so an unset value or a NULL column reads back as 0, which cannot be told apart
    ''' from a stored 0.
    ''' </summary>
    Private m_Contactperson1Citycode As Integer
    ''' <summary>
    ''' This State is an Integer, unlike m_State, which is a String.
    ''' </summary>
    Private m_Contactperson1State As Integer
    Private m_Contactperson1Pincode As String
    ''' <summary>
    ''' The second contact block, laid out like the first. Each field has its own column, property
    ''' and parameter name, so the two contacts never share an entry.
    ''' </summary>
    Private m_Contactperson2Address1 As String
    Private m_Contactperson2Address2 As String
    Private m_Contactperson2Address3 As String
    Private m_Contactperson2Citycode As Integer
    Private m_Contactperson2State As Integer
    Private m_Contactperson2Pincode As String
    ''' <summary>
    ''' Each agency starts with a name string, followed by an address block with the same shape as
    ''' the contact blocks.
    ''' </summary>
    Private m_CFAgency1 As String
    Private m_CFAgency1Address1 As String
    Private m_CFAgency1Address2 As String
    Private m_CFAgency1Address3 As String
    Private m_CFAgency1Citycode As Integer
    Private m_CFAgency1State As Integer
    Private m_CFAgency1Pincode As String
    ''' <summary>
    ''' The second agency, with the same layout as the first and parameter names that differ only by
    ''' the digit 2.
    ''' </summary>
    Private m_CFAgency2 As String
    Private m_CFAgency2Address1 As String
    Private m_CFAgency2Address2 As String
    Private m_CFAgency2Address3 As String
    Private m_CFAgency2Citycode As Integer
    Private m_CFAgency2State As Integer
    Private m_CFAgency2Pincode As String
#End Region

#Region "Properties"
    ''' <summary>
    ''' Every property below follows the same pattern. Reads and writes both throw
    ''' NoCurrentManufacturerException while IsAffected is true. A write is refused with
    ''' ExpressionFoundException when an expression parameter of the same name is already
    ''' registered. Otherwise the write stores the value and marks the field changed.
    ''' </summary>
    Public Property Manufacturercode() As String
        Get
            ' Reads are also guarded by IsAffected, so a value loaded earlier cannot be read
            ' back once IsAffected turns true.
            If Not IsAffected Then Return m_Manufacturercode
            ' Reached only when IsAffected is true. In that state the getter never hands back the
            ' stored value, even one loaded earlier.
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            ' IsAffected is tested before ExpressionParams. When both conditions hold, the caller
            ' gets NoCurrentManufacturerException, and ExpressionParams is not consulted at all.
            If Not IsAffected Then
                ' This check runs before anything is stored. A refused write therefore leaves
                ' the backing field, DirtyFields and AssignmentParams exactly as they were. A
                ' field cannot carry both an expression and a plain value.
                If ExpressionParams.ContainsKey("@param_Manufacturercode") Then Throw New ExpressionFoundException("Manufacturercode")
                ' The value is not compared with the current one. Assigning an unchanged value
                ' still marks the field as changed.
                m_Manufacturercode = Value
                ' The key and the value are both the property name. SetProperties writes the
                ' same shape, so both paths mark a field in one way.
                DirtyFields.Item("Manufacturercode") = "Manufacturercode"
                ' The parameter name is "@param_" plus the property name with no spaces, for
                ' example "@param_Manufacturercode". ExpressionParams is checked under this
                ' same name, so both collections must keep this naming.
                AssignmentParams.Item("@param_Manufacturercode") = Value
            Else
                ' Reached when IsAffected is true. Nothing is stored, marked or queued, so the
                ' backing field keeps its previous value.
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Manufacturername() As String
        Get
            ' Returns the backing field, never the queued parameter. A value that SetProperties
            ' queued under this name does not appear here until the row is loaded again.
            If Not IsAffected Then Return m_Manufacturername
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Only ExpressionParams can block the write. A value already queued in
                ' AssignmentParams under "@param_Manufacturername" does not block it; the new
                ' value overwrites it.
                If ExpressionParams.ContainsKey("@param_Manufacturername") Then Throw New ExpressionFoundException("Manufacturername")
                m_Manufacturername = Value
                DirtyFields.Item("Manufacturername") = "Manufacturername"
                AssignmentParams.Item("@param_Manufacturername") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An empty string and Nothing are stored and queued exactly as given. The setter does not turn
    ''' one into the other and does not trim spaces.
    ''' </summary>
    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then Return m_Abbreviation
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then Throw New ExpressionFoundException("Abbreviation")
                m_Abbreviation = Value
                DirtyFields.Item("Abbreviation") = "Abbreviation"
                AssignmentParams.Item("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Address1() As String
        Get
            If Not IsAffected Then Return m_Address1
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") Then Throw New ExpressionFoundException("Address1")
                m_Address1 = Value
                DirtyFields.Item("Address1") = "Address1"
                AssignmentParams.Item("@param_Address1") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Address2() As String
        Get
            ' Address2 and Address3 load independently of Address1. A row whose Address2 column is
            ' NULL leaves only this field at its previous value.
            If Not IsAffected Then Return m_Address2
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") Then Throw New ExpressionFoundException("Address2")
                m_Address2 = Value
                DirtyFields.Item("Address2") = "Address2"
                AssignmentParams.Item("@param_Address2") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like every getter here, this one does no conversion or defaulting of its own. A NULL
    ''' Address3 column on a new object reads back as Nothing.
    ''' </summary>
    Public Property Address3() As String
        Get
            If Not IsAffected Then Return m_Address3
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") Then Throw New ExpressionFoundException("Address3")
                m_Address3 = Value
                DirtyFields.Item("Address3") = "Address3"
                AssignmentParams.Item("@param_Address3") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer property. A reader column that cannot convert to Integer fails when the row
    ''' is loaded, not here.
    ''' </summary>
    Public Property Citycode() As Integer
        Get
            ' On a new object whose Citycode column was NULL, this returns 0, because the loader
            ' skips NULL and an Integer field starts at 0.
            If Not IsAffected Then Return m_Citycode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Citycode") Then Throw New ExpressionFoundException("Citycode")
                ' Assigning 0 still marks the field and queues 0, even though 0 is also the
                ' starting value. The default gets no special treatment.
                m_Citycode = Value
                DirtyFields.Item("Citycode") = "Citycode"
                AssignmentParams.Item("@param_Citycode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the contact and agency State properties, this one is a String.
    ''' </summary>
    Public Property State() As String
        Get
            If Not IsAffected Then Return m_State
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' "@param_State" is also the name SetProperties builds from a key "State" or "St
                ' ate", since it removes spaces. A field held as an expression under that name
                ' blocks both spellings through this setter.
                If ExpressionParams.ContainsKey("@param_State") Then Throw New ExpressionFoundException("State")
                m_State = Value
                DirtyFields.Item("State") = "State"
                AssignmentParams.Item("@param_State") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Pincode() As String
        Get
            If Not IsAffected Then Return m_Pincode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then Throw New ExpressionFoundException("Pincode")
                ' A Pincode of "0612" is queued as that text. No numeric conversion happens in the
                ' setter, so leading zeros are kept.
                m_Pincode = Value
                DirtyFields.Item("Pincode") = "Pincode"
                AssignmentParams.Item("@param_Pincode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson1() As String
        Get
            If Not IsAffected Then Return m_Contactperson1
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson1") Then Throw New ExpressionFoundException("Contactperson1")
                ' Assigning Nothing clears the field and queues Nothing under
                ' "@param_Contactperson1". The field stays marked, just as for a non-empty value.
                m_Contactperson1 = Value
                DirtyFields.Item("Contactperson1") = "Contactperson1"
                AssignmentParams.Item("@param_Contactperson1") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Phone() As String
        Get
            If Not IsAffected Then Return m_Phone
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Phone") Then Throw New ExpressionFoundException("Phone")
                ' Phone, Fax and Email accept any text. No pattern is checked before the value is
                ' stored and queued.
                m_Phone = Value
                DirtyFields.Item("Phone") = "Phone"
                AssignmentParams.Item("@param_Phone") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Fax() As String
        Get
            If Not IsAffected Then Return m_Fax
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Fax") Then Throw New ExpressionFoundException("Fax")
                m_Fax = Value
                DirtyFields.Item("Fax") = "Fax"
                AssignmentParams.Item("@param_Fax") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Email() As String
        Get
            If Not IsAffected Then Return m_Email
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Email") Then Throw New ExpressionFoundException("Email")
                m_Email = Value
                DirtyFields.Item("Email") = "Email"
                AssignmentParams.Item("@param_Email") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The creation and modification dates and users are plain fields. This class sets none of
    ''' them itself; they are marked changed only when assigned like any other field.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            ' Returns DateTime.MinValue on a new object when the CreationDate column was NULL or
            ' no row has been loaded.
            If Not IsAffected Then Return m_CreationDate
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                ' The whole DateTime, time of day included, is stored and queued. Nothing here
                ' cuts it down to a date.
                m_CreationDate = Value
                DirtyFields.Item("CreationDate") = "CreationDate"
                AssignmentParams.Item("@param_CreationDate") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then Return m_ModifiedDate
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                ' No other setter refreshes this one. Changing Address1, for example, leaves
                ' ModifiedDate and "@param_ModifiedDate" as they were.
                m_ModifiedDate = Value
                DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then Return m_CreatedbyUser
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                ' Assigning the value a row already holds after a load still marks CreatedbyUser
                ' as changed, since the setter does not compare values.
                m_CreatedbyUser = Value
                DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then Return m_ModifiedbyUser
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                m_ModifiedbyUser = Value
                DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean property. A NULL isActive column leaves it False on a fresh object, because
    ''' the loader skips NULL columns.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            ' Returns False on a new object until a row with a non-NULL isActive column is loaded
            ' or the property is set.
            If Not IsAffected Then Return m_isActive
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
                ' Assigning False to a new object still marks isActive and queues False, although
                ' the field already held False.
                m_isActive = Value
                DirtyFields.Item("isActive") = "isActive"
                AssignmentParams.Item("@param_isActive") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson2() As String
        Get
            If Not IsAffected Then Return m_Contactperson2
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson2") Then Throw New ExpressionFoundException("Contactperson2")
                ' Contactperson2 is independent of the Contactperson2Address fields. Setting it
                ' marks only "Contactperson2" and queues only "@param_Contactperson2".
                m_Contactperson2 = Value
                DirtyFields.Item("Contactperson2") = "Contactperson2"
                AssignmentParams.Item("@param_Contactperson2") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CstNo() As String
        Get
            If Not IsAffected Then Return m_CstNo
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CstNo") Then Throw New ExpressionFoundException("CstNo")
                m_CstNo = Value
                DirtyFields.Item("CstNo") = "CstNo"
                AssignmentParams.Item("@param_CstNo") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property TinNo() As String
        Get
            If Not IsAffected Then Return m_TinNo
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TinNo") Then Throw New ExpressionFoundException("TinNo")
                m_TinNo = Value
                DirtyFields.Item("TinNo") = "TinNo"
                AssignmentParams.Item("@param_TinNo") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property OldCode() As String
        Get
            If Not IsAffected Then Return m_OldCode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then Throw New ExpressionFoundException("OldCode")
                ' OldCode is an ordinary text field here. Changing it does not touch
                ' Manufacturercode or its queued parameter.
                m_OldCode = Value
                DirtyFields.Item("OldCode") = "OldCode"
                AssignmentParams.Item("@param_OldCode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property PrintFormat() As String
        Get
            If Not IsAffected Then Return m_PrintFormat
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintFormat") Then Throw New ExpressionFoundException("PrintFormat")
                ' The PrintFormat text is stored and queued as given. Nothing in this class reads
                ' or checks its content.
                m_PrintFormat = Value
                DirtyFields.Item("PrintFormat") = "PrintFormat"
                AssignmentParams.Item("@param_PrintFormat") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Tngstnumber() As String
        Get
            If Not IsAffected Then Return m_Tngstnumber
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tngstnumber") Then Throw New ExpressionFoundException("Tngstnumber")
                m_Tngstnumber = Value
                DirtyFields.Item("Tngstnumber") = "Tngstnumber"
                AssignmentParams.Item("@param_Tngstnumber") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson1Address1() As String
        Get
            If Not IsAffected Then Return m_Contactperson1Address1
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson1Address1") Then Throw New ExpressionFoundException("Contactperson1Address1")
                ' The parameter name comes from the full property name,
                ' "@param_Contactperson1Address1", so it never clashes with "@param_Address1" of
                ' the manufacturer's own address.
                m_Contactperson1Address1 = Value
                DirtyFields.Item("Contactperson1Address1") = "Contactperson1Address1"
                AssignmentParams.Item("@param_Contactperson1Address1") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson1Address2() As String
        Get
            If Not IsAffected Then Return m_Contactperson1Address2
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson1Address2") Then Throw New ExpressionFoundException("Contactperson1Address2")
                m_Contactperson1Address2 = Value
                DirtyFields.Item("Contactperson1Address2") = "Contactperson1Address2"
                AssignmentParams.Item("@param_Contactperson1Address2") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson1Address3() As String
        Get
            If Not IsAffected Then Return m_Contactperson1Address3
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson1Address3") Then Throw New ExpressionFoundException("Contactperson1Address3")
                m_Contactperson1Address3 = Value
                DirtyFields.Item("Contactperson1Address3") = "Contactperson1Address3"
                AssignmentParams.Item("@param_Contactperson1Address3") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson1Citycode() As Integer
        Get
            ' Returns 0 for a new object whose Contactperson1Citycode column was NULL.
            If Not IsAffected Then Return m_Contactperson1Citycode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson1Citycode") Then Throw New ExpressionFoundException("Contactperson1Citycode")
                m_Contactperson1Citycode = Value
                DirtyFields.Item("Contactperson1Citycode") = "Contactperson1Citycode"
                AssignmentParams.Item("@param_Contactperson1Citycode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer property, while the top-level State is a String.
    ''' </summary>
    Public Property Contactperson1State() As Integer
        Get
            If Not IsAffected Then Return m_Contactperson1State
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson1State") Then Throw New ExpressionFoundException("Contactperson1State")
                ' Takes an Integer. Copying the top-level State, which is a String, into this
                ' property needs a String-to-Integer conversion, and that conversion throws
                ' InvalidCastException for non-numeric text.
                m_Contactperson1State = Value
                DirtyFields.Item("Contactperson1State") = "Contactperson1State"
                AssignmentParams.Item("@param_Contactperson1State") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson1Pincode() As String
        Get
            If Not IsAffected Then Return m_Contactperson1Pincode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson1Pincode") Then Throw New ExpressionFoundException("Contactperson1Pincode")
                m_Contactperson1Pincode = Value
                DirtyFields.Item("Contactperson1Pincode") = "Contactperson1Pincode"
                AssignmentParams.Item("@param_Contactperson1Pincode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson2Address1() As String
        Get
            If Not IsAffected Then Return m_Contactperson2Address1
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson2Address1") Then Throw New ExpressionFoundException("Contactperson2Address1")
                m_Contactperson2Address1 = Value
                DirtyFields.Item("Contactperson2Address1") = "Contactperson2Address1"
                AssignmentParams.Item("@param_Contactperson2Address1") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson2Address2() As String
        Get
            If Not IsAffected Then Return m_Contactperson2Address2
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson2Address2") Then Throw New ExpressionFoundException("Contactperson2Address2")
                m_Contactperson2Address2 = Value
                DirtyFields.Item("Contactperson2Address2") = "Contactperson2Address2"
                AssignmentParams.Item("@param_Contactperson2Address2") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson2Address3() As String
        Get
            If Not IsAffected Then Return m_Contactperson2Address3
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson2Address3") Then Throw New ExpressionFoundException("Contactperson2Address3")
                m_Contactperson2Address3 = Value
                DirtyFields.Item("Contactperson2Address3") = "Contactperson2Address3"
                AssignmentParams.Item("@param_Contactperson2Address3") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson2Citycode() As Integer
        Get
            If Not IsAffected Then Return m_Contactperson2Citycode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson2Citycode") Then Throw New ExpressionFoundException("Contactperson2Citycode")
                ' Stored and queued as an Integer, so a value of 0 is queued as 0 rather than left
                ' out.
                m_Contactperson2Citycode = Value
                DirtyFields.Item("Contactperson2Citycode") = "Contactperson2Citycode"
                AssignmentParams.Item("@param_Contactperson2Citycode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson2State() As Integer
        Get
            If Not IsAffected Then Return m_Contactperson2State
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson2State") Then Throw New ExpressionFoundException("Contactperson2State")
                ' Contactperson2State is kept apart from Contactperson1State. Setting one queues
                ' only its own parameter and leaves the other's entry as it was.
                m_Contactperson2State = Value
                DirtyFields.Item("Contactperson2State") = "Contactperson2State"
                AssignmentParams.Item("@param_Contactperson2State") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property Contactperson2Pincode() As String
        Get
            If Not IsAffected Then Return m_Contactperson2Pincode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson2Pincode") Then Throw New ExpressionFoundException("Contactperson2Pincode")
                m_Contactperson2Pincode = Value
                DirtyFields.Item("Contactperson2Pincode") = "Contactperson2Pincode"
                AssignmentParams.Item("@param_Contactperson2Pincode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency1() As String
        Get
            If Not IsAffected Then Return m_CFAgency1
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency1") Then Throw New ExpressionFoundException("CFAgency1")
                ' The agency name and its address fields are marked one by one. Setting CFAgency1
                ' alone leaves CFAgency1Address1 through CFAgency1Pincode unmarked.
                m_CFAgency1 = Value
                DirtyFields.Item("CFAgency1") = "CFAgency1"
                AssignmentParams.Item("@param_CFAgency1") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency1Address1() As String
        Get
            If Not IsAffected Then Return m_CFAgency1Address1
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency1Address1") Then Throw New ExpressionFoundException("CFAgency1Address1")
                m_CFAgency1Address1 = Value
                DirtyFields.Item("CFAgency1Address1") = "CFAgency1Address1"
                AssignmentParams.Item("@param_CFAgency1Address1") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency1Address2() As String
        Get
            If Not IsAffected Then Return m_CFAgency1Address2
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency1Address2") Then Throw New ExpressionFoundException("CFAgency1Address2")
                m_CFAgency1Address2 = Value
                DirtyFields.Item("CFAgency1Address2") = "CFAgency1Address2"
                AssignmentParams.Item("@param_CFAgency1Address2") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency1Address3() As String
        Get
            If Not IsAffected Then Return m_CFAgency1Address3
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency1Address3") Then Throw New ExpressionFoundException("CFAgency1Address3")
                m_CFAgency1Address3 = Value
                DirtyFields.Item("CFAgency1Address3") = "CFAgency1Address3"
                AssignmentParams.Item("@param_CFAgency1Address3") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency1Citycode() As Integer
        Get
            If Not IsAffected Then Return m_CFAgency1Citycode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency1Citycode") Then Throw New ExpressionFoundException("CFAgency1Citycode")
                m_CFAgency1Citycode = Value
                DirtyFields.Item("CFAgency1Citycode") = "CFAgency1Citycode"
                AssignmentParams.Item("@param_CFAgency1Citycode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency1State() As Integer
        Get
            If Not IsAffected Then Return m_CFAgency1State
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency1State") Then Throw New ExpressionFoundException("CFAgency1State")
                ' Like the contact State properties, this is an Integer. A NULL column on a new
                ' object reads back as 0.
                m_CFAgency1State = Value
                DirtyFields.Item("CFAgency1State") = "CFAgency1State"
                AssignmentParams.Item("@param_CFAgency1State") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency1Pincode() As String
        Get
            If Not IsAffected Then Return m_CFAgency1Pincode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency1Pincode") Then Throw New ExpressionFoundException("CFAgency1Pincode")
                m_CFAgency1Pincode = Value
                DirtyFields.Item("CFAgency1Pincode") = "CFAgency1Pincode"
                AssignmentParams.Item("@param_CFAgency1Pincode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency2() As String
        Get
            If Not IsAffected Then Return m_CFAgency2
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency2") Then Throw New ExpressionFoundException("CFAgency2")
                ' The second agency's name is marked under "CFAgency2". It never overwrites the
                ' CFAgency1 entries, because the names differ.
                m_CFAgency2 = Value
                DirtyFields.Item("CFAgency2") = "CFAgency2"
                AssignmentParams.Item("@param_CFAgency2") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency2Address1() As String
        Get
            If Not IsAffected Then Return m_CFAgency2Address1
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency2Address1") Then Throw New ExpressionFoundException("CFAgency2Address1")
                m_CFAgency2Address1 = Value
                DirtyFields.Item("CFAgency2Address1") = "CFAgency2Address1"
                AssignmentParams.Item("@param_CFAgency2Address1") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency2Address2() As String
        Get
            If Not IsAffected Then Return m_CFAgency2Address2
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency2Address2") Then Throw New ExpressionFoundException("CFAgency2Address2")
                m_CFAgency2Address2 = Value
                DirtyFields.Item("CFAgency2Address2") = "CFAgency2Address2"
                AssignmentParams.Item("@param_CFAgency2Address2") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency2Address3() As String
        Get
            If Not IsAffected Then Return m_CFAgency2Address3
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency2Address3") Then Throw New ExpressionFoundException("CFAgency2Address3")
                m_CFAgency2Address3 = Value
                DirtyFields.Item("CFAgency2Address3") = "CFAgency2Address3"
                AssignmentParams.Item("@param_CFAgency2Address3") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency2Citycode() As Integer
        Get
            If Not IsAffected Then Return m_CFAgency2Citycode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency2Citycode") Then Throw New ExpressionFoundException("CFAgency2Citycode")
                m_CFAgency2Citycode = Value
                DirtyFields.Item("CFAgency2Citycode") = "CFAgency2Citycode"
                AssignmentParams.Item("@param_CFAgency2Citycode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency2State() As Integer
        Get
            If Not IsAffected Then Return m_CFAgency2State
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency2State") Then Throw New ExpressionFoundException("CFAgency2State")
                m_CFAgency2State = Value
                DirtyFields.Item("CFAgency2State") = "CFAgency2State"
                AssignmentParams.Item("@param_CFAgency2State") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
    Public Property CFAgency2Pincode() As String
        Get
            If Not IsAffected Then Return m_CFAgency2Pincode
            Throw New NoCurrentManufacturerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency2Pincode") Then Throw New ExpressionFoundException("CFAgency2Pincode")
                ' A new column needs a backing field, a property in this pattern and a reader line
                ' in SetFieldValuesToFieldMembers. Without the reader line, the property stays at
                ' its default after a load.
                m_CFAgency2Pincode = Value
                DirtyFields.Item("CFAgency2Pincode") = "CFAgency2Pincode"
                AssignmentParams.Item("@param_CFAgency2Pincode") = Value
            Else
                Throw New NoCurrentManufacturerException
            End If
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. Code running inside the base
    ''' constructor sees Table before it is set to "Manufacturers".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' An omitted Transaction reaches the base constructor as Nothing.
        MyBase.New(Connection, Transaction)
        ' Both constructors assign the same literal, so every instance ends with Table set to
        ' "Manufacturers" whichever overload built it.
        Table = "Manufacturers"
    End Sub
    ''' <summary>
    ''' The Condition, Transaction and IsLockRequired arguments are passed to the base class
    ''' unchanged. Table is set only after that constructor finishes, as in the overload above.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The Condition text is not checked or altered here. IsLockRequired reaches the base as
        ' False when the caller omits it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Repeated in each overload because neither constructor calls the other.
        Table = "Manufacturers"
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Copies one reader row into the backing fields. It bypasses the setters, so DirtyFields
    ''' and AssignmentParams are untouched and a freshly loaded row has nothing to save.
    ''' Overridable so that a derived class can read further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Every column named here must exist in the result set. GetOrdinal throws for a
        ' missing column, and the row is then only partly copied: fields before the missing
        ' column are set, the rest are not.
        Try
            ' A NULL column is skipped rather than cleared. The field keeps its previous
            ' value: its type default on a new object, or a value assigned before the load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturercode")) Then _
                m_Manufacturercode = Reader.GetValue(Reader.GetOrdinal("Manufacturercode"))
            ' Each column is looked up by name twice, once for the NULL test and once for
            ' GetValue. Both lookups must find it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturername")) Then _
                m_Manufacturername = Reader.GetValue(Reader.GetOrdinal("Manufacturername"))
            ' GetValue returns an Object, and storing it in a String field converts it at run
            ' time. A non-text column still loads, as its text form.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then _
                m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then _
                m_Address1 = Reader.GetValue(Reader.GetOrdinal("Address1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then _
                m_Address2 = Reader.GetValue(Reader.GetOrdinal("Address2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then _
                m_Address3 = Reader.GetValue(Reader.GetOrdinal("Address3"))
            ' Run-time conversion to Integer rounds to even, so 12.5 becomes 12 and 13.5 becomes
            ' 14, and text "12" becomes 12. Text that is not a number throws InvalidCastException,
            ' which ends the load at this column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then _
                m_Citycode = Reader.GetValue(Reader.GetOrdinal("Citycode"))
            ' State is a String field, so a numeric column value of 5 is stored as "5".
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then _
                m_State = Reader.GetValue(Reader.GetOrdinal("State"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then _
                m_Pincode = Reader.GetValue(Reader.GetOrdinal("Pincode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1")) Then _
                m_Contactperson1 = Reader.GetValue(Reader.GetOrdinal("Contactperson1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then _
                m_Phone = Reader.GetValue(Reader.GetOrdinal("Phone"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Fax")) Then _
                m_Fax = Reader.GetValue(Reader.GetOrdinal("Fax"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then _
                m_Email = Reader.GetValue(Reader.GetOrdinal("Email"))
            ' A date column copies directly. A text column goes through run-time date conversion
            ' and throws InvalidCastException if it cannot be read as a date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then _
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then _
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then _
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then _
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            ' A bit column gives True or False. A numeric column converts 0 to False and any other
            ' number to True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then _
                m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            ' This method never clears DirtyFields or AssignmentParams. A value set through a
            ' setter before the load therefore stays queued, even after the row overwrites the
            ' field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2")) Then _
                m_Contactperson2 = Reader.GetValue(Reader.GetOrdinal("Contactperson2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CstNo")) Then _
                m_CstNo = Reader.GetValue(Reader.GetOrdinal("CstNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TinNo")) Then _
                m_TinNo = Reader.GetValue(Reader.GetOrdinal("TinNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then _
                m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintFormat")) Then _
                m_PrintFormat = Reader.GetValue(Reader.GetOrdinal("PrintFormat"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstnumber")) Then _
                m_Tngstnumber = Reader.GetValue(Reader.GetOrdinal("Tngstnumber"))
            ' The contact address columns start here. If one of them is missing, the throw comes
            ' after all the manufacturer's own columns have been copied.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1Address1")) Then _
                m_Contactperson1Address1 = Reader.GetValue(Reader.GetOrdinal("Contactperson1Address1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1Address2")) Then _
                m_Contactperson1Address2 = Reader.GetValue(Reader.GetOrdinal("Contactperson1Address2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1Address3")) Then _
                m_Contactperson1Address3 = Reader.GetValue(Reader.GetOrdinal("Contactperson1Address3"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1Citycode")) Then _
                m_Contactperson1Citycode = Reader.GetValue(Reader.GetOrdinal("Contactperson1Citycode"))
            ' The target is an Integer, so a non-numeric text value in this column throws
            ' InvalidCastException here. The top-level State, by contrast, accepts any value as
            ' text.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1State")) Then _
                m_Contactperson1State = Reader.GetValue(Reader.GetOrdinal("Contactperson1State"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1Pincode")) Then _
                m_Contactperson1Pincode = Reader.GetValue(Reader.GetOrdinal("Contactperson1Pincode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2Address1")) Then _
                m_Contactperson2Address1 = Reader.GetValue(Reader.GetOrdinal("Contactperson2Address1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2Address2")) Then _
                m_Contactperson2Address2 = Reader.GetValue(Reader.GetOrdinal("Contactperson2Address2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2Address3")) Then _
                m_Contactperson2Address3 = Reader.GetValue(Reader.GetOrdinal("Contactperson2Address3"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2Citycode")) Then _
                m_Contactperson2Citycode = Reader.GetValue(Reader.GetOrdinal("Contactperson2Citycode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2State")) Then _
                m_Contactperson2State = Reader.GetValue(Reader.GetOrdinal("Contactperson2State"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2Pincode")) Then _
                m_Contactperson2Pincode = Reader.GetValue(Reader.GetOrdinal("Contactperson2Pincode"))
            ' The agency columns are read last. A failure among them leaves every manufacturer and
            ' contact field already updated.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1")) Then _
                m_CFAgency1 = Reader.GetValue(Reader.GetOrdinal("CFAgency1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1Address1")) Then _
                m_CFAgency1Address1 = Reader.GetValue(Reader.GetOrdinal("CFAgency1Address1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1Address2")) Then _
                m_CFAgency1Address2 = Reader.GetValue(Reader.GetOrdinal("CFAgency1Address2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1Address3")) Then _
                m_CFAgency1Address3 = Reader.GetValue(Reader.GetOrdinal("CFAgency1Address3"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1Citycode")) Then _
                m_CFAgency1Citycode = Reader.GetValue(Reader.GetOrdinal("CFAgency1Citycode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1State")) Then _
                m_CFAgency1State = Reader.GetValue(Reader.GetOrdinal("CFAgency1State"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1Pincode")) Then _
                m_CFAgency1Pincode = Reader.GetValue(Reader.GetOrdinal("CFAgency1Pincode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2")) Then _
                m_CFAgency2 = Reader.GetValue(Reader.GetOrdinal("CFAgency2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2Address1")) Then _
                m_CFAgency2Address1 = Reader.GetValue(Reader.GetOrdinal("CFAgency2Address1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2Address2")) Then _
                m_CFAgency2Address2 = Reader.GetValue(Reader.GetOrdinal("CFAgency2Address2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2Address3")) Then _
                m_CFAgency2Address3 = Reader.GetValue(Reader.GetOrdinal("CFAgency2Address3"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2Citycode")) Then _
                m_CFAgency2Citycode = Reader.GetValue(Reader.GetOrdinal("CFAgency2Citycode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2State")) Then _
                m_CFAgency2State = Reader.GetValue(Reader.GetOrdinal("CFAgency2State"))
            ' This is the last column. Reaching the end means every listed column was either
            ' copied or skipped as NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2Pincode")) Then _
                m_CFAgency2Pincode = Reader.GetValue(Reader.GetOrdinal("CFAgency2Pincode"))

        Catch Ex As Exception
            ' The same exception object is rethrown, so callers see its original type. Examples
            ' are IndexOutOfRangeException from GetOrdinal for a missing column, or
            ' InvalidCastException from a conversion.
            Throw Ex
        End Try
    End Sub
    ''' <summary>
    ''' Marks the named fields changed and queues their values for saving. The backing fields
    ''' are not updated, so the getters keep returning the old values until the row is reloaded.
    ''' The IsAffected and ExpressionParams checks of the setters are not applied here. An empty
    ''' table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' A Nothing PropertyTable fails at Keys with NullReferenceException, which is rethrown
        ' below. An empty table runs the loop zero times.
        Try
            ' Each key is read into a String, so the table is expected to hold text keys that name
            ' fields.
            Dim key As String
            ' Keys are taken as property or column names. An unknown name is not rejected
            ' here; no check against the class is made.
            For Each key In PropertyTable.Keys
                ' The DirtyFields entry keeps the key exactly as given, spaces included. A key
                ' "Contact person1" is stored as "Contact person1".
                DirtyFields.Item(key) = "" & key & ""
                ' Only the parameter name has its spaces removed. The key "Contact person1"
                ' with value "X" gives "@param_Contactperson1" = "X", while DirtyFields keeps
                ' "Contact person1". A key with no spaces gives the same pair as the matching
                ' setter, for example "Citycode" with 12 gives "@param_Citycode" = 12.
                AssignmentParams.Item("@param_" & Replace(key.ToString, " ", "")) = PropertyTable.Item(key)
            Next
        Catch ex As Exception
            ' Rethrown unchanged. Entries written for keys visited before the failure stay in
            ' DirtyFields and AssignmentParams.
            Throw ex
        End Try
    End Sub
#Region "GetProperties"
    ''' <summary>
    ''' Fills the values of the keys already in PropertyTable from the properties of the same
    ''' names. The caller's keys decide what is read, and their old values are overwritten.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' Holds a copy of the keys, because writing PropertyTable.Item while enumerating
        ' PropertyTable.Keys would invalidate that enumerator and throw.
        Dim TempTable As New Hashtable
        ' An empty PropertyTable leaves both loops empty, and the method returns with nothing
        ' changed. A Nothing table throws NullReferenceException at Keys.
        Try
            Dim key, PropertyName As String
            ' The run-time type is used, so properties declared on a derived class are found
            ' as well.
            Dim ObjType As Type = Me.GetType()
            Dim objProp As Reflection.PropertyInfo

            ' No duplicate key can reach TempTable.Add, because the keys come from a Hashtable and
            ' are already unique.
            For Each key In PropertyTable.Keys
                ' Keys are copied with their current values. Only the keys of the copy are
                ' used in the loop below.
                TempTable.Add(key, PropertyTable.Item(key))
            Next
            ' Each key is handled once, in the copy's Hashtable order, not in the order the caller
            ' added the keys.
            For Each key In TempTable.Keys
                ' CStr turns the key into text for the lookup and the error message. The write
                ' below still uses the original key object.
                PropertyName = CStr(key)
                ' Spaces are removed before the lookup, matching SetProperties: a key "Contact
                ' person1" reads Contactperson1. GetProperty is case-sensitive by default, so
                ' "citycode" does not match Citycode.
                objProp = ObjType.GetProperty(Replace(PropertyName, " ", ""))
                ' GetProperty with only a name searches public properties. A Protected property of
                ' a derived class is reported as not found, while any public property of the
                ' object matches, not only these fields.
                If Not objProp Is Nothing Then
                    ' The getter runs through reflection. When IsAffected is true it throws
                    ' NoCurrentManufacturerException, which arrives wrapped in a
                    ' TargetInvocationException. The original key, spaces included, receives
                    ' the value, so the caller finds it under the name it supplied.
                    PropertyTable.Item(key) = objProp.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Keys handled before it already hold
                    ' their new values and later ones keep their old values. Hashtable order
                    ' is unspecified, so which keys were filled is not predictable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type Manufacturer", Replace(PropertyName, " ", ""), "Manufacturer")
                End If
            Next
        Catch ex As Exception
            ' Rethrown unchanged. A PropertyNotFoundException carries the name without spaces and
            ' the type name "Manufacturer", which stays the same for derived types.
            Throw ex
        End Try
    End Sub
#End Region
#End Region

End Class
