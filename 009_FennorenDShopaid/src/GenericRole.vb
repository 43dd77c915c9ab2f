' Keeps one record of the Roles table as nine private fields and exposes them through guarded
' properties. Each getter and setter first checks the inherited IsAffected flag and throws
' NoCurrentRoleException when it is set. A setter stores the value, adds the column name to
' DirtyFields, and puts the value into AssignmentParams under "@param_" plus the name.
' SetFieldValuesToFieldMembers fills the fields straight from a data reader without marking
' anything dirty. SetProperties and GetProperties take Hashtables keyed by property names, with
' spaces removed, to change or read many columns at once.
Imports System.Data
Imports System.Reflection
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericRole
    Inherits GenericWrapper


#Region " Fields "

    ''' <summary>
    ''' Holds the value loaded by SetFieldValuesToFieldMembers or the last value passed to the
    ''' RoleID setter; it stays 0 if the column was NULL on load.
    ''' </summary>
    Private m_RoleID As Integer
    Private m_Rolename As String
    Private m_Grouppermissions As String
    Private m_Modules As String
    Private m_Disablegroup As Boolean
    Private m_Facpermissions As String
    Private m_isActive As Boolean
    Private m_ThemeID As Integer
    Private m_MenuOrder As String
#End Region


#Region " Properties "

    ''' <summary>
    ''' Every property below follows the same pattern, so a change to the guard or to the
    ''' dirty-tracking here should be repeated in all nine.
    ''' </summary>
    Public Property RoleID() As Integer
        Get
            If Not IsAffected Then
                Return m_RoleID
            Else
                Throw New NoCurrentRoleException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' This runs before the assignment, so a column that already has an expression
                ' parameter is rejected, and neither the field nor DirtyFields is touched.
                If ExpressionParams.ContainsKey("@param_RoleID") Then
                    Throw New ExpressionFoundException("RoleID")
                Else
                    m_RoleID = Value
                    ' The key and value are both the column name; assigning through Item means
                    ' setting the property twice leaves one entry under that key.
                    DirtyFields.Item("RoleID") = "RoleID"
                    ' The parameter name is "@param_" followed by the property name, the same form
                    ' SetProperties builds from its keys.
                    AssignmentParams.Item("@param_RoleID") = Value
                End If
            Else
                Throw New NoCurrentRoleException
            End If
        End Set
    End Property

    Public Property Rolename() As String
        Get
            If Not IsAffected Then
                Return m_Rolename
            Else
                Throw New NoCurrentRoleException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rolename") Then
                    Throw New ExpressionFoundException("Rolename")
                Else
                    m_Rolename = Value
                    DirtyFields.Item("Rolename") = "Rolename"
                    AssignmentParams.Item("@param_Rolename") = Value
                End If
            Else
                Throw New NoCurrentRoleException
            End If
        End Set
    End Property

    Public Property Grouppermissions() As String
        Get
            If Not IsAffected Then
                Return m_Grouppermissions
            Else
                Throw New NoCurrentRoleException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grouppermissions") Then
                    Throw New ExpressionFoundException("Grouppermissions")
                Else
                    m_Grouppermissions = Value
                    DirtyFields.Item("Grouppermissions") = "Grouppermissions"
                    AssignmentParams.Item("@param_Grouppermissions") = Value
                End If
            Else
                Throw New NoCurrentRoleException
            End If
        End Set
    End Property

    Public Property Modules() As String
        Get
            If Not IsAffected Then
                Return m_Modules
            Else
                Throw New NoCurrentRoleException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Modules") Then
                    Throw New ExpressionFoundException("Modules")
                Else
                    m_Modules = Value
                    DirtyFields.Item("Modules") = "Modules"
                    AssignmentParams.Item("@param_Modules") = Value
                End If
            Else
                Throw New NoCurrentRoleException
            End If
        End Set
    End Property

    Public Property Disablegroup() As Boolean
        Get
            If Not IsAffected Then
                Return m_Disablegroup
            Else
                Throw New NoCurrentRoleException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Disablegroup") Then
                    Throw New ExpressionFoundException("Disablegroup")
                Else
                    m_Disablegroup = Value
                    DirtyFields.Item("Disablegroup") = "Disablegroup"
                    AssignmentParams.Item("@param_Disablegroup") = Value
                End If
            Else
                Throw New NoCurrentRoleException
            End If
        End Set
    End Property

    Public Property Facpermissions() As String
        Get
            If Not IsAffected Then
                Return m_Facpermissions
            Else
                Throw New NoCurrentRoleException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Facpermissions") Then
                    Throw New ExpressionFoundException("Facpermissions")
                Else
                    m_Facpermissions = Value
                    DirtyFields.Item("Facpermissions") = "Facpermissions"
                    AssignmentParams.Item("@param_Facpermissions") = Value
                End If
            Else
                Throw New NoCurrentRoleException
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentRoleException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields.Item("isActive") = "isActive"
                    AssignmentParams.Item("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentRoleException
            End If
        End Set
    End Property

    Public Property ThemeID() As Integer
        Get
            If Not IsAffected Then
                Return m_ThemeID
            Else
                Throw New NoCurrentRoleException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ThemeID") Then
                    Throw New ExpressionFoundException("ThemeID")
                Else
                    m_ThemeID = Value
                    DirtyFields.Item("ThemeID") = "ThemeID"
                    AssignmentParams.Item("@param_ThemeID") = Value
                End If
            Else
                Throw New NoCurrentRoleException
            End If
        End Set
    End Property

    Public Property MenuOrder() As String
        Get
            If Not IsAffected Then
                Return m_MenuOrder
            Else
                Throw New NoCurrentRoleException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuOrder") Then
                    Throw New ExpressionFoundException("MenuOrder")
                Else
                    m_MenuOrder = Value
                    DirtyFields.Item("MenuOrder") = "MenuOrder"
                    AssignmentParams.Item("@param_MenuOrder") = Value
                End If
            Else
                Throw New NoCurrentRoleException
            End If
        End Set
    End Property
#End Region


#Region " Constructors "

    ''' <summary>
    ''' Table is set only after MyBase.New returns, so code in the base constructor runs before
    ''' Table holds "Roles".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Roles"
    End Sub

    ''' <summary>
    ''' Condition, transaction and lock flag are passed to the base constructor unchanged; only the
    ''' table name is added here.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Roles"
    End Sub
#End Region


#Region " FillFieldMembers "

    ''' <summary>
    ''' Each column is looked up by name with GetOrdinal, so a reader missing one of these nine
    ''' columns raises an error. Fields are processed in column order, and fields set before the
    ''' failure keep their new values.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A NULL column leaves the field unchanged rather than resetting it, so it keeps its
            ' default (0, Nothing or False) or a value from an earlier call.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RoleID")) Then
                ' CType converts the boxed value, so a numeric column of another type is also
                ' accepted if it fits in an Integer.
                m_RoleID = CType(Reader.GetValue((Reader.GetOrdinal("RoleID"))), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rolename")) Then
                m_Rolename = CType(Reader.GetValue((Reader.GetOrdinal("Rolename"))), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Grouppermissions")) Then
                m_Grouppermissions = CType(Reader.GetValue((Reader.GetOrdinal("Grouppermissions"))), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Modules")) Then
                m_Modules = CType(Reader.GetValue((Reader.GetOrdinal("Modules"))), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Disablegroup")) Then
                ' Values read here bypass the property setters, so loaded columns are not added to
                ' DirtyFields or AssignmentParams.
                m_Disablegroup = CType(Reader.GetValue((Reader.GetOrdinal("Disablegroup"))), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Facpermissions")) Then
                m_Facpermissions = CType(Reader.GetValue((Reader.GetOrdinal("Facpermissions"))), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CType(Reader.GetValue((Reader.GetOrdinal("isActive"))), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ThemeID")) Then
                m_ThemeID = CType(Reader.GetValue((Reader.GetOrdinal("ThemeID"))), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuOrder")) Then
                m_MenuOrder = CType(Reader.GetValue((Reader.GetOrdinal("MenuOrder"))), String)
            End If

        Catch e As Exception
            Throw e
        End Try
    End Sub
#End Region


#Region " SetProperties "

    ''' <summary>
    ''' Unlike the property setters, this checks neither IsAffected nor ExpressionParams, and it
    ''' does not update the m_ fields. Getters therefore keep returning the loaded values after this
    ''' call.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim Key As String

        Try
            For Each Key In PropertyTable.Keys
                ' DirtyFields gets the key exactly as given, spaces included; only the parameter
                ' name has them stripped. For example, the key "Role name" gives DirtyFields key
                ' "Role name" and parameter "@param_Rolename".
                DirtyFields.Item(Key) = Key
                ' Keys are not checked against real properties, so a misspelled key still creates
                ' a dirty entry and a parameter.
                AssignmentParams.Item("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub
#End Region


#Region " GetProperties "

    ''' <summary>
    ''' On return, each key in the caller's table maps to the current value of the property with
    ''' that name once spaces are removed. The table is filled in place, so the caller gets values
    ''' back through the same object it passed in.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        Dim Property_ As PropertyInfo
        ' GetType returns the runtime type, so properties declared in a derived class can be read
        ' as well as the nine here.
        Dim Type_ As Type = Me.GetType
        Dim PropertyHashtable As New Hashtable

        Try
            ' The keys are copied to a second table first, because writing values back into
            ' PropertyTable while looping over its own Keys would invalidate the loop.
            For Each Key In PropertyTable.Keys
                PropertyHashtable.Add(Key, PropertyTable.Item(Key))
            Next

            For Each Key In PropertyHashtable.Keys
                ' GetProperty matches names case-sensitively by default, so "rolename" fails while
                ' "Role name" maps to "Rolename".
                Property_ = Type_.GetProperty(Replace(Key, " ", ""))
                If Not Property_ Is Nothing Then
                    ' Reading through reflection goes through the normal getter, so a
                    ' NoCurrentRoleException from it reaches the caller wrapped in a
                    ' TargetInvocationException.
                    PropertyTable.Item(Key) = Property_.GetValue(Me, Nothing)
                Else
                    ' When a key fails here, entries handled earlier have already been
                    ' overwritten. Since Hashtable order is not fixed, which entries those are is
                    ' not predictable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type Role", Replace(Key, " ", ""), "Role")
                End If
            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub
#End Region


End Class
