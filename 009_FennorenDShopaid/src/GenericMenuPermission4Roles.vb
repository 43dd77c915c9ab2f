' Holds one row of the MenuPermission4Roles table in typed members and tracks edits through the
' inherited GenericWrapper collections, as Menu4Version does. Each setter checks the inherited
' IsAffected flag and rejects a column already present in ExpressionParams. It then stores the
' value, records the column in DirtyFields and writes it to AssignmentParams under
' "@param_<Column>". Getters return values only while IsAffected is False; otherwise they throw
' NoCurrentMenuPermission4RolesException. SetFieldValuesToFieldMembers loads all ten columns from
' a data reader directly into the fields, skipping NULLs and leaving no change record.
Imports System
Imports System.Data

' This is a generated base class for <see cref=" MenuPermission4Roles"/> business objects.
' This class is not intended to be used directly.
<Serializable()> _
Public MustInherit Class GenericMenuPermission4Roles
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' MenuID starts at 0 and stays 0 when the column is NULL, so a 0 cannot tell a missing value
    ''' from a stored one.
    ''' </summary>
    Private m_MenuID As Integer
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property MenuID() As Integer
        Get
            If Not Me.IsAffected Then Return Me.m_MenuID
            Throw New NoCurrentMenuPermission4RolesException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The check runs before any write, so when it throws, the field, DirtyFields and
                ' AssignmentParams keep their earlier contents. The key string here must match the
                ' one written below.
                If Me.ExpressionParams.ContainsKey("@param_MenuID") Then Throw New ExpressionFoundException("MenuID")
                Me.m_MenuID = Value
                ' Setting MenuID to 3 leaves m_MenuID = 3, DirtyFields("MenuID") = "MenuID" and
                ' AssignmentParams("@param_MenuID") = 3; setting it again overwrites those same
                ' keys.
                Me.DirtyFields("MenuID") = "MenuID"
                Me.AssignmentParams.Item("@param_MenuID") = Value
            Else
                Throw New NoCurrentMenuPermission4RolesException
            End If
        End Set
    End Property

    Private m_Caption As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Caption() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Caption
            Throw New NoCurrentMenuPermission4RolesException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Caption") Then Throw New ExpressionFoundException("Caption")
                Me.m_Caption = Value
                Me.DirtyFields("Caption") = "Caption"
                Me.AssignmentParams.Item("@param_Caption") = Value
            Else
                Throw New NoCurrentMenuPermission4RolesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ParentID is a plain Integer, and no link to MenuID is enforced here; any value, including 0
    ''' or a negative number, is accepted.
    ''' </summary>
    Private m_ParentID As Integer
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property ParentID() As Integer
        Get
            If Not Me.IsAffected Then Return Me.m_ParentID
            Throw New NoCurrentMenuPermission4RolesException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ParentID") Then Throw New ExpressionFoundException("ParentID")
                Me.m_ParentID = Value
                Me.DirtyFields("ParentID") = "ParentID"
                Me.AssignmentParams.Item("@param_ParentID") = Value
            Else
                Throw New NoCurrentMenuPermission4RolesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' HasChild is False by default and stays False for a NULL column; the setter does not compare
    ''' it with any other row.
    ''' </summary>
    Private m_HasChild As Boolean
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property HasChild() As Boolean
        Get
            If Not Me.IsAffected Then Return Me.m_HasChild
            Throw New NoCurrentMenuPermission4RolesException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_HasChild") Then Throw New ExpressionFoundException("HasChild")
                Me.m_HasChild = Value
                Me.DirtyFields("HasChild") = "HasChild"
                Me.AssignmentParams.Item("@param_HasChild") = Value
            Else
                Throw New NoCurrentMenuPermission4RolesException
            End If
        End Set
    End Property

    Private m_Shortcut As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Shortcut() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Shortcut
            Throw New NoCurrentMenuPermission4RolesException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Shortcut") Then Throw New ExpressionFoundException("Shortcut")
                Me.m_Shortcut = Value
                Me.DirtyFields("Shortcut") = "Shortcut"
                Me.AssignmentParams.Item("@param_Shortcut") = Value
            Else
                Throw New NoCurrentMenuPermission4RolesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Icon holds the byte array exactly as passed to the setter or returned by the reader. Nothing
    ''' is a valid value, and it is also what a NULL column leaves.
    ''' </summary>
    Private m_Icon() As Byte
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Icon() As Byte()
        Get
            If Not Me.IsAffected Then Return Me.m_Icon
            Throw New NoCurrentMenuPermission4RolesException
        End Get
        Set(ByVal Value() As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Icon") Then Throw New ExpressionFoundException("Icon")
                Me.m_Icon = Value
                Me.DirtyFields("Icon") = "Icon"
                Me.AssignmentParams.Item("@param_Icon") = Value
            Else
                Throw New NoCurrentMenuPermission4RolesException
            End If
        End Set
    End Property

    Private m_MenuGroupID As Integer
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property MenuGroupID() As Integer
        Get
            If Not Me.IsAffected Then Return Me.m_MenuGroupID
            Throw New NoCurrentMenuPermission4RolesException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MenuGroupID") Then Throw New ExpressionFoundException("MenuGroupID")
                Me.m_MenuGroupID = Value
                Me.DirtyFields("MenuGroupID") = "MenuGroupID"
                Me.AssignmentParams.Item("@param_MenuGroupID") = Value
            Else
                Throw New NoCurrentMenuPermission4RolesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MenuLevel is a Byte, so only 0 to 255 fit; a larger number overflows when it is converted to
    ''' Byte.
    ''' </summary>
    Private m_MenuLevel As Byte
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property MenuLevel() As Byte
        Get
            If Not Me.IsAffected Then Return Me.m_MenuLevel
            Throw New NoCurrentMenuPermission4RolesException
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MenuLevel") Then Throw New ExpressionFoundException("MenuLevel")
                Me.m_MenuLevel = Value
                Me.DirtyFields("MenuLevel") = "MenuLevel"
                Me.AssignmentParams.Item("@param_MenuLevel") = Value
            Else
                Throw New NoCurrentMenuPermission4RolesException
            End If
        End Set
    End Property

    Private m_ModuleId As Integer
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property ModuleId() As Integer
        Get
            If Not Me.IsAffected Then Return Me.m_ModuleId
            Throw New NoCurrentMenuPermission4RolesException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModuleId") Then Throw New ExpressionFoundException("ModuleId")
                Me.m_ModuleId = Value
                Me.DirtyFields("ModuleId") = "ModuleId"
                Me.AssignmentParams.Item("@param_ModuleId") = Value
            Else
                Throw New NoCurrentMenuPermission4RolesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Menutype keeps its lower-case t in the property, the DirtyFields name, the parameter key and
    ''' the column name read when loading, and all four must change together.
    ''' </summary>
    Private m_Menutype As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Menutype() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Menutype
            Throw New NoCurrentMenuPermission4RolesException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Menutype") Then Throw New ExpressionFoundException("Menutype")
                Me.m_Menutype = Value
                Me.DirtyFields("Menutype") = "Menutype"
                Me.AssignmentParams.Item("@param_Menutype") = Value
            Else
                Throw New NoCurrentMenuPermission4RolesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Creates a new instance of the <see cref=" MenuPermission4Roles"/> type.
    ''' </summary>        
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Maps this wrapper to the MenuPermission4Roles table after the base constructor has taken
        ' the connection and optional transaction.
        Me.Table = "MenuPermission4Roles"
    End Sub

    ''' <summary>
    ''' Creates a new instance of the <see cref=" MenuPermission4Roles"/> type.
    ''' </summary>        
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, the optional transaction and IsLockRequired (False unless given) go unchanged
        ' to the base constructor before the table name is set.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "MenuPermission4Roles"
    End Sub

    ''' <summary>
    ''' Initializes members from a <see cref="IDataReader"/>.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Copies each non-NULL column straight into its field by name. This bypasses the
        ' properties, IsAffected and ExpressionParams, and nothing is marked dirty. The reader
        ' must be on a row that has all ten column names.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuID")) Then Me.m_MenuID = CType(Reader.GetValue(Reader.GetOrdinal("MenuID")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Caption")) Then Me.m_Caption = CType(Reader.GetValue(Reader.GetOrdinal("Caption")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParentID")) Then Me.m_ParentID = CType(Reader.GetValue(Reader.GetOrdinal("ParentID")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("HasChild")) Then Me.m_HasChild = CType(Reader.GetValue(Reader.GetOrdinal("HasChild")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Shortcut")) Then Me.m_Shortcut = CType(Reader.GetValue(Reader.GetOrdinal("Shortcut")), String)
            ' Icon is cast to Byte() from the reader's value, so the column must come back as a
            ' byte array.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Icon")) Then Me.m_Icon = CType(Reader.GetValue(Reader.GetOrdinal("Icon")), Byte())
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuGroupID")) Then Me.m_MenuGroupID = CType(Reader.GetValue(Reader.GetOrdinal("MenuGroupID")), Integer)
            ' MenuLevel goes through CType to Byte, which fails for a value above 255 and stops
            ' loading there, with the earlier fields already set.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuLevel")) Then Me.m_MenuLevel = CType(Reader.GetValue(Reader.GetOrdinal("MenuLevel")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then Me.m_ModuleId = CType(Reader.GetValue(Reader.GetOrdinal("ModuleId")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Menutype")) Then Me.m_Menutype = CType(Reader.GetValue(Reader.GetOrdinal("Menutype")), String)

        Catch ex As Exception
            ' Errors from GetOrdinal or a conversion reach the caller; fields set before the
            ' failing column are not rolled back.
            Throw ex
        End Try
    End Sub

End Class
