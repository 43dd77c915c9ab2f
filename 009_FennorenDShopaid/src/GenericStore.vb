Imports System.Collections
Imports System.Data
Imports System.Reflection


''' <summary>
''' Base for store master records on the Stores table. Every property shares one guard: while
''' IsAffected is true, the getter and setter both throw NoCurrentStoreException. This also
''' applies to GetProperties, which reads values through these getters.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericStore
    Inherits GenericWrapper


    ''' <summary>
    ''' These members are Private, so derived classes reach them only through the properties. Within
    ''' this class they are written only by the setters and by SetFieldValuesToFieldMembers. Before
    ''' any load or set, Integer members hold 0, Boolean members hold False and String members hold
    ''' Nothing.
    ''' </summary>
    Private m_StoreCode As Integer
    ''' <summary>
    ''' String members can hold Nothing. The setters accept it, and the loader leaves a member
    ''' untouched when its column is DBNull. A null column on a fresh object therefore reads back as
    ''' Nothing, not as an empty string.
    ''' </summary>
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
    ''' No Integer code in this class has a range check. Zero, negative and large values pass
    ''' through the setter and the loader unchanged, so 0 can mean either a stored zero or a value
    ''' that was never loaded.
    ''' </summary>
    Private m_RateType As Integer
    Private m_IsActive As Boolean
    ''' <summary>
    ''' DateTime members start at DateTime.MinValue. A DBNull column is skipped on load, so on a
    ''' fresh object a null CreationDate reads back as DateTime.MinValue. That cannot be told apart
    ''' from a stored value equal to it.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedByUser As String
    Private m_ModifiedByUser As String
    ''' <summary>
    ''' IsImported, ImportedDate and FileName are independent members. Neither the setters nor the
    ''' loader keep them consistent, so setting IsImported to True leaves ImportedDate and FileName
    ''' as they were.
    ''' </summary>
    Private m_IsImported As Boolean
    Private m_ImportedDate As DateTime
    Private m_FileName As String
    ''' <summary>
    ''' WareHouse is an Integer and IsWareHouse is a separate Boolean. Nothing here derives one from
    ''' the other or checks that they agree.
    ''' </summary>
    Private m_WareHouse As Integer
    Private m_IsWareHouse As Boolean
    Private m_OldCode As String

    ''' <summary>
    ''' Reading a property never loads anything. It returns whatever the backing member holds now:
    ''' the last value set or loaded, or the type default.
    ''' </summary>
    Public Property StoreCode() As Integer
        Get
            ' IsAffected is evaluated again on every get and set. A value that could be read a
            ' moment ago will throw if IsAffected has become true since.
            If Not IsAffected Then
                Return m_StoreCode
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As Integer)
            ' IsAffected is tested before ExpressionParams. When both conditions hold, the caller
            ' gets NoCurrentStoreException, not ExpressionFoundException.
            If Not IsAffected Then
                ' This check comes before any assignment, so a rejected set leaves
                ' m_StoreCode, DirtyFields and AssignmentParams unchanged. A name already held
                ' in ExpressionParams under the same parameter name cannot also be given a
                ' plain value, and the same rule applies to every setter below.
                If ExpressionParams.ContainsKey("@param_StoreCode") Then
                    Throw New ExpressionFoundException("StoreCode")
                Else
                    ' The setter does not compare the new value with the old one. If StoreCode is
                    ' already 5 and is set to 5 again, both map entries are still written, so an
                    ' unchanged value is still queued.
                    m_StoreCode = value
                    ' DirtyFields is keyed by the property name and AssignmentParams by
                    ' "@param_" plus that name, and each setter writes both. Both are written
                    ' by key, so setting StoreCode twice leaves one entry in each map, holding
                    ' the second value.
                    DirtyFields("StoreCode") = "StoreCode"
                    ' AssignmentParams holds values as Object, so the Integer is boxed here. The
                    ' getter keeps reading m_StoreCode, which holds the same number.
                    AssignmentParams("@param_StoreCode") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property StoreName() As String
        Get
            If Not IsAffected Then
                Return m_StoreName
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StoreName") Then
                    Throw New ExpressionFoundException("StoreName")
                Else
                    ' No trimming, length check or empty check is made. "", "  " and Nothing are
                    ' each stored exactly as given, both in m_StoreName and in AssignmentParams.
                    m_StoreName = value
                    DirtyFields("StoreName") = "StoreName"
                    AssignmentParams("@param_StoreName") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RegionCode is stored exactly as given. The setter does not check it against CityCode or any
    ''' other member.
    ''' </summary>
    Public Property RegionCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RegionCode
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RegionCode") Then
                    Throw New ExpressionFoundException("RegionCode")
                Else
                    m_RegionCode = value
                    DirtyFields("RegionCode") = "RegionCode"
                    AssignmentParams("@param_RegionCode") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three address lines are set and loaded independently. Setting Address1 does not clear
    ''' Address2 or Address3, so an object reused for a shorter address keeps the old later lines
    ''' unless those are set too.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not IsAffected Then
                Return m_Address1
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                Else
                    m_Address1 = value
                    DirtyFields("Address1") = "Address1"
                    AssignmentParams("@param_Address1") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property Address2() As String
        Get
            If Not IsAffected Then
                Return m_Address2
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                Else
                    m_Address2 = value
                    DirtyFields("Address2") = "Address2"
                    AssignmentParams("@param_Address2") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property Address3() As String
        Get
            If Not IsAffected Then
                Return m_Address3
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                Else
                    m_Address3 = value
                    DirtyFields("Address3") = "Address3"
                    AssignmentParams("@param_Address3") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CityCode works the same way as RegionCode, and nothing checks the two against each other.
    ''' </summary>
    Public Property CityCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CityCode
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CityCode") Then
                    Throw New ExpressionFoundException("CityCode")
                Else
                    m_CityCode = value
                    DirtyFields("CityCode") = "CityCode"
                    AssignmentParams("@param_CityCode") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pincode is held as a String, so leading zeros and non-digit characters are kept exactly as
    ''' given or loaded. Neither the setter nor the getter converts it to a number.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If Not IsAffected Then
                Return m_Pincode
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                Else
                    m_Pincode = value
                    DirtyFields("Pincode") = "Pincode"
                    AssignmentParams("@param_Pincode") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Phone and Fax are free-form strings. Neither the setter nor the loader checks their format.
    ''' </summary>
    Public Property Phone() As String
        Get
            If Not IsAffected Then
                Return m_Phone
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Phone") Then
                    Throw New ExpressionFoundException("Phone")
                Else
                    m_Phone = value
                    DirtyFields("Phone") = "Phone"
                    AssignmentParams("@param_Phone") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property Fax() As String
        Get
            If Not IsAffected Then
                Return m_Fax
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Fax") Then
                    Throw New ExpressionFoundException("Fax")
                Else
                    m_Fax = value
                    DirtyFields("Fax") = "Fax"
                    AssignmentParams("@param_Fax") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = value
                    DirtyFields("Abbreviation") = "Abbreviation"
                    AssignmentParams("@param_Abbreviation") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DLNumber, CSTNumber and TINNumber each have their own DirtyFields and AssignmentParams keys.
    ''' Setting one never marks the others as changed.
    ''' </summary>
    Public Property DLNumber() As String
        Get
            If Not IsAffected Then
                Return m_DLNumber
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DLNumber") Then
                    Throw New ExpressionFoundException("DLNumber")
                Else
                    m_DLNumber = value
                    DirtyFields("DLNumber") = "DLNumber"
                    AssignmentParams("@param_DLNumber") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property CSTNumber() As String
        Get
            If Not IsAffected Then
                Return m_CSTNumber
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTNumber") Then
                    Throw New ExpressionFoundException("CSTNumber")
                Else
                    m_CSTNumber = value
                    DirtyFields("CSTNumber") = "CSTNumber"
                    AssignmentParams("@param_CSTNumber") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property TINNumber() As String
        Get
            If Not IsAffected Then
                Return m_TINNumber
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TINNumber") Then
                    Throw New ExpressionFoundException("TINNumber")
                Else
                    m_TINNumber = value
                    DirtyFields("TINNumber") = "TINNumber"
                    AssignmentParams("@param_TINNumber") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property DshopaidLicenseNumber() As String
        Get
            If Not IsAffected Then
                Return m_DshopaidLicenseNumber
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DshopaidLicenseNumber") Then
                    Throw New ExpressionFoundException("DshopaidLicenseNumber")
                Else
                    m_DshopaidLicenseNumber = value
                    DirtyFields("DshopaidLicenseNumber") = "DshopaidLicenseNumber"
                    AssignmentParams("@param_DshopaidLicenseNumber") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RateType is a plain Integer. This class gives its values no meaning and accepts any number.
    ''' </summary>
    Public Property RateType() As Integer
        Get
            If Not IsAffected Then
                Return m_RateType
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateType") Then
                    Throw New ExpressionFoundException("RateType")
                Else
                    m_RateType = value
                    DirtyFields("RateType") = "RateType"
                    AssignmentParams("@param_RateType") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A False assignment is recorded just like True: False is queued in AssignmentParams as a
    ''' boxed Boolean and the field is marked dirty.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreationDate and ModifiedDate change only when a caller assigns them or a row is loaded.
    ''' Nothing in this class stamps the current time when another property is set.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreatedByUser and ModifiedByUser are plain strings. Like the dates, they are never filled in
    ''' automatically.
    ''' </summary>
    Public Property CreatedByUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    m_CreatedByUser = value
                    DirtyFields("CreatedByUser") = "CreatedByUser"
                    AssignmentParams("@param_CreatedByUser") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property ModifiedByUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = value
                    DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("@param_ModifiedByUser") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property IsImported() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw New ExpressionFoundException("IsImported")
                Else
                    m_IsImported = value
                    DirtyFields("IsImported") = "IsImported"
                    AssignmentParams("@param_IsImported") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts DateTime.MinValue like any other date, and queues it as that value rather
    ''' than as a null.
    ''' </summary>
    Public Property ImportedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ImportedDate
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ImportedDate") Then
                    Throw New ExpressionFoundException("ImportedDate")
                Else
                    m_ImportedDate = value
                    DirtyFields("ImportedDate") = "ImportedDate"
                    AssignmentParams("@param_ImportedDate") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                Else
                    m_FileName = value
                    DirtyFields("FileName") = "FileName"
                    AssignmentParams("@param_FileName") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property WareHouse() As Integer
        Get
            If Not IsAffected Then
                Return m_WareHouse
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_WareHouse") Then
                    Throw New ExpressionFoundException("WareHouse")
                Else
                    ' The warehouse code is stored even when IsWareHouse is False, because the
                    ' setter looks at no other member.
                    m_WareHouse = value
                    DirtyFields("WareHouse") = "WareHouse"
                    AssignmentParams("@param_WareHouse") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    Public Property IsWareHouse() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsWareHouse
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsWareHouse") Then
                    Throw New ExpressionFoundException("IsWareHouse")
                Else
                    m_IsWareHouse = value
                    DirtyFields("IsWareHouse") = "IsWareHouse"
                    AssignmentParams("@param_IsWareHouse") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OldCode is a String and StoreCode is an Integer. They are stored separately, and setting one
    ''' leaves the other unchanged.
    ''' </summary>
    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentStoreException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    ' This is the last setter and it follows the same pattern as the others, so
                    ' m_OldCode and the two map entries change together or not at all.
                    m_OldCode = value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams("@param_OldCode") = value
                End If
            Else
                Throw New NoCurrentStoreException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This overload takes no condition. A Transaction left at its default is passed to the base
    ''' constructor as Nothing.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Visual Basic requires the MyBase.New call to be the first statement of a constructor,
        ' which is why Table can only be assigned after it.
        MyBase.New(Connection, Transaction)
        ' Table is assigned after the base constructor has returned, in both constructors.
        ' Anything done inside the base constructor therefore happens before Table names
        ' Stores.
        Table = "Stores"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go straight to the base constructor. This
    ''' class adds only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The four arguments are passed on in the order they were received. No argument is checked
        ' or changed here.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Stores"
    End Sub

    ''' <summary>
    ''' Copies the current row into the backing members without going through the setters, so
    ''' nothing is marked dirty and the IsAffected and ExpressionParams checks do not apply. The
    ''' reader must already be positioned on a row and expose every column named here. A missing
    ''' column makes GetOrdinal throw, and members assigned before it stay overwritten.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Each column's ordinal is looked up twice, once for IsDBNull and once for GetValue. The
        ' ordinal is not cached, within a call or between calls.
        Try
            'Set the value of every property from the reader.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode"))) Then m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Integer)
            ' Each CType throws InvalidCastException when the column value cannot be converted
            ' to the member's type, which ends the load at that column.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("StoreName"))) Then m_StoreName = CType(Reader.GetValue(Reader.GetOrdinal("StoreName")), String)
            ' Skipping DBNull matters when an object is reused. If the previous load set
            ' RegionCode to 3 and this row's RegionCode is null, m_RegionCode stays 3.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RegionCode"))) Then m_RegionCode = CType(Reader.GetValue(Reader.GetOrdinal("RegionCode")), Integer)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Address1"))) Then m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Address2"))) Then m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Address3"))) Then m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
            ' CType applies Visual Basic conversion rules to the boxed column value, so numeric
            ' types other than Integer are converted too. For example, a Decimal 2.5 becomes 2,
            ' because the conversion rounds half to even.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CityCode"))) Then m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Integer)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Pincode"))) Then m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Phone"))) Then m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Fax"))) Then m_Fax = CType(Reader.GetValue(Reader.GetOrdinal("Fax")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation"))) Then m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DLNumber"))) Then m_DLNumber = CType(Reader.GetValue(Reader.GetOrdinal("DLNumber")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CSTNumber"))) Then m_CSTNumber = CType(Reader.GetValue(Reader.GetOrdinal("CSTNumber")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TINNumber"))) Then m_TINNumber = CType(Reader.GetValue(Reader.GetOrdinal("TINNumber")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DshopaidLicenseNumber"))) Then m_DshopaidLicenseNumber = CType(Reader.GetValue(Reader.GetOrdinal("DshopaidLicenseNumber")), String)
            ' RateType is converted the same way, so a Long column value too large for an Integer
            ' makes CType throw OverflowException.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RateType"))) Then m_RateType = CType(Reader.GetValue(Reader.GetOrdinal("RateType")), Integer)
            ' For Boolean members, a numeric column value of 0 converts to False and any other
            ' number converts to True. Either a bit column or an integer column can supply the
            ' flag.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("IsActive"))) Then m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            ' A DateTime column value converts directly. A string column value would be parsed
            ' using Visual Basic date conversion rules.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser"))) Then m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser"))) Then m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("IsImported"))) Then m_IsImported = CType(Reader.GetValue(Reader.GetOrdinal("IsImported")), Boolean)
            ' A null ImportedDate leaves the member at its current value, which is
            ' DateTime.MinValue on a fresh object. The getter then reports that value.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ImportedDate"))) Then m_ImportedDate = CType(Reader.GetValue(Reader.GetOrdinal("ImportedDate")), DateTime)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("FileName"))) Then m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("WareHouse"))) Then m_WareHouse = CType(Reader.GetValue(Reader.GetOrdinal("WareHouse")), Integer)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("IsWareHouse"))) Then m_IsWareHouse = CType(Reader.GetValue(Reader.GetOrdinal("IsWareHouse")), Boolean)
            ' The method neither advances nor closes the reader, so the caller keeps control of
            ' Read and Close around each call.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OldCode"))) Then m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)

        Catch ex As Exception
            ' The same exception object is rethrown, so callers catch its original type and
            ' message, though the reported stack trace starts again here.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks every key in PropertyTable as changed and queues its value for write-back. It does
    ''' not touch the backing members, so the getters keep returning the old values. The
    ''' setters' IsAffected and ExpressionParams checks are not applied here, and keys are not
    ''' checked against real properties. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' PropertyName is typed String, so each Hashtable key is converted to String as the loop
        ' enumerates it. The value lookup inside the loop then uses that converted string.
        Dim PropertyName As String

        Try
            ' Keys that differ only in spaces collide in AssignmentParams. "Store Name" and
            ' "StoreName" both write "@param_StoreName" and the key enumerated last wins, while
            ' DirtyFields gets two separate entries.
            For Each PropertyName In PropertyTable.Keys
                ' DirtyFields keeps the key exactly as given, while the parameter name drops
                ' spaces. For example, key "Store Name" gives DirtyFields("Store Name") =
                ' "Store Name" but AssignmentParams("@param_StoreName"). The empty-string
                ' concatenation leaves the name unchanged.
                DirtyFields(PropertyName) = "" & PropertyName & ""
                ' Only spaces are removed; case and all other characters are kept. So
                ' "storename" yields "@param_storename", not the "@param_StoreName" string the
                ' StoreName setter writes.
                AssignmentParams("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            ' Entries written for keys enumerated before a failure stay in DirtyFields and
            ' AssignmentParams, because nothing is rolled back before the rethrow.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the values of the caller's table from this object's properties, keeping the
    ''' keys as given. PropertyTable is passed ByRef, but only its entries are changed; the
    ''' reference itself is never replaced.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim TypeOfObject As Type
        ' A new table is built on every call, so nothing carries over from one call to the next.
        Dim PropertyTableToFetch As New Hashtable()

        Try
            ' GetType returns the runtime type. Public properties declared by a derived class are
            ' therefore found, not only those declared here.
            TypeOfObject = Me.GetType()
            ' The keys are copied into a second table first because the loop below writes into
            ' PropertyTable. Changing a Hashtable while enumerating its Keys makes the
            ' enumerator throw InvalidOperationException.
            For Each PropertyName In PropertyTable.Keys
                ' Add cannot hit a duplicate key, because the source Hashtable already holds each
                ' key once. Only the copied keys are used later; the copied values are never read.
                PropertyTableToFetch.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next
            ' An empty PropertyTable yields no keys, so the method returns with the table
            ' unchanged.
            For Each PropertyName In PropertyTableToFetch.Keys
                ' Spaces are stripped before the lookup, so "Store Name" finds StoreName. The
                ' reflection lookup is case-sensitive and finds only public properties, so
                ' "storename" is not found.
                Dim PropertyInformation As PropertyInfo = TypeOfObject.GetProperty(Replace(PropertyName, " ", ""))
                ' Found properties are read with no index arguments, which suits every property
                ' declared in this class.
                If Not PropertyInformation Is Nothing Then
                    ' The value is read through the property getter, so
                    ' NoCurrentStoreException propagates when IsAffected is true. Integer,
                    ' Boolean and DateTime values are stored in the table boxed.
                    PropertyTable.Item(PropertyName) = PropertyInformation.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the method here. Entries already processed keep
                    ' their fetched values and the rest keep the caller's values. Because
                    ' Hashtable enumeration order is unspecified, which entries were updated
                    ' before the throw cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type Store", Replace(PropertyName, " ", ""), "Store")
                End If
            Next
        Catch ex As Exception
            ' NoCurrentStoreException from a getter and the PropertyNotFoundException raised above
            ' both leave through this rethrow with their original types.
            Throw ex
        End Try
    End Sub
End Class
