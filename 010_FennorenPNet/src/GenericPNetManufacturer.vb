Imports System.Xml.Serialization
Imports Fennoren
Imports System.Data.SqlClient
Imports System.Data.Common

''' <summary>
''' Base for manufacturer records of the PNetManufacturers table. All getters and setters throw
''' NoCurrentPNetManufacturerException unless IsAffected is False.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPNetManufacturer : Inherits GenericWrapper

#Region " Current Object Properties "

    ''' <summary>
    ''' The m_ members are Private. Outside loading, a derived class can change them only
    ''' through the properties, and each successful set is recorded in DirtyFields and
    ''' AssignmentParams.
    ''' </summary>
    Private m_ManufacturerCode As String
    ''' <summary>
    ''' The getter returns the member exactly as it was last loaded or assigned. A String member
    ''' that was NULL on every load and never set keeps its default, Nothing, and is returned as
    ''' such.
    ''' </summary>
    Public Property ManufacturerCode() As String
        Get
            ' IsAffected is tested on each access, not once per object. A read that worked earlier
            ' throws NoCurrentPNetManufacturerException as soon as IsAffected becomes True, and
            ' the stored member cannot be reached through this property while it stays True.
            If (IsAffected = False) Then
                Return m_ManufacturerCode
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            ' Rejects a plain value for a field that already has an entry in ExpressionParams.
            ' The check comes before any write, so a rejected set changes neither the member
            ' nor the tracking tables.
            If (IsAffected = False) Then
                ' The key tested is the field name with a "p_" prefix, the same key this setter
                ' writes into AssignmentParams. While ExpressionParams holds "p_ManufacturerCode",
                ' every plain assignment to this field throws ExpressionFoundException carrying
                ' the unprefixed name.
                If (ExpressionParams.ContainsKey("p_ManufacturerCode")) Then
                    Throw (New ExpressionFoundException("ManufacturerCode"))
                Else
                    ' The new value is not compared with the current one, and nothing is trimmed
                    ' or checked. Assigning the value that was just loaded, an empty string or
                    ' Nothing still marks the field dirty and records that value.
                    m_ManufacturerCode = Value
                    ' Both tables are keyed by name, so setting this twice leaves one
                    ' DirtyFields entry and only the latest value under "p_ManufacturerCode".
                    DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    ' In this branch the member and the AssignmentParams entry receive the same
                    ' Value, so after a successful set the getter and the recorded parameter
                    ' agree. For example, setting "M01" leaves both holding "M01".
                    AssignmentParams("p_ManufacturerCode") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_ManuFacturerName As String
    ''' <summary>
    ''' The DirtyFields key, the "p_ManuFacturerName" key and the column name read by the loader are
    ''' separate string literals with this spelling. Renaming the identifier alone leaves the old
    ''' literals in use, so each literal has to be changed as well.
    ''' </summary>
    Public Property ManuFacturerName() As String
        Get
            If (IsAffected = False) Then
                Return m_ManuFacturerName
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            ' Every setter tests IsAffected before ExpressionParams. When both conditions would
            ' fail, the caller sees NoCurrentPNetManufacturerException, not
            ' ExpressionFoundException.
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_ManuFacturerName")) Then
                    Throw (New ExpressionFoundException("ManuFacturerName"))
                Else
                    m_ManuFacturerName = Value
                    DirtyFields("ManuFacturerName") = "ManuFacturerName"
                    AssignmentParams("p_ManuFacturerName") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_Address As String
    ''' <summary>
    ''' Address is kept as one string with no validation or splitting. A successful set records
    ''' "Address" in DirtyFields and the value under "p_Address".
    ''' </summary>
    Public Property Address() As String
        Get
            If (IsAffected = False) Then
                Return m_Address
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_Address")) Then
                    Throw (New ExpressionFoundException("Address"))
                Else
                    m_Address = Value
                    DirtyFields("Address") = "Address"
                    AssignmentParams("p_Address") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a String, so the value is kept exactly as text, including any leading zeros.
    ''' </summary>
    Private m_Pincode As String
    Public Property Pincode() As String
        Get
            If (IsAffected = False) Then
                Return m_Pincode
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_Pincode")) Then
                    Throw (New ExpressionFoundException("Pincode"))
                Else
                    m_Pincode = Value
                    DirtyFields("Pincode") = "Pincode"
                    AssignmentParams("p_Pincode") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_ContactPerson As String
    ''' <summary>
    ''' Like the other text fields, ContactPerson has no length or format check anywhere in this
    ''' class. The setter stores any string it is given.
    ''' </summary>
    Public Property ContactPerson() As String
        Get
            If (IsAffected = False) Then
                Return m_ContactPerson
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_ContactPerson")) Then
                    Throw (New ExpressionFoundException("ContactPerson"))
                Else
                    m_ContactPerson = Value
                    DirtyFields("ContactPerson") = "ContactPerson"
                    AssignmentParams("p_ContactPerson") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_Phone As String
    ''' <summary>
    ''' Phone is held as text, so separators, a leading plus sign or leading zeros pass through a
    ''' set unchanged.
    ''' </summary>
    Public Property Phone() As String
        Get
            If (IsAffected = False) Then
                Return m_Phone
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_Phone")) Then
                    Throw (New ExpressionFoundException("Phone"))
                Else
                    m_Phone = Value
                    DirtyFields("Phone") = "Phone"
                    AssignmentParams("p_Phone") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_Fax As String
    Public Property Fax() As String
        Get
            If (IsAffected = False) Then
                Return m_Fax
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_Fax")) Then
                    Throw (New ExpressionFoundException("Fax"))
                Else
                    m_Fax = Value
                    DirtyFields("Fax") = "Fax"
                    AssignmentParams("p_Fax") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_Email As String
    ''' <summary>
    ''' This setter does not validate Email. Any string, including one without an "@", is stored and
    ''' marked dirty.
    ''' </summary>
    Public Property Email() As String
        Get
            If (IsAffected = False) Then
                Return m_Email
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_Email")) Then
                    Throw (New ExpressionFoundException("Email"))
                Else
                    m_Email = Value
                    DirtyFields("Email") = "Email"
                    AssignmentParams("p_Email") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date members start at Date.MinValue. A NULL column on load does not change them, so a
    ''' date that was never set or loaded reads as Date.MinValue, not Nothing.
    ''' </summary>
    Private m_CreationDate As Date
    ''' <summary>
    ''' Date is a value type, so assigning Nothing to CreationDate stores Date.MinValue. The getter
    ''' cannot tell that value apart from a date that was never set or loaded.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If (IsAffected = False) Then
                Return m_CreationDate
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_CreationDate")) Then
                    Throw (New ExpressionFoundException("CreationDate"))
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    ' The entry added here is a Date value even when Value is Date.MinValue.
                    ' Nothing in this setter replaces it with DBNull.
                    AssignmentParams("p_CreationDate") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_ModifiedDate As Date
    ''' <summary>
    ''' Nothing in this class gives ModifiedDate a value automatically. It changes only through this
    ''' setter or a load, so editing other fields leaves it as it was.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If (IsAffected = False) Then
                Return m_ModifiedDate
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_ModifiedDate")) Then
                    Throw (New ExpressionFoundException("ModifiedDate"))
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("p_ModifiedDate") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_DeletedDate As Date
    ''' <summary>
    ''' DeletedDate and RestoredDate are independent members. Setting one does not clear or adjust
    ''' the other.
    ''' </summary>
    Public Property DeletedDate() As Date
        Get
            If (IsAffected = False) Then
                Return m_DeletedDate
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_DeletedDate")) Then
                    Throw (New ExpressionFoundException("DeletedDate"))
                Else
                    m_DeletedDate = Value
                    DirtyFields("DeletedDate") = "DeletedDate"
                    AssignmentParams("p_DeletedDate") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_RestoredDate As Date
    Public Property RestoredDate() As Date
        Get
            If (IsAffected = False) Then
                Return m_RestoredDate
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_RestoredDate")) Then
                    Throw (New ExpressionFoundException("RestoredDate"))
                Else
                    m_RestoredDate = Value
                    DirtyFields("RestoredDate") = "RestoredDate"
                    AssignmentParams("p_RestoredDate") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Short value. Loading is limited to -32768 through 32767.
    ''' </summary>
    Private m_RecordStatus As Short
    ''' <summary>
    ''' The getter returns the Short as loaded or set. If the column was NULL on every load and
    ''' nothing was assigned, it reads as 0, the Short default.
    ''' </summary>
    Public Property RecordStatus() As Short
        Get
            If (IsAffected = False) Then
                Return m_RecordStatus
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As Short)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_RecordStatus")) Then
                    Throw (New ExpressionFoundException("RecordStatus"))
                Else
                    m_RecordStatus = Value
                    DirtyFields("RecordStatus") = "RecordStatus"
                    ' AssignmentParams receives the value as a boxed Short, so the entry's type
                    ' matches the member, whatever the column type is.
                    AssignmentParams("p_RecordStatus") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_CreatedByUser As String
    ''' <summary>
    ''' CreatedByUser is plain text. The setter stores whatever string it is given, and nothing here
    ''' fills it in from the connection or the environment.
    ''' </summary>
    Public Property CreatedByUser() As String
        Get
            If (IsAffected = False) Then
                Return m_CreatedByUser
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_CreatedByUser")) Then
                    Throw (New ExpressionFoundException("CreatedByUser"))
                Else
                    m_CreatedByUser = Value
                    DirtyFields("CreatedByUser") = "CreatedByUser"
                    AssignmentParams("p_CreatedByUser") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_ModifiedByUser As String
    ''' <summary>
    ''' Changing another field does not touch ModifiedByUser. It is marked dirty only when this
    ''' setter itself succeeds.
    ''' </summary>
    Public Property ModifiedByUser() As String
        Get
            If (IsAffected = False) Then
                Return m_ModifiedByUser
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_ModifiedByUser")) Then
                    Throw (New ExpressionFoundException("ModifiedByUser"))
                Else
                    m_ModifiedByUser = Value
                    DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("p_ModifiedByUser") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

    Private m_MfrShortName As String
    ''' <summary>
    ''' MfrShortName is kept separately from ManuFacturerName. Neither property reads or updates the
    ''' other.
    ''' </summary>
    Public Property MfrShortName() As String
        Get
            If (IsAffected = False) Then
                Return m_MfrShortName
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_MfrShortName")) Then
                    Throw (New ExpressionFoundException("MfrShortName"))
                Else
                    m_MfrShortName = Value
                    DirtyFields("MfrShortName") = "MfrShortName"
                    AssignmentParams("p_MfrShortName") = Value
                End If
            Else
                Throw (New NoCurrentPNetManufacturerException())
            End If
        End Set
    End Property

#End Region

#Region " ************ Constructors ************** "

#Region " New object, table only constructor "
    ''' <summary>
    ''' Table is assigned only after the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As DbConnection, Optional ByVal Transaction As DbTransaction = Nothing)
        ' When Transaction is omitted, the base constructor receives Nothing for it.
        MyBase.New(Connection, Transaction)
        ' The table name is a fixed literal. Every class derived from this one works against the
        ' same table unless it assigns Table again after this constructor returns.
        MyBase.Table = "PNetManufacturers"
    End Sub
#End Region

#Region " New object, Condition and other required parameters constructor "
    ''' <summary>
    ''' Condition, connection, transaction, lock flag and lock type are passed to the base
    ''' unchanged. This constructor adds only the Table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        ' Both constructors set the same literal. Whichever one builds the object, Table holds
        ' "PNetManufacturers" when this constructor returns.
        MyBase.Table = "PNetManufacturers"
    End Sub
#End Region

#End Region

#Region " Generic Set, Get Value method \ overriden in Derived class "
    ''' <summary>
    ''' Reads one row into the members without marking anything dirty, so a freshly loaded
    ''' object has no changes to write. Every column named here must exist in the result,
    ''' because GetOrdinal throws for a missing one. On a failure, members read before that
    ''' column keep their new values and later ones keep their old values.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read in the same order as the properties are declared. That order decides
        ' which members already hold new values when a later column fails.
        Try
            ' A NULL column leaves the member untouched. If the same object loads a second row
            ' where this column is NULL, the value from the first row remains.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode"))) Then
                ' Each column's ordinal is looked up twice by the same literal name, once for the
                ' NULL test and once for the read. Renaming a column means changing both literals.
                m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ManuFacturerName"))) Then
                ' For a text column, CType returns the string itself. A column of another type is
                ' converted by VB rules to its text form, so an integer 42 would load as "42".
                m_ManuFacturerName = CType(Reader.GetValue(Reader.GetOrdinal("ManuFacturerName")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Address"))) Then
                m_Address = CType(Reader.GetValue(Reader.GetOrdinal("Address")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Pincode"))) Then
                ' If Pincode comes from a numeric column, the conversion to String yields only its
                ' digits. A stored 42 loads as "42", with no leading zeros added.
                m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ContactPerson"))) Then
                m_ContactPerson = CType(Reader.GetValue(Reader.GetOrdinal("ContactPerson")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Phone"))) Then
                m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Fax"))) Then
                m_Fax = CType(Reader.GetValue(Reader.GetOrdinal("Fax")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Email"))) Then
                m_Email = CType(Reader.GetValue(Reader.GetOrdinal("Email")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
                ' CType on Object follows VB conversion rules. A string column that parses as
                ' a date is accepted, and an unparseable value throws InvalidCastException.
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
                ' The same date conversion applies to ModifiedDate, DeletedDate and RestoredDate,
                ' each with its own NULL test. A NULL in one of them does not stop the others from
                ' loading.
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DeletedDate"))) Then
                m_DeletedDate = CType(Reader.GetValue(Reader.GetOrdinal("DeletedDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("RestoredDate"))) Then
                m_RestoredDate = CType(Reader.GetValue(Reader.GetOrdinal("RestoredDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("RecordStatus"))) Then
                ' VB conversion also accepts wider integer columns, but a stored value outside
                ' the Short range throws OverflowException. For example, 40000 fails here,
                ' while 300 loads as 300.
                m_RecordStatus = CType(Reader.GetValue(Reader.GetOrdinal("RecordStatus")), Short)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser"))) Then
                ' Writing the m_ members directly skips the IsAffected and ExpressionParams checks
                ' that the setters make. A load can therefore succeed in cases where a property
                ' set would throw.
                m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser"))) Then
                m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MfrShortName"))) Then
                ' MfrShortName is the last column read. Once it loads without error, every column
                ' named in this method has either been read or found NULL.
                m_MfrShortName = CType(Reader.GetValue(Reader.GetOrdinal("MfrShortName")), String)
            End If
        Catch e As Exception
            Throw e
        End Try
    End Sub

#End Region

End Class
