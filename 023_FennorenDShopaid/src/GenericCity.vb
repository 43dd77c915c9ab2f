' Maps one row of the City table onto typed fields, with the same guarded properties and change
' tracking as the other table wrappers. Each setter refuses to run while IsAffected is True or
' while ExpressionParams holds the column's parameter; otherwise it fills DirtyFields and
' AssignmentParams. SetFieldValuesToFieldMembers loads fields from a reader without marking them
' dirty. SetProperties and GetProperties move values through a Hashtable keyed by property names,
' where spaces in a key are ignored. SetProperties writes only the tracking collections, while
' GetProperties reads through the public properties by reflection.
Option Strict Off
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.ApplicationException
''' <summary>
''' MustInherit with Protected constructors, so only a derived class is instantiated; the shared
''' collections and flags it uses come from GenericWrapper.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCity
   Inherits GenericWrapper
#Region "Field declarations"
#Region "m_CityCode declaration"
#End Region 'm_CityCode declaration
#Region "m_CityName declaration"
#End Region 'm_CityName declaration
#Region "m_Abbreviation declaration"
#End Region 'm_Abbreviation declaration
#Region "m_CreationDate declaration"
#End Region 'm_CreationDate declaration
#Region "m_ModifiedDate declaration"
#End Region 'm_ModifiedDate declaration
#Region "m_CreatedbyUser declaration"
#End Region 'm_CreatedbyUser declaration
#Region "m_ModifiedbyUser declaration"
#End Region 'm_ModifiedbyUser declaration
#Region "m_isActive declaration"
#End Region 'm_isActive declaration
#Region "m_OldCode declaration"
#End Region 'm_OldCode declaration
#Region "m_StateCode declaration"
#End Region 'm_StateCode declaration
#End Region 'Field declarations
#Region "Public Properties"
#Region "CityCode "
   ''' <summary>
   ''' Loaded from "CityCode"; 0 until a non-null value is loaded or set.
   ''' </summary>
   Private m_CityCode As Int32
   Public Property CityCode() As Int32
       Get
           ' Reading is refused with NoCurrentCityException whenever IsAffected is True.
           If Not Me.IsAffected Then
               Return m_CityCode
           End If
           Throw New NoCurrentCityException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               ' Checked before any write, so a blocked set changes neither the field nor the
               ' tracking collections.
               If Me.ExpressionParams.ContainsKey("@param_CityCode") Then
                   Throw New ExpressionFoundException("CityCode")
               End If
               m_CityCode = Value
               ' Keyed by name, so repeated sets keep one DirtyFields entry while AssignmentParams
               ' holds the latest value.
               Me.DirtyFields("CityCode") = "CityCode"
               Me.AssignmentParams("@param_CityCode") = Value
           Else
               Throw New NoCurrentCityException
           End If
       End Set
   End Property
#End Region 'CityCode 
#Region "CityName "
   Private m_CityName As String
   Public Property CityName() As String
       Get
           If Not Me.IsAffected Then
               Return m_CityName
           End If
           Throw New NoCurrentCityException
       End Get
       Set(ByVal Value As String)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_CityName") Then
                   Throw New ExpressionFoundException("CityName")
               End If
               m_CityName = Value
               Me.DirtyFields("CityName") = "CityName"
               Me.AssignmentParams("@param_CityName") = Value
           Else
               Throw New NoCurrentCityException
           End If
       End Set
   End Property
#End Region 'CityName 
#Region "Abbreviation "
   Private m_Abbreviation As String
   Public Property Abbreviation() As String
       Get
           If Not Me.IsAffected Then
               Return m_Abbreviation
           End If
           Throw New NoCurrentCityException
       End Get
       Set(ByVal Value As String)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
                   Throw New ExpressionFoundException("Abbreviation")
               End If
               m_Abbreviation = Value
               Me.DirtyFields("Abbreviation") = "Abbreviation"
               Me.AssignmentParams("@param_Abbreviation") = Value
           Else
               Throw New NoCurrentCityException
           End If
       End Set
   End Property
#End Region 'Abbreviation 
#Region "CreationDate "
   ''' <summary>
   ''' DateTime defaults to MinValue, which is what CreationDate and ModifiedDate return when their
   ''' columns are null.
   ''' </summary>
   Private m_CreationDate As DateTime
   Public Property CreationDate() As DateTime
       Get
           If Not Me.IsAffected Then
               Return m_CreationDate
           End If
           Throw New NoCurrentCityException
       End Get
       Set(ByVal Value As DateTime)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                   Throw New ExpressionFoundException("CreationDate")
               End If
               m_CreationDate = Value
               Me.DirtyFields("CreationDate") = "CreationDate"
               Me.AssignmentParams("@param_CreationDate") = Value
           Else
               Throw New NoCurrentCityException
           End If
       End Set
   End Property
#End Region 'CreationDate 
#Region "ModifiedDate "
   Private m_ModifiedDate As DateTime
   Public Property ModifiedDate() As DateTime
       Get
           If Not Me.IsAffected Then
               Return m_ModifiedDate
           End If
           Throw New NoCurrentCityException
       End Get
       Set(ByVal Value As DateTime)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                   Throw New ExpressionFoundException("ModifiedDate")
               End If
               m_ModifiedDate = Value
               Me.DirtyFields("ModifiedDate") = "ModifiedDate"
               Me.AssignmentParams("@param_ModifiedDate") = Value
           Else
               Throw New NoCurrentCityException
           End If
       End Set
   End Property
#End Region 'ModifiedDate 
#Region "CreatedbyUser "
   Private m_CreatedbyUser As String
   Public Property CreatedbyUser() As String
       Get
           If Not Me.IsAffected Then
               Return m_CreatedbyUser
           End If
           Throw New NoCurrentCityException
       End Get
       Set(ByVal Value As String)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                   Throw New ExpressionFoundException("CreatedbyUser")
               End If
               m_CreatedbyUser = Value
               Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
               Me.AssignmentParams("@param_CreatedbyUser") = Value
           Else
               Throw New NoCurrentCityException
           End If
       End Set
   End Property
#End Region 'CreatedbyUser 
#Region "ModifiedbyUser "
   Private m_ModifiedbyUser As String
   Public Property ModifiedbyUser() As String
       Get
           If Not Me.IsAffected Then
               Return m_ModifiedbyUser
           End If
           Throw New NoCurrentCityException
       End Get
       Set(ByVal Value As String)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                   Throw New ExpressionFoundException("ModifiedbyUser")
               End If
               m_ModifiedbyUser = Value
               Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
               Me.AssignmentParams("@param_ModifiedbyUser") = Value
           Else
               Throw New NoCurrentCityException
           End If
       End Set
   End Property
#End Region 'ModifiedbyUser 
#Region "isActive "
   ''' <summary>
   ''' Boolean field that is False until loaded or set, and a null column leaves it False.
   ''' </summary>
   Private m_isActive As Boolean
   Public Property isActive() As Boolean
       Get
           If Not Me.IsAffected Then
               Return m_isActive
           End If
           Throw New NoCurrentCityException
       End Get
       Set(ByVal Value As Boolean)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                   Throw New ExpressionFoundException("isActive")
               End If
               m_isActive = Value
               Me.DirtyFields("isActive") = "isActive"
               Me.AssignmentParams("@param_isActive") = Value
           Else
               Throw New NoCurrentCityException
           End If
       End Set
   End Property
#End Region 'isActive 
#Region "OldCode "
   Private m_OldCode As String
   Public Property OldCode() As String
       Get
           If Not Me.IsAffected Then
               Return m_OldCode
           End If
           Throw New NoCurrentCityException
       End Get
       Set(ByVal Value As String)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
                   Throw New ExpressionFoundException("OldCode")
               End If
               m_OldCode = Value
               Me.DirtyFields("OldCode") = "OldCode"
               Me.AssignmentParams("@param_OldCode") = Value
           Else
               Throw New NoCurrentCityException
           End If
       End Set
   End Property
#End Region 'OldCode 
#Region "StateCode "
   ''' <summary>
   ''' Integer code for the state; nothing here checks that it matches an existing state row.
   ''' </summary>
   Private m_StateCode As Int32
   Public Property StateCode() As Int32
       Get
           If Not Me.IsAffected Then
               Return m_StateCode
           End If
           Throw New NoCurrentCityException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_StateCode") Then
                   Throw New ExpressionFoundException("StateCode")
               End If
               m_StateCode = Value
               Me.DirtyFields("StateCode") = "StateCode"
               Me.AssignmentParams("@param_StateCode") = Value
           Else
               Throw New NoCurrentCityException
           End If
       End Set
   End Property
#End Region 'StateCode 
#End Region 'Public Properties
#Region "Constructors"
#Region "Public Constructors"
#Region "Overloaded Constructor with Connection and Transaction"
   ''' <summary>
   ''' Table is set to "City" after the base constructor has run.
   ''' </summary>
   Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
       MyBase.New(Connection, Transaction)
       Table = "City"
   End Sub
#End Region 'Overloaded Constructor with Connection and Transaction
#Region "Overloaded Constructor with Condition, Connection and Transaction"
   ''' <summary>
   ''' The condition and the lock flag go to the base constructor unchanged; IsLockRequired defaults
   ''' to False.
   ''' </summary>
   Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
       MyBase.New(Condition, Connection, Transaction, IsLockRequired)
       Table = "City"
   End Sub
#End Region 'Overloaded Constructor with Condition, Connection and Transaction
#End Region 'Public Constructors
#End Region 'Constructors
   ''' <summary>
   ''' Copies the reader's current row into the fields without touching DirtyFields,
   ''' AssignmentParams or IsAffected; a DBNull column skips its assignment and keeps the earlier
   ''' value.
   ''' </summary>
   Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
       Try
           'Set the fields to the field members 
#Region "CityCode "
           If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then m_CityCode = CInt(Reader.GetValue(Reader.GetOrdinal("CityCode")))
#End Region 'CityCode 
#Region "CityName "
           If Not Reader.IsDBNull(Reader.GetOrdinal("CityName")) Then m_CityName = CStr(Reader.GetValue(Reader.GetOrdinal("CityName")))
#End Region 'CityName 
#Region "Abbreviation "
           If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then m_Abbreviation = CStr(Reader.GetValue(Reader.GetOrdinal("Abbreviation")))
#End Region 'Abbreviation 
#Region "CreationDate "
           ' Assigned without an explicit conversion, which Option Strict Off allows; a non-date
           ' value throws InvalidCastException and goes to the general Catch.
           If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
#End Region 'CreationDate 
#Region "ModifiedDate "
           If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
#End Region 'ModifiedDate 
#Region "CreatedbyUser "
           If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
#End Region 'CreatedbyUser 
#Region "ModifiedbyUser "
           If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
#End Region 'ModifiedbyUser 
#Region "isActive "
           ' CBool turns any nonzero number into True and zero into False, and also accepts the
           ' strings "True" and "False".
           If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
#End Region 'isActive 
#Region "OldCode "
           If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = CStr(Reader.GetValue(Reader.GetOrdinal("OldCode")))
#End Region 'OldCode 
#Region "StateCode "
           If Not Reader.IsDBNull(Reader.GetOrdinal("StateCode")) Then m_StateCode = CInt(Reader.GetValue(Reader.GetOrdinal("StateCode")))
#End Region 'StateCode 
       Catch Ex As IndexOutOfRangeException
           ' A missing column surfaces as IndexOutOfRangeException from GetOrdinal; the reader is
           ' closed first, so the caller must not read from it again.
           Reader.Close()
           Throw New System.ApplicationException("The Field " & Ex.Message & " does not exist in table " & Me.Table)
       Catch Ex As Exception
           ' Any other error also closes the reader before the same exception object is thrown
           ' again.
           Reader.Close()
           Throw Ex
       End Try
   End Sub

#Region "Property Access Methods"

   ''' <summary>
   ''' Writes only DirtyFields and AssignmentParams, never the private fields, so a getter still
   ''' returns the old value afterwards; it also checks neither IsAffected nor ExpressionParams,
   ''' unlike the property setters.
   ''' </summary>
   Public Sub SetProperties(ByVal PropertyTable As Hashtable)
       Dim FieldName As String
       Try
           ' Each key is converted to String, so a key that cannot be converted throws. Spaces
           ' are removed from both the DirtyFields key and the parameter name: the key "City Name"
           ' records DirtyFields("CityName") and "@param_CityName". An empty table changes nothing.
           For Each FieldName In PropertyTable.Keys
               'Set the fields to the dirty fields member so that update command gets generated correctly
               DirtyFields(Replace(FieldName.ToString, " ", "")) = "" & Replace(FieldName.ToString, " ", "") & ""
               'Set the values to the assignment params thereby facilitating the command execution process
               AssignmentParams("@param_" & Replace(FieldName.ToString, " ", "")) = PropertyTable(FieldName)
           Next
       Catch Ex As Exception
           ' Every failure, including a key that cannot be converted to String, is passed on
           ' unchanged.
           Throw Ex
       End Try
   End Sub

   ''' <summary>
   ''' For each key in the caller's table, replaces its value with the matching property of this
   ''' object; the keys stay as given, only the values change.
   ''' </summary>
   Public Sub GetProperties(ByRef PropertyTable As Hashtable)
       Dim FieldName As String
       ' A separate copy is enumerated because changing a Hashtable while enumerating its own Keys
       ' makes the enumerator throw.
       Dim InputTable As New Hashtable
       Dim PropertyInformation As Reflection.PropertyInfo
       Dim CurrentType As Type
       Try
           'Get the type information
           CurrentType = Me.GetType
           'Copy the contents of the PropertyTable to InputTable
           For Each FieldName In PropertyTable.Keys
               InputTable.Add(FieldName, PropertyTable(FieldName))
           Next
           'Iterate through InputTable keys and retrieve values from instance variable.
           For Each FieldName In InputTable.Keys

               ' The lookup uses the runtime type, so public properties of a derived class are
               ' found as well; spaces are stripped, so the key "City Name" finds CityName.
               PropertyInformation = CurrentType.GetProperty(Replace(FieldName, " ", ""))

               If Not PropertyInformation Is Nothing Then
                   ' The value goes through the property getter, so this throws
                   ' NoCurrentCityException while IsAffected is True, and it is stored under the
                   ' caller's original key, spaces included.
                   PropertyTable(FieldName) = PropertyInformation.GetValue(Me, Nothing)
               Else
                   ' An unmatched name stops the loop. Hashtable order is not defined, so which
                   ' other entries were already overwritten before the throw cannot be predicted.
                   Throw New PropertyNotFoundException("Property Not Found : " & Replace(FieldName, " ", "") & " in type City", Replace(FieldName, " ", ""), "City")
               End If
           Next
       Catch Ex As Exception
           ' Errors from reflection, from the getters or from the lookup above are passed on
           ' unchanged.
           Throw Ex
       End Try
   End Sub
#End Region
End Class
