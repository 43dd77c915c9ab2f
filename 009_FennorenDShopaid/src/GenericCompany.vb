' Holds one row of the Company table as nineteen typed fields, each exposed through a property
' that works only while the inherited IsAffected flag is False. Rows come in through
' SetFieldValuesToFieldMembers, which fills the private fields from a data reader and records
' nothing. Each property setter updates its field and records the change in the inherited
' DirtyFields and AssignmentParams collections, unless ExpressionParams already holds that
' column's "@param_" key. SetProperties and GetProperties move values in bulk through a Hashtable
' keyed by property name. SetProperties writes only into DirtyFields and AssignmentParams, and
' GetProperties reads each named property back through reflection. The protected constructors pass
' connection details to GenericWrapper and then set Table.
Imports System
Imports Fennoren

''' <summary>
''' The class is MustInherit and has only protected constructors, so instances exist only as derived
''' classes. Me.GetType() in GetProperties therefore always returns a subclass.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCompany
    Inherits Fennoren.GenericWrapper

#Region " Fields "

    ''' <summary>
    ''' There is one backing field per Company column. A field keeps its type default until a
    ''' non-null column or a setter writes it: 0 for the codes, Nothing for the strings, False for
    ''' isActive and the Date default for the two dates.
    ''' </summary>
    Private m_Companycode As Integer
    Private m_Abbreviation As String
    Private m_Companyname As String
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    Private m_Citycode As Integer
    Private m_State As String
    Private m_Contactperson As String
    Private m_Pincode As String
    Private m_Phone As String
    Private m_Email As String
    Private m_CompanyURL As String
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_OldCode As String

#End Region

#Region " Properties "

    ''' <summary>
    ''' All nineteen properties repeat one pattern: the getter returns the field, and the setter
    ''' writes the field, DirtyFields and AssignmentParams. Either accessor throws
    ''' NoCurrentCompanyException while IsAffected is True.
    ''' </summary>
    Public Property Companycode() As Integer
        Get
            ' Reads are guarded too, so code that only displays a Company still fails once
            ' IsAffected turns True. This also covers reads made through GetProperties.
            If Not Me.IsAffected Then
                Return Me.m_Companycode
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' The expression check runs before anything is written, so the
                ' ExpressionFoundException leaves the field and both collections untouched.
                If Me.ExpressionParams.ContainsKey("@param_Companycode") Then
                    Throw New Fennoren.ExpressionFoundException("Companycode")
                End If
                Me.m_Companycode = value
                ' The key and value are both the bare property name. Repeated assignments reuse
                ' the same DirtyFields key.
                Me.DirtyFields("Companycode") = "Companycode"
                ' The key is "@param_Companycode", which matches the key checked above. The stored
                ' value is the same one just written to m_Companycode.
                Me.AssignmentParams("@param_Companycode") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Abbreviation
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New Fennoren.ExpressionFoundException("Abbreviation")
                End If
                Me.m_Abbreviation = value
                Me.DirtyFields("Abbreviation") = "Abbreviation"
                Me.AssignmentParams("@param_Abbreviation") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property Companyname() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Companyname
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Companyname") Then
                    Throw New Fennoren.ExpressionFoundException("Companyname")
                End If
                Me.m_Companyname = value
                Me.DirtyFields("Companyname") = "Companyname"
                Me.AssignmentParams("@param_Companyname") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetProperties can reach this property through a Hashtable key "Address 1", because spaces
    ''' are removed before the reflection lookup.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address1
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New Fennoren.ExpressionFoundException("Address1")
                End If
                Me.m_Address1 = value
                Me.DirtyFields("Address1") = "Address1"
                Me.AssignmentParams("@param_Address1") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property Address2() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address2
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New Fennoren.ExpressionFoundException("Address2")
                End If
                Me.m_Address2 = value
                Me.DirtyFields("Address2") = "Address2"
                Me.AssignmentParams("@param_Address2") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property Address3() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Address3
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New Fennoren.ExpressionFoundException("Address3")
                End If
                Me.m_Address3 = value
                Me.DirtyFields("Address3") = "Address3"
                Me.AssignmentParams("@param_Address3") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property Citycode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Citycode
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Citycode") Then
                    Throw New Fennoren.ExpressionFoundException("Citycode")
                End If
                Me.m_Citycode = value
                Me.DirtyFields("Citycode") = "Citycode"
                Me.AssignmentParams("@param_Citycode") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property State() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_State
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_State") Then
                    Throw New Fennoren.ExpressionFoundException("State")
                End If
                Me.m_State = value
                Me.DirtyFields("State") = "State"
                Me.AssignmentParams("@param_State") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property Contactperson() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Contactperson
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Contactperson") Then
                    Throw New Fennoren.ExpressionFoundException("Contactperson")
                End If
                Me.m_Contactperson = value
                Me.DirtyFields("Contactperson") = "Contactperson"
                Me.AssignmentParams("@param_Contactperson") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Pincode
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New Fennoren.ExpressionFoundException("Pincode")
                End If
                Me.m_Pincode = value
                Me.DirtyFields("Pincode") = "Pincode"
                Me.AssignmentParams("@param_Pincode") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property Phone() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Phone
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Phone") Then
                    Throw New Fennoren.ExpressionFoundException("Phone")
                End If
                Me.m_Phone = value
                Me.DirtyFields("Phone") = "Phone"
                Me.AssignmentParams("@param_Phone") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property Email() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Email
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Email") Then
                    Throw New Fennoren.ExpressionFoundException("Email")
                End If
                Me.m_Email = value
                Me.DirtyFields("Email") = "Email"
                Me.AssignmentParams("@param_Email") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property CompanyURL() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CompanyURL
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CompanyURL") Then
                    Throw New Fennoren.ExpressionFoundException("CompanyURL")
                End If
                Me.m_CompanyURL = value
                Me.DirtyFields("CompanyURL") = "CompanyURL"
                Me.AssignmentParams("@param_CompanyURL") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class fills CreationDate, ModifiedDate, CreatedbyUser or ModifiedbyUser
    ''' automatically. They change only through a setter, SetProperties or a loaded row.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                End If
                Me.m_CreationDate = value
                Me.DirtyFields("CreationDate") = "CreationDate"
                Me.AssignmentParams("@param_CreationDate") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                End If
                Me.m_ModifiedDate = value
                Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                Me.AssignmentParams("@param_ModifiedDate") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreatedbyUser
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                End If
                Me.m_CreatedbyUser = value
                Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                Me.AssignmentParams("@param_CreatedbyUser") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedbyUser
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                End If
                Me.m_ModifiedbyUser = value
                Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                Me.AssignmentParams("@param_ModifiedbyUser") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property name starts with a lowercase i. GetProperty matches case exactly, so a
    ''' GetProperties key "IsActive" finds no property and throws PropertyNotFoundException, while
    ''' "isActive" works.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_isActive
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New Fennoren.ExpressionFoundException("isActive")
                End If
                Me.m_isActive = value
                Me.DirtyFields("isActive") = "isActive"
                Me.AssignmentParams("@param_isActive") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

    Public Property OldCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_OldCode
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New Fennoren.ExpressionFoundException("OldCode")
                End If
                Me.m_OldCode = value
                Me.DirtyFields("OldCode") = "OldCode"
                Me.AssignmentParams("@param_OldCode") = value
            Else
                Throw New Fennoren.NoCurrentCompanyException
            End If
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Passes the connection and the optional transaction to GenericWrapper, then assigns Table.
    ''' Because the assignment follows MyBase.New, the base constructor completes before Table holds
    ''' "Company".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)

        'The following numbered line(s) may be modified if necessary.
        '1. Set the default table into base.
        Me.Table = "Company"

    End Sub

    ''' <summary>
    ''' This overload also forwards the condition string and IsLockRequired, which is False by
    ''' default. How they are applied is up to the base class. Table is set afterwards in the same
    ''' way.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        'The following numbered line(s) may be modified if necessary.
        '1. Set the default table into base.
        Me.Table = "Company"

    End Sub

#End Region

    ''' <summary>
    ''' Loads the reader's current row into the nineteen fields without passing through the setters,
    ''' so no column is marked dirty and IsAffected is not checked. The reader must be on a row and
    ''' carry every listed column name, because GetOrdinal fails on a missing one. The method is
    ''' Overridable, so a derived class can extend it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Try

            ' If Citycode is NULL in the row, m_Citycode keeps what it held, which is 0 on a fresh
            ' object. A NULL city and a city code of 0 therefore look the same through the
            ' property.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Companycode")) Then
                ' GetValue returns Object, and the assignment converts it implicitly. A value that
                ' cannot convert to Integer throws here, and the later columns are not read.
                Me.m_Companycode = Reader.GetValue(Reader.GetOrdinal("Companycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                Me.m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Companyname")) Then
                Me.m_Companyname = Reader.GetValue(Reader.GetOrdinal("Companyname"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                Me.m_Address1 = Reader.GetValue(Reader.GetOrdinal("Address1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                Me.m_Address2 = Reader.GetValue(Reader.GetOrdinal("Address2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                Me.m_Address3 = Reader.GetValue(Reader.GetOrdinal("Address3"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                Me.m_Citycode = Reader.GetValue(Reader.GetOrdinal("Citycode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                Me.m_State = Reader.GetValue(Reader.GetOrdinal("State"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson")) Then
                Me.m_Contactperson = Reader.GetValue(Reader.GetOrdinal("Contactperson"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                Me.m_Pincode = Reader.GetValue(Reader.GetOrdinal("Pincode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
                Me.m_Phone = Reader.GetValue(Reader.GetOrdinal("Phone"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                Me.m_Email = Reader.GetValue(Reader.GetOrdinal("Email"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CompanyURL")) Then
                Me.m_CompanyURL = Reader.GetValue(Reader.GetOrdinal("CompanyURL"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' A NULL CreationDate leaves the Date default in place, so callers cannot tell a
                ' missing date from a row that was never loaded.
                Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' Conversion to Boolean takes a bit column directly and turns any nonzero numeric
                ' value into True.
                Me.m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                Me.m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            End If

        Catch Ex As System.Exception

            ' Rethrows the failure. Fields filled before the failing column keep their new values,
            ' so the object may hold a mix of the old row and the new one.
            Throw Ex

        End Try

    End Sub


#Region " Property Table Functions "
    ''' <summary>
    ''' Queues a batch of column values from a Hashtable whose keys are property names and whose
    ''' values are the new values. Only DirtyFields and AssignmentParams are written. The m_ fields
    ''' stay unchanged, so the getters keep returning the old values. IsAffected and
    ''' ExpressionParams are not checked, and keys are not matched against real properties. An empty
    ''' table does nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)

        Dim PropertyName As String

        Try

            'Checking each property with the table field
            For Each PropertyName In PropertyTable.Keys

                ' DirtyFields keeps the key exactly as given, spaces included. The & "" turns the
                ' key into a String value.
                DirtyFields(PropertyName) = PropertyName & ""
                ' Only the parameter key has its spaces removed. For example, key "Address 1" with
                ' value X yields DirtyFields("Address 1") and AssignmentParams("@param_Address1")
                ' = X. The two collections can therefore hold differently spelled names for the
                ' same column.
                AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)

            Next


        Catch Ex As Exception

            ' On an exception, entries already written for earlier keys stay in DirtyFields and
            ' AssignmentParams.
            Throw Ex

        End Try

    End Sub

    ''' <summary>
    ''' Fills in a Hashtable supplied by the caller. The caller puts the wanted property names in as
    ''' keys, and each value is replaced with the current property value read through reflection.
    ''' Lookup uses Me.GetType(), so properties declared by a derived class are found too. Reading
    ''' goes through the getters, so the call fails while IsAffected is True, and reflection reports
    ''' a getter's exception wrapped in TargetInvocationException.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)

        Dim PropertyName As String
        Dim ObjectType As System.Type
        Dim ObjectProperty As System.Reflection.PropertyInfo
        ' The keys are copied into TempTable first. Assigning to PropertyTable while enumerating
        ' its own Keys changes the table under the enumerator, which makes the loop throw.
        Dim TempTable As New Collections.Hashtable

        Try

            ObjectType = Me.GetType()

            For Each PropertyName In PropertyTable.Keys
                TempTable.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next

            For Each PropertyName In TempTable.Keys

                ' Spaces are dropped before lookup, and GetProperty matches case exactly. For
                ' example, "Company URL" finds CompanyURL, but "Company Url" finds nothing.
                ObjectProperty = ObjectType.GetProperty(Replace(PropertyName, " ", ""))

                If Not ObjectProperty Is Nothing Then
                    ' The value goes back under the original key, spaces included, so the caller
                    ' reads it under the name it supplied.
                    PropertyTable.Item(PropertyName) = ObjectProperty.GetValue(Me, Nothing)

                Else
                    ' An unknown name stops the loop, and values already written for earlier keys
                    ' stay in the caller's table. Hashtable enumeration order is not insertion
                    ' order, so which keys were filled before the failure cannot be predicted. The
                    ' message always names the type "Company", even when Me is a derived class.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type " & "Company", Replace(PropertyName, " ", ""), "Company")

                End If

            Next

        Catch Ex As Exception

            ' Rethrows the failure. The caller's table may be partly updated at this point.
            Throw Ex

        End Try

    End Sub

#End Region

End Class
