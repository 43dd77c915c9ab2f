' Maps one row of the SalesRep table onto an abstract, serializable entity built on
' GenericWrapper. Loading goes from an IDataReader through SetFieldValuesToFieldMembers into the
' private fields, and the property getters return those fields. Writing goes the other way: each
' setter stores the value, records the column name in DirtyFields and puts the value in
' AssignmentParams under an "@param_" key, both of which the base class holds. Every getter and
' setter throws NoCurrentSalesRepException while IsAffected is True, and a setter also throws when
' ExpressionParams already binds that field. SetProperties and GetProperties do the same bulk work
' by name through a Hashtable.
Imports System
Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports Fennoren
''' <summary>
''' Only derived classes can be created, which is also why both constructors are Protected;
''' Serializable lets the field values travel with binary serialization, which also requires
''' GenericWrapper to be serializable.
''' </summary>
<Serializable()> Public MustInherit Class GenericSalesRep
    Inherits GenericWrapper

#Region "Class Member Declarations"
    ''' <summary>
    ''' Backing fields, one per SalesRep column read in SetFieldValuesToFieldMembers; each starts at
    ''' its type default (0, Nothing, False) and keeps it when the matching column is NULL.
    ''' </summary>
    Private m_Salesmancode As Integer
    Private m_Salesmanname, m_Abbreviation, m_Address1, m_Address2, m_Address3 As String
    Private m_Citycode As Integer
    Private m_State, m_Pincode, m_Phone, m_Email, m_Password As String
    ''' <summary>
    ''' Until a row is loaded or a value is set, both dates hold Date.MinValue, the default for
    ''' Date.
    ''' </summary>
    Private m_CreationDate, m_ModifiedDate As Date
    Private m_CreatedbyUser, m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_MobileNumber As String
    ''' <summary>
    ''' Eligibility flags are read with CBool, so a bit column of 1 becomes True and 0 becomes
    ''' False.
    ''' </summary>
    Private m_OrderEligible, m_DeliveryEligible, m_PaymentEligible As Boolean
    ''' <summary>
    ''' Commission values are read with CDbl, so a decimal or float column is widened to Double on
    ''' load.
    ''' </summary>
    Private m_OrderCommission, m_DeliveryCommission, m_PaymentCommission, m_DelayedPaymentCommission As Double
    ''' <summary>
    ''' Receipt number bounds are read with CInt; the setters enforce no ordering between the two.
    ''' </summary>
    Private m_ReceiptFromNo, m_ReceiptToNo As Integer
    Private m_OldCode As String
    Private m_MobilePassword, m_WebAccessPassword, m_DivisionCode As String
    Private m_AreaManagerCode, m_CustomerCode As Integer
#End Region

#Region "Class Property Declarations"
    ''' <summary>
    ''' Every property below follows this pattern: the getter returns the field only while
    ''' IsAffected is False, and the setter records the change in three places so the base class can
    ''' build its statement from DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property Salesmancode() As Integer
        Get
            ' When IsAffected is True the entity has no current row, so reads and writes both
            ' throw NoCurrentSalesRepException rather than return a stale field.
            If IsAffected = False Then
                Return m_Salesmancode
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' A field already bound through ExpressionParams cannot also take a plain value,
                ' so the setter throws ExpressionFoundException naming the property and changes
                ' nothing.
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then
                    Throw New ExpressionFoundException("Salesmancode")
                Else
                    m_Salesmancode = Value
                    ' The DirtyFields key and value are both the column name, so setting the same
                    ' property twice leaves one entry, not two.
                    DirtyFields("Salesmancode") = "Salesmancode"
                    ' The parameter key is "@param_" plus the column name, the same form
                    ' SetProperties builds after removing spaces; a later set overwrites the
                    ' earlier value.
                    AssignmentParams("@param_Salesmancode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property; assigning Nothing is accepted, still marks the field dirty, and stores
    ''' Nothing as the parameter value.
    ''' </summary>
    Public Property Salesmanname() As String
        Get
            If IsAffected = False Then
                Return m_Salesmanname
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Salesmanname") Then
                    ' The exception carries the property name, which is the same text used as the
                    ' DirtyFields key.
                    Throw New ExpressionFoundException("Salesmanname")
                Else
                    m_Salesmanname = Value
                    DirtyFields("Salesmanname") = "Salesmanname"
                    AssignmentParams("@param_Salesmanname") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the Salesmancode pattern; a NULL Abbreviation column leaves the field at its
    ''' previous value, Nothing on a fresh object.
    ''' </summary>
    Public Property Abbreviation() As String
        Get
            If IsAffected = False Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = Value
                    DirtyFields("Abbreviation") = "Abbreviation"
                    AssignmentParams("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' First of three address lines; each has its own dirty entry and parameter, so changing one
    ''' leaves the other two out of the update set.
    ''' </summary>
    Public Property Address1() As String
        Get
            If IsAffected = False Then
                Return m_Address1
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                Else
                    m_Address1 = Value
                    DirtyFields("Address1") = "Address1"
                    AssignmentParams("@param_Address1") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second address line; set independently of Address1 and Address3.
    ''' </summary>
    Public Property Address2() As String
        Get
            If IsAffected = False Then
                Return m_Address2
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                Else
                    m_Address2 = Value
                    DirtyFields("Address2") = "Address2"
                    AssignmentParams("@param_Address2") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Third address line; no length or content check is made before the value goes into
    ''' AssignmentParams.
    ''' </summary>
    Public Property Address3() As String
        Get
            If IsAffected = False Then
                Return m_Address3
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                Else
                    m_Address3 = Value
                    DirtyFields("Address3") = "Address3"
                    AssignmentParams("@param_Address3") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer property loaded with CInt; a NULL Citycode reads back as 0 on a new object, which
    ''' the getter cannot tell apart from a real 0.
    ''' </summary>
    Public Property Citycode() As Integer
        Get
            If IsAffected = False Then
                Return m_Citycode
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Citycode") Then
                    Throw New ExpressionFoundException("Citycode")
                Else
                    m_Citycode = Value
                    DirtyFields("Citycode") = "Citycode"
                    AssignmentParams("@param_Citycode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property; with IsAffected True, even reading State throws NoCurrentSalesRepException.
    ''' </summary>
    Public Property State() As String
        Get
            If IsAffected = False Then
                Return m_State
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_State") Then
                    Throw New ExpressionFoundException("State")
                Else
                    m_State = Value
                    DirtyFields("State") = "State"
                    AssignmentParams("@param_State") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as a String, so leading zeros in the stored value survive the round trip through the
    ''' field.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If IsAffected = False Then
                Return m_Pincode
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                Else
                    m_Pincode = Value
                    DirtyFields("Pincode") = "Pincode"
                    AssignmentParams("@param_Pincode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property; the value is stored as given, with no formatting applied.
    ''' </summary>
    Public Property Phone() As String
        Get
            If IsAffected = False Then
                Return m_Phone
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Phone") Then
                    Throw New ExpressionFoundException("Phone")
                Else
                    m_Phone = Value
                    DirtyFields("Phone") = "Phone"
                    AssignmentParams("@param_Phone") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    Public Property Email() As String
        Get
            If IsAffected = False Then
                Return m_Email
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Email") Then
                    Throw New ExpressionFoundException("Email")
                Else
                    m_Email = Value
                    DirtyFields("Email") = "Email"
                    AssignmentParams("@param_Email") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returned and assigned as plain text; the value placed in AssignmentParams is exactly the
    ''' string passed in.
    ''' </summary>
    Public Property Password() As String
        Get
            If IsAffected = False Then
                Return m_Password
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Password") Then
                    Throw New ExpressionFoundException("Password")
                Else
                    m_Password = Value
                    DirtyFields("Password") = "Password"
                    AssignmentParams("@param_Password") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date property loaded with CDate; it changes only through this setter or a row load, as
    ''' nothing here stamps it automatically.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same behaviour as CreationDate; a modification time must be set by the caller to be saved.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property; filled from the row or by the caller, never derived from the connection.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property paired with ModifiedDate; each of the two must be set on its own to reach
    ''' the update parameters.
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean flag; setting it to False still adds a dirty entry, so False is written out rather
    ''' than skipped.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If IsAffected = False Then
                Return m_isActive
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property separate from Phone, with its own dirty entry and parameter.
    ''' </summary>
    Public Property MobileNumber() As String
        Get
            If IsAffected = False Then
                Return m_MobileNumber
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MobileNumber") Then
                    Throw New ExpressionFoundException("MobileNumber")
                Else
                    m_MobileNumber = Value
                    DirtyFields("MobileNumber") = "MobileNumber"
                    AssignmentParams("@param_MobileNumber") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean flag; a NULL column keeps the field at False on a new object.
    ''' </summary>
    Public Property OrderEligible() As Boolean
        Get
            If IsAffected = False Then
                Return m_OrderEligible
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderEligible") Then
                    Throw New ExpressionFoundException("OrderEligible")
                Else
                    m_OrderEligible = Value
                    DirtyFields("OrderEligible") = "OrderEligible"
                    AssignmentParams("@param_OrderEligible") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean flag; independent of DeliveryCommission, so one can be set without the other.
    ''' </summary>
    Public Property DeliveryEligible() As Boolean
        Get
            If IsAffected = False Then
                Return m_DeliveryEligible
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DeliveryEligible") Then
                    Throw New ExpressionFoundException("DeliveryEligible")
                Else
                    m_DeliveryEligible = Value
                    DirtyFields("DeliveryEligible") = "DeliveryEligible"
                    AssignmentParams("@param_DeliveryEligible") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean flag; no link to PaymentCommission or DelayedPaymentCommission is enforced.
    ''' </summary>
    Public Property PaymentEligible() As Boolean
        Get
            If IsAffected = False Then
                Return m_PaymentEligible
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PaymentEligible") Then
                    Throw New ExpressionFoundException("PaymentEligible")
                Else
                    m_PaymentEligible = Value
                    DirtyFields("PaymentEligible") = "PaymentEligible"
                    AssignmentParams("@param_PaymentEligible") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property; any value, including a negative or NaN, is accepted and passed on as the
    ''' parameter value.
    ''' </summary>
    Public Property OrderCommission() As Double
        Get
            If IsAffected = False Then
                Return m_OrderCommission
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderCommission") Then
                    Throw New ExpressionFoundException("OrderCommission")
                Else
                    m_OrderCommission = Value
                    DirtyFields("OrderCommission") = "OrderCommission"
                    AssignmentParams("@param_OrderCommission") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property; the setter stores the value as given.
    ''' </summary>
    Public Property DeliveryCommission() As Double
        Get
            If IsAffected = False Then
                Return m_DeliveryCommission
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DeliveryCommission") Then
                    Throw New ExpressionFoundException("DeliveryCommission")
                Else
                    m_DeliveryCommission = Value
                    DirtyFields("DeliveryCommission") = "DeliveryCommission"
                    AssignmentParams("@param_DeliveryCommission") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property; separate from DelayedPaymentCommission, and each is marked dirty only when
    ''' its own setter runs.
    ''' </summary>
    Public Property PaymentCommission() As Double
        Get
            If IsAffected = False Then
                Return m_PaymentCommission
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PaymentCommission") Then
                    Throw New ExpressionFoundException("PaymentCommission")
                Else
                    m_PaymentCommission = Value
                    DirtyFields("PaymentCommission") = "PaymentCommission"
                    AssignmentParams("@param_PaymentCommission") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property loaded with CDbl, like the other commissions.
    ''' </summary>
    Public Property DelayedPaymentCommission() As Double
        Get
            If IsAffected = False Then
                Return m_DelayedPaymentCommission
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DelayedPaymentCommission") Then
                    Throw New ExpressionFoundException("DelayedPaymentCommission")
                Else
                    m_DelayedPaymentCommission = Value
                    DirtyFields("DelayedPaymentCommission") = "DelayedPaymentCommission"
                    AssignmentParams("@param_DelayedPaymentCommission") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer lower bound of the receipt range; setting it does not touch ReceiptToNo.
    ''' </summary>
    Public Property ReceiptFromNo() As Integer
        Get
            If IsAffected = False Then
                Return m_ReceiptFromNo
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReceiptFromNo") Then
                    Throw New ExpressionFoundException("ReceiptFromNo")
                Else
                    m_ReceiptFromNo = Value
                    DirtyFields("ReceiptFromNo") = "ReceiptFromNo"
                    AssignmentParams("@param_ReceiptFromNo") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer upper bound of the receipt range; the setter does not compare it with ReceiptFromNo,
    ''' so any pair is accepted.
    ''' </summary>
    Public Property ReceiptToNo() As Integer
        Get
            If IsAffected = False Then
                Return m_ReceiptToNo
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReceiptToNo") Then
                    Throw New ExpressionFoundException("ReceiptToNo")
                Else
                    m_ReceiptToNo = Value
                    DirtyFields("ReceiptToNo") = "ReceiptToNo"
                    AssignmentParams("@param_ReceiptToNo") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as a String, unlike the Integer Salesmancode.
    ''' </summary>
    Public Property OldCode() As String
        Get
            If IsAffected = False Then
                Return m_OldCode
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    m_OldCode = Value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams("@param_OldCode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property; handled exactly like Password, with its own dirty entry.
    ''' </summary>
    Public Property MobilePassword() As String
        Get
            If IsAffected = False Then
                Return m_MobilePassword
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MobilePassword") Then
                    Throw New ExpressionFoundException("MobilePassword")
                Else
                    m_MobilePassword = Value
                    DirtyFields("MobilePassword") = "MobilePassword"
                    AssignmentParams("@param_MobilePassword") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property; the third password-like field, each one stored and tracked separately.
    ''' </summary>
    Public Property WebAccessPassword() As String
        Get
            If IsAffected = False Then
                Return m_WebAccessPassword
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_WebAccessPassword") Then
                    Throw New ExpressionFoundException("WebAccessPassword")
                Else
                    m_WebAccessPassword = Value
                    DirtyFields("WebAccessPassword") = "WebAccessPassword"
                    AssignmentParams("@param_WebAccessPassword") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String code, unlike the Integer AreaManagerCode and CustomerCode.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If IsAffected = False Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer property loaded with CInt; 0 is both the default and what a NULL column leaves
    ''' behind.
    ''' </summary>
    Public Property AreaManagerCode() As Integer
        Get
            If IsAffected = False Then
                Return m_AreaManagerCode
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AreaManagerCode") Then
                    Throw New ExpressionFoundException("AreaManagerCode")
                Else
                    m_AreaManagerCode = Value
                    DirtyFields("AreaManagerCode") = "AreaManagerCode"
                    AssignmentParams("@param_AreaManagerCode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last mapped column, also read last in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If IsAffected = False Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Get

        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

#End Region

#Region "Class Constructor Declarations"
    ''' <summary>
    ''' Opens a wrapper with no row condition; the base constructor runs first and Table is set to
    ''' "SalesRep" only after it returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is fixed here, so every derived class works on the SalesRep table.
        Me.Table = "SalesRep"
    End Sub

    ''' <summary>
    ''' Passes the row condition, transaction and lock flag to the base constructor, which runs
    ''' before Table is set to "SalesRep".
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "SalesRep"
    End Sub

#End Region

#Region "Base Class Abstract Function Implementations"
    ''' <summary>
    ''' Copies one reader row into the backing fields without going through the setters, so it skips
    ''' the IsAffected and ExpressionParams checks and adds nothing to DirtyFields or
    ''' AssignmentParams. The reader must already be on a row, and every column below must exist,
    ''' because GetOrdinal throws IndexOutOfRangeException for an unknown name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is tested with IsDBNull before conversion, because CInt and the other
            ' conversions fail on DBNull; a NULL leaves the field holding whatever it held before.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then
                ' GetOrdinal is called twice per column, once for the NULL test and once for the
                ' read; both return the same index for the same name.
                m_Salesmancode = CInt(Reader.GetValue(Reader.GetOrdinal("Salesmancode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmanname")) Then
                m_Salesmanname = CStr(Reader.GetValue(Reader.GetOrdinal("Salesmanname")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = CStr(Reader.GetValue(Reader.GetOrdinal("Abbreviation")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("Address1")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("Address2")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("Address3")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                m_Citycode = CInt(Reader.GetValue(Reader.GetOrdinal("Citycode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = CStr(Reader.GetValue(Reader.GetOrdinal("State")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                m_Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("Pincode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
                m_Phone = CStr(Reader.GetValue(Reader.GetOrdinal("Phone")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                m_Email = CStr(Reader.GetValue(Reader.GetOrdinal("Email")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Password")) Then
                m_Password = CStr(Reader.GetValue(Reader.GetOrdinal("Password")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' CDate converts the provider's DateTime value; a NULL leaves Date.MinValue on a
                ' fresh object.
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' CBool turns a bit value into Boolean; a numeric column would map 0 to False and
                ' any other value to True.
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MobileNumber")) Then
                m_MobileNumber = CStr(Reader.GetValue(Reader.GetOrdinal("MobileNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderEligible")) Then
                m_OrderEligible = CBool(Reader.GetValue(Reader.GetOrdinal("OrderEligible")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryEligible")) Then
                m_DeliveryEligible = CBool(Reader.GetValue(Reader.GetOrdinal("DeliveryEligible")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentEligible")) Then
                m_PaymentEligible = CBool(Reader.GetValue(Reader.GetOrdinal("PaymentEligible")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderCommission")) Then
                ' CDbl accepts Decimal, Single or Double column values alike.
                m_OrderCommission = CDbl(Reader.GetValue(Reader.GetOrdinal("OrderCommission")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryCommission")) Then
                m_DeliveryCommission = CDbl(Reader.GetValue(Reader.GetOrdinal("DeliveryCommission")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentCommission")) Then
                m_PaymentCommission = CDbl(Reader.GetValue(Reader.GetOrdinal("PaymentCommission")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DelayedPaymentCommission")) Then
                m_DelayedPaymentCommission = CDbl(Reader.GetValue(Reader.GetOrdinal("DelayedPaymentCommission")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptFromNo")) Then
                ' CInt throws OverflowException if the stored number is outside the Integer range,
                ' which ends the load part way through.
                m_ReceiptFromNo = CInt(Reader.GetValue(Reader.GetOrdinal("ReceiptFromNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptToNo")) Then
                m_ReceiptToNo = CInt(Reader.GetValue(Reader.GetOrdinal("ReceiptToNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CStr(Reader.GetValue(Reader.GetOrdinal("OldCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MobilePassword")) Then
                m_MobilePassword = CStr(Reader.GetValue(Reader.GetOrdinal("MobilePassword")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WebAccessPassword")) Then
                m_WebAccessPassword = CStr(Reader.GetValue(Reader.GetOrdinal("WebAccessPassword")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AreaManagerCode")) Then
                m_AreaManagerCode = CInt(Reader.GetValue(Reader.GetOrdinal("AreaManagerCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                ' A conversion or lookup failure partway through leaves earlier fields updated and
                ' later ones unchanged, since no field is rolled back.
                m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If

        Catch Ex As Exception
            ' Any failure is thrown again to the caller unchanged in type, so the catch does no
            ' recovery.
            Throw Ex

        End Try
    End Sub

#End Region

#Region "Store Procedure Parameters"
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            For Each PropertyName In PropertyTable.Keys
                ' Concatenating with empty strings yields the key unchanged, spaces included; for
                ' the key "Salesman name", DirtyFields gets "Salesman name" while the parameter
                ' key becomes "@param_Salesmanname".
                DirtyFields(PropertyName) = String.Concat("", PropertyName, "")
                ' Values are stored as given with no type check, so a String put under an Integer
                ' column is passed on as a String.
                AssignmentParams("@param_" & [Strings].Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next

        Catch Ex As Exception
            Throw Ex

        End Try
    End Sub

    ''' <summary>
    ''' Fills a caller's Hashtable with current property values, matching each key to a public
    ''' property of the runtime type after removing spaces. ByRef is not needed to change entries,
    ''' since the same table object is updated in place.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim PropertyInfo As System.Reflection.PropertyInfo
        Dim EntityType As System.Type
        ' A copy of the keys is needed because assigning to PropertyTable while enumerating its
        ' own Keys would make the enumerator throw InvalidOperationException.
        Dim TmpTable As New Hashtable
        Try
            ' Me.GetType gives the concrete derived type, so its own public properties can also be
            ' found by name.
            EntityType = Me.GetType
            For Each PropertyName In PropertyTable.Keys
                TmpTable.Add(PropertyName, PropertyTable(PropertyName))
            Next

            For Each PropertyName In TmpTable.Keys
                ' The lookup is case-sensitive: "Salesman Code" matches Salesmancode, but
                ' "salesmancode" does not.
                PropertyInfo = EntityType.GetProperty([Strings].Replace(PropertyName, " ", ""))
                If Not PropertyInfo Is Nothing Then
                    ' The value comes through the property getter, so with IsAffected True the
                    ' NoCurrentSalesRepException arrives wrapped in a TargetInvocationException.
                    PropertyTable(PropertyName) = PropertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop; keys handled before it keep their new
                    ' values, and which ones those are depends on the Hashtable's unspecified
                    ' order.
                    Throw New PropertyNotFoundException("Property Not Found : " & [Strings].Replace(PropertyName, " ", "") & " in type SalesRep", [Strings].Replace(PropertyName, " ", ""), "SalesRep")
                End If
            Next

        Catch Ex As Exception
            ' Every failure, including PropertyNotFoundException, is passed on to the caller.
            Throw Ex

        End Try
    End Sub

#End Region

End Class
'================================END OF FILE=========================================
