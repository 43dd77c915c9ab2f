' Maps one row of the Stores table onto typed members of an abstract, serializable wrapper that
' derived classes create. Each public property reads its backing field. Each setter also records
' the column name in DirtyFields and the new value in AssignmentParams under an "@param_" key, and
' every accessor refuses to work while the inherited IsAffected flag is True.
' SetFieldValuesToFieldMembers fills the backing fields from an open data reader without marking
' anything dirty. SetProperties and GetProperties move values between a Hashtable and the wrapper
' by column or property name, and both constructors set Table to "Stores" once the base
' constructor has run.
Option Explicit On 

Imports System.Collections.SortedList
Imports Fennoren.ShopaidExceptions

''' <summary>
''' Only derived classes can create instances, because both constructors are Protected. GetType() in
''' GetProperties therefore returns the derived type, so the reflection lookup there also finds
''' properties that a subclass adds.
''' </summary>
<Serializable() > Public MustInherit Class GenericStore
    Inherits Fennoren.GenericWrapper
#Region "Member Declarations"
    ''' <summary>
    ''' The backing fields hold whatever SetFieldValuesToFieldMembers last loaded or a property
    ''' setter last assigned. Until then they keep the type defaults: 0 for Integer, Nothing for
    ''' String, False for Boolean and DateTime.MinValue for DateTime.
    ''' </summary>
    Private m_StoreCode As Integer
    Private m_StoreName As String
    Private m_RegionCode As Integer
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    Private m_CityCode As Integer
    Private m_Pincode As String
    Private m_Phone As String
    Private m_Fax As String
    Private m_Abbreviation As String
    Private m_DLNumber As String
    Private m_CSTNumber As String
    Private m_TINNumber As String
    Private m_DshopaidLicenseNumber As String
    ''' <summary>
    ''' RateType and RateCategory are separate Integer columns, each with its own property, dirty
    ''' entry and parameter key.
    ''' </summary>
    Private m_RateType As Integer
    Private m_IsActive As Boolean
    ''' <summary>
    ''' The DateTime fields can't hold a database NULL, so a NULL column in the reader leaves
    ''' whatever value was already here.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedByUser As String
    Private m_ModifiedByUser As String
    Private m_IsImported As Boolean
    Private m_ImportedDate As DateTime
    Private m_FileName As String
    ''' <summary>
    ''' WareHouse (Integer) and IsWareHouse (Boolean) map to two different columns of the same row
    ''' and are set independently of each other.
    ''' </summary>
    Private m_WareHouse As Integer
    Private m_IsWareHouse As Boolean
    Private m_OldCode As String
    Private m_RateCategory As Integer

#End Region

#Region "Properties"
    ''' <summary>
    ''' Every property below follows the pattern shown here on StoreCode. Reading or writing raises
    ''' NoCurrentStoreException while IsAffected is True, and a successful write updates the field,
    ''' DirtyFields and AssignmentParams together.
    ''' </summary>
    Public Property StoreCode() As Integer
        Get
            ' The getter returns only the cached field and does not re-read the row, so the value
            ' is whatever the last load or assignment left.
            If Not IsAffected Then
                Return m_StoreCode
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is checked before ExpressionParams, so when both apply the caller gets
            ' NoCurrentStoreException rather than ExpressionFoundException.
            If Not IsAffected Then
                ' A column already bound to an expression can't also take a plain value. The
                ' exception fires before m_StoreCode changes, so the field, DirtyFields and
                ' AssignmentParams all stay as they were.
                If ExpressionParams.ContainsKey("@param_StoreCode") Then Throw (New ExpressionFoundException("StoreCode"))
                m_StoreCode = Value
                ' Worked example: StoreCode = 12 leaves m_StoreCode at 12,
                ' DirtyFields("StoreCode") holding "StoreCode" and
                ' AssignmentParams("@param_StoreCode") holding 12. The "@param_" key matches the
                ' one tested in ExpressionParams above and the one SetProperties builds.
                DirtyFields("StoreCode") = "StoreCode"
                AssignmentParams("@param_StoreCode") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing to StoreName passes the ExpressionParams check and stores Nothing in both
    ''' the field and AssignmentParams, because no value check is made.
    ''' </summary>
    Public Property StoreName() As String
        Get
            If Not IsAffected Then
                Return m_StoreName
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The key tested here and the key written in AssignmentParams must stay identical.
                ' Renaming only one of them would stop this check from matching the key the setter
                ' writes.
                If ExpressionParams.ContainsKey("@param_StoreName") Then Throw (New ExpressionFoundException("StoreName"))
                m_StoreName = Value
                DirtyFields("StoreName") = "StoreName"
                AssignmentParams("@param_StoreName") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' RegionCode, like the other Integer columns, reads as 0 until a row is loaded or a value is
    ''' assigned, so 0 can't tell an unset field from a stored zero.
    ''' </summary>
    Public Property RegionCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RegionCode
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RegionCode") Then Throw (New ExpressionFoundException("RegionCode"))
                m_RegionCode = Value
                DirtyFields("RegionCode") = "RegionCode"
                AssignmentParams("@param_RegionCode") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three address lines are independent String properties with the same guard, dirty entry
    ''' and parameter pattern; nothing here joins or validates them.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not IsAffected Then
                Return m_Address1
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") Then Throw (New ExpressionFoundException("Address1"))
                m_Address1 = Value
                DirtyFields("Address1") = "Address1"
                AssignmentParams("@param_Address1") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property Address2() As String
        Get
            If Not IsAffected Then
                Return m_Address2
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") Then Throw (New ExpressionFoundException("Address2"))
                m_Address2 = Value
                DirtyFields("Address2") = "Address2"
                AssignmentParams("@param_Address2") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property Address3() As String
        Get
            If Not IsAffected Then
                Return m_Address3
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") Then Throw (New ExpressionFoundException("Address3"))
                m_Address3 = Value
                DirtyFields("Address3") = "Address3"
                AssignmentParams("@param_Address3") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DirtyFields keys here match the column names read in SetFieldValuesToFieldMembers, and
    ''' SetProperties builds the same keys from space-stripped names. The three paths agree only
    ''' while these spellings stay aligned.
    ''' </summary>
    Public Property CityCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CityCode
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CityCode") Then Throw (New ExpressionFoundException("CityCode"))
                m_CityCode = Value
                DirtyFields("CityCode") = "CityCode"
                AssignmentParams("@param_CityCode") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pincode, Phone and Fax are kept as String, so leading zeros and separators survive exactly
    ''' as given.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If Not IsAffected Then
                Return m_Pincode
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then Throw (New ExpressionFoundException("Pincode"))
                m_Pincode = Value
                DirtyFields("Pincode") = "Pincode"
                AssignmentParams("@param_Pincode") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property Phone() As String
        Get
            If Not IsAffected Then
                Return m_Phone
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Phone") Then Throw (New ExpressionFoundException("Phone"))
                m_Phone = Value
                DirtyFields("Phone") = "Phone"
                AssignmentParams("@param_Phone") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property Fax() As String
        Get
            If Not IsAffected Then
                Return m_Fax
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Fax") Then Throw (New ExpressionFoundException("Fax"))
                m_Fax = Value
                DirtyFields("Fax") = "Fax"
                AssignmentParams("@param_Fax") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then
                Return m_Abbreviation
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then Throw (New ExpressionFoundException("Abbreviation"))
                m_Abbreviation = Value
                DirtyFields("Abbreviation") = "Abbreviation"
                AssignmentParams("@param_Abbreviation") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property DLNumber() As String
        Get
            If Not IsAffected Then
                Return m_DLNumber
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DLNumber") Then Throw (New ExpressionFoundException("DLNumber"))
                m_DLNumber = Value
                DirtyFields("DLNumber") = "DLNumber"
                AssignmentParams("@param_DLNumber") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property CSTNumber() As String
        Get
            If Not IsAffected Then
                Return m_CSTNumber
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTNumber") Then Throw (New ExpressionFoundException("CSTNumber"))
                m_CSTNumber = Value
                DirtyFields("CSTNumber") = "CSTNumber"
                AssignmentParams("@param_CSTNumber") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property TINNumber() As String
        Get
            If Not IsAffected Then
                Return m_TINNumber
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TINNumber") Then Throw (New ExpressionFoundException("TINNumber"))
                m_TINNumber = Value
                DirtyFields("TINNumber") = "TINNumber"
                AssignmentParams("@param_TINNumber") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property DshopaidLicenseNumber() As String
        Get
            If Not IsAffected Then
                Return m_DshopaidLicenseNumber
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DshopaidLicenseNumber") Then Throw (New ExpressionFoundException("DshopaidLicenseNumber"))
                m_DshopaidLicenseNumber = Value
                DirtyFields("DshopaidLicenseNumber") = "DshopaidLicenseNumber"
                AssignmentParams("@param_DshopaidLicenseNumber") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property RateType() As Integer
        Get
            If Not IsAffected Then
                Return m_RateType
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateType") Then Throw (New ExpressionFoundException("RateType"))
                m_RateType = Value
                DirtyFields("RateType") = "RateType"
                AssignmentParams("@param_RateType") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsActive is a Boolean, so a NULL column leaves the previous value in place (False on a fresh
    ''' instance) rather than giving a third state.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then Throw (New ExpressionFoundException("IsActive"))
                m_IsActive = Value
                DirtyFields("IsActive") = "IsActive"
                AssignmentParams("@param_IsActive") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreationDate and ModifiedDate are plain settable properties. This class assigns them only
    ''' from the reader or through these setters and never stamps them itself.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw (New ExpressionFoundException("CreationDate"))
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw (New ExpressionFoundException("ModifiedDate"))
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreatedByUser and ModifiedByUser are free-text Strings, and no link to any user record is
    ''' checked here.
    ''' </summary>
    Public Property CreatedByUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedByUser
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedByUser") Then Throw (New ExpressionFoundException("CreatedByUser"))
                m_CreatedByUser = Value
                DirtyFields("CreatedByUser") = "CreatedByUser"
                AssignmentParams("@param_CreatedByUser") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property ModifiedByUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedByUser
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then Throw (New ExpressionFoundException("ModifiedByUser"))
                m_ModifiedByUser = Value
                DirtyFields("ModifiedByUser") = "ModifiedByUser"
                AssignmentParams("@param_ModifiedByUser") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsImported, ImportedDate and FileName are three separate columns; setting one neither sets
    ''' nor clears the others.
    ''' </summary>
    Public Property IsImported() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsImported") Then Throw (New ExpressionFoundException("IsImported"))
                m_IsImported = Value
                DirtyFields("IsImported") = "IsImported"
                AssignmentParams("@param_IsImported") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property ImportedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ImportedDate
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ImportedDate") Then Throw (New ExpressionFoundException("ImportedDate"))
                m_ImportedDate = Value
                DirtyFields("ImportedDate") = "ImportedDate"
                AssignmentParams("@param_ImportedDate") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") Then Throw (New ExpressionFoundException("FileName"))
                m_FileName = Value
                DirtyFields("FileName") = "FileName"
                AssignmentParams("@param_FileName") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property WareHouse() As Integer
        Get
            If Not IsAffected Then
                Return m_WareHouse
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_WareHouse") Then Throw (New ExpressionFoundException("WareHouse"))
                m_WareHouse = Value
                DirtyFields("WareHouse") = "WareHouse"
                AssignmentParams("@param_WareHouse") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    Public Property IsWareHouse() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsWareHouse
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsWareHouse") Then Throw (New ExpressionFoundException("IsWareHouse"))
                m_IsWareHouse = Value
                DirtyFields("IsWareHouse") = "IsWareHouse"
                AssignmentParams("@param_IsWareHouse") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' OldCode is a String while StoreCode is an Integer, so comparing the two needs a conversion.
    ''' </summary>
    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then Throw (New ExpressionFoundException("OldCode"))
                m_OldCode = Value
                DirtyFields("OldCode") = "OldCode"
                AssignmentParams("@param_OldCode") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' RateCategory is the last column. A new column needs a field, a property shaped like this one
    ''' and a matching line in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property RateCategory() As Integer
        Get
            If Not IsAffected Then
                Return m_RateCategory
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateCategory") Then Throw (New ExpressionFoundException("RateCategory"))
                m_RateCategory = Value
                DirtyFields("RateCategory") = "RateCategory"
                AssignmentParams("@param_RateCategory") = Value
            Else
                Throw (New NoCurrentStoreException())
            End If
        End Set
    End Property
#End Region

#Region "Creator"
    ''' <summary>
    ''' Used when no row condition is given: only the connection and the optional transaction go to
    ''' the base constructor.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New because Visual Basic requires the base constructor
        ' call to be the first statement. Any base-constructor code that reads Table therefore
        ' runs before this assignment.
        Table = "Stores"
    End Sub

    ''' <summary>
    ''' Passes Condition and IsLockRequired unchanged to the base constructor; this class does not
    ''' examine the condition itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Stores"
    End Sub
#End Region

#Region "Property Table Handlers"
    ''' <summary>
    ''' Looks up each column by name with GetOrdinal rather than by position, so column order in the
    ''' result doesn't matter, but all 28 names must be present. Because the method is Overridable,
    ''' derived classes can replace it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        'This procedure sets values from Reader into Member Variables
        Try
            ' Each line skips a NULL column and so keeps the field's earlier value. Members are
            ' assigned directly rather than through the setters, so a load adds nothing to
            ' DirtyFields or AssignmentParams and bypasses the IsAffected guard. A value CType
            ' can't convert raises InvalidCastException, which the general Catch handles.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreName")) Then m_StoreName = CType(Reader.GetValue(Reader.GetOrdinal("StoreName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RegionCode")) Then m_RegionCode = CType(Reader.GetValue(Reader.GetOrdinal("RegionCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Fax")) Then m_Fax = CType(Reader.GetValue(Reader.GetOrdinal("Fax")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DLNumber")) Then m_DLNumber = CType(Reader.GetValue(Reader.GetOrdinal("DLNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTNumber")) Then m_CSTNumber = CType(Reader.GetValue(Reader.GetOrdinal("CSTNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TINNumber")) Then m_TINNumber = CType(Reader.GetValue(Reader.GetOrdinal("TINNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DshopaidLicenseNumber")) Then m_DshopaidLicenseNumber = CType(Reader.GetValue(Reader.GetOrdinal("DshopaidLicenseNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateType")) Then m_RateType = CType(Reader.GetValue(Reader.GetOrdinal("RateType")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then m_IsImported = CType(Reader.GetValue(Reader.GetOrdinal("IsImported")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ImportedDate")) Then m_ImportedDate = CType(Reader.GetValue(Reader.GetOrdinal("ImportedDate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("WareHouse")) Then m_WareHouse = CType(Reader.GetValue(Reader.GetOrdinal("WareHouse")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsWareHouse")) Then m_IsWareHouse = CType(Reader.GetValue(Reader.GetOrdinal("IsWareHouse")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateCategory")) Then m_RateCategory = CType(Reader.GetValue(Reader.GetOrdinal("RateCategory")), Integer)
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column name missing from the
            ' result, and the error is rethrown with the table name. Fields assigned before the
            ' missing column keep their new values.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Every other failure also closes the reader before rethrowing, so the caller always
            ' gets a closed reader after an error. On success the reader is left open for the
            ' caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes straight into DirtyFields and AssignmentParams without touching the backing fields,
    ''' IsAffected or ExpressionParams. After this call a getter still returns the old cached value,
    ''' and no ExpressionFoundException is raised. Keys aren't checked against property names, so an
    ''' unknown key is recorded like any other.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim i As String
        Try
            For Each i In PropertyTable.Keys
                ' The DirtyFields key drops any spaces the caller supplied.
                DirtyFields(Replace(i.ToString(), " ", "")) = "" & Replace(i.ToString(), " ", "") & ""
                ' Spaces are removed in the parameter name too. For example, the key "Store Name"
                ' gives DirtyFields("StoreName") and AssignmentParams("@param_StoreName").
                AssignmentParams("@param_" & Replace(i.ToString(), " ", "")) = PropertyTable(i)
            Next
        Catch ex As Exception
            ' Entries recorded before a failure stay in DirtyFields and AssignmentParams; nothing
            ' is rolled back.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Each key names a property, with spaces ignored, and its value is replaced by that property's
    ''' current value; incoming values are discarded. Example: "Store Name" -&gt; Nothing and
    ''' "CityCode" -&gt; Nothing come back as "Store Name" -&gt; StoreName and "CityCode" -&gt;
    ''' CityCode, with the keys unchanged.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim i As String
        Dim PropertyInfo As Reflection.PropertyInfo
        Dim ThisType As Type
        Dim tbl As New Hashtable
        Try
            ThisType = Me.GetType()
            ' The keys are copied into tbl first, because assigning PropertyTable(i) while
            ' enumerating PropertyTable.Keys would invalidate that enumerator. Looping over the
            ' copy lets the original table be updated in place.
            For Each i In PropertyTable.Keys
                tbl.Add(i, PropertyTable(i))
            Next
            For Each i In tbl.Keys
                ' GetProperty matches the name case-sensitively on the runtime type, so
                ' "storecode" would not find StoreCode and would lead to
                ' PropertyNotFoundException.
                PropertyInfo = ThisType.GetProperty(Replace(i, " ", ""))
                If (Not PropertyInfo Is Nothing) Then
                    ' GetValue runs the property getter, so while IsAffected is True the getter's
                    ' NoCurrentStoreException arrives wrapped in a TargetInvocationException.
                    PropertyTable(i) = PropertyInfo.GetValue(Me, Nothing)
                Else
                    ' Hashtable enumeration order is not fixed, so which entries already hold new
                    ' values when this throws is unpredictable. PropertyTable may be left partly
                    ' updated.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(i, " ", "") & " in type Store", Replace(i, " ", ""), "Store")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
End Class
