Option Explicit On

Imports System.Data.OleDb
Imports System.Reflection
Imports Fennoren.DBA
Imports Fennoren.DShopaid.ShopaidWinExcep
Imports System.Data.SqlClient

''' <summary>
''' Marked Serializable, so instances can be serialized with their backing fields. Being
''' MustInherit, it is created only through a derived class that calls one of the protected
''' constructors below.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericInsuranceCompany
   Inherits GenericWrapper

#Region "Fields"
   ''' <summary>
   ''' Each m_ field holds the value for the public property of the same name.
   ''' SetFieldValuesToFieldMembers writes these fields directly from a reader. The property setters
   ''' write them too, and also record the change in DirtyFields and AssignmentParams.
   ''' </summary>
   Private m_InsuranceCompanycode As Int32

   Private m_InsuranceAbbreviation As String


   Private m_InsuranceCompanyname As String


   Private m_Address1 As String


   Private m_Address2 As String


   Private m_Address3 As String


   Private m_Citycode As Int32

   Private m_State As String


   Private m_Contactperson As String


   Private m_Pincode As String


   Private m_Phone As String


   Private m_Email As String


   Private m_InsuranceCompanyURL As String


   Private m_OldCode As String


   Private m_Customer As Int32

   ''' <summary>
   ''' This is a Double, so a fractional value such as 12.5 is kept as read or as assigned, with no
   ''' rounding.
   ''' </summary>
   Private m_DefaultPayablePercentage As Double

   ''' <summary>
   ''' This is a DateTime value type. If it is never loaded or assigned, it keeps the default
   ''' DateTime.MinValue rather than Nothing.
   ''' </summary>
   Private m_CreationDate As DateTime


   Private m_ModifiedDate As DateTime


   Private m_CreatedbyUser As String


   Private m_ModifiedbyUser As String


   ''' <summary>
   ''' The booleans default to False and the Int32 fields to 0 until a reader or a setter supplies a
   ''' value.
   ''' </summary>
   Private m_isActive As Boolean
   Private m_RedemptionBasedOn As Int32
   Private m_InsLicenseNo As String
   Private m_ProcessedThroughTPA As Boolean
   Private m_TPACode As Int32


#End Region

#Region "Properties"
   ''' <summary>
   ''' Every property in this region follows the same pattern. While IsAffected is true, both get
   ''' and set throw NoCurrentInsuranceCompanyException. Otherwise the getter returns the backing
   ''' field, and the setter refuses a column that already has an entry in ExpressionParams. When
   ''' accepted, the setter stores the value and queues it as a dirty field with an assignment
   ''' parameter.
   ''' </summary>
   Public Property InsuranceCompanycode() As Int32
      Get
         ' The getter reads only the in-memory field. A value queued through SetProperties is not
         ' returned here, because SetProperties never touches m_ fields.
         If Not IsAffected Then Return m_InsuranceCompanycode
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As Int32)
         ' The IsAffected test comes first, so an affected object rejects a write before any
         ' expression check or state change happens.
         If Not IsAffected Then
            ' The check runs before the field is written. A rejected assignment therefore leaves
            ' m_InsuranceCompanycode, DirtyFields and AssignmentParams exactly as they were.
            If ExpressionParams.ContainsKey("@param_InsuranceCompanycode") Then
               Throw New ExpressionFoundException("InsuranceCompanycode")
            End If
            m_InsuranceCompanycode = Value
            ' DirtyFields is keyed by the property name, and the stored value is that same name.
            ' Assigning the property twice keeps a single entry.
            DirtyFields("InsuranceCompanycode") = "InsuranceCompanycode"
            ' The parameter key is "@param_" plus the property name. A later assignment overwrites
            ' an earlier one. For example, setting 7 and then 9 leaves 9 queued under
            ' "@param_InsuranceCompanycode".
            AssignmentParams("@param_InsuranceCompanycode") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' This string property follows the same pattern. Nothing or an empty string is stored and
   ''' queued as given, with no trimming or length check.
   ''' </summary>
   Public Property InsuranceAbbreviation() As String
      Get
         If Not IsAffected Then Return m_InsuranceAbbreviation
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As String)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_InsuranceAbbreviation") Then
               Throw New ExpressionFoundException("InsuranceAbbreviation")
            End If
            m_InsuranceAbbreviation = Value
            DirtyFields("InsuranceAbbreviation") = "InsuranceAbbreviation"
            AssignmentParams("@param_InsuranceAbbreviation") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property InsuranceCompanyname() As String
      Get
         If Not IsAffected Then Return m_InsuranceCompanyname
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As String)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_InsuranceCompanyname") Then
               Throw New ExpressionFoundException("InsuranceCompanyname")
            End If
            m_InsuranceCompanyname = Value
            DirtyFields("InsuranceCompanyname") = "InsuranceCompanyname"
            AssignmentParams("@param_InsuranceCompanyname") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' Address1, Address2 and Address3 are independent columns. Setting one marks only that column
   ''' dirty.
   ''' </summary>
   Public Property Address1() As String
      Get
         If Not IsAffected Then Return m_Address1
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property Address2() As String
      Get
         If Not IsAffected Then Return m_Address2
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property Address3() As String
      Get
         If Not IsAffected Then Return m_Address3
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' This is an Int32 code. Only the integer is stored and queued here, and nothing checks it
   ''' against other data.
   ''' </summary>
   Public Property Citycode() As Int32
      Get
         If Not IsAffected Then Return m_Citycode
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As Int32)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_Citycode") Then
               Throw New ExpressionFoundException("Citycode")
            End If
            m_Citycode = Value
            DirtyFields("Citycode") = "Citycode"
            AssignmentParams("@param_Citycode") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' Same pattern. The value is kept exactly as assigned.
   ''' </summary>
   Public Property State() As String
      Get
         If Not IsAffected Then Return m_State
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property Contactperson() As String
      Get
         If Not IsAffected Then Return m_Contactperson
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As String)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_Contactperson") Then
               Throw New ExpressionFoundException("Contactperson")
            End If
            m_Contactperson = Value
            DirtyFields("Contactperson") = "Contactperson"
            AssignmentParams("@param_Contactperson") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' This is held as a String, not a number, so leading zeros in a value such as "007" are kept.
   ''' </summary>
   Public Property Pincode() As String
      Get
         If Not IsAffected Then Return m_Pincode
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property Phone() As String
      Get
         If Not IsAffected Then Return m_Phone
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property Email() As String
      Get
         If Not IsAffected Then Return m_Email
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property InsuranceCompanyURL() As String
      Get
         If Not IsAffected Then Return m_InsuranceCompanyURL
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As String)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_InsuranceCompanyURL") Then
               Throw New ExpressionFoundException("InsuranceCompanyURL")
            End If
            m_InsuranceCompanyURL = Value
            DirtyFields("InsuranceCompanyURL") = "InsuranceCompanyURL"
            AssignmentParams("@param_InsuranceCompanyURL") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property OldCode() As String
      Get
         If Not IsAffected Then Return m_OldCode
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' This is an Int32 column. Like the other integer properties, it defaults to 0 when it has
   ''' never been loaded or set.
   ''' </summary>
   Public Property Customer() As Int32
      Get
         If Not IsAffected Then Return m_Customer
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As Int32)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_Customer") Then
               Throw New ExpressionFoundException("Customer")
            End If
            m_Customer = Value
            DirtyFields("Customer") = "Customer"
            AssignmentParams("@param_Customer") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' Any Double is accepted and queued unchanged, including negative values or values above 100.
   ''' For example, assigning 150 stores 150.
   ''' </summary>
   Public Property DefaultPayablePercentage() As Double
      Get
         If Not IsAffected Then Return m_DefaultPayablePercentage
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As Double)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_DefaultPayablePercentage") Then
               Throw New ExpressionFoundException("DefaultPayablePercentage")
            End If
            m_DefaultPayablePercentage = Value
            DirtyFields("DefaultPayablePercentage") = "DefaultPayablePercentage"
            AssignmentParams("@param_DefaultPayablePercentage") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' This DateTime is stored as supplied. The setter does not stamp the current time itself.
   ''' </summary>
   Public Property CreationDate() As DateTime
      Get
         If Not IsAffected Then Return m_CreationDate
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As DateTime)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_CreationDate") Then
               Throw New ExpressionFoundException("CreationDate")
            End If
            m_CreationDate = Value
            DirtyFields("CreationDate") = "CreationDate"
            AssignmentParams("@param_CreationDate") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property ModifiedDate() As DateTime
      Get
         If Not IsAffected Then Return m_ModifiedDate
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As DateTime)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
               Throw New ExpressionFoundException("ModifiedDate")
            End If
            m_ModifiedDate = Value
            DirtyFields("ModifiedDate") = "ModifiedDate"
            AssignmentParams("@param_ModifiedDate") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' This is a plain string. The setter does not fill in the current user.
   ''' </summary>
   Public Property CreatedbyUser() As String
      Get
         If Not IsAffected Then Return m_CreatedbyUser
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property ModifiedbyUser() As String
      Get
         If Not IsAffected Then Return m_ModifiedbyUser
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' This is a Boolean. If the property is never assigned and the column is null or unread, the
   ''' field stays False.
   ''' </summary>
   Public Property isActive() As Boolean
      Get
         If Not IsAffected Then Return m_isActive
         Throw New NoCurrentInsuranceCompanyException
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
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' This Int32 is queued as given. Its allowed values are not checked here.
   ''' </summary>
   Public Property RedemptionBasedOn() As Int32
      Get
         If Not IsAffected Then Return m_RedemptionBasedOn
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As Int32)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_RedemptionBasedOn") Then
               Throw New ExpressionFoundException("RedemptionBasedOn")
            End If
            m_RedemptionBasedOn = Value
            DirtyFields("RedemptionBasedOn") = "RedemptionBasedOn"
            AssignmentParams("@param_RedemptionBasedOn") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   Public Property InsLicenseNo() As String
      Get
         If Not IsAffected Then Return m_InsLicenseNo
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As String)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_InsLicenseNo") Then
               Throw New ExpressionFoundException("InsLicenseNo")
            End If
            m_InsLicenseNo = Value
            DirtyFields("InsLicenseNo") = "InsLicenseNo"
            AssignmentParams("@param_InsLicenseNo") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' This Boolean and TPACode are independent. Setting one does not change or validate the other.
   ''' </summary>
   Public Property ProcessedThroughTPA() As Boolean
      Get
         If Not IsAffected Then Return m_ProcessedThroughTPA
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As Boolean)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_ProcessedThroughTPA") Then
               Throw New ExpressionFoundException("ProcessedThroughTPA")
            End If
            m_ProcessedThroughTPA = Value
            DirtyFields("ProcessedThroughTPA") = "ProcessedThroughTPA"
            AssignmentParams("@param_ProcessedThroughTPA") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property

   ''' <summary>
   ''' This is the last property and uses the same guard, expression check and queueing as the rest.
   ''' </summary>
   Public Property TPACode() As Int32
      Get
         If Not IsAffected Then Return m_TPACode
         Throw New NoCurrentInsuranceCompanyException
      End Get
      Set(ByVal Value As Int32)
         If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_TPACode") Then
               Throw New ExpressionFoundException("TPACode")
            End If
            m_TPACode = Value
            DirtyFields("TPACode") = "TPACode"
            AssignmentParams("@param_TPACode") = Value
         Else
            Throw New NoCurrentInsuranceCompanyException
         End If
      End Set
   End Property


#End Region

#Region "Sub New"
   ''' <summary>
   ''' Table is assigned only after the base constructor returns. Any code that the base constructor
   ''' runs therefore sees Table before it holds "InsuranceCompany".
   ''' </summary>
   Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      MyBase.New(Connection, Transaction)
      Table = "InsuranceCompany"

   End Sub

   ''' <summary>
   ''' The condition, transaction and lock flag are passed unchanged to GenericWrapper. This class
   ''' only fixes the table name afterwards.
   ''' </summary>
   Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
      MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      Table = "InsuranceCompany"

   End Sub


#End Region

   ''' <summary>
   ''' Copies one reader row into the m_ fields, bypassing the property setters. IsAffected is not
   ''' checked, and nothing is added to DirtyFields or AssignmentParams. Each column is found by
   ''' name with GetOrdinal, so column order in the query does not matter. A null column leaves its
   ''' field unchanged rather than resetting it. For example, a null Email on a fresh object leaves
   ''' m_Email as Nothing.
   ''' </summary>
   Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
      Try

         ' GetOrdinal is evaluated twice per column, once for the null test and once for the read.
         ' A missing column fails at the first call.
         If Not Reader.IsDBNull(Reader.GetOrdinal("InsuranceCompanycode")) Then m_InsuranceCompanycode = CType(Reader.GetValue(Reader.GetOrdinal("InsuranceCompanycode")), Int32)

         If Not Reader.IsDBNull(Reader.GetOrdinal("InsuranceAbbreviation")) Then m_InsuranceAbbreviation = CType(Reader.GetValue(Reader.GetOrdinal("InsuranceAbbreviation")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("InsuranceCompanyname")) Then m_InsuranceCompanyname = CType(Reader.GetValue(Reader.GetOrdinal("InsuranceCompanyname")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then m_Citycode = CType(Reader.GetValue(Reader.GetOrdinal("Citycode")), Int32)

         If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson")) Then m_Contactperson = CType(Reader.GetValue(Reader.GetOrdinal("Contactperson")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then m_Email = CType(Reader.GetValue(Reader.GetOrdinal("Email")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("InsuranceCompanyURL")) Then m_InsuranceCompanyURL = CType(Reader.GetValue(Reader.GetOrdinal("InsuranceCompanyURL")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("Customer")) Then m_Customer = CType(Reader.GetValue(Reader.GetOrdinal("Customer")), Int32)

         ' CType from Object uses Visual Basic's runtime conversion. A numeric column of another
         ' type, such as Decimal, is converted to Double instead of being rejected.
         If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultPayablePercentage")) Then m_DefaultPayablePercentage = CType(Reader.GetValue(Reader.GetOrdinal("DefaultPayablePercentage")), Double)

         If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)

         If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)

         If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)

         If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)

         ' Visual Basic conversion to Boolean also accepts numeric values: zero becomes False and
         ' any other number becomes True.
         If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
         If Not Reader.IsDBNull(Reader.GetOrdinal("RedemptionBasedOn")) Then m_RedemptionBasedOn = CType(Reader.GetValue(Reader.GetOrdinal("RedemptionBasedOn")), Int32)
         If Not Reader.IsDBNull(Reader.GetOrdinal("InsLicenseNo")) Then m_InsLicenseNo = CType(Reader.GetValue(Reader.GetOrdinal("InsLicenseNo")), String)
         If Not Reader.IsDBNull(Reader.GetOrdinal("ProcessedThroughTPA")) Then m_ProcessedThroughTPA = CType(Reader.GetValue(Reader.GetOrdinal("ProcessedThroughTPA")), Boolean)
         If Not Reader.IsDBNull(Reader.GetOrdinal("TPACode")) Then m_TPACode = CType(Reader.GetValue(Reader.GetOrdinal("TPACode")), Int32)


      Catch Ex As System.IndexOutOfRangeException
         ' The reader is closed before the exception leaves this method. The caller must not try
         ' to read further rows from it after a failure.
         Reader.Close()
         ' The exception's message text is placed where the field name goes, followed by the Table
         ' value.
         Throw New ApplicationException("The Field " + Ex.Message + " does not exist in table " + Table)
      Catch Ex As Exception
         Reader.Close()
         ' Any other failure, such as a value that cannot be converted, also closes the reader and
         ' is thrown on.
         Throw Ex
      End Try
   End Sub


   Public Sub SetProperties(ByVal PropertyTable As Hashtable)
      Try
         Dim key As String
         ' The loop variable is typed String, so every key in the table must be a string. Two keys
         ' that differ only by spaces land on the same entry, and whichever Hashtable enumerates
         ' last wins. An empty table queues nothing.
         For Each key In PropertyTable.Keys
            DirtyFields(Replace(key.ToString(), " ", "")) = "" + Replace(key.ToString(), " ", "") + ""
            AssignmentParams("@param_" + Replace(key.ToString(), " ", "")) = PropertyTable(key)
         Next
      Catch Ex As Exception
         Throw Ex
      End Try
   End Sub

   ''' <summary>
   ''' Fills in the values of the caller's table in place. Each key is a property name, with spaces
   ''' ignored. The table object itself is never replaced, even though it is passed ByRef.
   ''' </summary>
   Public Sub GetProperties(ByRef PropertyTable As Hashtable)
      Try
         Dim key As String
         Dim Properties As New Hashtable

         Dim propertyInfo As PropertyInfo
         Dim propName As String
         'collect all properties which are specified in hashtable entry
         Dim t As Type = Me.GetType()
         ' The keys are copied into a separate table first. Writing PropertyTable(key) while
         ' enumerating PropertyTable.Keys would make Hashtable's enumerator throw
         ' InvalidOperationException.
         For Each key In PropertyTable.Keys
            propName = key
            Properties.Add(propName, PropertyTable(key))
         Next
         'collect the value of each property
         For Each key In Properties.Keys
            propName = key
            ' GetType returns the runtime derived type, so public properties declared in the
            ' subclass can be read too. The lookup is case-sensitive, so "email" does not find
            ' Email.
            propertyInfo = t.GetProperty(Replace(propName, " ", ""))
            If Not propertyInfo Is Nothing Then
               ' The value is read through the property getter. While IsAffected is true, this
               ' raises NoCurrentInsuranceCompanyException, which reflection wraps in a
               ' TargetInvocationException.
               PropertyTable(key) = propertyInfo.GetValue(Me, Nothing)
            Else
               ' Entries processed before an unknown name keep their new values. The remaining
               ' entries keep what the caller passed in.
               Throw New PropertyNotFoundException("Property Not Found : " & Replace(propName, " ", "") & " in type InsuranceCompany", Replace(propName, " ", ""), "InsuranceCompany")
            End If

         Next
      Catch Ex As Exception
         Throw Ex
      End Try

   End Sub


   ''' <summary>
   ''' Uses the caller's command object and leaves its Connection, CommandText and Transaction set
   ''' to these values after returning. When Trans is Nothing, the statement runs outside any
   ''' transaction. The return value is the affected row count from ExecuteNonQuery.
   ''' </summary>
   Public Overloads Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
      Try
         Dim Query As String = "DELETE FROM InsuranceCompany"
         With Cmd
            .Connection = Con
            .CommandText = Query
            .Transaction = Trans
            Return .ExecuteNonQuery
         End With
      Catch Ex As Exception
         Throw Ex
      End Try
   End Function

   ''' <summary>
   ''' The condition is appended verbatim after WHERE. For example, "Citycode = 5" produces "DELETE
   ''' FROM InsuranceCompany WHERE Citycode = 5". An empty condition leaves a bare WHERE, and the
   ''' database rejects that statement.
   ''' </summary>
   Public Overloads Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
      Try
         Dim Query As String = "DELETE FROM InsuranceCompany WHERE " + Condition
         With Cmd
            .Connection = Con
            .CommandText = Query
            .Transaction = Trans
            Return .ExecuteNonQuery
         End With
      Catch Ex As Exception
         Throw Ex
      End Try
   End Function


End Class
