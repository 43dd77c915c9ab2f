Imports System.Data.SqlClient
Imports System.Data
Imports System.XML
Imports System.Reflection

<Serializable()> Public MustInherit Class GenericRole
    Inherits GenericWrapper


#Region "Fields"


Private m_RoleID As Integer
'''<summary>
'''Gets or sets the role ID field value
'''</summary>
Public Property RoleID() As Integer
    Get
        ' Every getter and setter in this class throws NoCurrentRoleException while IsAffected is
        ' true, so no field can be read or changed in that state.
        If Not IsAffected Then
            Return m_RoleID
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_RoleID") Then
                Throw New ExpressionFoundException("RoleID")
            Else
                'change the field value
                m_RoleID = value
                'impose dirty field
                
				DirtyFields.item("RoleID") = "RoleID"
				 'impose assignment param
                AssignmentParams.item("@param_RoleID") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property

Private m_Rolename As String
'''<summary>
'''Gets or sets the Rolename field value
'''</summary>
Public Property Rolename() As String
    Get
        If Not IsAffected Then
            Return m_Rolename
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_Rolename") Then
                Throw New ExpressionFoundException("Rolename")
            Else
                'change the field value
                m_Rolename = value
                'impose dirty field
                
				DirtyFields.item("Rolename") = "Rolename"
				 'impose assignment param
                AssignmentParams.item("@param_Rolename") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property

Private m_Grouppermissions As String
'''<summary>
'''Gets or sets the Grouppermissions field value
'''</summary>
Public Property Grouppermissions() As String
    Get
        If Not IsAffected Then
            Return m_Grouppermissions
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_Grouppermissions") Then
                Throw New ExpressionFoundException("Grouppermissions")
            Else
                'change the field value
                m_Grouppermissions = value
                'impose dirty field
                
				DirtyFields.item("Grouppermissions") = "Grouppermissions"
				 'impose assignment param
                AssignmentParams.item("@param_Grouppermissions") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property

Private m_Modules As String
'''<summary>
'''Gets or sets the Modules field value
'''</summary>
Public Property Modules() As String
    Get
        If Not IsAffected Then
            Return m_Modules
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_Modules") Then
                Throw New ExpressionFoundException("Modules")
            Else
                'change the field value
                m_Modules = value
                'impose dirty field
                
				DirtyFields.item("Modules") = "Modules"
				 'impose assignment param
                AssignmentParams.item("@param_Modules") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property

Private m_Disablegroup As Boolean
'''<summary>
'''Gets or sets the Disablegroup field value
'''</summary>
Public Property Disablegroup() As Boolean
    Get
        If Not IsAffected Then
            Return m_Disablegroup
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_Disablegroup") Then
                Throw New ExpressionFoundException("Disablegroup")
            Else
                'change the field value
                m_Disablegroup = value
                'impose dirty field
                
				DirtyFields.item("Disablegroup") = "Disablegroup"
				 'impose assignment param
                AssignmentParams.item("@param_Disablegroup") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property

Private m_Facpermissions As String
'''<summary>
'''Gets or sets the Facpermissions field value
'''</summary>
Public Property Facpermissions() As String
    Get
        If Not IsAffected Then
            Return m_Facpermissions
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_Facpermissions") Then
                Throw New ExpressionFoundException("Facpermissions")
            Else
                'change the field value
                m_Facpermissions = value
                'impose dirty field
                
				DirtyFields.item("Facpermissions") = "Facpermissions"
				 'impose assignment param
                AssignmentParams.item("@param_Facpermissions") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property

Private m_isActive As Boolean
'''<summary>
'''Gets or sets the isActive field value
'''</summary>
Public Property isActive() As Boolean
    Get
        If Not IsAffected Then
            Return m_isActive
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As Boolean)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_isActive") Then
                Throw New ExpressionFoundException("isActive")
            Else
                'change the field value
                m_isActive = value
                'impose dirty field
                
				DirtyFields.item("isActive") = "isActive"
				 'impose assignment param
                AssignmentParams.item("@param_isActive") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property

Private m_ThemeID As Integer
'''<summary>
'''Gets or sets the ThemeID field value
'''</summary>
Public Property ThemeID() As Integer
    Get
        If Not IsAffected Then
            Return m_ThemeID
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As Integer)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_ThemeID") Then
                Throw New ExpressionFoundException("ThemeID")
            Else
                'change the field value
                m_ThemeID = value
                'impose dirty field
                
				DirtyFields.item("ThemeID") = "ThemeID"
				 'impose assignment param
                AssignmentParams.item("@param_ThemeID") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property

Private m_MenuOrder As String
'''<summary>
'''Gets or sets the MenuOrder field value
'''</summary>
Public Property MenuOrder() As String
    Get
        If Not IsAffected Then
            Return m_MenuOrder
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_MenuOrder") Then
                Throw New ExpressionFoundException("MenuOrder")
            Else
                'change the field value
                m_MenuOrder = value
                'impose dirty field
                
				DirtyFields.item("MenuOrder") = "MenuOrder"
				 'impose assignment param
                AssignmentParams.item("@param_MenuOrder") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property

Private m_DefaultMenuOrder As String
'''<summary>
'''Gets or sets the DefaultMenuOrder field value
'''</summary>
Public Property DefaultMenuOrder() As String
    Get
        If Not IsAffected Then
            Return m_DefaultMenuOrder
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_DefaultMenuOrder") Then
                Throw New ExpressionFoundException("DefaultMenuOrder")
            Else
                'change the field value
                m_DefaultMenuOrder = value
                'impose dirty field
                
				DirtyFields.item("DefaultMenuOrder") = "DefaultMenuOrder"
				 'impose assignment param
                AssignmentParams.item("@param_DefaultMenuOrder") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property

Private m_MyReportPermissions As String
'''<summary>
'''Gets or sets the MyReportPermissions field value
'''</summary>
Public Property MyReportPermissions() As String
    Get
        If Not IsAffected Then
            Return m_MyReportPermissions
        Else
            Throw New NoCurrentRoleException()
        End If
    End Get
    Set(ByVal Value As String)
        If Not IsAffected Then
            'the expression may not be presented in the current expression
            If ExpressionParams.ContainsKey("@param_MyReportPermissions") Then
                Throw New ExpressionFoundException("MyReportPermissions")
            Else
                'change the field value
                m_MyReportPermissions = value
                'impose dirty field
                
				DirtyFields.item("MyReportPermissions") = "MyReportPermissions"
				 'impose assignment param
                AssignmentParams.item("@param_MyReportPermissions") = value
            End If
        Else
            Throw New NoCurrentRoleException()
        End If
    End Set
End Property


#End Region

#Region "Constructors"
' <summary>
' Constructor
' </summary>
Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ' Table is also the table name shown in the missing-field message of
    ' SetFieldValuesToFieldMembers.
    Table = "Roles"
End Sub
' <summary>
' Constructor with built-in loading
' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ' This runs only after the base constructor, which receives the condition, has returned.
    Table = "Roles"
End Sub

#End Region

#Region "Functions"
''' <summary>
''' Copies one row into the member fields without marking anything dirty. A database null leaves the
''' member as it was: 0, False or Nothing on a new object, or the previous value on a reused one.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    'set field values to field members
    Try
        ' Value columns are converted implicitly by Visual Basic, so a value that does not fit an
        ' Integer or Boolean member raises an exception that goes to the general handler below.
        If Not Reader.IsDBNull(Reader.GetOrdinal("RoleID")) Then m_RoleID = Reader.GetValue(Reader.GetOrdinal("RoleID"))
        If Not Reader.IsDBNull(Reader.GetOrdinal("Rolename")) Then m_Rolename = Reader.GetValue(Reader.GetOrdinal("Rolename"))
        If Not Reader.IsDBNull(Reader.GetOrdinal("Grouppermissions")) Then m_Grouppermissions = Reader.GetValue(Reader.GetOrdinal("Grouppermissions"))
        If Not Reader.IsDBNull(Reader.GetOrdinal("Modules")) Then m_Modules = Reader.GetValue(Reader.GetOrdinal("Modules"))
        If Not Reader.IsDBNull(Reader.GetOrdinal("Disablegroup")) Then m_Disablegroup = Reader.GetValue(Reader.GetOrdinal("Disablegroup"))
        If Not Reader.IsDBNull(Reader.GetOrdinal("Facpermissions")) Then m_Facpermissions = Reader.GetValue(Reader.GetOrdinal("Facpermissions"))
        If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
        If Not Reader.IsDBNull(Reader.GetOrdinal("ThemeID")) Then m_ThemeID = Reader.GetValue(Reader.GetOrdinal("ThemeID"))
        If Not Reader.IsDBNull(Reader.GetOrdinal("MenuOrder")) Then m_MenuOrder = Reader.GetValue(Reader.GetOrdinal("MenuOrder"))
        If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuOrder")) Then m_DefaultMenuOrder = Reader.GetValue(Reader.GetOrdinal("DefaultMenuOrder"))
        If Not Reader.IsDBNull(Reader.GetOrdinal("MyReportPermissions")) Then m_MyReportPermissions = Reader.GetValue(Reader.GetOrdinal("MyReportPermissions"))
    Catch ex As IndexOutOfRangeException
        ' The reader is closed on every failure before the exception is passed on, so the caller
        ' gets it back closed.
        Reader.Close()
        Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
    Catch ex As Exception
        Reader.Close()
        Throw ex        
    End Try
        
End Sub

''' <summary>
''' set parameter values to Property Items
''' </summary>
''' <param name="PropertyTable">The param values and corresponding property names (keys)</param>
''' <remarks></remarks>
Public Sub SetProperties(ByVal PropertyTable As Hashtable)

' Each key is stored in DirtyFields and as the parameter name with its spaces removed.
' For example, "Menu Order" becomes DirtyFields("MenuOrder") and
' AssignmentParams("@param_MenuOrder").
Try
    ' Every key must be a String, or the loop throws an InvalidCastException. Keys already handled
    ' stay recorded.
    Dim key As String
    ' Unlike the property setters, this sets no member field and checks neither IsAffected nor
    ' ExpressionParams. A getter therefore still returns the loaded value after this call.
    For Each key In PropertyTable.Keys
        'add or assign dirty fields
        DirtyFields.Item(Replace(key.ToString(), " ", "")) = Replace(key.ToString(), " ", "") & ""
        'add or assign assignment param
        AssignmentParams.Item("@param_" & Replace(key.ToString(), " ", "")) = PropertyTable.Item(key)
    Next key
Catch ex As Exception
    Throw ex
End Try
    
End Sub

''' <summary>
''' Get the Property Items at once
''' </summary>
''' <param name="PropertyTable">The Value Type using Reference will be one to get the values of properties by keys</param>
''' <remarks></remarks>
Public Sub GetProperties(ByRef PropertyTable As Hashtable)
    
    Dim key As String
    Dim ClassType As Type = Me.GetType()
    Dim ClassProperty As PropertyInfo
    ' The keys are copied into a separate table first, because PropertyTable is written to while
    ' its keys are enumerated. Changing a Hashtable while enumerating its own Keys throws an
    ' InvalidOperationException.
    Dim MapTable As New Hashtable

    Try
        'add keys to map
        For Each key In PropertyTable.Keys
            MapTable.Add(key, PropertyTable.Item(key))
        Next key

        ' On return, each value in PropertyTable is replaced by the current property value. Keys
        ' in the table that have no matching property stop the loop with an exception.
        For Each key In MapTable.Keys
            'check if key exists in Type
            ClassProperty = ClassType.GetProperty(Replace(key, " ", ""))
            If Not ClassProperty Is Nothing Then
                ' The property's getter runs here, so a getter failure such as
                ' NoCurrentRoleException comes through reflection wrapped in a
                ' TargetInvocationException.
                PropertyTable.Item(key) = ClassProperty.GetValue(Me, Nothing)
            Else
                ' Hashtable order is not fixed, so when this exception is thrown, an unknown
                ' subset of the other keys may already hold property values.
                Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type Role", Replace(key, " ", ""), "Role")
            End If
        Next key

    Catch ex As Exception
        Throw ex
    End Try

End Sub


#End Region
End Class
