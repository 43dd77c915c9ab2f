' Defines an abstract wrapper for one row of the PNetMembers table, built on GenericWrapper's
' connection, transaction and change-tracking collections. SetFieldValuesToFieldMembers loads a
' row by copying each non-null column from an IDataReader into a protected field, and the typed
' properties then read those fields. Each property setter, and SetProperties in bulk, records a
' change in two shared tables: DirtyFields, keyed by column name, and AssignmentParams, keyed by
' that name with a p_ prefix. Every property access first checks IsAffected and throws
' NoCurrentPNetMemberException while it is True, and a setter also refuses a column that already
' has an entry in ExpressionParams. GetProperties works the other way, filling a caller's
' Hashtable through reflection on the same properties.
Option Explicit On 

Imports System
Imports System.Collections
Imports System.Data
Imports System.Data.Common

''' <summary>
''' MustInherit means only a derived class can be instantiated. Serializable covers the fields
''' declared here, and the runtime also needs GenericWrapper to be serializable before it can
''' serialize an instance.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPNetMember
    Inherits GenericWrapper

#Region "Member Variables"
    ''' <summary>
    ''' Each field holds one column of the current row and is named after that column. A field keeps
    ''' its type default (Nothing, 0 or DateTime.MinValue) until a non-null column is read into it
    ''' or a setter assigns it.
    ''' </summary>
    Protected m_UserCode As String
    Protected m_LicenseNumber As String
    Protected m_UserName As String
    ''' <summary>
    ''' DateTime is a value type, so if CreationDate comes back NULL, a new instance reports
    ''' DateTime.MinValue rather than Nothing.
    ''' </summary>
    Protected m_CreationDate As DateTime
    Protected m_Address1 As String
    Protected m_Address2 As String
    Protected m_Address3 As String
    ''' <summary>
    ''' The three codes are Integer, so once a row is loaded, a NULL column cannot be told apart
    ''' from a stored 0.
    ''' </summary>
    Protected m_AreaCode As Integer
    Protected m_CityCode As Integer
    Protected m_DistrictCode As Integer
    Protected m_StateCode As String
    Protected m_ContactPerson As String
    Protected m_Phone As String
    Protected m_Email As String
    Protected m_Web As String
    Protected m_CustomerType As String
    Protected m_CreatedByUser As String
    Protected m_ModifiedByUser As String
    Protected m_ModifiedDate As DateTime
    ''' <summary>
    ''' Holds whatever the LastOrderNumber column or setter supplied. Nothing here increments or
    ''' checks it.
    ''' </summary>
    Protected m_LastOrderNumber As Integer

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Instantiates a new instance of the class.
    ''' </summary>
    ''' <param name="Connection">Database connection to be used</param>
    Protected Sub New(ByVal Connection As DbConnection, Optional ByVal Transaction As DbTransaction = Nothing)
        ' The base constructor runs first and Table is set afterwards, so Table holds PNetMembers
        ' only after MyBase.New has returned.
        MyBase.New(Connection, Transaction)
        Me.Table = "PNetMembers"
    End Sub

    ''' <summary>
    ''' Instantiates a new instance of the class.
    ''' </summary>
    ''' <param name="Condition">Criteria</param>
    ''' <param name="Connection">Connection to be used</param>
    ''' <param name="Transaction">Transaction to be attached</param>
    ''' <param name="IsLockRequired">Determines whether a lock SELECT command is to be issued</param>
    ''' <param name="LockType">Type of row lock</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        ' Condition, the lock flag and LockType are passed unchanged to GenericWrapper. Table is
        ' again assigned only after that call returns.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Me.Table = "PNetMembers"
    End Sub

#End Region

#Region "Protected Scope Methods"
    ''' <summary>
    ''' Sets the member variables of the wrapper object.
    ''' </summary>
    ''' <param name="Reader">IDataReader object containing the row values</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is found by name through GetOrdinal, so the column order in the query does
        ' not matter. If the reader lacks a column, GetOrdinal throws and the fields after it are
        ' left unset.
        Try
            ' IsDBNull is checked before GetValue so that a NULL never reaches CType. A NULL
            ' leaves the field as it was, so when an instance is reused, a NULL column keeps the
            ' earlier row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserCode")) Then
                m_UserCode = CType(Reader.GetValue(Reader.GetOrdinal("UserCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LicenseNumber")) Then
                m_LicenseNumber = CType(Reader.GetValue(Reader.GetOrdinal("LicenseNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' CType on the boxed value uses Visual Basic conversion, so a compatible column
                ' type converts to Date. A value that cannot convert throws and stops the
                ' remaining columns.
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then
                ' For example, an AreaCode of 12 stored as a smaller integer type converts to 12.
                ' A NULL leaves m_AreaCode at 0 on a fresh instance.
                m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
                m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DistrictCode")) Then
                m_DistrictCode = CType(Reader.GetValue(Reader.GetOrdinal("DistrictCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StateCode")) Then
                m_StateCode = CType(Reader.GetValue(Reader.GetOrdinal("StateCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson")) Then
                m_ContactPerson = CType(Reader.GetValue(Reader.GetOrdinal("ContactPerson")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
                m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                m_Email = CType(Reader.GetValue(Reader.GetOrdinal("Email")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Web")) Then
                m_Web = CType(Reader.GetValue(Reader.GetOrdinal("Web")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerType")) Then
                m_CustomerType = CType(Reader.GetValue(Reader.GetOrdinal("CustomerType")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastOrderNumber")) Then
                ' The last column read. If it fails, every earlier field already holds its new
                ' value.
                m_LastOrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastOrderNumber")), Integer)
            End If
        Catch ex As Exception
            ' Any reader or conversion failure goes to the caller. Fields assigned before the
            ' failure are not rolled back, so the object can hold a mix of old and new columns.
            Throw ex
        End Try
    End Sub
#End Region

#Region "Public Scope Methods"
    ''' <summary>
    ''' Sets the properties of the object using the given hashtable
    ''' </summary>
    ''' <param name="PropertyTable">Contains the properties as keys</param>
    Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            ' Keys are column names. For example, the key "User Code" writes DirtyFields("User
            ' Code") with the spaces kept and AssignmentParams("p_UserCode") with them removed.
            For Each prop As String In PropertyTable.Keys
                ' Concatenating with empty strings leaves prop unchanged, so the stored value
                ' equals the key. Unlike the property setters, this loop does not check IsAffected
                ' or ExpressionParams and does not change the m_ fields, so the getters keep
                ' returning the loaded values.
                DirtyFields(prop) = "" & prop & ""
                ' The value is stored as given, with no type check against the column, and Nothing
                ' is accepted. A key already present is overwritten, not duplicated.
                AssignmentParams("p_" & Replace(prop.ToString, " ", "")) = PropertyTable(prop)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Gets the properties of the object using the given hashtable
    ''' </summary>
    ''' <param name="PropertyTable">Contains the properties as keys</param>
    Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' The keys are copied into PropTable first because writing PropertyTable(prop) while
        ' enumerating PropertyTable.Keys changes the Hashtable, which makes its enumerator throw.
        Dim PropTable As New Hashtable
        Dim myInfo As System.Reflection.PropertyInfo

        Try
            ' GetType returns the runtime type, so properties that a derived class adds can also
            ' be read by name.
            Dim myType As System.Type = Me.GetType
            For Each prop As String In PropertyTable.Keys
                PropTable.Add(prop, PropertyTable(prop))
            Next

            For Each prop As String In PropTable.Keys
                ' Spaces are removed before the lookup, so "Last Order Number" reads
                ' LastOrderNumber. GetProperty with only a name matches public properties
                ' case-sensitively, so "usercode" is not found.
                myInfo = myType.GetProperty(Replace(prop, " ", ""))
                If Not (myInfo Is Nothing) Then
                    ' The value comes through the property getter. While IsAffected is True, the
                    ' getter's NoCurrentPNetMemberException reaches the caller wrapped by
                    ' reflection in a TargetInvocationException. The original key, spaces
                    ' included, receives the value.
                    PropertyTable(prop) = myInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop: keys already processed hold values read from
                    ' the object, and later keys keep what the caller passed in. The type named in
                    ' the message is always the fixed text PNetMember, even for a derived type.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(prop, " ", "") & " in type " & "PNetMember", Replace(prop, " ", ""), "PNetMember")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Public Scope Properties"
    ''' <summary>
    ''' Every property follows the same guard. The getter returns the field only while IsAffected is
    ''' False. The setter also throws ExpressionFoundException when ExpressionParams already has a
    ''' p_ entry for the column, and in that case leaves the field and both change tables untouched.
    ''' </summary>
    Public Property UserCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_UserCode
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' The p_ key checked here is the same key written two lines below. A registered
                ' expression for UserCode blocks the setter, while earlier plain assignments,
                ' which go only to AssignmentParams, do not.
                If Me.ExpressionParams.ContainsKey("p_UserCode") Then
                    Throw New ExpressionFoundException("UserCode")
                Else
                    Me.m_UserCode = Value
                    ' Both change tables are keyed by column, so assigning twice overwrites the
                    ' entries and only the latest value is recorded.
                    Me.DirtyFields("UserCode") = "UserCode"
                    Me.AssignmentParams("p_UserCode") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property LicenseNumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_LicenseNumber
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_LicenseNumber") Then
                    Throw New ExpressionFoundException("LicenseNumber")
                Else
                    Me.m_LicenseNumber = Value
                    Me.DirtyFields("LicenseNumber") = "LicenseNumber"
                    Me.AssignmentParams("p_LicenseNumber") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String setter accepts Nothing, which is stored in the field and passed on unchanged in
    ''' AssignmentParams.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_UserName
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    Me.m_UserName = Value
                    Me.DirtyFields("UserName") = "UserName"
                    Me.AssignmentParams("p_UserName") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing to this DateTime property stores DateTime.MinValue, and AssignmentParams
    ''' receives that value.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams("p_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three address setters are independent, so changing Address1 marks only Address1 as
    ''' dirty.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address1
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                Else
                    Me.m_Address1 = Value
                    Me.DirtyFields("Address1") = "Address1"
                    Me.AssignmentParams("p_Address1") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property Address2() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address2
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                Else
                    Me.m_Address2 = Value
                    Me.DirtyFields("Address2") = "Address2"
                    Me.AssignmentParams("p_Address2") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property Address3() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address3
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                Else
                    Me.m_Address3 = Value
                    Me.DirtyFields("Address3") = "Address3"
                    Me.AssignmentParams("p_Address3") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because the type is Integer, assigning 0 here records a real 0 in AssignmentParams, not a
    ''' NULL.
    ''' </summary>
    Public Property AreaCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_AreaCode
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_AreaCode") Then
                    Throw New ExpressionFoundException("AreaCode")
                Else
                    Me.m_AreaCode = Value
                    Me.DirtyFields("AreaCode") = "AreaCode"
                    Me.AssignmentParams("p_AreaCode") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property CityCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_CityCode
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_CityCode") Then
                    Throw New ExpressionFoundException("CityCode")
                Else
                    Me.m_CityCode = Value
                    Me.DirtyFields("CityCode") = "CityCode"
                    Me.AssignmentParams("p_CityCode") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property DistrictCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_DistrictCode
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_DistrictCode") Then
                    Throw New ExpressionFoundException("DistrictCode")
                Else
                    Me.m_DistrictCode = Value
                    Me.DirtyFields("DistrictCode") = "DistrictCode"
                    Me.AssignmentParams("p_DistrictCode") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' StateCode is a String, while the area, city and district codes are Integer, so it can hold
    ''' Nothing.
    ''' </summary>
    Public Property StateCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_StateCode
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_StateCode") Then
                    Throw New ExpressionFoundException("StateCode")
                Else
                    Me.m_StateCode = Value
                    Me.DirtyFields("StateCode") = "StateCode"
                    Me.AssignmentParams("p_StateCode") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property ContactPerson() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ContactPerson
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_ContactPerson") Then
                    Throw New ExpressionFoundException("ContactPerson")
                Else
                    Me.m_ContactPerson = Value
                    Me.DirtyFields("ContactPerson") = "ContactPerson"
                    Me.AssignmentParams("p_ContactPerson") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property Phone() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Phone
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_Phone") Then
                    Throw New ExpressionFoundException("Phone")
                Else
                    Me.m_Phone = Value
                    Me.DirtyFields("Phone") = "Phone"
                    Me.AssignmentParams("p_Phone") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property Email() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Email
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_Email") Then
                    Throw New ExpressionFoundException("Email")
                Else
                    Me.m_Email = Value
                    Me.DirtyFields("Email") = "Email"
                    Me.AssignmentParams("p_Email") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property Web() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Web
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_Web") Then
                    Throw New ExpressionFoundException("Web")
                Else
                    Me.m_Web = Value
                    Me.DirtyFields("Web") = "Web"
                    Me.AssignmentParams("p_Web") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property CustomerType() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CustomerType
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_CustomerType") Then
                    Throw New ExpressionFoundException("CustomerType")
                Else
                    Me.m_CustomerType = Value
                    Me.DirtyFields("CustomerType") = "CustomerType"
                    Me.AssignmentParams("p_CustomerType") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreatedByUser is marked dirty only when assigned here or through SetProperties. No other
    ''' setter fills it in.
    ''' </summary>
    Public Property CreatedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreatedByUser
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    Me.m_CreatedByUser = Value
                    Me.DirtyFields("CreatedByUser") = "CreatedByUser"
                    Me.AssignmentParams("p_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    Public Property ModifiedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedByUser
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    Me.m_ModifiedByUser = Value
                    Me.DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    Me.AssignmentParams("p_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No other setter updates ModifiedDate or ModifiedByUser, so each must be assigned explicitly
    ''' to appear in DirtyFields.
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    Me.m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("p_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no range check. Negative values and values lower than the loaded one
    ''' are recorded just the same.
    ''' </summary>
    Public Property LastOrderNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastOrderNumber
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_LastOrderNumber") Then
                    Throw New ExpressionFoundException("LastOrderNumber")
                Else
                    Me.m_LastOrderNumber = Value
                    Me.DirtyFields("LastOrderNumber") = "LastOrderNumber"
                    Me.AssignmentParams("p_LastOrderNumber") = Value
                End If
            Else
                Throw New NoCurrentPNetMemberException()
            End If
        End Set
    End Property

#End Region

End Class
