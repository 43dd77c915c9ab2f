Option Strict Off
Option Explicit On

Imports System.Data

''' <summary>
''' Base for division records on the Divisions table. Setting a property records the new value in
''' DirtyFields and AssignmentParams. All fields can also be loaded from a data reader, or read and
''' queued by name through a Hashtable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericDivision
    Inherits GenericWrapper

#Region "Properties"

    ''' <summary>
    ''' The backing members are written only by the setters and by SetFieldValuesToFieldMembers.
    ''' SetProperties never updates them.
    ''' </summary>
    Private m_DivisionCode As String

    Private m_DivisionName As String

    ''' <summary>
    ''' Holds Abbreviation as a String. If the column of that name is numeric, the load converts the
    ''' value to text, so a stored 42 is held as "42".
    ''' </summary>
    Private m_Abbreviation As String

    ''' <summary>
    ''' Holds Manufacturercode as text, so a code such as "007" keeps its leading zeros, which the
    ''' Integer code members below could not do.
    ''' </summary>
    Private m_Manufacturercode As String

    ''' <summary>
    ''' The first of the division's three address lines. Each line has its own member, column and
    ''' parameter, and loading or setting one never touches the other two.
    ''' </summary>
    Private m_Address1 As String

    ''' <summary>
    ''' The second address line. If a reloaded row has Address1 filled but Address2 NULL, this
    ''' member keeps the earlier row's line while Address1 takes the new one.
    ''' </summary>
    Private m_Address2 As String

    ''' <summary>
    ''' The third address line. Like the other two lines, it is read and queued entirely on its own.
    ''' </summary>
    Private m_Address3 As String

    ''' <summary>
    ''' Integer code for the division's city, 0 until a non-NULL Citycode column or the setter
    ''' writes it. A 0 here therefore cannot tell an unset code from a stored 0.
    ''' </summary>
    Private m_Citycode As Integer

    ''' <summary>
    ''' Holds State as free text. Nothing in this class checks it against Citycode.
    ''' </summary>
    Private m_State As String

    ''' <summary>
    ''' Pincode is kept as a String. An integer-typed column is converted to text on load, so 12345
    ''' becomes "12345".
    ''' </summary>
    Private m_Pincode As String

    ''' <summary>
    ''' Holds Contactperson1. The lower-case "person" is part of the name, so lookups by name must
    ''' use "Contactperson1" exactly.
    ''' </summary>
    Private m_Contactperson1 As String

    ''' <summary>
    ''' Holds Phone as a String, so any formatting in the column, such as spaces or a plus sign, is
    ''' kept unchanged.
    ''' </summary>
    Private m_Phone As String

    ''' <summary>
    ''' Holds Fax as text. An empty string in the column is not NULL, so it is stored as empty,
    ''' while a NULL leaves the earlier value in place.
    ''' </summary>
    Private m_Fax As String

    ''' <summary>
    ''' Holds Email exactly as it was read or set. This class neither trims nor validates it.
    ''' </summary>
    Private m_Email As String

    ''' <summary>
    ''' Holds Localaddress as one String, apart from the three numbered address lines. Lookups must
    ''' use the lower-case "address".
    ''' </summary>
    Private m_Localaddress As String

    ''' <summary>
    ''' The first CP1 address line. The CP1 group repeats the division's address, city code, state
    ''' and pincode members and adds designation and mobile number, each with its own column and
    ''' parameter.
    ''' </summary>
    Private m_CP1Address1 As String

    ''' <summary>
    ''' The second CP1 address line, loaded and queued independently of CP1Address1.
    ''' </summary>
    Private m_CP1Address2 As String

    ''' <summary>
    ''' The third CP1 address line, handled the same way as the other two CP1 lines.
    ''' </summary>
    Private m_CP1Address3 As String

    ''' <summary>
    ''' Integer city code for the CP1 group, 0 until it is set or loaded. A column value outside the
    ''' Integer range, such as 3000000000, makes the load throw OverflowException.
    ''' </summary>
    Private m_CP1Citycode As Integer

    ''' <summary>
    ''' Holds CP1State text, spelled with a capital S, unlike CFA1state.
    ''' </summary>
    Private m_CP1State As String

    ''' <summary>
    ''' CP1Pincode is a String, the same as Pincode, so it keeps any leading zeros from a text
    ''' column.
    ''' </summary>
    Private m_CP1Pincode As String

    ''' <summary>
    ''' Holds CP1Designation. The division itself has no designation member; only the CP1 and CP2
    ''' groups carry one.
    ''' </summary>
    Private m_CP1Designation As String

    ''' <summary>
    ''' Holds CP1Phone. It is separate from CP1MobileNo; both are Strings and neither is derived
    ''' from the other.
    ''' </summary>
    Private m_CP1Phone As String

    ''' <summary>
    ''' CP1MobileNo has no counterpart among the division's own members, which carry only Phone and
    ''' Fax.
    ''' </summary>
    Private m_CP1MobileNo As String

    ''' <summary>
    ''' Holds CP1Fax, read and queued independently of the division's Fax.
    ''' </summary>
    Private m_CP1Fax As String

    ''' <summary>
    ''' Holds CP1Email exactly as read or set, independent of the division's Email.
    ''' </summary>
    Private m_CP1Email As String

    ''' <summary>
    ''' Holds Contactperson2, with the same lower-case "person" as Contactperson1. Nothing here
    ''' links it to Contactperson1.
    ''' </summary>
    Private m_Contactperson2 As String

    ''' <summary>
    ''' Holds CFAgency1 text. The CFA1 members below are loaded and saved independently of it, and
    ''' nothing here copies one into the other.
    ''' </summary>
    Private m_CFAgency1 As String

    ''' <summary>
    ''' Holds CFAgency2 text, handled the same way as CFAgency1 and independent of the CFA2 members.
    ''' </summary>
    Private m_CFAgency2 As String

    ''' <summary>
    ''' Holds Mfrshortname. Lookups must use this spelling, with the lower-case "shortname".
    ''' </summary>
    Private m_Mfrshortname As String

    ''' <summary>
    ''' The first CP2 address line. The CP2 group repeats every CP1 member with the same types.
    ''' </summary>
    Private m_CP2Address1 As String

    ''' <summary>
    ''' The second CP2 address line.
    ''' </summary>
    Private m_CP2Address2 As String

    ''' <summary>
    ''' The third CP2 address line.
    ''' </summary>
    Private m_CP2Address3 As String

    ''' <summary>
    ''' Integer city code for the CP2 group. Here the reader column name is also spelled with the
    ''' lower-case "citycode", matching the member.
    ''' </summary>
    Private m_CP2citycode As Integer

    ''' <summary>
    ''' Holds CP2State text, with a capital S as in CP1State.
    ''' </summary>
    Private m_CP2State As String

    ''' <summary>
    ''' Holds CP2Pincode as a String, so leading zeros from a text column survive.
    ''' </summary>
    Private m_CP2Pincode As String

    ''' <summary>
    ''' Holds CP2Designation text, independent of CP1Designation.
    ''' </summary>
    Private m_CP2Designation As String

    ''' <summary>
    ''' Holds CP2Phone text.
    ''' </summary>
    Private m_CP2Phone As String

    ''' <summary>
    ''' Holds CP2MobileNo text, separate from CP2Phone.
    ''' </summary>
    Private m_CP2MobileNo As String

    ''' <summary>
    ''' Holds CP2Fax text.
    ''' </summary>
    Private m_CP2Fax As String

    ''' <summary>
    ''' Holds CP2Email text exactly as read or set.
    ''' </summary>
    Private m_CP2Email As String

    ''' <summary>
    ''' The first CFA1 address line. The CFA1 and CFA2 groups carry address, city code, state,
    ''' pincode, phone, mobile number, fax and email, but no designation.
    ''' </summary>
    Private m_CFA1Address1 As String

    ''' <summary>
    ''' The second CFA1 address line.
    ''' </summary>
    Private m_CFA1Address2 As String

    ''' <summary>
    ''' The third CFA1 address line.
    ''' </summary>
    Private m_CFA1Address3 As String

    ''' <summary>
    ''' Integer city code for the CFA1 group. The member, the property and the reader column all use
    ''' the lower-case "citycode", while the CFA2 group uses "Citycode".
    ''' </summary>
    Private m_CFA1citycode As Integer

    ''' <summary>
    ''' Holds CFA1state text. The lower-case "state" runs through the member, the property, the
    ''' reader column and the parameter.
    ''' </summary>
    Private m_CFA1state As String

    ''' <summary>
    ''' Holds CFA1Pincode as a String.
    ''' </summary>
    Private m_CFA1Pincode As String

    ''' <summary>
    ''' Holds CFA1Phone text.
    ''' </summary>
    Private m_CFA1Phone As String

    ''' <summary>
    ''' Holds CFA1MobileNo text, separate from CFA1Phone.
    ''' </summary>
    Private m_CFA1MobileNo As String

    ''' <summary>
    ''' Holds CFA1Fax text.
    ''' </summary>
    Private m_CFA1Fax As String

    ''' <summary>
    ''' Holds CFA1Email text exactly as read or set.
    ''' </summary>
    Private m_CFA1Email As String

    ''' <summary>
    ''' The first CFA2 address line, independent of the CFA1 lines.
    ''' </summary>
    Private m_CFA2Address1 As String

    ''' <summary>
    ''' The second CFA2 address line.
    ''' </summary>
    Private m_CFA2Address2 As String

    ''' <summary>
    ''' The third CFA2 address line.
    ''' </summary>
    Private m_CFA2Address3 As String

    ''' <summary>
    ''' Integer city code for CFA2, spelled "Citycode" as for the division and CP1, not as for CFA1.
    ''' </summary>
    Private m_CFA2Citycode As Integer

    ''' <summary>
    ''' Holds CFA2State text with a capital S, unlike CFA1state.
    ''' </summary>
    Private m_CFA2State As String

    ''' <summary>
    ''' Holds CFA2Pincode as a String.
    ''' </summary>
    Private m_CFA2Pincode As String

    ''' <summary>
    ''' Holds CFA2Phone text.
    ''' </summary>
    Private m_CFA2Phone As String

    ''' <summary>
    ''' Holds CFA2MobileNo text.
    ''' </summary>
    Private m_CFA2MobileNo As String

    ''' <summary>
    ''' Holds CFA2Fax text.
    ''' </summary>
    Private m_CFA2Fax As String

    ''' <summary>
    ''' Holds CFA2Email text.
    ''' </summary>
    Private m_CFA2Email As String

    ''' <summary>
    ''' A Double, 0.0 until set or loaded. A decimal column is converted to the nearest Double, so a
    ''' stored 0.1 is held as the binary value closest to 0.1.
    ''' </summary>
    Private m_StockToSaleRatio As Double

    ''' <summary>
    ''' GodownNumber is a Double. An integer column value of 3 is held as 3.0, and GetProperties
    ''' returns it boxed as Double, not Integer.
    ''' </summary>
    Private m_GodownNumber As Double

    ''' <summary>
    ''' Written only by its setter and by the load. Nothing here stamps it with the current time, so
    ''' a new record keeps Date.MinValue unless a caller sets it.
    ''' </summary>
    Private m_CreationDate As Date

    ''' <summary>
    ''' No setter in this class updates ModifiedDate when another field changes, so it stays at its
    ''' loaded value until it is set directly.
    ''' </summary>
    Private m_ModifiedDate As Date

    ''' <summary>
    ''' Holds CreatedbyUser. The lower-case "by" is part of the name, so a lookup by "CreatedByUser"
    ''' fails.
    ''' </summary>
    Private m_CreatedbyUser As String

    ''' <summary>
    ''' Holds ModifiedbyUser, with the same lower-case "by". Like ModifiedDate, nothing fills it
    ''' automatically.
    ''' </summary>
    Private m_ModifiedbyUser As String

    ''' <summary>
    ''' Importeddate uses a lower-case "date", unlike CreationDate and ModifiedDate, so a lookup by
    ''' "ImportedDate" fails.
    ''' </summary>
    Private m_Importeddate As Date

    ''' <summary>
    ''' IsImported flag, False until set or loaded. It is not tied to Importeddate, so either can
    ''' change without the other.
    ''' </summary>
    Private m_IsImported As Boolean

    ''' <summary>
    ''' Holds FileName as plain text. This class does no path handling on it.
    ''' </summary>
    Private m_FileName As String

    ''' <summary>
    ''' isActive flag, False by default. An instance whose row has a NULL isActive column therefore
    ''' reads as inactive.
    ''' </summary>
    Private m_isActive As Boolean

    ''' <summary>
    ''' DirectStockist flag, False when it has been neither set nor loaded.
    ''' </summary>
    Private m_DirectStockist As Boolean

    ''' <summary>
    ''' LocationId, 0 when unset, which looks the same as a stored 0.
    ''' </summary>
    Private m_LocationId As Integer

    ''' <summary>
    ''' RackCode is an Integer, 0 until set or loaded.
    ''' </summary>
    Private m_RackCode As Integer

    ''' <summary>
    ''' ExpiryDays is an Integer count. Nothing here checks that it is positive.
    ''' </summary>
    Private m_ExpiryDays As Integer

    ''' <summary>
    ''' NonMovingDays1 is one of two independent Integer members. Nothing here requires it to be
    ''' smaller or larger than NonMovingDays2.
    ''' </summary>
    Private m_NonMovingDays1 As Integer

    ''' <summary>
    ''' NonMovingDays2, set and loaded separately from NonMovingDays1.
    ''' </summary>
    Private m_NonMovingDays2 As Integer

    ''' <summary>
    ''' ROPRatio is a Double, 0.0 until set or loaded.
    ''' </summary>
    Private m_ROPRatio As Double

    ''' <summary>
    ''' BeforeExpiryDamageDays is an Integer, independent of AfterExpiryDamageDays.
    ''' </summary>
    Private m_BeforeExpiryDamageDays As Integer

    ''' <summary>
    ''' AfterExpiryDamageDays is an Integer. No ordering against BeforeExpiryDamageDays is enforced.
    ''' </summary>
    Private m_AfterExpiryDamageDays As Integer

    ''' <summary>
    ''' Holds OldCode text, separate from DivisionCode.
    ''' </summary>
    Private m_OldCode As String

    ''' <summary>
    ''' Password is a String that is loaded from its column and queued to its parameter the same way
    ''' as every other text member. This class applies no transformation to it.
    ''' </summary>
    Private m_Password As String

    ''' <summary>
    ''' Holds PrintFormat text as given.
    ''' </summary>
    Private m_PrintFormat As String

    ''' <summary>
    ''' ExpiryDaysofStockSale is an Integer spelled with a lower-case "of" everywhere. It is
    ''' separate from ExpiryDays.
    ''' </summary>
    Private m_ExpiryDaysofStockSale As Integer

    ''' <summary>
    ''' DivisionGroupCode is an Integer, 0 when unset.
    ''' </summary>
    Private m_DivisionGroupCode As Integer

    ''' <summary>
    ''' MasterId is an Integer, 0 when unset.
    ''' </summary>
    Private m_MasterId As Integer

    ''' <summary>
    ''' DivisionSalesRep is an Integer, while SalesRepContactNo is a String. The two are set and
    ''' loaded independently.
    ''' </summary>
    Private m_DivisionSalesRep As Integer

    ''' <summary>
    ''' Holds SalesRepContactNo as text, so formatting in the number is kept.
    ''' </summary>
    Private m_SalesRepContactNo As String

    ''' <summary>
    ''' AllowExpiryClaim flag, False until set or loaded.
    ''' </summary>
    Private m_AllowExpiryClaim As Boolean

    ''' <summary>
    ''' OperatingDate is a Date. If its column is text, the load parses it under the current
    ''' culture, so an ambiguous form like "03/04" depends on that culture.
    ''' </summary>
    Private m_OperatingDate As Date

    ''' <summary>
    ''' ShowBillMessage flag. BillMessage is loaded and kept whether this flag is True or False.
    ''' </summary>
    Private m_ShowBillMessage As Boolean

    ''' <summary>
    ''' Holds BillMessage text as read or set.
    ''' </summary>
    Private m_BillMessage As String

    ''' <summary>
    ''' Every property below follows this same pattern; only the name, the member and the type
    ''' differ.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            ' Every getter and setter in this class refuses to work while IsAffected is true. It
            ' throws NoCurrentDivisionException instead of returning or changing the held value.
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The expression check runs before any write, so a rejected assignment leaves the
                ' member, DirtyFields and AssignmentParams as they were. Through this setter a
                ' field can carry an expression or a plain value, never both.
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = Value
                ' The entry is keyed by property name, so repeated sets mark the field only once.
                ' The field is marked even when the new value equals the old one.
                DirtyFields("DivisionCode") = "DivisionCode"
                ' Only the latest value is kept under this parameter name. The name must stay
                ' "@param_" plus the exact property name, which is the same shape SetProperties
                ' builds from a key.
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting DivisionName to Nothing stores and queues Nothing. The setter makes no DBNull
    ''' conversion and accepts an empty string like any other value.
    ''' </summary>
    Public Property DivisionName() As String
        Get
            If Not IsAffected Then
                Return m_DivisionName
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionName") Then
                    Throw New ExpressionFoundException("DivisionName")
                End If
                m_DivisionName = Value
                DirtyFields("DivisionName") = "DivisionName"
                AssignmentParams("@param_DivisionName") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' On a freshly loaded instance, x.Abbreviation = x.Abbreviation still marks the field dirty
    ''' and queues the loaded text again.
    ''' </summary>
    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                End If
                m_Abbreviation = Value
                DirtyFields("Abbreviation") = "Abbreviation"
                AssignmentParams("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property Manufacturercode() As String
        Get
            If Not IsAffected Then
                Return m_Manufacturercode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Manufacturercode") Then
                    Throw New ExpressionFoundException("Manufacturercode")
                End If
                m_Manufacturercode = Value
                DirtyFields("Manufacturercode") = "Manufacturercode"
                AssignmentParams("@param_Manufacturercode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only m_Address1. After SetProperties queues a new Address1, it still
    ''' returns the loaded line until this setter or another load runs.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not IsAffected Then
                Return m_Address1
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                End If
                m_Address1 = Value
                DirtyFields("Address1") = "Address1"
                AssignmentParams("@param_Address1") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetProperties with the key "Address2" or "Address 2" reaches this getter, but "address2"
    ''' does not, because the lookup is case-sensitive.
    ''' </summary>
    Public Property Address2() As String
        Get
            If Not IsAffected Then
                Return m_Address2
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                End If
                m_Address2 = Value
                DirtyFields("Address2") = "Address2"
                AssignmentParams("@param_Address2") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Address3 can be set while Address1 and Address2 stay unset. Each line is queued on its own,
    ''' so queuing Address3 adds no entries for the other two.
    ''' </summary>
    Public Property Address3() As String
        Get
            If Not IsAffected Then
                Return m_Address3
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                End If
                m_Address3 = Value
                DirtyFields("Address3") = "Address3"
                AssignmentParams("@param_Address3") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Worked case: SetProperties with {"Citycode": "12"} queues the String "12" while this getter
    ''' still returns the old Integer. Setting Citycode = 12 afterwards queues the Integer 12 and
    ''' updates the member.
    ''' </summary>
    Public Property Citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_Citycode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Citycode") Then
                    Throw New ExpressionFoundException("Citycode")
                End If
                m_Citycode = Value
                DirtyFields("Citycode") = "Citycode"
                AssignmentParams("@param_Citycode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes any String. Nothing here checks State against Citycode or a list of allowed
    ''' values.
    ''' </summary>
    Public Property State() As String
        Get
            If Not IsAffected Then
                Return m_State
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_State") Then
                    Throw New ExpressionFoundException("State")
                End If
                m_State = Value
                DirtyFields("State") = "State"
                AssignmentParams("@param_State") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The queued value is the String exactly as given, so an empty string and Nothing are queued
    ''' as two different values.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If Not IsAffected Then
                Return m_Pincode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                End If
                m_Pincode = Value
                DirtyFields("Pincode") = "Pincode"
                AssignmentParams("@param_Pincode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lookups by name must spell it "Contactperson1". GetProperties with "ContactPerson1" throws
    ''' PropertyNotFoundException.
    ''' </summary>
    Public Property Contactperson1() As String
        Get
            If Not IsAffected Then
                Return m_Contactperson1
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson1") Then
                    Throw New ExpressionFoundException("Contactperson1")
                End If
                m_Contactperson1 = Value
                DirtyFields("Contactperson1") = "Contactperson1"
                AssignmentParams("@param_Contactperson1") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' While IsAffected is true, a value loaded earlier stays in m_Phone but cannot be read through
    ''' this property until IsAffected is false again.
    ''' </summary>
    Public Property Phone() As String
        Get
            If Not IsAffected Then
                Return m_Phone
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Phone") Then
                    Throw New ExpressionFoundException("Phone")
                End If
                m_Phone = Value
                DirtyFields("Phone") = "Phone"
                AssignmentParams("@param_Phone") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The ExpressionFoundException carries the property name "Fax", not the parameter name, so
    ''' handlers see the plain field name.
    ''' </summary>
    Public Property Fax() As String
        Get
            If Not IsAffected Then
                Return m_Fax
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Fax") Then
                    Throw New ExpressionFoundException("Fax")
                End If
                m_Fax = Value
                DirtyFields("Fax") = "Fax"
                AssignmentParams("@param_Fax") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read through GetProperties, Email comes back as a String boxed in Object, or Nothing when
    ''' the member was never written.
    ''' </summary>
    Public Property Email() As String
        Get
            If Not IsAffected Then
                Return m_Email
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Email") Then
                    Throw New ExpressionFoundException("Email")
                End If
                m_Email = Value
                DirtyFields("Email") = "Email"
                AssignmentParams("@param_Email") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set and read independently of Address1 to Address3. Writing one never marks the others
    ''' dirty.
    ''' </summary>
    Public Property Localaddress() As String
        Get
            If Not IsAffected Then
                Return m_Localaddress
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Localaddress") Then
                    Throw New ExpressionFoundException("Localaddress")
                End If
                m_Localaddress = Value
                DirtyFields("Localaddress") = "Localaddress"
                AssignmentParams("@param_Localaddress") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each CP1 setter queues its own parameter, so setting every CP1 property, from CP1Address1 to
    ''' CP1Email, queues eleven separate entries.
    ''' </summary>
    Public Property CP1Address1() As String
        Get
            If Not IsAffected Then
                Return m_CP1Address1
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Address1") Then
                    Throw New ExpressionFoundException("CP1Address1")
                End If
                m_CP1Address1 = Value
                DirtyFields("CP1Address1") = "CP1Address1"
                AssignmentParams("@param_CP1Address1") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP1Address2() As String
        Get
            If Not IsAffected Then
                Return m_CP1Address2
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Address2") Then
                    Throw New ExpressionFoundException("CP1Address2")
                End If
                m_CP1Address2 = Value
                DirtyFields("CP1Address2") = "CP1Address2"
                AssignmentParams("@param_CP1Address2") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP1Address3() As String
        Get
            If Not IsAffected Then
                Return m_CP1Address3
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Address3") Then
                    Throw New ExpressionFoundException("CP1Address3")
                End If
                m_CP1Address3 = Value
                DirtyFields("CP1Address3") = "CP1Address3"
                AssignmentParams("@param_CP1Address3") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer property cannot hold Nothing. Assigning Nothing to it in VB gives 0, which is
    ''' stored and queued as 0.
    ''' </summary>
    Public Property CP1Citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_CP1Citycode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Citycode") Then
                    Throw New ExpressionFoundException("CP1Citycode")
                End If
                m_CP1Citycode = Value
                DirtyFields("CP1Citycode") = "CP1Citycode"
                AssignmentParams("@param_CP1Citycode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Capital S here: GetProperties needs "CP1State", whereas the CFA1 group needs "CFA1state".
    ''' </summary>
    Public Property CP1State() As String
        Get
            If Not IsAffected Then
                Return m_CP1State
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1State") Then
                    Throw New ExpressionFoundException("CP1State")
                End If
                m_CP1State = Value
                DirtyFields("CP1State") = "CP1State"
                AssignmentParams("@param_CP1State") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CP1Pincode is queued as a String, independent of the division's Pincode.
    ''' </summary>
    Public Property CP1Pincode() As String
        Get
            If Not IsAffected Then
                Return m_CP1Pincode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Pincode") Then
                    Throw New ExpressionFoundException("CP1Pincode")
                End If
                m_CP1Pincode = Value
                DirtyFields("CP1Pincode") = "CP1Pincode"
                AssignmentParams("@param_CP1Pincode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Designation exists only for the CP1 and CP2 groups. GetProperties with plain "Designation"
    ''' finds no property and throws.
    ''' </summary>
    Public Property CP1Designation() As String
        Get
            If Not IsAffected Then
                Return m_CP1Designation
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Designation") Then
                    Throw New ExpressionFoundException("CP1Designation")
                End If
                m_CP1Designation = Value
                DirtyFields("CP1Designation") = "CP1Designation"
                AssignmentParams("@param_CP1Designation") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP1Phone() As String
        Get
            If Not IsAffected Then
                Return m_CP1Phone
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Phone") Then
                    Throw New ExpressionFoundException("CP1Phone")
                End If
                m_CP1Phone = Value
                DirtyFields("CP1Phone") = "CP1Phone"
                AssignmentParams("@param_CP1Phone") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetProperties with the key "CP1 Mobile No" reaches this property, because all spaces are
    ''' removed before the lookup.
    ''' </summary>
    Public Property CP1MobileNo() As String
        Get
            If Not IsAffected Then
                Return m_CP1MobileNo
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1MobileNo") Then
                    Throw New ExpressionFoundException("CP1MobileNo")
                End If
                m_CP1MobileNo = Value
                DirtyFields("CP1MobileNo") = "CP1MobileNo"
                AssignmentParams("@param_CP1MobileNo") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP1Fax() As String
        Get
            If Not IsAffected Then
                Return m_CP1Fax
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Fax") Then
                    Throw New ExpressionFoundException("CP1Fax")
                End If
                m_CP1Fax = Value
                DirtyFields("CP1Fax") = "CP1Fax"
                AssignmentParams("@param_CP1Fax") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP1Email() As String
        Get
            If Not IsAffected Then
                Return m_CP1Email
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP1Email") Then
                    Throw New ExpressionFoundException("CP1Email")
                End If
                m_CP1Email = Value
                DirtyFields("CP1Email") = "CP1Email"
                AssignmentParams("@param_CP1Email") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Contactperson2 leaves Contactperson1 and its queued value untouched.
    ''' </summary>
    Public Property Contactperson2() As String
        Get
            If Not IsAffected Then
                Return m_Contactperson2
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Contactperson2") Then
                    Throw New ExpressionFoundException("Contactperson2")
                End If
                m_Contactperson2 = Value
                DirtyFields("Contactperson2") = "Contactperson2"
                AssignmentParams("@param_Contactperson2") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting CFAgency1 changes no CFA1 member and queues no CFA1 parameter.
    ''' </summary>
    Public Property CFAgency1() As String
        Get
            If Not IsAffected Then
                Return m_CFAgency1
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency1") Then
                    Throw New ExpressionFoundException("CFAgency1")
                End If
                m_CFAgency1 = Value
                DirtyFields("CFAgency1") = "CFAgency1"
                AssignmentParams("@param_CFAgency1") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFAgency2() As String
        Get
            If Not IsAffected Then
                Return m_CFAgency2
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFAgency2") Then
                    Throw New ExpressionFoundException("CFAgency2")
                End If
                m_CFAgency2 = Value
                DirtyFields("CFAgency2") = "CFAgency2"
                AssignmentParams("@param_CFAgency2") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of Manufacturercode. Setting one leaves the other and its queued value as they
    ''' were.
    ''' </summary>
    Public Property Mfrshortname() As String
        Get
            If Not IsAffected Then
                Return m_Mfrshortname
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mfrshortname") Then
                    Throw New ExpressionFoundException("Mfrshortname")
                End If
                m_Mfrshortname = Value
                DirtyFields("Mfrshortname") = "Mfrshortname"
                AssignmentParams("@param_Mfrshortname") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DirtyFields key "CP2Address1" differs from "CP1Address1", so the two groups never
    ''' overwrite each other's entries.
    ''' </summary>
    Public Property CP2Address1() As String
        Get
            If Not IsAffected Then
                Return m_CP2Address1
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Address1") Then
                    Throw New ExpressionFoundException("CP2Address1")
                End If
                m_CP2Address1 = Value
                DirtyFields("CP2Address1") = "CP2Address1"
                AssignmentParams("@param_CP2Address1") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP2Address2() As String
        Get
            If Not IsAffected Then
                Return m_CP2Address2
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Address2") Then
                    Throw New ExpressionFoundException("CP2Address2")
                End If
                m_CP2Address2 = Value
                DirtyFields("CP2Address2") = "CP2Address2"
                AssignmentParams("@param_CP2Address2") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP2Address3() As String
        Get
            If Not IsAffected Then
                Return m_CP2Address3
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Address3") Then
                    Throw New ExpressionFoundException("CP2Address3")
                End If
                m_CP2Address3 = Value
                DirtyFields("CP2Address3") = "CP2Address3"
                AssignmentParams("@param_CP2Address3") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This name uses a lower-case "citycode", and its DirtyFields key and parameter follow the
    ''' same spelling. GetProperties looks names up case-sensitively, so the key "CP2Citycode" is
    ''' not found.
    ''' </summary>
    Public Property CP2citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_CP2citycode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2citycode") Then
                    Throw New ExpressionFoundException("CP2citycode")
                End If
                m_CP2citycode = Value
                DirtyFields("CP2citycode") = "CP2citycode"
                AssignmentParams("@param_CP2citycode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Capital S, as in CP1State. The lower-case form "CP2state" is not found by GetProperties.
    ''' </summary>
    Public Property CP2State() As String
        Get
            If Not IsAffected Then
                Return m_CP2State
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2State") Then
                    Throw New ExpressionFoundException("CP2State")
                End If
                m_CP2State = Value
                DirtyFields("CP2State") = "CP2State"
                AssignmentParams("@param_CP2State") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP2Pincode() As String
        Get
            If Not IsAffected Then
                Return m_CP2Pincode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Pincode") Then
                    Throw New ExpressionFoundException("CP2Pincode")
                End If
                m_CP2Pincode = Value
                DirtyFields("CP2Pincode") = "CP2Pincode"
                AssignmentParams("@param_CP2Pincode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP2Designation() As String
        Get
            If Not IsAffected Then
                Return m_CP2Designation
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Designation") Then
                    Throw New ExpressionFoundException("CP2Designation")
                End If
                m_CP2Designation = Value
                DirtyFields("CP2Designation") = "CP2Designation"
                AssignmentParams("@param_CP2Designation") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP2Phone() As String
        Get
            If Not IsAffected Then
                Return m_CP2Phone
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Phone") Then
                    Throw New ExpressionFoundException("CP2Phone")
                End If
                m_CP2Phone = Value
                DirtyFields("CP2Phone") = "CP2Phone"
                AssignmentParams("@param_CP2Phone") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reached by GetProperties through "CP2MobileNo" or any spaced form of it, such as "CP2 Mobile
    ''' No".
    ''' </summary>
    Public Property CP2MobileNo() As String
        Get
            If Not IsAffected Then
                Return m_CP2MobileNo
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2MobileNo") Then
                    Throw New ExpressionFoundException("CP2MobileNo")
                End If
                m_CP2MobileNo = Value
                DirtyFields("CP2MobileNo") = "CP2MobileNo"
                AssignmentParams("@param_CP2MobileNo") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP2Fax() As String
        Get
            If Not IsAffected Then
                Return m_CP2Fax
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Fax") Then
                    Throw New ExpressionFoundException("CP2Fax")
                End If
                m_CP2Fax = Value
                DirtyFields("CP2Fax") = "CP2Fax"
                AssignmentParams("@param_CP2Fax") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CP2Email() As String
        Get
            If Not IsAffected Then
                Return m_CP2Email
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CP2Email") Then
                    Throw New ExpressionFoundException("CP2Email")
                End If
                m_CP2Email = Value
                DirtyFields("CP2Email") = "CP2Email"
                AssignmentParams("@param_CP2Email") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The CFA1 group has no designation property, so the CP pattern of names cannot simply be
    ''' reused for it.
    ''' </summary>
    Public Property CFA1Address1() As String
        Get
            If Not IsAffected Then
                Return m_CFA1Address1
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA1Address1") Then
                    Throw New ExpressionFoundException("CFA1Address1")
                End If
                m_CFA1Address1 = Value
                DirtyFields("CFA1Address1") = "CFA1Address1"
                AssignmentParams("@param_CFA1Address1") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA1Address2() As String
        Get
            If Not IsAffected Then
                Return m_CFA1Address2
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA1Address2") Then
                    Throw New ExpressionFoundException("CFA1Address2")
                End If
                m_CFA1Address2 = Value
                DirtyFields("CFA1Address2") = "CFA1Address2"
                AssignmentParams("@param_CFA1Address2") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA1Address3() As String
        Get
            If Not IsAffected Then
                Return m_CFA1Address3
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA1Address3") Then
                    Throw New ExpressionFoundException("CFA1Address3")
                End If
                m_CFA1Address3 = Value
                DirtyFields("CFA1Address3") = "CFA1Address3"
                AssignmentParams("@param_CFA1Address3") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This name uses a lower-case "citycode". Lookups by name must use this exact casing, or
    ''' GetProperties throws PropertyNotFoundException.
    ''' </summary>
    Public Property CFA1citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_CFA1citycode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA1citycode") Then
                    Throw New ExpressionFoundException("CFA1citycode")
                End If
                m_CFA1citycode = Value
                DirtyFields("CFA1citycode") = "CFA1citycode"
                AssignmentParams("@param_CFA1citycode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This name uses a lower-case "state", unlike CFA2State. Lookups by name must use this exact
    ''' casing.
    ''' </summary>
    Public Property CFA1state() As String
        Get
            If Not IsAffected Then
                Return m_CFA1state
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA1state") Then
                    Throw New ExpressionFoundException("CFA1state")
                End If
                m_CFA1state = Value
                DirtyFields("CFA1state") = "CFA1state"
                AssignmentParams("@param_CFA1state") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CFA1Pincode follows the standard casing, although CFA1citycode and CFA1state in the same
    ''' group do not.
    ''' </summary>
    Public Property CFA1Pincode() As String
        Get
            If Not IsAffected Then
                Return m_CFA1Pincode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA1Pincode") Then
                    Throw New ExpressionFoundException("CFA1Pincode")
                End If
                m_CFA1Pincode = Value
                DirtyFields("CFA1Pincode") = "CFA1Pincode"
                AssignmentParams("@param_CFA1Pincode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA1Phone() As String
        Get
            If Not IsAffected Then
                Return m_CFA1Phone
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA1Phone") Then
                    Throw New ExpressionFoundException("CFA1Phone")
                End If
                m_CFA1Phone = Value
                DirtyFields("CFA1Phone") = "CFA1Phone"
                AssignmentParams("@param_CFA1Phone") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA1MobileNo() As String
        Get
            If Not IsAffected Then
                Return m_CFA1MobileNo
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA1MobileNo") Then
                    Throw New ExpressionFoundException("CFA1MobileNo")
                End If
                m_CFA1MobileNo = Value
                DirtyFields("CFA1MobileNo") = "CFA1MobileNo"
                AssignmentParams("@param_CFA1MobileNo") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA1Fax() As String
        Get
            If Not IsAffected Then
                Return m_CFA1Fax
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA1Fax") Then
                    Throw New ExpressionFoundException("CFA1Fax")
                End If
                m_CFA1Fax = Value
                DirtyFields("CFA1Fax") = "CFA1Fax"
                AssignmentParams("@param_CFA1Fax") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA1Email() As String
        Get
            If Not IsAffected Then
                Return m_CFA1Email
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA1Email") Then
                    Throw New ExpressionFoundException("CFA1Email")
                End If
                m_CFA1Email = Value
                DirtyFields("CFA1Email") = "CFA1Email"
                AssignmentParams("@param_CFA1Email") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The CFA2 setters mark keys such as "CFA2Address1" that never collide with the CFA1 keys.
    ''' </summary>
    Public Property CFA2Address1() As String
        Get
            If Not IsAffected Then
                Return m_CFA2Address1
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA2Address1") Then
                    Throw New ExpressionFoundException("CFA2Address1")
                End If
                m_CFA2Address1 = Value
                DirtyFields("CFA2Address1") = "CFA2Address1"
                AssignmentParams("@param_CFA2Address1") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA2Address2() As String
        Get
            If Not IsAffected Then
                Return m_CFA2Address2
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA2Address2") Then
                    Throw New ExpressionFoundException("CFA2Address2")
                End If
                m_CFA2Address2 = Value
                DirtyFields("CFA2Address2") = "CFA2Address2"
                AssignmentParams("@param_CFA2Address2") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA2Address3() As String
        Get
            If Not IsAffected Then
                Return m_CFA2Address3
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA2Address3") Then
                    Throw New ExpressionFoundException("CFA2Address3")
                End If
                m_CFA2Address3 = Value
                DirtyFields("CFA2Address3") = "CFA2Address3"
                AssignmentParams("@param_CFA2Address3") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Capital C here. Changing only the digit in "CFA1citycode" gives "CFA2citycode", which
    ''' GetProperties does not find.
    ''' </summary>
    Public Property CFA2Citycode() As Integer
        Get
            If Not IsAffected Then
                Return m_CFA2Citycode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA2Citycode") Then
                    Throw New ExpressionFoundException("CFA2Citycode")
                End If
                m_CFA2Citycode = Value
                DirtyFields("CFA2Citycode") = "CFA2Citycode"
                AssignmentParams("@param_CFA2Citycode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Capital S here, so "CFA2state", built from the CFA1 spelling, is not found.
    ''' </summary>
    Public Property CFA2State() As String
        Get
            If Not IsAffected Then
                Return m_CFA2State
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA2State") Then
                    Throw New ExpressionFoundException("CFA2State")
                End If
                m_CFA2State = Value
                DirtyFields("CFA2State") = "CFA2State"
                AssignmentParams("@param_CFA2State") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA2Pincode() As String
        Get
            If Not IsAffected Then
                Return m_CFA2Pincode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA2Pincode") Then
                    Throw New ExpressionFoundException("CFA2Pincode")
                End If
                m_CFA2Pincode = Value
                DirtyFields("CFA2Pincode") = "CFA2Pincode"
                AssignmentParams("@param_CFA2Pincode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA2Phone() As String
        Get
            If Not IsAffected Then
                Return m_CFA2Phone
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA2Phone") Then
                    Throw New ExpressionFoundException("CFA2Phone")
                End If
                m_CFA2Phone = Value
                DirtyFields("CFA2Phone") = "CFA2Phone"
                AssignmentParams("@param_CFA2Phone") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA2MobileNo() As String
        Get
            If Not IsAffected Then
                Return m_CFA2MobileNo
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA2MobileNo") Then
                    Throw New ExpressionFoundException("CFA2MobileNo")
                End If
                m_CFA2MobileNo = Value
                DirtyFields("CFA2MobileNo") = "CFA2MobileNo"
                AssignmentParams("@param_CFA2MobileNo") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA2Fax() As String
        Get
            If Not IsAffected Then
                Return m_CFA2Fax
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA2Fax") Then
                    Throw New ExpressionFoundException("CFA2Fax")
                End If
                m_CFA2Fax = Value
                DirtyFields("CFA2Fax") = "CFA2Fax"
                AssignmentParams("@param_CFA2Fax") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    Public Property CFA2Email() As String
        Get
            If Not IsAffected Then
                Return m_CFA2Email
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CFA2Email") Then
                    Throw New ExpressionFoundException("CFA2Email")
                End If
                m_CFA2Email = Value
                DirtyFields("CFA2Email") = "CFA2Email"
                AssignmentParams("@param_CFA2Email") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Double is accepted, including 0, negatives, NaN and infinity. Nothing here checks the
    ''' range.
    ''' </summary>
    Public Property StockToSaleRatio() As Double
        Get
            If Not IsAffected Then
                Return m_StockToSaleRatio
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockToSaleRatio") Then
                    Throw New ExpressionFoundException("StockToSaleRatio")
                End If
                m_StockToSaleRatio = Value
                DirtyFields("StockToSaleRatio") = "StockToSaleRatio"
                AssignmentParams("@param_StockToSaleRatio") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes a Double, so 2.5 is stored and queued as 2.5. Nothing here rounds it to a
    ''' whole number.
    ''' </summary>
    Public Property GodownNumber() As Double
        Get
            If Not IsAffected Then
                Return m_GodownNumber
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GodownNumber") Then
                    Throw New ExpressionFoundException("GodownNumber")
                End If
                m_GodownNumber = Value
                DirtyFields("GodownNumber") = "GodownNumber"
                AssignmentParams("@param_GodownNumber") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Date is a value type, so an unset or NULL creation date reads as Date.MinValue, never
    ''' Nothing. The same holds for every Date property here.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting another property does not touch ModifiedDate. A caller that wants it changed must
    ''' set it explicitly.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' GetProperties needs "CreatedbyUser" with a lower-case "by". The key "Createdby User" also
    ''' works, because its space is removed.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same lower-case "by" rule as CreatedbyUser, and it is not filled automatically by any other
    ''' setter.
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Setting Importeddate leaves IsImported unchanged, and setting IsImported leaves Importeddate
    ''' unchanged.
    ''' </summary>
    Public Property Importeddate() As Date
        Get
            If Not IsAffected Then
                Return m_Importeddate
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Importeddate") Then
                    Throw New ExpressionFoundException("Importeddate")
                End If
                m_Importeddate = Value
                DirtyFields("Importeddate") = "Importeddate"
                AssignmentParams("@param_Importeddate") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Boolean is queued here, so at this point the parameter holds True or False, not 1 or 0.
    ''' </summary>
    Public Property IsImported() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw New ExpressionFoundException("IsImported")
                End If
                m_IsImported = Value
                DirtyFields("IsImported") = "IsImported"
                AssignmentParams("@param_IsImported") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An ordinary String field. GetProperties with the key "FileName" or "File Name" reaches it.
    ''' </summary>
    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                End If
                m_FileName = Value
                DirtyFields("FileName") = "FileName"
                AssignmentParams("@param_FileName") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This name starts with a lower-case "is". Lookups by name must use "isActive" exactly.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                End If
                m_isActive = Value
                DirtyFields("isActive") = "isActive"
                AssignmentParams("@param_isActive") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DirectStockist reads False both for a stored False and for a NULL or never-loaded column.
    ''' </summary>
    Public Property DirectStockist() As Boolean
        Get
            If Not IsAffected Then
                Return m_DirectStockist
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DirectStockist") Then
                    Throw New ExpressionFoundException("DirectStockist")
                End If
                m_DirectStockist = Value
                DirtyFields("DirectStockist") = "DirectStockist"
                AssignmentParams("@param_DirectStockist") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' LocationId is queued as an Integer. A later SetProperties call with the same key replaces it
    ''' with whatever type that table holds.
    ''' </summary>
    Public Property LocationId() As Integer
        Get
            If Not IsAffected Then
                Return m_LocationId
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New ExpressionFoundException("LocationId")
                End If
                m_LocationId = Value
                DirtyFields("LocationId") = "LocationId"
                AssignmentParams("@param_LocationId") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RackCode is queued as an Integer. Nothing here checks it against any list of racks.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RackCode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                End If
                m_RackCode = Value
                DirtyFields("RackCode") = "RackCode"
                AssignmentParams("@param_RackCode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No relation is enforced between ExpiryDays and ExpiryDaysofStockSale. Each is set and queued
    ''' alone.
    ''' </summary>
    Public Property ExpiryDays() As Integer
        Get
            If Not IsAffected Then
                Return m_ExpiryDays
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDays") Then
                    Throw New ExpressionFoundException("ExpiryDays")
                End If
                m_ExpiryDays = Value
                DirtyFields("ExpiryDays") = "ExpiryDays"
                AssignmentParams("@param_ExpiryDays") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' NonMovingDays1 and NonMovingDays2 are queued under separate parameters and can be set in
    ''' either order.
    ''' </summary>
    Public Property NonMovingDays1() As Integer
        Get
            If Not IsAffected Then
                Return m_NonMovingDays1
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NonMovingDays1") Then
                    Throw New ExpressionFoundException("NonMovingDays1")
                End If
                m_NonMovingDays1 = Value
                DirtyFields("NonMovingDays1") = "NonMovingDays1"
                AssignmentParams("@param_NonMovingDays1") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting NonMovingDays2 never adjusts NonMovingDays1.
    ''' </summary>
    Public Property NonMovingDays2() As Integer
        Get
            If Not IsAffected Then
                Return m_NonMovingDays2
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NonMovingDays2") Then
                    Throw New ExpressionFoundException("NonMovingDays2")
                End If
                m_NonMovingDays2 = Value
                DirtyFields("NonMovingDays2") = "NonMovingDays2"
                AssignmentParams("@param_NonMovingDays2") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ROPRatio accepts any Double. Setting 0 still marks it dirty and queues 0.
    ''' </summary>
    Public Property ROPRatio() As Double
        Get
            If Not IsAffected Then
                Return m_ROPRatio
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ROPRatio") Then
                    Throw New ExpressionFoundException("ROPRatio")
                End If
                m_ROPRatio = Value
                DirtyFields("ROPRatio") = "ROPRatio"
                AssignmentParams("@param_ROPRatio") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BeforeExpiryDamageDays is queued as an Integer, independent of AfterExpiryDamageDays.
    ''' </summary>
    Public Property BeforeExpiryDamageDays() As Integer
        Get
            If Not IsAffected Then
                Return m_BeforeExpiryDamageDays
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BeforeExpiryDamageDays") Then
                    Throw New ExpressionFoundException("BeforeExpiryDamageDays")
                End If
                m_BeforeExpiryDamageDays = Value
                DirtyFields("BeforeExpiryDamageDays") = "BeforeExpiryDamageDays"
                AssignmentParams("@param_BeforeExpiryDamageDays") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AfterExpiryDamageDays accepts any Integer, including negatives.
    ''' </summary>
    Public Property AfterExpiryDamageDays() As Integer
        Get
            If Not IsAffected Then
                Return m_AfterExpiryDamageDays
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AfterExpiryDamageDays") Then
                    Throw New ExpressionFoundException("AfterExpiryDamageDays")
                End If
                m_AfterExpiryDamageDays = Value
                DirtyFields("AfterExpiryDamageDays") = "AfterExpiryDamageDays"
                AssignmentParams("@param_AfterExpiryDamageDays") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting OldCode does not change DivisionCode or its queued value.
    ''' </summary>
    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                End If
                m_OldCode = Value
                DirtyFields("OldCode") = "OldCode"
                AssignmentParams("@param_OldCode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern as every text property. The queued value is the String exactly as
    ''' given.
    ''' </summary>
    Public Property Password() As String
        Get
            If Not IsAffected Then
                Return m_Password
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Password") Then
                    Throw New ExpressionFoundException("Password")
                End If
                m_Password = Value
                DirtyFields("Password") = "Password"
                AssignmentParams("@param_Password") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PrintFormat is queued as the given String, with no check against known formats here.
    ''' </summary>
    Public Property PrintFormat() As String
        Get
            If Not IsAffected Then
                Return m_PrintFormat
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintFormat") Then
                    Throw New ExpressionFoundException("PrintFormat")
                End If
                m_PrintFormat = Value
                DirtyFields("PrintFormat") = "PrintFormat"
                AssignmentParams("@param_PrintFormat") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetProperties needs the lower-case "of" in "ExpiryDaysofStockSale". "ExpiryDaysOfStockSale"
    ''' throws PropertyNotFoundException.
    ''' </summary>
    Public Property ExpiryDaysofStockSale() As Integer
        Get
            If Not IsAffected Then
                Return m_ExpiryDaysofStockSale
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDaysofStockSale") Then
                    Throw New ExpressionFoundException("ExpiryDaysofStockSale")
                End If
                m_ExpiryDaysofStockSale = Value
                DirtyFields("ExpiryDaysofStockSale") = "ExpiryDaysofStockSale"
                AssignmentParams("@param_ExpiryDaysofStockSale") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DivisionGroupCode is queued as an Integer, and 0 is a valid value to queue.
    ''' </summary>
    Public Property DivisionGroupCode() As Integer
        Get
            If Not IsAffected Then
                Return m_DivisionGroupCode
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionGroupCode") Then
                    Throw New ExpressionFoundException("DivisionGroupCode")
                End If
                m_DivisionGroupCode = Value
                DirtyFields("DivisionGroupCode") = "DivisionGroupCode"
                AssignmentParams("@param_DivisionGroupCode") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MasterId is an ordinary Integer property here. Setting it marks and queues it like any other
    ''' field.
    ''' </summary>
    Public Property MasterId() As Integer
        Get
            If Not IsAffected Then
                Return m_MasterId
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterId") Then
                    Throw New ExpressionFoundException("MasterId")
                End If
                m_MasterId = Value
                DirtyFields("MasterId") = "MasterId"
                AssignmentParams("@param_MasterId") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer property. The contact number for the same person is held separately in
    ''' SalesRepContactNo.
    ''' </summary>
    Public Property DivisionSalesRep() As Integer
        Get
            If Not IsAffected Then
                Return m_DivisionSalesRep
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionSalesRep") Then
                    Throw New ExpressionFoundException("DivisionSalesRep")
                End If
                m_DivisionSalesRep = Value
                DirtyFields("DivisionSalesRep") = "DivisionSalesRep"
                AssignmentParams("@param_DivisionSalesRep") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesRepContactNo is queued as text, independent of DivisionSalesRep.
    ''' </summary>
    Public Property SalesRepContactNo() As String
        Get
            If Not IsAffected Then
                Return m_SalesRepContactNo
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesRepContactNo") Then
                    Throw New ExpressionFoundException("SalesRepContactNo")
                End If
                m_SalesRepContactNo = Value
                DirtyFields("SalesRepContactNo") = "SalesRepContactNo"
                AssignmentParams("@param_SalesRepContactNo") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AllowExpiryClaim is queued as a Boolean. Setting False on a False member still marks it
    ''' dirty.
    ''' </summary>
    Public Property AllowExpiryClaim() As Boolean
        Get
            If Not IsAffected Then
                Return m_AllowExpiryClaim
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AllowExpiryClaim") Then
                    Throw New ExpressionFoundException("AllowExpiryClaim")
                End If
                m_AllowExpiryClaim = Value
                DirtyFields("AllowExpiryClaim") = "AllowExpiryClaim"
                AssignmentParams("@param_AllowExpiryClaim") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning a Date with a time part queues the full value. Nothing here truncates it to
    ''' midnight.
    ''' </summary>
    Public Property OperatingDate() As Date
        Get
            If Not IsAffected Then
                Return m_OperatingDate
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OperatingDate") Then
                    Throw New ExpressionFoundException("OperatingDate")
                End If
                m_OperatingDate = Value
                DirtyFields("OperatingDate") = "OperatingDate"
                AssignmentParams("@param_OperatingDate") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting ShowBillMessage to False does not clear BillMessage or its queued value.
    ''' </summary>
    Public Property ShowBillMessage() As Boolean
        Get
            If Not IsAffected Then
                Return m_ShowBillMessage
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShowBillMessage") Then
                    Throw New ExpressionFoundException("ShowBillMessage")
                End If
                m_ShowBillMessage = Value
                DirtyFields("ShowBillMessage") = "ShowBillMessage"
                AssignmentParams("@param_ShowBillMessage") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting BillMessage does not set ShowBillMessage, so a message can be queued while the flag
    ''' stays False.
    ''' </summary>
    Public Property BillMessage() As String
        Get
            If Not IsAffected Then
                Return m_BillMessage
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillMessage") Then
                    Throw New ExpressionFoundException("BillMessage")
                End If
                m_BillMessage = Value
                DirtyFields("BillMessage") = "BillMessage"
                AssignmentParams("@param_BillMessage") = Value
            Else
                Throw New NoCurrentDivisionException()
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Builds an instance with no condition. As in the other constructor, Table is set after the
    ''' base constructor, so every instance works on the Divisions table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Protected, so only a subclass constructor can call it. Together with MustInherit, this
        ' means GenericDivision is never created on its own.
        MyBase.New(Connection, Transaction)
        ' A subclass constructor that assigns Table after chaining here replaces this value, since
        ' this assignment runs first.
        Table = "Divisions"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to GenericWrapper unchanged. Table is
    ''' assigned only after that constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is handed to GenericWrapper unchanged. Nothing in this class reads it
        ' afterwards.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' The same literal as in the other constructor, so both paths end with the same Table
        ' value.
        Table = "Divisions"
    End Sub

#End Region

#Region "Appropriate SetFieldValuesToFieldMembers routine and SetProperties"

    ''' <summary>
    ''' Copies one row of the reader into the members. The reader must already be on a row. It does
    ''' not touch DirtyFields or AssignmentParams, so loading never marks a field as changed, and it
    ''' does not test IsAffected. An override that reads extra columns should still call this one,
    ''' or the division members stay unset.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' A failure partway through stops the load. Members read before the failing column keep
        ' their new values and later ones keep their old values, so the object can hold a mix of
        ' two rows.
        Try
            ' A NULL column skips the assignment, so the member keeps what it held before. On a
            ' fresh instance that is Nothing for strings, 0 for numbers, False for flags and
            ' Date.MinValue for dates. If the same instance is loaded again, it keeps the earlier
            ' row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                ' GetOrdinal throws IndexOutOfRangeException if the reader has no column of this
                ' name, so the query must select every column read here. Option Strict Off
                ' converts the Object from GetValue to the member's type at run time. A value that
                ' cannot convert throws InvalidCastException.
                m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            End If
            ' Each column name is resolved by GetOrdinal twice, once for the NULL test and once
            ' for the read. Both calls return the same index for the same row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionName")) Then
                m_DivisionName = Reader.GetValue(Reader.GetOrdinal("DivisionName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturercode")) Then
                m_Manufacturercode = Reader.GetValue(Reader.GetOrdinal("Manufacturercode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = Reader.GetValue(Reader.GetOrdinal("Address1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = Reader.GetValue(Reader.GetOrdinal("Address2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = Reader.GetValue(Reader.GetOrdinal("Address3"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                ' If this column holds a fractional number, it is rounded to even on its way into
                ' the Integer member: 2.5 becomes 2 and 3.5 becomes 4. The same applies to every
                ' Integer member read here.
                m_Citycode = Reader.GetValue(Reader.GetOrdinal("Citycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = Reader.GetValue(Reader.GetOrdinal("State"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                ' If the Pincode column is numeric, the String member receives its text form, so
                ' 12345 becomes "12345".
                m_Pincode = Reader.GetValue(Reader.GetOrdinal("Pincode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1")) Then
                m_Contactperson1 = Reader.GetValue(Reader.GetOrdinal("Contactperson1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
                m_Phone = Reader.GetValue(Reader.GetOrdinal("Phone"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Fax")) Then
                m_Fax = Reader.GetValue(Reader.GetOrdinal("Fax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                m_Email = Reader.GetValue(Reader.GetOrdinal("Email"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Localaddress")) Then
                m_Localaddress = Reader.GetValue(Reader.GetOrdinal("Localaddress"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address1")) Then
                m_CP1Address1 = Reader.GetValue(Reader.GetOrdinal("CP1Address1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address2")) Then
                m_CP1Address2 = Reader.GetValue(Reader.GetOrdinal("CP1Address2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address3")) Then
                m_CP1Address3 = Reader.GetValue(Reader.GetOrdinal("CP1Address3"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Citycode")) Then
                ' A CP1Citycode column value beyond the Integer range, such as 3000000000, throws
                ' OverflowException here and stops the load at this column.
                m_CP1Citycode = Reader.GetValue(Reader.GetOrdinal("CP1Citycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1State")) Then
                m_CP1State = Reader.GetValue(Reader.GetOrdinal("CP1State"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Pincode")) Then
                m_CP1Pincode = Reader.GetValue(Reader.GetOrdinal("CP1Pincode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Designation")) Then
                m_CP1Designation = Reader.GetValue(Reader.GetOrdinal("CP1Designation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Phone")) Then
                m_CP1Phone = Reader.GetValue(Reader.GetOrdinal("CP1Phone"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1MobileNo")) Then
                m_CP1MobileNo = Reader.GetValue(Reader.GetOrdinal("CP1MobileNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Fax")) Then
                m_CP1Fax = Reader.GetValue(Reader.GetOrdinal("CP1Fax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Email")) Then
                m_CP1Email = Reader.GetValue(Reader.GetOrdinal("CP1Email"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2")) Then
                m_Contactperson2 = Reader.GetValue(Reader.GetOrdinal("Contactperson2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1")) Then
                m_CFAgency1 = Reader.GetValue(Reader.GetOrdinal("CFAgency1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2")) Then
                m_CFAgency2 = Reader.GetValue(Reader.GetOrdinal("CFAgency2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mfrshortname")) Then
                m_Mfrshortname = Reader.GetValue(Reader.GetOrdinal("Mfrshortname"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address1")) Then
                m_CP2Address1 = Reader.GetValue(Reader.GetOrdinal("CP2Address1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address2")) Then
                m_CP2Address2 = Reader.GetValue(Reader.GetOrdinal("CP2Address2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address3")) Then
                m_CP2Address3 = Reader.GetValue(Reader.GetOrdinal("CP2Address3"))
            End If
            ' The column name is passed with the lower-case "citycode", matching the member and
            ' property spelling.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2citycode")) Then
                m_CP2citycode = Reader.GetValue(Reader.GetOrdinal("CP2citycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2State")) Then
                m_CP2State = Reader.GetValue(Reader.GetOrdinal("CP2State"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Pincode")) Then
                m_CP2Pincode = Reader.GetValue(Reader.GetOrdinal("CP2Pincode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Designation")) Then
                m_CP2Designation = Reader.GetValue(Reader.GetOrdinal("CP2Designation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Phone")) Then
                m_CP2Phone = Reader.GetValue(Reader.GetOrdinal("CP2Phone"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2MobileNo")) Then
                m_CP2MobileNo = Reader.GetValue(Reader.GetOrdinal("CP2MobileNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Fax")) Then
                m_CP2Fax = Reader.GetValue(Reader.GetOrdinal("CP2Fax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Email")) Then
                m_CP2Email = Reader.GetValue(Reader.GetOrdinal("CP2Email"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Address1")) Then
                m_CFA1Address1 = Reader.GetValue(Reader.GetOrdinal("CFA1Address1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Address2")) Then
                m_CFA1Address2 = Reader.GetValue(Reader.GetOrdinal("CFA1Address2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Address3")) Then
                m_CFA1Address3 = Reader.GetValue(Reader.GetOrdinal("CFA1Address3"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1citycode")) Then
                ' Also read with the lower-case "citycode", unlike the CFA2Citycode column read
                ' further down.
                m_CFA1citycode = Reader.GetValue(Reader.GetOrdinal("CFA1citycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1state")) Then
                ' The column name here is "CFA1state", with a lower-case "state".
                m_CFA1state = Reader.GetValue(Reader.GetOrdinal("CFA1state"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Pincode")) Then
                m_CFA1Pincode = Reader.GetValue(Reader.GetOrdinal("CFA1Pincode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Phone")) Then
                m_CFA1Phone = Reader.GetValue(Reader.GetOrdinal("CFA1Phone"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1MobileNo")) Then
                m_CFA1MobileNo = Reader.GetValue(Reader.GetOrdinal("CFA1MobileNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Fax")) Then
                m_CFA1Fax = Reader.GetValue(Reader.GetOrdinal("CFA1Fax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Email")) Then
                m_CFA1Email = Reader.GetValue(Reader.GetOrdinal("CFA1Email"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Address1")) Then
                m_CFA2Address1 = Reader.GetValue(Reader.GetOrdinal("CFA2Address1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Address2")) Then
                m_CFA2Address2 = Reader.GetValue(Reader.GetOrdinal("CFA2Address2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Address3")) Then
                m_CFA2Address3 = Reader.GetValue(Reader.GetOrdinal("CFA2Address3"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Citycode")) Then
                m_CFA2Citycode = Reader.GetValue(Reader.GetOrdinal("CFA2Citycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2State")) Then
                m_CFA2State = Reader.GetValue(Reader.GetOrdinal("CFA2State"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Pincode")) Then
                m_CFA2Pincode = Reader.GetValue(Reader.GetOrdinal("CFA2Pincode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Phone")) Then
                m_CFA2Phone = Reader.GetValue(Reader.GetOrdinal("CFA2Phone"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2MobileNo")) Then
                m_CFA2MobileNo = Reader.GetValue(Reader.GetOrdinal("CFA2MobileNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Fax")) Then
                m_CFA2Fax = Reader.GetValue(Reader.GetOrdinal("CFA2Fax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Email")) Then
                m_CFA2Email = Reader.GetValue(Reader.GetOrdinal("CFA2Email"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockToSaleRatio")) Then
                ' A decimal column is converted to Double here, so a stored 0.1 becomes the
                ' nearest binary Double.
                m_StockToSaleRatio = Reader.GetValue(Reader.GetOrdinal("StockToSaleRatio"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GodownNumber")) Then
                ' An integer column value is widened to Double, so 3 is stored as 3.0.
                m_GodownNumber = Reader.GetValue(Reader.GetOrdinal("GodownNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' A DateTime column passes through unchanged. A text column is parsed under the
                ' current culture, and text that cannot be parsed throws InvalidCastException.
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Importeddate")) Then
                m_Importeddate = Reader.GetValue(Reader.GetOrdinal("Importeddate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then
                ' A Boolean column passes through. A numeric column gives False for 0 and True for
                ' any other value, such as 1 or -1.
                m_IsImported = Reader.GetValue(Reader.GetOrdinal("IsImported"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then
                m_FileName = Reader.GetValue(Reader.GetOrdinal("FileName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' The column is read as "isActive", with the lower-case "is" used throughout.
                m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DirectStockist")) Then
                m_DirectStockist = Reader.GetValue(Reader.GetOrdinal("DirectStockist"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                ' Text such as "12" converts to the Integer 12, but text such as "A1" throws
                ' InvalidCastException and ends the load at this column.
                m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDays")) Then
                m_ExpiryDays = Reader.GetValue(Reader.GetOrdinal("ExpiryDays"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NonMovingDays1")) Then
                m_NonMovingDays1 = Reader.GetValue(Reader.GetOrdinal("NonMovingDays1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NonMovingDays2")) Then
                m_NonMovingDays2 = Reader.GetValue(Reader.GetOrdinal("NonMovingDays2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ROPRatio")) Then
                m_ROPRatio = Reader.GetValue(Reader.GetOrdinal("ROPRatio"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BeforeExpiryDamageDays")) Then
                m_BeforeExpiryDamageDays = Reader.GetValue(Reader.GetOrdinal("BeforeExpiryDamageDays"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AfterExpiryDamageDays")) Then
                m_AfterExpiryDamageDays = Reader.GetValue(Reader.GetOrdinal("AfterExpiryDamageDays"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Password")) Then
                m_Password = Reader.GetValue(Reader.GetOrdinal("Password"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintFormat")) Then
                m_PrintFormat = Reader.GetValue(Reader.GetOrdinal("PrintFormat"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDaysofStockSale")) Then
                m_ExpiryDaysofStockSale = Reader.GetValue(Reader.GetOrdinal("ExpiryDaysofStockSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionGroupCode")) Then
                m_DivisionGroupCode = Reader.GetValue(Reader.GetOrdinal("DivisionGroupCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then
                m_MasterId = Reader.GetValue(Reader.GetOrdinal("MasterId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionSalesRep")) Then
                m_DivisionSalesRep = Reader.GetValue(Reader.GetOrdinal("DivisionSalesRep"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepContactNo")) Then
                m_SalesRepContactNo = Reader.GetValue(Reader.GetOrdinal("SalesRepContactNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowExpiryClaim")) Then
                m_AllowExpiryClaim = Reader.GetValue(Reader.GetOrdinal("AllowExpiryClaim"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OperatingDate")) Then
                ' OperatingDate is converted the same way as CreationDate, including the
                ' culture-dependent parsing of text.
                m_OperatingDate = Reader.GetValue(Reader.GetOrdinal("OperatingDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShowBillMessage")) Then
                m_ShowBillMessage = Reader.GetValue(Reader.GetOrdinal("ShowBillMessage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillMessage")) Then
                ' This is the last column read. Nothing in this method advances the reader, so an
                ' override can call this first and then read its own columns from the same row.
                m_BillMessage = Reader.GetValue(Reader.GetOrdinal("BillMessage"))
            End If
        Catch ex As Exception
            ' Throw ex keeps the exception's type and message, but the stack trace the caller sees
            ' begins at this line.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks every key as changed and queues its value for saving, without any of the checks the
    ''' property setters make. IsAffected is not tested, and an existing expression for the same
    ''' field is not rejected. The m_ members are left as they were, so getters keep returning the
    ''' old values after this call. Values are queued as given, with no conversion to the property's
    ''' type.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Worked case: a key "Citycode" with value 12 gives DirtyFields("Citycode") and
        ' AssignmentParams("@param_Citycode") = 12, while m_Citycode is unchanged. A key that
        ' already starts with "@param_" is prefixed again.
        Dim PropertyKey As String
        ' An empty table marks and queues nothing. A Nothing table fails on .Keys with
        ' NullReferenceException, which is rethrown below.
        Try
            ' Hashtable keys are Object, and under Option Strict Off each one is converted to
            ' String here. A key that cannot convert throws InvalidCastException, and values
            ' queued for earlier keys stay queued. The order of the keys is not defined.
            For Each PropertyKey In PropertyTable.Keys
                ' The key is stored with its spaces, unlike the parameter name on the next line.
                DirtyFields(PropertyKey) = "" & PropertyKey & ""
                ' Spaces are stripped only from the parameter name. Key "Bill Message" gives
                ' DirtyFields("Bill Message") but AssignmentParams("@param_BillMessage"), so the
                ' two entries no longer share one spelling.
                AssignmentParams("@param_" & Replace(PropertyKey.ToString(), " ", "")) = PropertyTable(PropertyKey)
            Next
        Catch ex As Exception
            ' The exception is rethrown after any entries already written for earlier keys, so
            ' DirtyFields and AssignmentParams can be partly updated.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each value in PropertyTable with the property named by its key. The keys are the
    ''' input and are left as given.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' Worked case: {"Citycode": Nothing, "Division Name": Nothing} becomes {"Citycode": 12,
        ' "Division Name": "North"}. The keys stay as given and only the values are replaced.
        ' ByRef has no effect here, since the table itself is never replaced.
        Dim PropertyKey As String
        ' Temp holds a copy of the keys and the original values for the length of this call. Only
        ' its keys are used.
        Dim Temp As New Hashtable
        ' Holds the runtime type, so properties declared by a subclass are found as well as those
        ' declared here.
        Dim ObjType As Type
        ' GetProperty throws AmbiguousMatchException when a name matches more than one public
        ' property on the runtime type.
        Dim Property_Renamed As Reflection.PropertyInfo
        ' Any exception from the copy, the lookup or a getter ends the loop at that key.
        Try
            ' GetType returns the runtime subclass. Any public property that the subclass or
            ' GenericWrapper declares can be read by name, not only the division fields.
            ObjType = Me.GetType()
            ' Keys are copied into Temp first because assigning PropertyTable(key) while
            ' enumerating PropertyTable.Keys changes the Hashtable. The enumerator would then
            ' throw InvalidOperationException on its next step, so the loop below must stay on
            ' Temp.
            For Each PropertyKey In PropertyTable.Keys
                ' Keys are converted to String. Two keys such as the Integer 1 and the String "1"
                ' become the same "1", so this Add throws ArgumentException before PropertyTable
                ' is changed.
                Temp.Add(PropertyKey, PropertyTable(PropertyKey))
            Next

            ' Keys are visited in Hashtable order, which is not defined. The first missing name
            ' stops the loop, so later keys may keep their original values.
            For Each PropertyKey In Temp.Keys
                ' Type.GetProperty matches names case-sensitively, so each key must follow the
                ' property's exact casing, such as "CFA1state" or "isActive". Spaces are removed
                ' first, so "Division Name" finds DivisionName.
                Property_Renamed = ObjType.GetProperty(Replace(PropertyKey, " ", ""))
                ' A key that names no public property goes to the Else branch. A key that only
                ' differs in case lands there too.
                If Not Property_Renamed Is Nothing Then
                    ' PropertyInfo.GetValue runs the getter. While IsAffected is true, the
                    ' NoCurrentDivisionException therefore reaches the caller wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(PropertyKey) = Property_Renamed.GetValue(Me, Nothing)
                Else
                    ' Values already written for earlier keys stay in PropertyTable when this
                    ' throws, so the caller can get back a partly filled table. The message always
                    ' says "Division", whatever the runtime type is.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyKey, " ", "") & " in type " & "Division", Replace(PropertyKey, " ", ""), "Division")
                End If
            Next

        Catch ex As Exception
            ' A TargetInvocationException from a getter is passed on as is. A handler that expects
            ' NoCurrentDivisionException must look at its InnerException.
            Throw ex
        End Try
    End Sub

#End Region

End Class
