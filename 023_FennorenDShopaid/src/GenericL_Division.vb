Imports System.Data
Imports Fennoren
''' <summary>
''' Marks the class for runtime serialization, which copies every instance field, the m_ members
''' included, together with whatever the base class holds. The base class has to be serializable as
''' well for serialization to succeed.
''' </summary>
<Serializable()>
Public MustInherit Class GenericL_Division
    Inherits Fennoren.GenericWrapper
#Region "Fields "

    ''' <summary>
    ''' Every m_ member below backs the property of the same name. Within this class only that
    ''' property's setter and SetFieldValuesToFieldMembers write it. SetProperties updates
    ''' DirtyFields and AssignmentParams but never these members, and the getters return the members
    ''' unchanged.
    ''' </summary>
    Private m_DivisionCode As String  'DivisionCode
    Private m_DivisionName As String  'DivisionName
    Private m_Abbreviation As String  'Abbreviation
    Private m_Manufacturercode As String  'Manufacturercode
    Private m_Address1 As String  'Address1
    Private m_Address2 As String  'Address2
    Private m_Address3 As String  'Address3
    ''' <summary>
    ''' Citycode is an Integer while State and Pincode beside it are Strings, so a city is held as a
    ''' number and a state as text. A fresh instance holds 0 here, and the getter returns that 0
    ''' exactly as it would return a loaded 0.
    ''' </summary>
    Private m_Citycode As Integer  'Citycode
    Private m_State As String  'State
    ''' <summary>
    ''' Held as a String, so leading zeros survive a set and a get: "012345" stays six characters,
    ''' where an Integer member would keep 12345.
    ''' </summary>
    Private m_Pincode As String  'Pincode
    Private m_Contactperson1 As String  'Contactperson1
    Private m_Phone As String  'Phone
    Private m_Fax As String  'Fax
    Private m_Email As String  'Email
    Private m_Localaddress As String  'Localaddress
    ''' <summary>
    ''' The CP1, CP2, CFA1 and CFA2 groups each have their own address lines, city code, state,
    ''' pincode, phone, mobile, fax and email members. Nothing in this class copies values between
    ''' groups, or between a group and the division's own Address1 to Address3.
    ''' </summary>
    Private m_CP1Address1 As String  'CP1Address1
    Private m_CP1Address2 As String  'CP1Address2
    Private m_CP1Address3 As String  'CP1Address3
    Private m_CP1Citycode As Integer  'CP1Citycode
    Private m_CP1State As String  'CP1State
    Private m_CP1Pincode As String  'CP1Pincode
    Private m_CP1Designation As String  'CP1Designation
    Private m_CP1Phone As String  'CP1Phone
    Private m_CP1MobileNo As String  'CP1MobileNo
    Private m_CP1Fax As String  'CP1Fax
    Private m_CP1Email As String  'CP1Email
    Private m_Contactperson2 As String  'Contactperson2
    Private m_CFAgency1 As String  'CFAgency1
    Private m_CFAgency2 As String  'CFAgency2
    Private m_Mfrshortname As String  'Mfrshortname
    Private m_CP2Address1 As String  'CP2Address1
    Private m_CP2Address2 As String  'CP2Address2
    Private m_CP2Address3 As String  'CP2Address3
    ''' <summary>
    ''' The column read into this member is also named "CP2citycode", so the member, the property
    ''' and the column share the lower-case spelling.
    ''' </summary>
    Private m_CP2citycode As Integer  'CP2citycode
    Private m_CP2State As String  'CP2State
    Private m_CP2Pincode As String  'CP2Pincode
    Private m_CP2Designation As String  'CP2Designation
    Private m_CP2Phone As String  'CP2Phone
    Private m_CP2MobileNo As String  'CP2MobileNo
    Private m_CP2Fax As String  'CP2Fax
    Private m_CP2Email As String  'CP2Email
    Private m_CFA1Address1 As String  'CFA1Address1
    Private m_CFA1Address2 As String  'CFA1Address2
    Private m_CFA1Address3 As String  'CFA1Address3
    Private m_CFA1citycode As Integer  'CFA1citycode
    Private m_CFA1state As String  'CFA1state
    Private m_CFA1Pincode As String  'CFA1Pincode
    Private m_CFA1Phone As String  'CFA1Phone
    Private m_CFA1MobileNo As String  'CFA1MobileNo
    Private m_CFA1Fax As String  'CFA1Fax
    Private m_CFA1Email As String  'CFA1Email
    Private m_CFA2Address1 As String  'CFA2Address1
    Private m_CFA2Address2 As String  'CFA2Address2
    Private m_CFA2Address3 As String  'CFA2Address3
    Private m_CFA2Citycode As Integer  'CFA2Citycode
    Private m_CFA2State As String  'CFA2State
    Private m_CFA2Pincode As String  'CFA2Pincode
    Private m_CFA2Phone As String  'CFA2Phone
    Private m_CFA2MobileNo As String  'CFA2MobileNo
    Private m_CFA2Fax As String  'CFA2Fax
    Private m_CFA2Email As String  'CFA2Email
    ''' <summary>
    ''' StockToSaleRatio, GodownNumber and ROPRatio are the only Double members, and every other
    ''' numeric member is an Integer. A load converts each column to whichever of the two types its
    ''' member uses.
    ''' </summary>
    Private m_StockToSaleRatio As Double  'StockToSaleRatio
    Private m_GodownNumber As Double  'GodownNumber
    ''' <summary>
    ''' CreationDate, ModifiedDate, Importeddate and OperatingDate are the four DateTime members.
    ''' Nothing in this class stamps them with the current time. Each one changes only through its
    ''' own setter or a load.
    ''' </summary>
    Private m_CreationDate As DateTime 'CreationDate
    Private m_ModifiedDate As DateTime 'ModifiedDate
    Private m_CreatedbyUser As String  'CreatedbyUser
    Private m_ModifiedbyUser As String  'ModifiedbyUser
    Private m_Importeddate As DateTime 'Importeddate
    ''' <summary>
    ''' IsImported, isActive, DirectStockist, AllowExpiryClaim and ShowBillMessage are the five
    ''' Boolean members. Each starts False, so on a fresh instance a getter returns False before any
    ''' load or set, the same as a stored False.
    ''' </summary>
    Private m_IsImported As Boolean 'IsImported
    Private m_FileName As String  'FileName
    Private m_isActive As Boolean 'isActive
    Private m_DirectStockist As Boolean 'DirectStockist
    Private m_LocationId As Integer  'LocationId
    Private m_RackCode As Integer  'RackCode
    Private m_ExpiryDays As Integer  'ExpiryDays
    Private m_NonMovingDays1 As Integer  'NonMovingDays1
    Private m_NonMovingDays2 As Integer  'NonMovingDays2
    Private m_ROPRatio As Double  'ROPRatio
    Private m_BeforeExpiryDamageDays As Integer  'BeforeExpiryDamageDays
    Private m_AfterExpiryDamageDays As Integer  'AfterExpiryDamageDays
    Private m_OldCode As String  'OldCode
    Private m_Password As String  'Password
    Private m_PrintFormat As String  'PrintFormat
    Private m_ExpiryDaysofStockSale As Integer  'ExpiryDaysofStockSale
    Private m_DivisionGroupCode As Integer  'DivisionGroupCode
    ''' <summary>
    ''' MasterId starts at 0 like every Integer member. The getter cannot show whether 0 was loaded,
    ''' set or never assigned. DirtyFields gains "MasterId" when the setter or SetProperties writes
    ''' it, which is the only trace of a set that this class shows.
    ''' </summary>
    Private m_MasterId As Integer  'MasterId
    Private m_DivisionSalesRep As Integer  'DivisionSalesRep
    Private m_SalesRepContactNo As String  'SalesRepContactNo
    Private m_AllowExpiryClaim As Boolean 'AllowExpiryClaim
    Private m_OperatingDate As DateTime 'OperatingDate
    Private m_ShowBillMessage As Boolean 'ShowBillMessage
    Private m_BillMessage As String  'BillMessage
    ''' <summary>
    ''' OrgCode is the last member and the last column read in SetFieldValuesToFieldMembers. A
    ''' member added to this class needs a matching property and a matching loader line. For
    ''' GetProperties to find it, the public property must have exactly the same name.
    ''' </summary>
    Private m_OrgCode As Integer  'OrgCode

#End Region

#Region "Properties "

    ''' <summary>
    ''' Every property below follows this same pattern: an IsAffected guard on get and set, an
    ''' ExpressionParams guard on set, then assignment to the member, DirtyFields and
    ''' AssignmentParams under matching names. A change to the pattern has to be repeated in all of
    ''' them to keep the maps consistent.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            ' The getter returns the cached member and never reads from the database. The value is
            ' whatever the last load or set left there.
            If Not Me.IsAffected Then
                ' Returns a String reference. .NET strings are immutable, so a caller cannot
                ' change m_DivisionCode through the returned value and has to go through the
                ' setter.
                Return m_DivisionCode
            Else
                ' Created with no arguments, so unlike ExpressionFoundException it does not name
                ' the field being read. The guard is evaluated on every access, so a read that
                ' succeeded once can throw on the next if IsAffected has since turned True.
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            ' Both accessors check IsAffected first. While it is True, reading or writing any
            ' field throws NoCurrentL_DivisionException instead of returning or storing stale
            ' data.
            If Not Me.IsAffected Then
                ' A field that already has an expression bound in ExpressionParams cannot also
                ' take a plain value. The check runs before anything is assigned, so on
                ' ExpressionFoundException the member, DirtyFields and AssignmentParams are all
                ' left as they were.
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    ' Given only the bare field name, without the "@param_" prefix used in the
                    ' lookup, so a handler sees "DivisionCode". IsAffected is tested first, so
                    ' when both conditions hold the caller gets NoCurrentL_DivisionException
                    ' rather than this one.
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    ' The key and the value are both the field name, so setting the same field
                    ' repeatedly leaves a single dirty entry. The setter never compares old and
                    ' new values, so assigning the current value still marks the field dirty.
                    DirtyFields("DivisionCode") = "DivisionCode"
                    ' Overwrites any earlier value queued for this parameter, so only the last
                    ' assignment before saving counts. The name is "@param_" plus the field name
                    ' with no other change, which is the same form SetProperties builds from its
                    ' keys.
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                ' Thrown before the member or either map is touched, so a caller that catches it
                ' knows that this call stored and queued nothing.
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property DivisionName() As String
        Get
            If Not Me.IsAffected Then
                ' The getter does not consult ExpressionParams. After an expression is bound to
                ' DivisionName, the getter still returns whatever the member held from the last
                ' load or set, and that value says nothing about the expression.
                Return m_DivisionName
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionName") Then
                    Throw New ExpressionFoundException("DivisionName")
                Else
                    m_DivisionName = Value
                    ' If SetFieldValuesToFieldMembers later loads a row, it replaces
                    ' m_DivisionName but leaves this dirty entry and the queued parameter in
                    ' place. The getter and the queue can then hold different values for the same
                    ' field.
                    DirtyFields("DivisionName") = "DivisionName"
                    AssignmentParams("@param_DivisionName") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as given, so "abc" and "ABC" are different values. Nothing derives this value
    ''' from DivisionName or keeps the two in step.
    ''' </summary>
    Public Property Abbreviation() As String
        Get
            If Not Me.IsAffected Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = Value
                    DirtyFields("Abbreviation") = "Abbreviation"
                    AssignmentParams("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String held apart from Mfrshortname. Setting one leaves the other member, its dirty entry
    ''' and its parameter untouched.
    ''' </summary>
    Public Property Manufacturercode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Manufacturercode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Manufacturercode") Then
                    ' To store a plain value for a field that has an expression bound, the caller
                    ' has to remove the "@param_" entry from ExpressionParams first. No setter in
                    ' this class offers a way to do that.
                    Throw New ExpressionFoundException("Manufacturercode")
                Else
                    m_Manufacturercode = Value
                    DirtyFields("Manufacturercode") = "Manufacturercode"
                    AssignmentParams("@param_Manufacturercode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property Address1() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address1
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                Else
                    m_Address1 = Value
                    DirtyFields("Address1") = "Address1"
                    AssignmentParams("@param_Address1") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property Address2() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address2
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                Else
                    m_Address2 = Value
                    DirtyFields("Address2") = "Address2"
                    AssignmentParams("@param_Address2") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting the three address lines in any order gives the same final state, because each setter
    ''' writes only its own member, its own dirty key and its own parameter.
    ''' </summary>
    Public Property Address3() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address3
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                Else
                    m_Address3 = Value
                    DirtyFields("Address3") = "Address3"
                    AssignmentParams("@param_Address3") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property Citycode() As Integer
        Get
            If Not Me.IsAffected Then
                ' Returns a copy of the Integer, so changing the returned value leaves m_Citycode
                ' as it was.
                Return m_Citycode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Citycode") Then
                    Throw New ExpressionFoundException("Citycode")
                Else
                    ' Any Int32 is accepted, including 0 and negative numbers. Nothing here checks
                    ' that the code names an existing city.
                    m_Citycode = Value
                    DirtyFields("Citycode") = "Citycode"
                    AssignmentParams("@param_Citycode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' State is text, while the city code beside it is an Integer. The setter never compares the
    ''' two, so any pairing of state and city code is stored as given.
    ''' </summary>
    Public Property State() As String
        Get
            If Not Me.IsAffected Then
                Return m_State
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_State") Then
                    Throw New ExpressionFoundException("State")
                Else
                    m_State = Value
                    DirtyFields("State") = "State"
                    AssignmentParams("@param_State") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps the value exactly, so "123 456" is stored and queued with its space.
    ''' SetProperties strips spaces only from its keys, never from the values.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Pincode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                Else
                    m_Pincode = Value
                    DirtyFields("Pincode") = "Pincode"
                    AssignmentParams("@param_Pincode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Contactperson1 and the CP1 members are separate properties. Setting one never clears, fills
    ''' or marks another, so a name can be queued with no CP1 details at all.
    ''' </summary>
    Public Property Contactperson1() As String
        Get
            If Not Me.IsAffected Then
                Return m_Contactperson1
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Contactperson1") Then
                    Throw New ExpressionFoundException("Contactperson1")
                Else
                    m_Contactperson1 = Value
                    DirtyFields("Contactperson1") = "Contactperson1"
                    AssignmentParams("@param_Contactperson1") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as text, so leading zeros and punctuation such as "(080) 1234" stay as entered. Phone,
    ''' Fax and the group phone members never fill one another.
    ''' </summary>
    Public Property Phone() As String
        Get
            If Not Me.IsAffected Then
                Return m_Phone
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Phone") Then
                    Throw New ExpressionFoundException("Phone")
                Else
                    m_Phone = Value
                    DirtyFields("Phone") = "Phone"
                    AssignmentParams("@param_Phone") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property Fax() As String
        Get
            If Not Me.IsAffected Then
                Return m_Fax
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Fax") Then
                    Throw New ExpressionFoundException("Fax")
                Else
                    m_Fax = Value
                    DirtyFields("Fax") = "Fax"
                    AssignmentParams("@param_Fax") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No format check is made, so a string without "@" or with surrounding spaces is stored and
    ''' queued as given. After SetProperties queues "Email" mapped to "x", GetProperties with the
    ''' key "Email" still returns the old member, because only this setter changes m_Email.
    ''' </summary>
    Public Property Email() As String
        Get
            If Not Me.IsAffected Then
                Return m_Email
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Email") Then
                    Throw New ExpressionFoundException("Email")
                Else
                    m_Email = Value
                    DirtyFields("Email") = "Email"
                    AssignmentParams("@param_Email") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A single String kept separate from Address1 to Address3. Changing it marks only
    ''' "Localaddress" dirty and never alters the three address lines.
    ''' </summary>
    Public Property Localaddress() As String
        Get
            If Not Me.IsAffected Then
                Return m_Localaddress
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Localaddress") Then
                    Throw New ExpressionFoundException("Localaddress")
                Else
                    m_Localaddress = Value
                    DirtyFields("Localaddress") = "Localaddress"
                    AssignmentParams("@param_Localaddress") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP1Address1() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP1Address1
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            ' IsAffected is read again on every set. A run of assignments can therefore succeed
            ' for the first few fields and then throw partway through if it turns True, and the
            ' fields set earlier stay queued.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1Address1") Then
                    Throw New ExpressionFoundException("CP1Address1")
                Else
                    m_CP1Address1 = Value
                    DirtyFields("CP1Address1") = "CP1Address1"
                    AssignmentParams("@param_CP1Address1") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP1Address2() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP1Address2
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1Address2") Then
                    Throw New ExpressionFoundException("CP1Address2")
                Else
                    m_CP1Address2 = Value
                    DirtyFields("CP1Address2") = "CP1Address2"
                    AssignmentParams("@param_CP1Address2") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP1Address3() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP1Address3
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1Address3") Then
                    Throw New ExpressionFoundException("CP1Address3")
                Else
                    m_CP1Address3 = Value
                    DirtyFields("CP1Address3") = "CP1Address3"
                    AssignmentParams("@param_CP1Address3") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Upper-case C here, unlike CP2citycode and CFA1citycode. GetProperties reaches this property
    ''' only through the key "CP1Citycode", or "CP1 Citycode", which becomes the same name once the
    ''' space is removed.
    ''' </summary>
    Public Property CP1Citycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CP1Citycode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1Citycode") Then
                    Throw New ExpressionFoundException("CP1Citycode")
                Else
                    m_CP1Citycode = Value
                    DirtyFields("CP1Citycode") = "CP1Citycode"
                    AssignmentParams("@param_CP1Citycode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text, like State and the other group states. No member or check in this class ties it to
    ''' CP1Citycode.
    ''' </summary>
    Public Property CP1State() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP1State
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1State") Then
                    Throw New ExpressionFoundException("CP1State")
                Else
                    m_CP1State = Value
                    DirtyFields("CP1State") = "CP1State"
                    AssignmentParams("@param_CP1State") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as a String like Pincode, so leading zeros survive. Nothing checks that it has a
    ''' particular number of digits.
    ''' </summary>
    Public Property CP1Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP1Pincode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1Pincode") Then
                    Throw New ExpressionFoundException("CP1Pincode")
                Else
                    m_CP1Pincode = Value
                    DirtyFields("CP1Pincode") = "CP1Pincode"
                    AssignmentParams("@param_CP1Pincode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free text with no list of allowed values. CP2Designation is the only other designation
    ''' member, and the CFA groups have none.
    ''' </summary>
    Public Property CP1Designation() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP1Designation
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1Designation") Then
                    Throw New ExpressionFoundException("CP1Designation")
                Else
                    m_CP1Designation = Value
                    DirtyFields("CP1Designation") = "CP1Designation"
                    AssignmentParams("@param_CP1Designation") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP1Phone() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP1Phone
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1Phone") Then
                    Throw New ExpressionFoundException("CP1Phone")
                Else
                    m_CP1Phone = Value
                    DirtyFields("CP1Phone") = "CP1Phone"
                    AssignmentParams("@param_CP1Phone") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from CP1Phone. Setting one neither copies into nor clears the other, and each is
    ''' queued under its own parameter.
    ''' </summary>
    Public Property CP1MobileNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP1MobileNo
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1MobileNo") Then
                    Throw New ExpressionFoundException("CP1MobileNo")
                Else
                    m_CP1MobileNo = Value
                    DirtyFields("CP1MobileNo") = "CP1MobileNo"
                    AssignmentParams("@param_CP1MobileNo") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP1Fax() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP1Fax
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1Fax") Then
                    Throw New ExpressionFoundException("CP1Fax")
                Else
                    m_CP1Fax = Value
                    DirtyFields("CP1Fax") = "CP1Fax"
                    AssignmentParams("@param_CP1Fax") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP1Email() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP1Email
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP1Email") Then
                    Throw New ExpressionFoundException("CP1Email")
                Else
                    m_CP1Email = Value
                    DirtyFields("CP1Email") = "CP1Email"
                    AssignmentParams("@param_CP1Email") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set independently of the CP2 members, just as Contactperson1 is independent of the CP1 ones.
    ''' </summary>
    Public Property Contactperson2() As String
        Get
            If Not Me.IsAffected Then
                Return m_Contactperson2
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Contactperson2") Then
                    Throw New ExpressionFoundException("Contactperson2")
                Else
                    m_Contactperson2 = Value
                    DirtyFields("Contactperson2") = "Contactperson2"
                    AssignmentParams("@param_Contactperson2") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text only. CFAgency1 and the CFA1 address members are separate properties, and setting this
    ''' one neither requires them nor changes them.
    ''' </summary>
    Public Property CFAgency1() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFAgency1
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFAgency1") Then
                    Throw New ExpressionFoundException("CFAgency1")
                Else
                    m_CFAgency1 = Value
                    DirtyFields("CFAgency1") = "CFAgency1"
                    AssignmentParams("@param_CFAgency1") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CFAgency2 and CFAgency1 may hold the same text, because neither setter compares the two.
    ''' </summary>
    Public Property CFAgency2() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFAgency2
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFAgency2") Then
                    Throw New ExpressionFoundException("CFAgency2")
                Else
                    m_CFAgency2 = Value
                    DirtyFields("CFAgency2") = "CFAgency2"
                    AssignmentParams("@param_CFAgency2") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String of any length is stored and queued. Its value is never derived from
    ''' Manufacturercode.
    ''' </summary>
    Public Property Mfrshortname() As String
        Get
            If Not Me.IsAffected Then
                Return m_Mfrshortname
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Mfrshortname") Then
                    Throw New ExpressionFoundException("Mfrshortname")
                Else
                    m_Mfrshortname = Value
                    DirtyFields("Mfrshortname") = "Mfrshortname"
                    AssignmentParams("@param_Mfrshortname") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP2Address1() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP2Address1
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2Address1") Then
                    Throw New ExpressionFoundException("CP2Address1")
                Else
                    m_CP2Address1 = Value
                    DirtyFields("CP2Address1") = "CP2Address1"
                    AssignmentParams("@param_CP2Address1") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP2Address2() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP2Address2
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2Address2") Then
                    Throw New ExpressionFoundException("CP2Address2")
                Else
                    m_CP2Address2 = Value
                    DirtyFields("CP2Address2") = "CP2Address2"
                    AssignmentParams("@param_CP2Address2") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP2Address3() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP2Address3
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2Address3") Then
                    Throw New ExpressionFoundException("CP2Address3")
                Else
                    m_CP2Address3 = Value
                    DirtyFields("CP2Address3") = "CP2Address3"
                    AssignmentParams("@param_CP2Address3") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The lower-case "citycode" differs from CP1Citycode. The dirty key, the parameter name and
    ''' any GetProperties key must all use "CP2citycode" exactly.
    ''' </summary>
    Public Property CP2citycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CP2citycode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2citycode") Then
                    Throw New ExpressionFoundException("CP2citycode")
                Else
                    m_CP2citycode = Value
                    ' In GetProperties a key "CP2 Citycode" becomes "CP2Citycode" once its space
                    ' is removed. That name differs from this property in the case of one letter,
                    ' so the lookup finds nothing and throws PropertyNotFoundException.
                    DirtyFields("CP2citycode") = "CP2citycode"
                    AssignmentParams("@param_CP2citycode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP2State() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP2State
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2State") Then
                    Throw New ExpressionFoundException("CP2State")
                Else
                    m_CP2State = Value
                    DirtyFields("CP2State") = "CP2State"
                    AssignmentParams("@param_CP2State") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP2Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP2Pincode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2Pincode") Then
                    Throw New ExpressionFoundException("CP2Pincode")
                Else
                    m_CP2Pincode = Value
                    DirtyFields("CP2Pincode") = "CP2Pincode"
                    AssignmentParams("@param_CP2Pincode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP2Designation() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP2Designation
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2Designation") Then
                    Throw New ExpressionFoundException("CP2Designation")
                Else
                    m_CP2Designation = Value
                    DirtyFields("CP2Designation") = "CP2Designation"
                    AssignmentParams("@param_CP2Designation") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP2Phone() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP2Phone
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2Phone") Then
                    Throw New ExpressionFoundException("CP2Phone")
                Else
                    m_CP2Phone = Value
                    DirtyFields("CP2Phone") = "CP2Phone"
                    AssignmentParams("@param_CP2Phone") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP2MobileNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP2MobileNo
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2MobileNo") Then
                    Throw New ExpressionFoundException("CP2MobileNo")
                Else
                    m_CP2MobileNo = Value
                    DirtyFields("CP2MobileNo") = "CP2MobileNo"
                    AssignmentParams("@param_CP2MobileNo") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP2Fax() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP2Fax
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2Fax") Then
                    Throw New ExpressionFoundException("CP2Fax")
                Else
                    m_CP2Fax = Value
                    DirtyFields("CP2Fax") = "CP2Fax"
                    AssignmentParams("@param_CP2Fax") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CP2Email() As String
        Get
            If Not Me.IsAffected Then
                Return m_CP2Email
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CP2Email") Then
                    Throw New ExpressionFoundException("CP2Email")
                Else
                    m_CP2Email = Value
                    DirtyFields("CP2Email") = "CP2Email"
                    AssignmentParams("@param_CP2Email") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The CFA1 setters do not look at CFAgency1, so address details can be queued while the agency
    ''' name is empty or Nothing.
    ''' </summary>
    Public Property CFA1Address1() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA1Address1
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA1Address1") Then
                    Throw New ExpressionFoundException("CFA1Address1")
                Else
                    m_CFA1Address1 = Value
                    DirtyFields("CFA1Address1") = "CFA1Address1"
                    AssignmentParams("@param_CFA1Address1") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA1Address2() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA1Address2
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA1Address2") Then
                    Throw New ExpressionFoundException("CFA1Address2")
                Else
                    m_CFA1Address2 = Value
                    DirtyFields("CFA1Address2") = "CFA1Address2"
                    AssignmentParams("@param_CFA1Address2") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA1Address3() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA1Address3
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA1Address3") Then
                    Throw New ExpressionFoundException("CFA1Address3")
                Else
                    m_CFA1Address3 = Value
                    DirtyFields("CFA1Address3") = "CFA1Address3"
                    AssignmentParams("@param_CFA1Address3") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The lower-case "citycode" differs from CFA2Citycode. Keys and parameter names must use
    ''' "CFA1citycode" exactly.
    ''' </summary>
    Public Property CFA1citycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CFA1citycode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA1citycode") Then
                    Throw New ExpressionFoundException("CFA1citycode")
                Else
                    m_CFA1citycode = Value
                    ' Worked case: the key "CFA1 citycode" loses its space, becomes "CFA1citycode"
                    ' and matches here. "CFA1Citycode" does not match, even though it follows the
                    ' spelling used by CFA2Citycode.
                    DirtyFields("CFA1citycode") = "CFA1citycode"
                    AssignmentParams("@param_CFA1citycode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The lower-case "state" differs from CFA2State. Keys and parameter names must use "CFA1state"
    ''' exactly.
    ''' </summary>
    Public Property CFA1state() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA1state
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA1state") Then
                    Throw New ExpressionFoundException("CFA1state")
                Else
                    m_CFA1state = Value
                    DirtyFields("CFA1state") = "CFA1state"
                    AssignmentParams("@param_CFA1state") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA1Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA1Pincode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA1Pincode") Then
                    Throw New ExpressionFoundException("CFA1Pincode")
                Else
                    m_CFA1Pincode = Value
                    DirtyFields("CFA1Pincode") = "CFA1Pincode"
                    AssignmentParams("@param_CFA1Pincode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA1Phone() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA1Phone
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA1Phone") Then
                    Throw New ExpressionFoundException("CFA1Phone")
                Else
                    m_CFA1Phone = Value
                    DirtyFields("CFA1Phone") = "CFA1Phone"
                    AssignmentParams("@param_CFA1Phone") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA1MobileNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA1MobileNo
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA1MobileNo") Then
                    Throw New ExpressionFoundException("CFA1MobileNo")
                Else
                    m_CFA1MobileNo = Value
                    DirtyFields("CFA1MobileNo") = "CFA1MobileNo"
                    AssignmentParams("@param_CFA1MobileNo") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA1Fax() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA1Fax
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA1Fax") Then
                    Throw New ExpressionFoundException("CFA1Fax")
                Else
                    m_CFA1Fax = Value
                    DirtyFields("CFA1Fax") = "CFA1Fax"
                    AssignmentParams("@param_CFA1Fax") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA1Email() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA1Email
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA1Email") Then
                    Throw New ExpressionFoundException("CFA1Email")
                Else
                    m_CFA1Email = Value
                    DirtyFields("CFA1Email") = "CFA1Email"
                    AssignmentParams("@param_CFA1Email") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA2Address1() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA2Address1
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA2Address1") Then
                    Throw New ExpressionFoundException("CFA2Address1")
                Else
                    m_CFA2Address1 = Value
                    DirtyFields("CFA2Address1") = "CFA2Address1"
                    AssignmentParams("@param_CFA2Address1") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA2Address2() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA2Address2
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA2Address2") Then
                    Throw New ExpressionFoundException("CFA2Address2")
                Else
                    m_CFA2Address2 = Value
                    DirtyFields("CFA2Address2") = "CFA2Address2"
                    AssignmentParams("@param_CFA2Address2") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA2Address3() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA2Address3
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA2Address3") Then
                    Throw New ExpressionFoundException("CFA2Address3")
                Else
                    m_CFA2Address3 = Value
                    DirtyFields("CFA2Address3") = "CFA2Address3"
                    AssignmentParams("@param_CFA2Address3") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Upper-case C here while the CFA1 member uses lower case. A name built as "CFA" &amp; n &amp;
    ''' "Citycode" for n = 1 and n = 2 therefore reaches this property but not CFA1citycode.
    ''' </summary>
    Public Property CFA2Citycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CFA2Citycode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA2Citycode") Then
                    Throw New ExpressionFoundException("CFA2Citycode")
                Else
                    m_CFA2Citycode = Value
                    DirtyFields("CFA2Citycode") = "CFA2Citycode"
                    AssignmentParams("@param_CFA2Citycode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA2State() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA2State
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA2State") Then
                    Throw New ExpressionFoundException("CFA2State")
                Else
                    m_CFA2State = Value
                    DirtyFields("CFA2State") = "CFA2State"
                    AssignmentParams("@param_CFA2State") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA2Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA2Pincode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA2Pincode") Then
                    Throw New ExpressionFoundException("CFA2Pincode")
                Else
                    m_CFA2Pincode = Value
                    DirtyFields("CFA2Pincode") = "CFA2Pincode"
                    AssignmentParams("@param_CFA2Pincode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA2Phone() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA2Phone
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA2Phone") Then
                    Throw New ExpressionFoundException("CFA2Phone")
                Else
                    m_CFA2Phone = Value
                    DirtyFields("CFA2Phone") = "CFA2Phone"
                    AssignmentParams("@param_CFA2Phone") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA2MobileNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA2MobileNo
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA2MobileNo") Then
                    Throw New ExpressionFoundException("CFA2MobileNo")
                Else
                    m_CFA2MobileNo = Value
                    DirtyFields("CFA2MobileNo") = "CFA2MobileNo"
                    AssignmentParams("@param_CFA2MobileNo") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA2Fax() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA2Fax
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA2Fax") Then
                    Throw New ExpressionFoundException("CFA2Fax")
                Else
                    m_CFA2Fax = Value
                    DirtyFields("CFA2Fax") = "CFA2Fax"
                    AssignmentParams("@param_CFA2Fax") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property CFA2Email() As String
        Get
            If Not Me.IsAffected Then
                Return m_CFA2Email
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CFA2Email") Then
                    Throw New ExpressionFoundException("CFA2Email")
                Else
                    m_CFA2Email = Value
                    DirtyFields("CFA2Email") = "CFA2Email"
                    AssignmentParams("@param_CFA2Email") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Double with no range check, so negative or zero values are accepted as given.
    ''' </summary>
    Public Property StockToSaleRatio() As Double
        Get
            If Not Me.IsAffected Then
                Return m_StockToSaleRatio
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_StockToSaleRatio") Then
                    Throw New ExpressionFoundException("StockToSaleRatio")
                Else
                    ' NaN and the infinities are Double values too, and they pass unchanged into
                    ' the member and the queued parameter.
                    m_StockToSaleRatio = Value
                    DirtyFields("StockToSaleRatio") = "StockToSaleRatio"
                    AssignmentParams("@param_StockToSaleRatio") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a Double, not an Integer, so whole numbers read back as Double values such as 3.0.
    ''' </summary>
    Public Property GodownNumber() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GodownNumber
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GodownNumber") Then
                    Throw New ExpressionFoundException("GodownNumber")
                Else
                    ' A fraction is kept, so 2.5 is stored and queued as 2.5. Nothing rounds it to
                    ' a whole number.
                    m_GodownNumber = Value
                    DirtyFields("GodownNumber") = "GodownNumber"
                    AssignmentParams("@param_GodownNumber") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DateTime is kept with its time of day and its Kind as given. Nothing converts it to UTC
    ''' or local time, and nothing cuts it down to a date.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting other properties does not touch this one. It changes only through this setter or a
    ''' load, so other fields can be queued while it keeps its earlier value.
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any String is accepted. It is not compared with ModifiedbyUser or with any account, and it
    ''' can be changed after creation like any other field.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class fills it from the current user. It holds only what a load or this
    ''' setter put there.
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsImported and Importeddate are set separately. A date here does not make IsImported True,
    ''' and IsImported can be True while this keeps its earlier value.
    ''' </summary>
    Public Property Importeddate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Importeddate
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Importeddate") Then
                    Throw New ExpressionFoundException("Importeddate")
                Else
                    m_Importeddate = Value
                    DirtyFields("Importeddate") = "Importeddate"
                    AssignmentParams("@param_Importeddate") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property IsImported() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsImported
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw New ExpressionFoundException("IsImported")
                Else
                    m_IsImported = Value
                    DirtyFields("IsImported") = "IsImported"
                    AssignmentParams("@param_IsImported") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the text is stored. No file is opened, and neither the path format nor the file's
    ''' existence is checked.
    ''' </summary>
    Public Property FileName() As String
        Get
            If Not Me.IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                Else
                    m_FileName = Value
                    DirtyFields("FileName") = "FileName"
                    AssignmentParams("@param_FileName") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The lower-case "is" must be used exactly in DirtyFields, in AssignmentParams and in
    ''' GetProperties keys. "IsActive" does not match.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting False is a change like any other: the field is marked dirty and False is queued.
    ''' That is not the same state as never setting the field.
    ''' </summary>
    Public Property DirectStockist() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_DirectStockist
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DirectStockist") Then
                    Throw New ExpressionFoundException("DirectStockist")
                Else
                    m_DirectStockist = Value
                    DirtyFields("DirectStockist") = "DirectStockist"
                    AssignmentParams("@param_DirectStockist") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A 0 set here looks the same through the getter as the 0 that a NULL column leaves on a fresh
    ''' instance. Only the dirty entry tells the two apart.
    ''' </summary>
    Public Property LocationId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_LocationId
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New ExpressionFoundException("LocationId")
                Else
                    m_LocationId = Value
                    DirtyFields("LocationId") = "LocationId"
                    AssignmentParams("@param_LocationId") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer, unlike the String DivisionCode, so a rack code that contains letters cannot be
    ''' held here.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_RackCode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                Else
                    m_RackCode = Value
                    DirtyFields("RackCode") = "RackCode"
                    AssignmentParams("@param_RackCode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A count of days as an Integer, with no range check, so negative values are accepted.
    ''' </summary>
    Public Property ExpiryDays() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ExpiryDays
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ExpiryDays") Then
                    Throw New ExpressionFoundException("ExpiryDays")
                Else
                    ' Independent of ExpiryDaysofStockSale. The two day counts are never compared,
                    ' and neither is derived from the other.
                    m_ExpiryDays = Value
                    DirtyFields("ExpiryDays") = "ExpiryDays"
                    AssignmentParams("@param_ExpiryDays") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No order is kept between NonMovingDays1 and NonMovingDays2. Setting 90 here and 30 there is
    ''' accepted, and so is the reverse.
    ''' </summary>
    Public Property NonMovingDays1() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_NonMovingDays1
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NonMovingDays1") Then
                    Throw New ExpressionFoundException("NonMovingDays1")
                Else
                    m_NonMovingDays1 = Value
                    DirtyFields("NonMovingDays1") = "NonMovingDays1"
                    AssignmentParams("@param_NonMovingDays1") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property NonMovingDays2() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_NonMovingDays2
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NonMovingDays2") Then
                    Throw New ExpressionFoundException("NonMovingDays2")
                Else
                    m_NonMovingDays2 = Value
                    DirtyFields("NonMovingDays2") = "NonMovingDays2"
                    AssignmentParams("@param_NonMovingDays2") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Double with no range check, accepted as given.
    ''' </summary>
    Public Property ROPRatio() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ROPRatio
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ROPRatio") Then
                    Throw New ExpressionFoundException("ROPRatio")
                Else
                    ' A ratio of 0 or below is stored and queued unchanged, as is one larger than
                    ' StockToSaleRatio, because the two ratios are never compared.
                    m_ROPRatio = Value
                    DirtyFields("ROPRatio") = "ROPRatio"
                    AssignmentParams("@param_ROPRatio") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Neither this setter nor the AfterExpiryDamageDays setter looks at the other or at
    ''' ExpiryDays, so any combination of the three is stored.
    ''' </summary>
    Public Property BeforeExpiryDamageDays() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BeforeExpiryDamageDays
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BeforeExpiryDamageDays") Then
                    Throw New ExpressionFoundException("BeforeExpiryDamageDays")
                Else
                    m_BeforeExpiryDamageDays = Value
                    DirtyFields("BeforeExpiryDamageDays") = "BeforeExpiryDamageDays"
                    AssignmentParams("@param_BeforeExpiryDamageDays") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property AfterExpiryDamageDays() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_AfterExpiryDamageDays
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AfterExpiryDamageDays") Then
                    Throw New ExpressionFoundException("AfterExpiryDamageDays")
                Else
                    m_AfterExpiryDamageDays = Value
                    DirtyFields("AfterExpiryDamageDays") = "AfterExpiryDamageDays"
                    AssignmentParams("@param_AfterExpiryDamageDays") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept separately from DivisionCode. Changing DivisionCode does not copy its earlier value
    ''' here.
    ''' </summary>
    Public Property OldCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    m_OldCode = Value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams("@param_OldCode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property Password() As String
        Get
            If Not Me.IsAffected Then
                Return m_Password
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Password") Then
                    Throw New ExpressionFoundException("Password")
                Else
                    m_Password = Value
                    DirtyFields("Password") = "Password"
                    AssignmentParams("@param_Password") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any String is stored. Nothing here checks it against a set of known formats.
    ''' </summary>
    Public Property PrintFormat() As String
        Get
            If Not Me.IsAffected Then
                Return m_PrintFormat
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintFormat") Then
                    Throw New ExpressionFoundException("PrintFormat")
                Else
                    m_PrintFormat = Value
                    DirtyFields("PrintFormat") = "PrintFormat"
                    AssignmentParams("@param_PrintFormat") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer day count kept apart from ExpiryDays. A negative value is accepted here as well.
    ''' </summary>
    Public Property ExpiryDaysofStockSale() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ExpiryDaysofStockSale
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ExpiryDaysofStockSale") Then
                    Throw New ExpressionFoundException("ExpiryDaysofStockSale")
                Else
                    m_ExpiryDaysofStockSale = Value
                    DirtyFields("ExpiryDaysofStockSale") = "ExpiryDaysofStockSale"
                    AssignmentParams("@param_ExpiryDaysofStockSale") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer with no check that a group with this code exists. 0 is stored like any other
    ''' value.
    ''' </summary>
    Public Property DivisionGroupCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DivisionGroupCode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionGroupCode") Then
                    Throw New ExpressionFoundException("DivisionGroupCode")
                Else
                    m_DivisionGroupCode = Value
                    DirtyFields("DivisionGroupCode") = "DivisionGroupCode"
                    AssignmentParams("@param_DivisionGroupCode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set through the same guarded setter as ordinary fields, so it can be changed and queued like
    ''' any other value. Nothing here makes it read-only after a load.
    ''' </summary>
    Public Property MasterId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_MasterId
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MasterId") Then
                    Throw New ExpressionFoundException("MasterId")
                Else
                    m_MasterId = Value
                    DirtyFields("MasterId") = "MasterId"
                    AssignmentParams("@param_MasterId") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DivisionSalesRep is an Integer and SalesRepContactNo is a String. Setting one leaves the
    ''' other, and its queued parameter, unchanged.
    ''' </summary>
    Public Property DivisionSalesRep() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DivisionSalesRep
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionSalesRep") Then
                    Throw New ExpressionFoundException("DivisionSalesRep")
                Else
                    m_DivisionSalesRep = Value
                    DirtyFields("DivisionSalesRep") = "DivisionSalesRep"
                    AssignmentParams("@param_DivisionSalesRep") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property SalesRepContactNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_SalesRepContactNo
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalesRepContactNo") Then
                    Throw New ExpressionFoundException("SalesRepContactNo")
                Else
                    m_SalesRepContactNo = Value
                    DirtyFields("SalesRepContactNo") = "SalesRepContactNo"
                    AssignmentParams("@param_SalesRepContactNo") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not tied to ExpiryDays or the damage-day fields. True or False is stored whatever those
    ''' fields hold.
    ''' </summary>
    Public Property AllowExpiryClaim() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_AllowExpiryClaim
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AllowExpiryClaim") Then
                    Throw New ExpressionFoundException("AllowExpiryClaim")
                Else
                    m_AllowExpiryClaim = Value
                    DirtyFields("AllowExpiryClaim") = "AllowExpiryClaim"
                    AssignmentParams("@param_AllowExpiryClaim") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Nothing here keeps it in step with CreationDate, ModifiedDate or the
    ''' current time.
    ''' </summary>
    Public Property OperatingDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_OperatingDate
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OperatingDate") Then
                    Throw New ExpressionFoundException("OperatingDate")
                Else
                    m_OperatingDate = Value
                    DirtyFields("OperatingDate") = "OperatingDate"
                    AssignmentParams("@param_OperatingDate") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of BillMessage. True can be set while BillMessage is Nothing or empty, and the
    ''' reverse is also accepted.
    ''' </summary>
    Public Property ShowBillMessage() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_ShowBillMessage
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ShowBillMessage") Then
                    Throw New ExpressionFoundException("ShowBillMessage")
                Else
                    m_ShowBillMessage = Value
                    DirtyFields("ShowBillMessage") = "ShowBillMessage"
                    AssignmentParams("@param_ShowBillMessage") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text of any length, including line breaks, is stored and queued as given.
    ''' </summary>
    Public Property BillMessage() As String
        Get
            If Not Me.IsAffected Then
                Return m_BillMessage
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillMessage") Then
                    Throw New ExpressionFoundException("BillMessage")
                Else
                    m_BillMessage = Value
                    DirtyFields("BillMessage") = "BillMessage"
                    AssignmentParams("@param_BillMessage") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

    Public Property OrgCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_OrgCode
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OrgCode") Then
                    Throw New ExpressionFoundException("OrgCode")
                Else
                    ' Like every setter, this one writes the member before the two maps. Once the
                    ' guards have passed and the setter returns, all three hold the new value.
                    m_OrgCode = Value
                    DirtyFields("OrgCode") = "OrgCode"
                    AssignmentParams("@param_OrgCode") = Value
                End If
            Else
                Throw New NoCurrentL_DivisionException
            End If
        End Set
    End Property

#End Region

#Region "Init"

    ''' <summary>
    ''' The Table assignment has to follow MyBase.New, which Visual Basic requires to be the first
    ''' statement in a constructor. Anything the base constructor does therefore runs before Table
    ''' is set to "L_Divisions".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection and Transaction go to the base constructor unchanged. When no transaction is
        ' given, Nothing is passed.
        MyBase.New(Connection, Transaction)
        ' This table name goes with the column names read in SetFieldValuesToFieldMembers.
        Table = "L_Divisions"
    End Sub

    ''' <summary>
    ''' Passes Condition and IsLockRequired straight to the base constructor. Table is set only
    ''' after that call returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is passed as a String exactly as received, with nothing added or changed here.
        ' IsLockRequired is False when the caller omits it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' This must match the name set in the other constructor, so both ways of creating a record
        ' bind to one table.
        Table = "L_Divisions"
    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Copies one row from Reader into the members. Reader must already be positioned on a row.
    ''' Every column named here must be in the result set, because GetOrdinal throws
    ''' IndexOutOfRangeException for a missing name, and that aborts the load partway through.
    ''' Members are written directly, not through the properties, so loading skips the IsAffected
    ''' and ExpressionParams guards and marks nothing dirty.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Reads one row from top to bottom. The order of these reads has no effect on the loaded
        ' values, but it decides which members have already been replaced when a later line
        ' throws.
        Try
            ' A NULL column leaves the member as it was, not reset. On a reused instance the
            ' previous row's value stays; on a fresh one the value is Nothing, 0, False or
            ' DateTime.MinValue, depending on the type. GetValue returns Object, and the
            ' assignment relies on implicit runtime conversion, so a column whose type cannot
            ' convert to the member's type throws InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            ' A String member takes the column through implicit conversion to String, so a numeric
            ' column value of 12 arrives as "12".
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionName")) Then m_DivisionName = Reader.GetValue(Reader.GetOrdinal("DivisionName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturercode")) Then m_Manufacturercode = Reader.GetValue(Reader.GetOrdinal("Manufacturercode"))
            ' Each line names its column twice, once for the NULL test and once for the read. Both
            ' names have to change together when a column is renamed, otherwise the test and the
            ' read look at different columns or throw.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then m_Address1 = Reader.GetValue(Reader.GetOrdinal("Address1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then m_Address2 = Reader.GetValue(Reader.GetOrdinal("Address2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then m_Address3 = Reader.GetValue(Reader.GetOrdinal("Address3"))
            ' The column value is converted to Integer at run time. A fractional value is rounded
            ' to even, so 12.5 becomes 12 and 13.5 becomes 14. A value outside the Int32 range
            ' throws OverflowException. The same holds for every Integer member loaded below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then m_Citycode = Reader.GetValue(Reader.GetOrdinal("Citycode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then m_State = Reader.GetValue(Reader.GetOrdinal("State"))
            ' If this column is numeric, the leading zeros are gone before the conversion: 012345
            ' stored as a number loads as "12345".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then m_Pincode = Reader.GetValue(Reader.GetOrdinal("Pincode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1")) Then m_Contactperson1 = Reader.GetValue(Reader.GetOrdinal("Contactperson1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then m_Phone = Reader.GetValue(Reader.GetOrdinal("Phone"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Fax")) Then m_Fax = Reader.GetValue(Reader.GetOrdinal("Fax"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then m_Email = Reader.GetValue(Reader.GetOrdinal("Email"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Localaddress")) Then m_Localaddress = Reader.GetValue(Reader.GetOrdinal("Localaddress"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address1")) Then m_CP1Address1 = Reader.GetValue(Reader.GetOrdinal("CP1Address1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address2")) Then m_CP1Address2 = Reader.GetValue(Reader.GetOrdinal("CP1Address2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address3")) Then m_CP1Address3 = Reader.GetValue(Reader.GetOrdinal("CP1Address3"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Citycode")) Then m_CP1Citycode = Reader.GetValue(Reader.GetOrdinal("CP1Citycode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1State")) Then m_CP1State = Reader.GetValue(Reader.GetOrdinal("CP1State"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Pincode")) Then m_CP1Pincode = Reader.GetValue(Reader.GetOrdinal("CP1Pincode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Designation")) Then m_CP1Designation = Reader.GetValue(Reader.GetOrdinal("CP1Designation"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Phone")) Then m_CP1Phone = Reader.GetValue(Reader.GetOrdinal("CP1Phone"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1MobileNo")) Then m_CP1MobileNo = Reader.GetValue(Reader.GetOrdinal("CP1MobileNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Fax")) Then m_CP1Fax = Reader.GetValue(Reader.GetOrdinal("CP1Fax"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Email")) Then m_CP1Email = Reader.GetValue(Reader.GetOrdinal("CP1Email"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2")) Then m_Contactperson2 = Reader.GetValue(Reader.GetOrdinal("Contactperson2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1")) Then m_CFAgency1 = Reader.GetValue(Reader.GetOrdinal("CFAgency1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2")) Then m_CFAgency2 = Reader.GetValue(Reader.GetOrdinal("CFAgency2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mfrshortname")) Then m_Mfrshortname = Reader.GetValue(Reader.GetOrdinal("Mfrshortname"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address1")) Then m_CP2Address1 = Reader.GetValue(Reader.GetOrdinal("CP2Address1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address2")) Then m_CP2Address2 = Reader.GetValue(Reader.GetOrdinal("CP2Address2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address3")) Then m_CP2Address3 = Reader.GetValue(Reader.GetOrdinal("CP2Address3"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2citycode")) Then m_CP2citycode = Reader.GetValue(Reader.GetOrdinal("CP2citycode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2State")) Then m_CP2State = Reader.GetValue(Reader.GetOrdinal("CP2State"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Pincode")) Then m_CP2Pincode = Reader.GetValue(Reader.GetOrdinal("CP2Pincode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Designation")) Then m_CP2Designation = Reader.GetValue(Reader.GetOrdinal("CP2Designation"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Phone")) Then m_CP2Phone = Reader.GetValue(Reader.GetOrdinal("CP2Phone"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2MobileNo")) Then m_CP2MobileNo = Reader.GetValue(Reader.GetOrdinal("CP2MobileNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Fax")) Then m_CP2Fax = Reader.GetValue(Reader.GetOrdinal("CP2Fax"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Email")) Then m_CP2Email = Reader.GetValue(Reader.GetOrdinal("CP2Email"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Address1")) Then m_CFA1Address1 = Reader.GetValue(Reader.GetOrdinal("CFA1Address1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Address2")) Then m_CFA1Address2 = Reader.GetValue(Reader.GetOrdinal("CFA1Address2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Address3")) Then m_CFA1Address3 = Reader.GetValue(Reader.GetOrdinal("CFA1Address3"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1citycode")) Then m_CFA1citycode = Reader.GetValue(Reader.GetOrdinal("CFA1citycode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1state")) Then m_CFA1state = Reader.GetValue(Reader.GetOrdinal("CFA1state"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Pincode")) Then m_CFA1Pincode = Reader.GetValue(Reader.GetOrdinal("CFA1Pincode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Phone")) Then m_CFA1Phone = Reader.GetValue(Reader.GetOrdinal("CFA1Phone"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1MobileNo")) Then m_CFA1MobileNo = Reader.GetValue(Reader.GetOrdinal("CFA1MobileNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Fax")) Then m_CFA1Fax = Reader.GetValue(Reader.GetOrdinal("CFA1Fax"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Email")) Then m_CFA1Email = Reader.GetValue(Reader.GetOrdinal("CFA1Email"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Address1")) Then m_CFA2Address1 = Reader.GetValue(Reader.GetOrdinal("CFA2Address1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Address2")) Then m_CFA2Address2 = Reader.GetValue(Reader.GetOrdinal("CFA2Address2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Address3")) Then m_CFA2Address3 = Reader.GetValue(Reader.GetOrdinal("CFA2Address3"))
            ' The column name here is "CFA2Citycode" with an upper-case C, while the CFA1 column
            ' above is read as "CFA1citycode". Each line has to keep the spelling that the result
            ' set reports.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Citycode")) Then m_CFA2Citycode = Reader.GetValue(Reader.GetOrdinal("CFA2Citycode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2State")) Then m_CFA2State = Reader.GetValue(Reader.GetOrdinal("CFA2State"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Pincode")) Then m_CFA2Pincode = Reader.GetValue(Reader.GetOrdinal("CFA2Pincode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Phone")) Then m_CFA2Phone = Reader.GetValue(Reader.GetOrdinal("CFA2Phone"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2MobileNo")) Then m_CFA2MobileNo = Reader.GetValue(Reader.GetOrdinal("CFA2MobileNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Fax")) Then m_CFA2Fax = Reader.GetValue(Reader.GetOrdinal("CFA2Fax"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Email")) Then m_CFA2Email = Reader.GetValue(Reader.GetOrdinal("CFA2Email"))
            ' Loaded into a Double, so a decimal column value is converted, and digits beyond
            ' Double precision are lost. GodownNumber on the next line is handled the same way.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockToSaleRatio")) Then m_StockToSaleRatio = Reader.GetValue(Reader.GetOrdinal("StockToSaleRatio"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GodownNumber")) Then m_GodownNumber = Reader.GetValue(Reader.GetOrdinal("GodownNumber"))
            ' A NULL date column leaves the member at DateTime.MinValue on a fresh instance, and
            ' callers reading CreationDate cannot tell that apart from a real stored minimum.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            ' A string column converts to DateTime under the current culture's date settings, so
            ' the same text can load as a different day on machines set up differently. A native
            ' date column converts directly.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Importeddate")) Then m_Importeddate = Reader.GetValue(Reader.GetOrdinal("Importeddate"))
            ' Converted to Boolean at run time. A numeric column gives True for any non-zero
            ' value, and a string column must hold "True" or "False".
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then m_IsImported = Reader.GetValue(Reader.GetOrdinal("IsImported"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then m_FileName = Reader.GetValue(Reader.GetOrdinal("FileName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DirectStockist")) Then m_DirectStockist = Reader.GetValue(Reader.GetOrdinal("DirectStockist"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
            ' If this column holds text such as "R1", the conversion to Integer throws
            ' InvalidCastException and the load stops here. The members above have already been
            ' replaced by then.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDays")) Then m_ExpiryDays = Reader.GetValue(Reader.GetOrdinal("ExpiryDays"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("NonMovingDays1")) Then m_NonMovingDays1 = Reader.GetValue(Reader.GetOrdinal("NonMovingDays1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("NonMovingDays2")) Then m_NonMovingDays2 = Reader.GetValue(Reader.GetOrdinal("NonMovingDays2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ROPRatio")) Then m_ROPRatio = Reader.GetValue(Reader.GetOrdinal("ROPRatio"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BeforeExpiryDamageDays")) Then m_BeforeExpiryDamageDays = Reader.GetValue(Reader.GetOrdinal("BeforeExpiryDamageDays"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AfterExpiryDamageDays")) Then m_AfterExpiryDamageDays = Reader.GetValue(Reader.GetOrdinal("AfterExpiryDamageDays"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            ' Read and kept exactly as the column holds it. This class applies no transformation
            ' to this value in either direction.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Password")) Then m_Password = Reader.GetValue(Reader.GetOrdinal("Password"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintFormat")) Then m_PrintFormat = Reader.GetValue(Reader.GetOrdinal("PrintFormat"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDaysofStockSale")) Then m_ExpiryDaysofStockSale = Reader.GetValue(Reader.GetOrdinal("ExpiryDaysofStockSale"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionGroupCode")) Then m_DivisionGroupCode = Reader.GetValue(Reader.GetOrdinal("DivisionGroupCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then m_MasterId = Reader.GetValue(Reader.GetOrdinal("MasterId"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionSalesRep")) Then m_DivisionSalesRep = Reader.GetValue(Reader.GetOrdinal("DivisionSalesRep"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepContactNo")) Then m_SalesRepContactNo = Reader.GetValue(Reader.GetOrdinal("SalesRepContactNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowExpiryClaim")) Then m_AllowExpiryClaim = Reader.GetValue(Reader.GetOrdinal("AllowExpiryClaim"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OperatingDate")) Then m_OperatingDate = Reader.GetValue(Reader.GetOrdinal("OperatingDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShowBillMessage")) Then m_ShowBillMessage = Reader.GetValue(Reader.GetOrdinal("ShowBillMessage"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillMessage")) Then m_BillMessage = Reader.GetValue(Reader.GetOrdinal("BillMessage"))
            ' When every line runs without error, each member holds this row's value, except
            ' members whose columns were NULL, which keep what they held before.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode")) Then m_OrgCode = Reader.GetValue(Reader.GetOrdinal("OrgCode"))
        Catch ex As Exception
            ' Rethrows whatever failed. Members assigned by earlier lines keep this row's values
            ' while later members keep their old ones, so after a caught failure the object holds
            ' a mix of old and new values.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks the named fields dirty and queues their values for saving in one call, keyed by field
    ''' name. Because the same key replaces an earlier entry in both maps, setting a key twice keeps
    ''' only the last value.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Worked case: a table with "Division Code" mapped to "D01" and "isActive" mapped to True
        ' adds "DivisionCode" and "isActive" to DirtyFields. It also sets "@param_DivisionCode" to
        ' "D01" and "@param_isActive" to True in AssignmentParams, while m_DivisionCode and
        ' m_isActive keep their old values.
        Dim key As String
        ' Keys are not checked against the properties, so a key such as "Colour" is still queued
        ' as "@param_Colour". Keys that differ only by spaces, such as "Division Code" and
        ' "DivisionCode", write the same entries, and whichever the Hashtable enumerates last
        ' wins.
        Try
            ' key is declared String, so each Hashtable key is converted to String when it is
            ' assigned. A key that cannot be converted throws InvalidCastException partway
            ' through, after earlier keys have already been written to both maps. An empty table
            ' writes nothing. A table of Nothing throws NullReferenceException.
            For Each key In PropertyTable.Keys
                ' The dirty entry drops the key's spaces, as the parameter below does and as the
                ' property setters do. For a key "Division Name", DirtyFields gets "DivisionName"
                ' and the parameter becomes "@param_DivisionName".
                Me.DirtyFields.Item(Replace(key.ToString, " ", "")) = "" + Replace(key.ToString, " ", "") + ""
                ' Stores the raw Hashtable value with no type check and no conversion, so a String
                ' given for Citycode goes into AssignmentParams as a String. Unlike the property
                ' setters, this path does not update the m_ members, so the getters keep returning
                ' the old values after SetProperties. It also skips the IsAffected and
                ' ExpressionParams checks that every setter makes.
                Me.AssignmentParams.Item("@param_" + Replace(key.ToString, " ", "")) = PropertyTable.Item(key)
            Next key
        Catch ex As Exception
            ' Keys processed before the failure stay recorded in both maps.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place: each key names a property, and its value is replaced with
    ''' that property's current value. Whatever values the caller put in the table are ignored and
    ''' overwritten.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' The write-back uses this original key, spaces included. A caller's key "Division Code"
        ' therefore keeps its own text and receives the DivisionCode value.
        Dim key As String
        ' A separate table is needed because the write-back loop changes PropertyTable while going
        ' over its keys.
        Dim cachePropertyTable As New Hashtable
        ' Worked case: a table holding "Citycode" mapped to Nothing and "CFA1state" mapped to "x"
        ' comes back holding the current Citycode, such as Integer 5, and the current CFA1state
        ' text. The old values Nothing and "x" are discarded.
        Try
            ' Me.GetType() gives the runtime type, which is always a derived class because this
            ' one is MustInherit. Properties declared in the subclass can therefore be read by
            ' name as well as the ones declared here.
            Dim thisType As Type = Me.GetType()
            ' Takes a snapshot of the caller's keys and values first, so that the write-back loop
            ' below can change PropertyTable without breaking enumeration. An empty table gives an
            ' empty snapshot and the method returns without change. A table of Nothing throws
            ' NullReferenceException here.
            For Each key In PropertyTable.Keys
                ' Add cannot meet a duplicate key here, because keys copied from a single
                ' Hashtable are already distinct.
                cachePropertyTable.Add(key, PropertyTable.Item(key))
            Next key
            ' Loops over the copy rather than PropertyTable itself, because writing
            ' PropertyTable.Item(key) changes the Hashtable, and a Hashtable changed during its
            ' own enumeration throws InvalidOperationException on the next step. The values
            ' written back land in the caller's table.
            For Each key In cachePropertyTable.Keys
                ' Spaces are removed before the lookup, so a key "Division Name" finds the
                ' DivisionName property. Type.GetProperty matches case-sensitively by default, so
                ' "divisionname" or "Cp2CityCode" finds nothing and falls to the throw below. Keys
                ' must match the exact casing of the properties, including the lower-case ones
                ' such as CP2citycode, CFA1citycode, CFA1state and isActive.
                Dim propInfo As System.Reflection.PropertyInfo = thisType.GetProperty(Replace(key, " ", ""))
                ' Type.GetProperty called with only a name searches public instance and static
                ' properties, inherited ones included. A public property of the base class
                ' therefore resolves too, while a non-public property does not and leads to the
                ' throw below.
                If Not propInfo Is Nothing Then
                    ' The getter still applies its IsAffected guard when called through
                    ' reflection. When that guard throws, PropertyInfo.GetValue wraps the
                    ' NoCurrentL_DivisionException in a TargetInvocationException, so callers see
                    ' the wrapper with the original as InnerException. The value is boxed as
                    ' Object, so a Citycode of 0 comes back as Integer 0, not as Nothing.
                    PropertyTable.Item(key) = propInfo.GetValue(Me, Nothing)
                Else
                    ' Stops at the first key with no matching property. Keys handled earlier in
                    ' this loop have already been overwritten in the caller's table, so the caller
                    ' can be left with a partly filled table. The order of a Hashtable's keys is
                    ' unspecified, so which keys were filled before the failure is not
                    ' predictable. The message always names L_Division, whatever the runtime type
                    ' is.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(key, " ", "") + " in type L_Division", Replace(key, " ", ""), "L_Division")
                End If
            Next key
        Catch ex As Exception
            ' Covers both the PropertyNotFoundException above and any exception wrapped by
            ' reflection.
            Throw ex
        End Try
    End Sub


#End Region

End Class
