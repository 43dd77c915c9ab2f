' Defines an abstract record class for the Doctor table that keeps one typed field per column and
' exposes each field through a guarded property. Values come in two ways: from an IDataReader row
' through SetFieldValuesToFieldMembers, or from callers through the property setters and
' SetProperties. Each setter also records the change in the inherited DirtyFields and
' AssignmentParams collections, keyed by the column name and by "@param_" plus that name.
' GetProperties reads values back by name through reflection. The class sits inside a
' conditional-compilation guard: an undefined constant compares equal to Nothing, so the body is
' included only while _DOCTOR_LOADED is not yet defined, and the #const that follows defines it.
#if _DOCTOR_LOADED = Nothing Then
#const _DOCTOR_LOADED = True
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports Fennoren

''' <summary>
''' Marked Serializable so the runtime serializers accept instances; every field declared here is a
''' String, Integer, Boolean or Date, all of which serialize directly.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericDoctor
  Inherits GenericWrapper
#Region "Class member declarations"
   ''' <summary>
   ''' Backing fields, one per column read in SetFieldValuesToFieldMembers. They start at the type
   ''' defaults (0, Nothing, False, Date.MinValue) and keep them until a non-null column value or a
   ''' property setter replaces them.
   ''' </summary>
   Private m_DoctorCode As Integer
   Private m_DoctorName As String
   ''' <summary>
   ''' The C-prefixed group holds address and contact details; m_Ccity and m_Cstate are Integers,
   ''' not text, so the matching columns must convert to Integer when loaded.
   ''' </summary>
   Private m_CAddress1 As String
   Private m_CAddress2 As String
   Private m_CAddress3 As String
   Private m_CPincode As String
   Private m_Ccity As Integer
   Private m_Cstate As Integer
   Private m_CLandlineNumber As String
   Private m_CMobileNumber As String
   Private m_CEmail As String
   ''' <summary>
   ''' The R-prefixed group mirrors the C-prefixed group field for field, including Integer city and
   ''' state.
   ''' </summary>
   Private m_RAddress1 As String
   Private m_RAddress2 As String
   Private m_RAddress3 As String
   Private m_RPincode As String
   Private m_Rcity As Integer
   Private m_Rstate As Integer
   Private m_RLandlineNumber As String
   Private m_RMobileNumber As String
   Private m_REmail As String
   ''' <summary>
   ''' Status and audit fields; nothing in this class fills the dates or user names automatically,
   ''' so they change only when loaded from a row or set by a caller.
   ''' </summary>
   Private m_IsActive As Boolean
   Private m_CreationDate As Date
   Private m_CreatedbyUser As String
   Private m_ModifiedDate As Date
   Private m_ModifiedbyUser As String
#End Region
#Region "Public Properties"
   Public Property DoctorCode() As Integer
       Get
           ' The guard runs before the field is touched, so while IsAffected() is True neither a
           ' read nor a write has any effect beyond the exception.
           If Not IsAffected() Then
           Return m_DoctorCode
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As Integer)
           If Not IsAffected() Then
           ' Checked before anything is written. When an expression is already registered for this
           ' column, the assignment is refused and m_DoctorCode, DirtyFields and AssignmentParams
           ' all keep their previous contents.
           If ExpressionParams.ContainsKey("@param_DoctorCode") Then
               Throw New ExpressionFoundException("DoctorCode")
           End If
           m_DoctorCode = Value
           ' Key and value are both the column name. Assigning again overwrites the same entry, so
           ' setting DoctorCode twice still leaves one dirty entry.
           DirtyFields("DoctorCode") = "DoctorCode"
           ' Only the last value survives: DoctorCode = 5 followed by DoctorCode = 7 leaves
           ' "@param_DoctorCode" holding 7. Assigning the value the field already has still marks
           ' the column dirty.
           AssignmentParams("@param_DoctorCode") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   ''' <summary>
   ''' The setter does no validation: Nothing or an empty string is stored, marked dirty and queued
   ''' exactly as given.
   ''' </summary>
   Public Property DoctorName() As String
       Get
           If Not IsAffected() Then
           Return m_DoctorName
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_DoctorName") Then
               Throw New ExpressionFoundException("DoctorName")
           End If
           m_DoctorName = Value
           DirtyFields("DoctorName") = "DoctorName"
           AssignmentParams("@param_DoctorName") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property CAddress1() As String
       Get
           If Not IsAffected() Then
           Return m_CAddress1
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_CAddress1") Then
               Throw New ExpressionFoundException("CAddress1")
           End If
           m_CAddress1 = Value
           DirtyFields("CAddress1") = "CAddress1"
           AssignmentParams("@param_CAddress1") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property CAddress2() As String
       Get
           If Not IsAffected() Then
           Return m_CAddress2
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_CAddress2") Then
               Throw New ExpressionFoundException("CAddress2")
           End If
           m_CAddress2 = Value
           DirtyFields("CAddress2") = "CAddress2"
           AssignmentParams("@param_CAddress2") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property CAddress3() As String
       Get
           If Not IsAffected() Then
           Return m_CAddress3
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_CAddress3") Then
               Throw New ExpressionFoundException("CAddress3")
           End If
           m_CAddress3 = Value
           DirtyFields("CAddress3") = "CAddress3"
           AssignmentParams("@param_CAddress3") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property CPincode() As String
       Get
           If Not IsAffected() Then
           Return m_CPincode
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_CPincode") Then
               Throw New ExpressionFoundException("CPincode")
           End If
           m_CPincode = Value
           DirtyFields("CPincode") = "CPincode"
           AssignmentParams("@param_CPincode") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   ''' <summary>
   ''' City and state are Integer properties, so a caller assigning a numeric string relies on VB's
   ''' implicit conversion before the setter body runs.
   ''' </summary>
   Public Property Ccity() As Integer
       Get
           If Not IsAffected() Then
           Return m_Ccity
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As Integer)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_Ccity") Then
               Throw New ExpressionFoundException("Ccity")
           End If
           m_Ccity = Value
           DirtyFields("Ccity") = "Ccity"
           AssignmentParams("@param_Ccity") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property Cstate() As Integer
       Get
           If Not IsAffected() Then
           Return m_Cstate
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As Integer)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_Cstate") Then
               Throw New ExpressionFoundException("Cstate")
           End If
           m_Cstate = Value
           DirtyFields("Cstate") = "Cstate"
           AssignmentParams("@param_Cstate") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property CLandlineNumber() As String
       Get
           If Not IsAffected() Then
           Return m_CLandlineNumber
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_CLandlineNumber") Then
               Throw New ExpressionFoundException("CLandlineNumber")
           End If
           m_CLandlineNumber = Value
           DirtyFields("CLandlineNumber") = "CLandlineNumber"
           AssignmentParams("@param_CLandlineNumber") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property CMobileNumber() As String
       Get
           If Not IsAffected() Then
           Return m_CMobileNumber
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_CMobileNumber") Then
               Throw New ExpressionFoundException("CMobileNumber")
           End If
           m_CMobileNumber = Value
           DirtyFields("CMobileNumber") = "CMobileNumber"
           AssignmentParams("@param_CMobileNumber") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property CEmail() As String
       Get
           If Not IsAffected() Then
           Return m_CEmail
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_CEmail") Then
               Throw New ExpressionFoundException("CEmail")
           End If
           m_CEmail = Value
           DirtyFields("CEmail") = "CEmail"
           AssignmentParams("@param_CEmail") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property RAddress1() As String
       Get
           If Not IsAffected() Then
           Return m_RAddress1
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_RAddress1") Then
               Throw New ExpressionFoundException("RAddress1")
           End If
           m_RAddress1 = Value
           DirtyFields("RAddress1") = "RAddress1"
           AssignmentParams("@param_RAddress1") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property RAddress2() As String
       Get
           If Not IsAffected() Then
           Return m_RAddress2
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_RAddress2") Then
               Throw New ExpressionFoundException("RAddress2")
           End If
           m_RAddress2 = Value
           DirtyFields("RAddress2") = "RAddress2"
           AssignmentParams("@param_RAddress2") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property RAddress3() As String
       Get
           If Not IsAffected() Then
           Return m_RAddress3
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_RAddress3") Then
               Throw New ExpressionFoundException("RAddress3")
           End If
           m_RAddress3 = Value
           DirtyFields("RAddress3") = "RAddress3"
           AssignmentParams("@param_RAddress3") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property RPincode() As String
       Get
           If Not IsAffected() Then
           Return m_RPincode
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_RPincode") Then
               Throw New ExpressionFoundException("RPincode")
           End If
           m_RPincode = Value
           DirtyFields("RPincode") = "RPincode"
           AssignmentParams("@param_RPincode") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property Rcity() As Integer
       Get
           If Not IsAffected() Then
           Return m_Rcity
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As Integer)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_Rcity") Then
               Throw New ExpressionFoundException("Rcity")
           End If
           m_Rcity = Value
           DirtyFields("Rcity") = "Rcity"
           AssignmentParams("@param_Rcity") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property Rstate() As Integer
       Get
           If Not IsAffected() Then
           Return m_Rstate
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As Integer)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_Rstate") Then
               Throw New ExpressionFoundException("Rstate")
           End If
           m_Rstate = Value
           DirtyFields("Rstate") = "Rstate"
           AssignmentParams("@param_Rstate") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property RLandlineNumber() As String
       Get
           If Not IsAffected() Then
           Return m_RLandlineNumber
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_RLandlineNumber") Then
               Throw New ExpressionFoundException("RLandlineNumber")
           End If
           m_RLandlineNumber = Value
           DirtyFields("RLandlineNumber") = "RLandlineNumber"
           AssignmentParams("@param_RLandlineNumber") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property RMobileNumber() As String
       Get
           If Not IsAffected() Then
           Return m_RMobileNumber
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_RMobileNumber") Then
               Throw New ExpressionFoundException("RMobileNumber")
           End If
           m_RMobileNumber = Value
           DirtyFields("RMobileNumber") = "RMobileNumber"
           AssignmentParams("@param_RMobileNumber") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property REmail() As String
       Get
           If Not IsAffected() Then
           Return m_REmail
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_REmail") Then
               Throw New ExpressionFoundException("REmail")
           End If
           m_REmail = Value
           DirtyFields("REmail") = "REmail"
           AssignmentParams("@param_REmail") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   ''' <summary>
   ''' As a Boolean, IsActive defaults to False until a row or a caller sets it; a NULL column
   ''' leaves it False.
   ''' </summary>
   Public Property IsActive() As Boolean
       Get
           If Not IsAffected() Then
           Return m_IsActive
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As Boolean)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_IsActive") Then
               Throw New ExpressionFoundException("IsActive")
           End If
           m_IsActive = Value
           DirtyFields("IsActive") = "IsActive"
           AssignmentParams("@param_IsActive") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   ''' <summary>
   ''' The setter stores whatever date it receives; no other property or method here stamps
   ''' CreationDate.
   ''' </summary>
   Public Property CreationDate() As Date
       Get
           If Not IsAffected() Then
           Return m_CreationDate
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As Date)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_CreationDate") Then
               Throw New ExpressionFoundException("CreationDate")
           End If
           m_CreationDate = Value
           DirtyFields("CreationDate") = "CreationDate"
           AssignmentParams("@param_CreationDate") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property CreatedbyUser() As String
       Get
           If Not IsAffected() Then
           Return m_CreatedbyUser
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
               Throw New ExpressionFoundException("CreatedbyUser")
           End If
           m_CreatedbyUser = Value
           DirtyFields("CreatedbyUser") = "CreatedbyUser"
           AssignmentParams("@param_CreatedbyUser") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   ''' <summary>
   ''' Changing other properties does not touch ModifiedDate; it is updated only through this
   ''' setter, SetProperties or a loaded row.
   ''' </summary>
   Public Property ModifiedDate() As Date
       Get
           If Not IsAffected() Then
           Return m_ModifiedDate
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As Date)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
               Throw New ExpressionFoundException("ModifiedDate")
           End If
           m_ModifiedDate = Value
           DirtyFields("ModifiedDate") = "ModifiedDate"
           AssignmentParams("@param_ModifiedDate") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
   Public Property ModifiedbyUser() As String
       Get
           If Not IsAffected() Then
           Return m_ModifiedbyUser
           Else
           Throw New NoCurrentDoctorException
           End If
       End Get
       Set(ByVal Value As String)
           If Not IsAffected() Then
           If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
               Throw New ExpressionFoundException("ModifiedbyUser")
           End If
           m_ModifiedbyUser = Value
           DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
           AssignmentParams("@param_ModifiedbyUser") = Value
           Else
           Throw New NoCurrentDoctorException
           End If
       End Set
   End Property
#End Region
#Region "Constructors"
   ''' <summary>
   ''' The connection and optional transaction go straight to the base class. Table is assigned only
   ''' after MyBase.New returns, so any work the base constructor does runs before Table holds
   ''' "Doctor".
   ''' </summary>
   Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
       MyBase.New(Connection, Transaction)
       Table = "Doctor"
   End Sub
   ''' <summary>
   ''' Adds a condition string and a lock flag, both handed unchanged to the base constructor. As in
   ''' the other constructor, Table is set to "Doctor" only afterwards.
   ''' </summary>
   Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
       MyBase.New(Condition, Connection, Transaction, IsLockRequired)
       Table = "Doctor"
   End Sub
#End Region
#Region "Private and Protected methods used while implementing properties"
   ''' <summary>
   ''' Copies one reader row into the backing fields, column by column, looking each column up by
   ''' name. It writes the fields directly, so it skips the IsAffected and ExpressionParams checks
   ''' and adds nothing to DirtyFields or AssignmentParams; loaded values are therefore not treated
   ''' as changes. The reader must already be positioned on a row.
   ''' </summary>
   Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
       Try
       ' Each column is looked up by name. A column missing from the result set makes GetOrdinal
       ' throw, which aborts the load part-way and leaves earlier fields already assigned.
       If Not Reader.IsDBNull(Reader.GetOrdinal("DoctorCode")) Then
           ' A NULL column is skipped instead of assigned, so the field keeps whatever it held
           ' before; on a reused instance a NULL does not clear an older value.
           m_DoctorCode = Reader.GetValue(Reader.GetOrdinal("DoctorCode"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("DoctorName")) Then
           m_DoctorName = Reader.GetValue(Reader.GetOrdinal("DoctorName"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("CAddress1")) Then
           m_CAddress1 = Reader.GetValue(Reader.GetOrdinal("CAddress1"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("CAddress2")) Then
           m_CAddress2 = Reader.GetValue(Reader.GetOrdinal("CAddress2"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("CAddress3")) Then
           m_CAddress3 = Reader.GetValue(Reader.GetOrdinal("CAddress3"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("CPincode")) Then
           m_CPincode = Reader.GetValue(Reader.GetOrdinal("CPincode"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("Ccity")) Then
           ' GetValue returns Object, and the assignment converts it implicitly to Integer. A
           ' value that cannot convert throws InvalidCastException here.
           m_Ccity = Reader.GetValue(Reader.GetOrdinal("Ccity"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("Cstate")) Then
           m_Cstate = Reader.GetValue(Reader.GetOrdinal("Cstate"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("CLandlineNumber")) Then
           m_CLandlineNumber = Reader.GetValue(Reader.GetOrdinal("CLandlineNumber"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("CMobileNumber")) Then
           m_CMobileNumber = Reader.GetValue(Reader.GetOrdinal("CMobileNumber"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("CEmail")) Then
           m_CEmail = Reader.GetValue(Reader.GetOrdinal("CEmail"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("RAddress1")) Then
           m_RAddress1 = Reader.GetValue(Reader.GetOrdinal("RAddress1"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("RAddress2")) Then
           m_RAddress2 = Reader.GetValue(Reader.GetOrdinal("RAddress2"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("RAddress3")) Then
           m_RAddress3 = Reader.GetValue(Reader.GetOrdinal("RAddress3"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("RPincode")) Then
           m_RPincode = Reader.GetValue(Reader.GetOrdinal("RPincode"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("Rcity")) Then
           m_Rcity = Reader.GetValue(Reader.GetOrdinal("Rcity"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("Rstate")) Then
           m_Rstate = Reader.GetValue(Reader.GetOrdinal("Rstate"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("RLandlineNumber")) Then
           m_RLandlineNumber = Reader.GetValue(Reader.GetOrdinal("RLandlineNumber"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("RMobileNumber")) Then
           m_RMobileNumber = Reader.GetValue(Reader.GetOrdinal("RMobileNumber"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("REmail")) Then
           m_REmail = Reader.GetValue(Reader.GetOrdinal("REmail"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
           ' The column value is converted implicitly to Boolean, so a numeric 0 or 1 loads as
           ' False or True.
           m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
           ' Date columns convert implicitly to Date; a NULL leaves Date.MinValue on a fresh
           ' instance.
           m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
           m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
           m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
       End If
       If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
           m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
       End If
       Catch e As Exception
       ' Any failure from the reader or a conversion is passed on to the caller; nothing is logged
       ' or recovered here.
       Throw e
       End Try
   End Sub
#End Region
#Region "Methods added for private use"
   ''' <summary>
   ''' Records a batch of changes by name without touching the backing fields. After this call the
   ''' getters still return the old values, while DirtyFields and AssignmentParams hold the new
   ''' ones. Unlike the setters, it skips the IsAffected and ExpressionParams checks, and any key is
   ''' accepted whether or not it names a real column.
   ''' </summary>
   Public Sub SetProperties(ByVal PropertyTable As Hashtable)
       Try
       Dim PropertyName As String
       For Each PropertyName In PropertyTable.Keys
           ' The dirty entry keeps the name exactly as supplied, spaces included; the empty-string
           ' concatenation leaves it unchanged, apart from turning a Nothing value into an empty
           ' string.
           DirtyFields.Item(PropertyName) = "" & PropertyName & ""
           ' Only the parameter key has spaces removed. The key "Doctor Name" yields
           ' DirtyFields("Doctor Name") and AssignmentParams("@param_DoctorName"), so the two
           ' collections can disagree for spaced names.
           AssignmentParams.Item("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
       Next PropertyName
       Catch e As Exception
       Throw e
       End Try
   End Sub
   ''' <summary>
   ''' Fills in the values of an existing table of names. Each key is matched to a property of this
   ''' object with spaces removed, and its value is overwritten with that property's current value.
   ''' Keys are the input and values the output, so the caller passes the table and reads the same
   ''' table back.
   ''' </summary>
   Public Sub GetProperties(ByRef PropertyTable As Hashtable)
       ' Holds a copy of the keys. Assigning into PropertyTable while enumerating
       ' PropertyTable.Keys would change the Hashtable's version and make the enumerator throw
       ' InvalidOperationException.
       Dim PropertyNames As New Hashtable
       Try
       Dim ThisPropertyName As String
       Dim Prop As PropertyInfo

       ' Uses the runtime type, so properties declared by a derived class can be read by name as
       ' well as those declared here.
       Dim ThisType As Type = Me.GetType()

       For Each ThisPropertyName In PropertyTable.Keys
           PropertyNames.Add(ThisPropertyName, PropertyTable(ThisPropertyName))
       Next ThisPropertyName

       For Each ThisPropertyName In PropertyNames.Keys
           ' Spaces are stripped before lookup, so the key "Doctor Name" resolves to DoctorName.
           ' The lookup is case-sensitive, so "doctorname" is not found.
           Prop = ThisType.GetProperty(Replace(ThisPropertyName, " ", ""))
           If Not Prop Is Nothing Then
               ' GetValue runs the real getter. When IsAffected() is True the getter throws
               ' NoCurrentDoctorException, which reaches the caller wrapped by reflection instead
               ' of producing a value.
               PropertyTable(ThisPropertyName) = (Prop.GetValue(Me, Nothing))
           Else
               ' An unknown name stops the loop. Entries handled earlier in the enumeration keep
               ' their new values and later ones keep their old values; Hashtable order is not
               ' defined, so which entries changed is unpredictable.
               Throw New PropertyNotFoundException("Property Not Found : " & Replace(ThisPropertyName, " ", "") & " in type Doctor", Replace(ThisPropertyName, " ", ""), "Doctor")
           End If
       Next ThisPropertyName
       Catch e As Exception
       Throw e
       End Try
   End Sub
#End Region
End Class
#End If
