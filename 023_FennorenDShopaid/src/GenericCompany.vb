' Maps one row of the Company table onto typed fields that a subclass builds on, and records each
' edit so that the inherited GenericWrapper machinery can see what changed. Each property setter
' stores its value, puts the column name in DirtyFields and puts the value in AssignmentParams
' under "@param_" plus the column name. SetFieldValuesToFieldMembers fills the same fields from an
' open IDataReader without touching those collections. SetProperties and GetProperties give access
' by name through a Hashtable. Every accessor first checks the inherited IsAffected() and throws
' NoCurrentCompanyException when it returns True, so reads and writes depend on that state.
Imports Fennoren
Imports System.Data.SqlClient
Imports System.Data
Imports System.Reflection

''' <summary>
''' MustInherit, so only a derived class can be created, through the protected constructors. Both
''' constructors set Table to "Company", and that value appears in the error text of
''' SetFieldValuesToFieldMembers.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCompany
    Inherits Fennoren.GenericWrapper
#Region " Public Fields "
  ''' <summary>
  ''' Backing field. Like the other m_ fields, it keeps its type default (0, Nothing, False or
  ''' Date.MinValue) until a setter or a non-null column value assigns it.
  ''' </summary>
  Dim m_Companycode As Integer

Public Property Companycode() As Integer
 Get
' The guard comes before the field is read, so while IsAffected() is True even a value loaded from
' the database cannot be read through this property.
If Not IsAffected() Then
  Return m_Companycode
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As Integer)
If Not IsAffected() Then
    ' A column already bound to an expression in ExpressionParams cannot also take a plain value.
    ' The setter throws before changing anything, so the field, DirtyFields and AssignmentParams
    ' keep their earlier state.
    If ExpressionParams.ContainsKey("@param_Companycode") Then Throw New Fennoren.ExpressionFoundException("Companycode")
  m_Companycode = Value
  ' Keyed by the column name, so setting the same property twice leaves one entry here, and
  ' AssignmentParams holds only the latest value.
  DirtyFields.Item("Companycode") = "Companycode"
  ' The parameter name is "@param_" plus the column name; for example, setting Companycode to 12
  ' stores 12 under "@param_Companycode".
  AssignmentParams.Item("@param_Companycode") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_Abbreviation As String

Public Property Abbreviation() As String
 Get
If Not IsAffected() Then
  Return m_Abbreviation
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Abbreviation") Then Throw New Fennoren.ExpressionFoundException("Abbreviation")
  m_Abbreviation = Value
  DirtyFields.Item("Abbreviation") = "Abbreviation"
  AssignmentParams.Item("@param_Abbreviation") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_Companyname As String

Public Property Companyname() As String
 Get
If Not IsAffected() Then
  Return m_Companyname
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Companyname") Then Throw New Fennoren.ExpressionFoundException("Companyname")
  m_Companyname = Value
  DirtyFields.Item("Companyname") = "Companyname"
  AssignmentParams.Item("@param_Companyname") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_Address1 As String

Public Property Address1() As String
 Get
If Not IsAffected() Then
  Return m_Address1
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Address1") Then Throw New Fennoren.ExpressionFoundException("Address1")
  m_Address1 = Value
  DirtyFields.Item("Address1") = "Address1"
  AssignmentParams.Item("@param_Address1") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_Address2 As String

Public Property Address2() As String
 Get
If Not IsAffected() Then
  Return m_Address2
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Address2") Then Throw New Fennoren.ExpressionFoundException("Address2")
  m_Address2 = Value
  DirtyFields.Item("Address2") = "Address2"
  AssignmentParams.Item("@param_Address2") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_Address3 As String

Public Property Address3() As String
 Get
If Not IsAffected() Then
  Return m_Address3
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Address3") Then Throw New Fennoren.ExpressionFoundException("Address3")
  m_Address3 = Value
  DirtyFields.Item("Address3") = "Address3"
  AssignmentParams.Item("@param_Address3") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  ''' <summary>
  ''' Integer field, so a row without a Citycode value leaves it at 0 rather than Nothing.
  ''' </summary>
  Dim m_Citycode As Integer

Public Property Citycode() As Integer
 Get
If Not IsAffected() Then
  Return m_Citycode
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As Integer)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Citycode") Then Throw New Fennoren.ExpressionFoundException("Citycode")
  m_Citycode = Value
  DirtyFields.Item("Citycode") = "Citycode"
  AssignmentParams.Item("@param_Citycode") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_State As String

Public Property State() As String
 Get
If Not IsAffected() Then
  Return m_State
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_State") Then Throw New Fennoren.ExpressionFoundException("State")
  m_State = Value
  DirtyFields.Item("State") = "State"
  AssignmentParams.Item("@param_State") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_Contactperson As String

Public Property Contactperson() As String
 Get
If Not IsAffected() Then
  Return m_Contactperson
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Contactperson") Then Throw New Fennoren.ExpressionFoundException("Contactperson")
  m_Contactperson = Value
  DirtyFields.Item("Contactperson") = "Contactperson"
  AssignmentParams.Item("@param_Contactperson") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_Pincode As String

Public Property Pincode() As String
 Get
If Not IsAffected() Then
  Return m_Pincode
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Pincode") Then Throw New Fennoren.ExpressionFoundException("Pincode")
  m_Pincode = Value
  DirtyFields.Item("Pincode") = "Pincode"
  AssignmentParams.Item("@param_Pincode") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_Phone As String

Public Property Phone() As String
 Get
If Not IsAffected() Then
  Return m_Phone
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Phone") Then Throw New Fennoren.ExpressionFoundException("Phone")
  m_Phone = Value
  DirtyFields.Item("Phone") = "Phone"
  AssignmentParams.Item("@param_Phone") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_Email As String

Public Property Email() As String
 Get
If Not IsAffected() Then
  Return m_Email
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Email") Then Throw New Fennoren.ExpressionFoundException("Email")
  m_Email = Value
  DirtyFields.Item("Email") = "Email"
  AssignmentParams.Item("@param_Email") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_CompanyURL As String

Public Property CompanyURL() As String
 Get
If Not IsAffected() Then
  Return m_CompanyURL
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_CompanyURL") Then Throw New Fennoren.ExpressionFoundException("CompanyURL")
  m_CompanyURL = Value
  DirtyFields.Item("CompanyURL") = "CompanyURL"
  AssignmentParams.Item("@param_CompanyURL") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  ''' <summary>
  ''' Date is a value type, so a null CreationDate column leaves this at Date.MinValue rather than
  ''' an empty value.
  ''' </summary>
  Dim m_CreationDate As Date

Public Property CreationDate() As Date
 Get
If Not IsAffected() Then
  Return m_CreationDate
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As Date)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New Fennoren.ExpressionFoundException("CreationDate")
  m_CreationDate = Value
  DirtyFields.Item("CreationDate") = "CreationDate"
  AssignmentParams.Item("@param_CreationDate") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_ModifiedDate As Date

Public Property ModifiedDate() As Date
 Get
If Not IsAffected() Then
  Return m_ModifiedDate
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As Date)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New Fennoren.ExpressionFoundException("ModifiedDate")
  m_ModifiedDate = Value
  DirtyFields.Item("ModifiedDate") = "ModifiedDate"
  AssignmentParams.Item("@param_ModifiedDate") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_CreatedbyUser As String

Public Property CreatedbyUser() As String
 Get
If Not IsAffected() Then
  Return m_CreatedbyUser
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
  m_CreatedbyUser = Value
  DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
  AssignmentParams.Item("@param_CreatedbyUser") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_ModifiedbyUser As String

Public Property ModifiedbyUser() As String
 Get
If Not IsAffected() Then
  Return m_ModifiedbyUser
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
  m_ModifiedbyUser = Value
  DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
  AssignmentParams.Item("@param_ModifiedbyUser") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  ''' <summary>
  ''' Boolean field; a null isActive column leaves it False, which looks the same as an explicit
  ''' False in the row.
  ''' </summary>
  Dim m_isActive As Boolean

Public Property isActive() As Boolean
 Get
If Not IsAffected() Then
  Return m_isActive
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As Boolean)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_isActive") Then Throw New Fennoren.ExpressionFoundException("isActive")
  m_isActive = Value
  DirtyFields.Item("isActive") = "isActive"
  AssignmentParams.Item("@param_isActive") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  Dim m_OldCode As String

Public Property OldCode() As String
 Get
If Not IsAffected() Then
  Return m_OldCode
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As String)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_OldCode") Then Throw New Fennoren.ExpressionFoundException("OldCode")
  m_OldCode = Value
  DirtyFields.Item("OldCode") = "OldCode"
  AssignmentParams.Item("@param_OldCode") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property



  ''' <summary>
  ''' Integer, like Companycode and Citycode; the remaining fields are strings, dates or the one
  ''' Boolean.
  ''' </summary>
  Dim m_Customer As Integer

Public Property Customer() As Integer
 Get
If Not IsAffected() Then
  Return m_Customer
Else
	Throw New NoCurrentCompanyException		
End If
 End Get
 Set(ByVal Value As Integer)
If Not IsAffected() Then
    If ExpressionParams.ContainsKey("@param_Customer") Then Throw New Fennoren.ExpressionFoundException("Customer")
  m_Customer = Value
  DirtyFields.Item("Customer") = "Customer"
  AssignmentParams.Item("@param_Customer") = Value
Else
Throw New NoCurrentCompanyException		
End If
 End Set
 End Property


#End Region

#Region " Constructors "
    'To create new objects
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      ' The new-object constructor passes only the connection and optional transaction, so the
      ' fields stay at their defaults until set.
      MyBase.New(Connection, Transaction)
      ' Set after the base constructor returns, so any base constructor code that runs first does
      ' not yet have this table name.
      Table = "Company"
  End Sub
    'To retrieve existing objects
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The retrieval constructor hands the condition and the lock flag to the base, together
        ' with the connection and transaction that the table work uses.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Company"
    End Sub
#End Region

#Region " Method[s] "
    ''' <summary>
    ''' Copies the current reader row into the m_ fields by column name and bypasses the setters, so
    ''' loading does not mark fields dirty and does not check IsAffected().
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A null column skips the assignment, so the field keeps whatever value it had before
            ' this call rather than being reset.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Companycode")) Then
                ' GetValue returns Object, and the assignment relies on Visual Basic's implicit
                ' conversion to the field's type. A value that cannot convert raises
                ' InvalidCastException, which the general handler below catches.
                m_Companycode = Reader.GetValue(Reader.GetOrdinal("Companycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Companyname")) Then
                m_Companyname = Reader.GetValue(Reader.GetOrdinal("Companyname"))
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
                m_Citycode = Reader.GetValue(Reader.GetOrdinal("Citycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = Reader.GetValue(Reader.GetOrdinal("State"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson")) Then
                m_Contactperson = Reader.GetValue(Reader.GetOrdinal("Contactperson"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                m_Pincode = Reader.GetValue(Reader.GetOrdinal("Pincode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
                m_Phone = Reader.GetValue(Reader.GetOrdinal("Phone"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                m_Email = Reader.GetValue(Reader.GetOrdinal("Email"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CompanyURL")) Then
                m_CompanyURL = Reader.GetValue(Reader.GetOrdinal("CompanyURL"))
            End If
            ' The date columns go through the same implicit conversion from Object to Date as the
            ' other fields.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customer")) Then
                m_Customer = Reader.GetValue(Reader.GetOrdinal("Customer"))
            End If
        Catch odb As IndexOutOfRangeException
            ' Both handlers close the reader before throwing, so after any failure the caller
            ' receives a closed reader and cannot read further rows from it.
            Reader.Close()
            ' GetOrdinal raises IndexOutOfRangeException for a column name the result set lacks,
            ' and its message is placed where the field name goes. A reader without OldCode, for
            ' example, stops the copy there, so the fields after it stay unassigned.
            Throw (New ApplicationException("The Field " & odb.Message & " does not exist in table " & Table))
        Catch ex As Exception
            ' Covers conversion failures and any other reader error; fields assigned before the
            ' failing column keep their new values.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

#Region " Overrides "
    'Method to set properties to their respective values
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Takes column names as keys, with spaces allowed, and values to send. It writes only to
        ' DirtyFields and AssignmentParams.
        Try
            Dim KeyEnumerator As IEnumerator
            Dim k As String

            KeyEnumerator = PropertyTable.Keys.GetEnumerator()
            While KeyEnumerator.MoveNext()
                k = KeyEnumerator.Current
                ' Unlike the property setters, this path does not update the m_ fields and checks
                ' neither IsAffected() nor ExpressionParams. A getter read afterward still returns
                ' the value loaded or set earlier.
                DirtyFields.Item(Replace(k.ToString, " ", "")) = Replace(k.ToString, " ", "")
                ' Spaces are stripped from both the DirtyFields key and the parameter name. For
                ' example, "Company name" is recorded as "Companyname" and sent as
                ' "@param_Companyname".
                AssignmentParams.Item("@param_" & Replace(k.ToString, " ", "")) = PropertyTable.Item(k)
            End While
        Catch ex As Exception
            ' Rethrows whatever the loop raised; the entries recorded before the failure stay in
            ' DirtyFields and AssignmentParams.
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills in the values for the keys the caller has already placed in PropertyTable. The caller
    ''' chooses which properties to read, and the values it supplied are overwritten.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try
            Dim k As String
            Dim Param As PropertyInfo
            Dim ObjectType As Type = Me.GetType
            Dim tablePropertyTable As New Hashtable
            Dim KeyEnumerator As IEnumerator

            ' The keys are first copied to a separate table because writing back into
            ' PropertyTable while enumerating its own Keys would invalidate that enumerator.
            KeyEnumerator = PropertyTable.Keys.GetEnumerator()
            While KeyEnumerator.MoveNext()
                k = KeyEnumerator.Current
                tablePropertyTable.Add(k, PropertyTable.Item(k))
            End While

            KeyEnumerator = tablePropertyTable.Keys.GetEnumerator()
            While KeyEnumerator.MoveNext()
                k = KeyEnumerator.Current
                ' Reflection with the spaces removed, so the key "Company name" resolves to the
                ' Companyname property. GetProperty matches case-sensitively by default, so
                ' "companyname" would not be found.
                Param = ObjectType.GetProperty(Replace(k, " ", ""))
                If Not Param Is Nothing Then
                    ' The value is read through the property getter, so the IsAffected() guard
                    ' applies here as well. When reflection calls a getter that throws, the
                    ' exception arrives wrapped in TargetInvocationException rather than as
                    ' NoCurrentCompanyException.
                    PropertyTable.Item(k) = Param.GetValue(Me, Nothing)
                Else
                    ' The first unknown key stops the loop. Because Hashtable order is not
                    ' defined, which other keys were already filled with values is not
                    ' predictable.
                    Throw (New PropertyNotFoundException("Property Not Found : " & Replace(k, " ", "") & " in type " & "Company", Replace(k, " ", ""), "Company"))
                End If
            End While

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
#End Region
End Class
