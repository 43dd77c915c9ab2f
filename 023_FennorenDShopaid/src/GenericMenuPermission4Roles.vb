Imports System.Data
Imports Fennoren

''' <summary>
''' Every property below works the same way: the getter returns its backing field, and the setter
''' stores the value and records it in DirtyFields and AssignmentParams. Because the class is
''' MustInherit, only subclasses are created. SetFieldValuesToFieldMembers fills the same fields
''' from a data reader without touching either dictionary, so values loaded from a row are not
''' recorded as assignments.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericMenuPermission4Roles

  Inherits Fennoren.GenericWrapper

  ''' <summary>
  ''' The backing fields are written both by the property setters and by
  ''' SetFieldValuesToFieldMembers. Only the setters record a change in DirtyFields and
  ''' AssignmentParams.
  ''' </summary>
  Private m_MenuID As Integer
  Private m_Caption As String
  Private m_ParentID As Integer
  Private m_HasChild As Boolean
  Private m_Shortcut As String
  ''' <summary>
  ''' This stays Nothing until a non-NULL Icon column is read or the property is set.
  ''' </summary>
  Private m_Icon As Byte()
  Private m_MenuGroupID As Integer
  ''' <summary>
  ''' Byte limits the level to 0 through 255, the same range that CByte enforces when the level is
  ''' loaded from a reader.
  ''' </summary>
  Private m_MenuLevel As Byte
  Private m_ModuleId As Integer
  Private m_Menutype As String

  Public Property [MenuID]() As Integer

    Get
      ' While IsAffected is true, every getter and setter here throws instead of touching the
      ' field.
      If Not IsAffected Then
        Return Me.m_MenuID
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Get

    Set(ByVal Value As Integer)

      If Not IsAffected Then
        ' A column already bound to an expression cannot also take a plain value, so this check
        ' comes before the field changes.
        If ExpressionParams.ContainsKey("@param_MenuID") Then
          Throw New ExpressionFoundException("MenuID")
        End If

        Me.m_MenuID = Value

        ' Keyed by column name, so setting a field twice keeps one dirty entry, and the last
        ' value wins in AssignmentParams.
        DirtyFields("MenuID") = "MenuID"
        ' The Integer is boxed into AssignmentParams. Later changes to m_MenuID through the setter
        ' overwrite this entry rather than adding another.
        AssignmentParams("@param_MenuID") = Value
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Set

  End Property


  ''' <summary>
  ''' The setter does not check for Nothing, so Nothing is stored in the field and passed into
  ''' AssignmentParams as it is.
  ''' </summary>
  Public Property [Caption]() As String

    Get
      If Not IsAffected Then
        Return Me.m_Caption
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Get

    Set(ByVal Value As String)

      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Caption") Then
          Throw New ExpressionFoundException("Caption")
        End If

        Me.m_Caption = Value

        DirtyFields("Caption") = "Caption"
        AssignmentParams("@param_Caption") = Value
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Set

  End Property


  Public Property [ParentID]() As Integer

    Get
      If Not IsAffected Then
        Return Me.m_ParentID
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Get

    Set(ByVal Value As Integer)

      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ParentID") Then
          Throw New ExpressionFoundException("ParentID")
        End If

        Me.m_ParentID = Value

        DirtyFields("ParentID") = "ParentID"
        AssignmentParams("@param_ParentID") = Value
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Set

  End Property


  ''' <summary>
  ''' Until this is set or loaded, the field keeps the Boolean default of False.
  ''' </summary>
  Public Property [HasChild]() As Boolean

    Get
      If Not IsAffected Then
        Return Me.m_HasChild
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Get

    Set(ByVal Value As Boolean)

      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_HasChild") Then
          Throw New ExpressionFoundException("HasChild")
        End If

        Me.m_HasChild = Value

        DirtyFields("HasChild") = "HasChild"
        AssignmentParams("@param_HasChild") = Value
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Set

  End Property


  Public Property [Shortcut]() As String

    Get
      If Not IsAffected Then
        Return Me.m_Shortcut
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Get

    Set(ByVal Value As String)

      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Shortcut") Then
          Throw New ExpressionFoundException("Shortcut")
        End If

        Me.m_Shortcut = Value

        DirtyFields("Shortcut") = "Shortcut"
        AssignmentParams("@param_Shortcut") = Value
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Set

  End Property


  Public Property [Icon]() As Byte()

    Get
      If Not IsAffected Then
        Return Me.m_Icon
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Get

    Set(ByVal Value As Byte())

      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Icon") Then
          Throw New ExpressionFoundException("Icon")
        End If

        ' The array reference is stored as given, so later changes to the caller's array show
        ' through this property.
        Me.m_Icon = Value

        DirtyFields("Icon") = "Icon"
        AssignmentParams("@param_Icon") = Value
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Set

  End Property


  Public Property [MenuGroupID]() As Integer

    Get
      If Not IsAffected Then
        Return Me.m_MenuGroupID
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Get

    Set(ByVal Value As Integer)

      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MenuGroupID") Then
          Throw New ExpressionFoundException("MenuGroupID")
        End If

        Me.m_MenuGroupID = Value

        DirtyFields("MenuGroupID") = "MenuGroupID"
        AssignmentParams("@param_MenuGroupID") = Value
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Set

  End Property


  ''' <summary>
  ''' Because the property is typed as Byte, a value outside 0 through 255 must be converted before
  ''' it reaches this setter.
  ''' </summary>
  Public Property [MenuLevel]() As Byte

    Get
      If Not IsAffected Then
        Return Me.m_MenuLevel
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Get

    Set(ByVal Value As Byte)

      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MenuLevel") Then
          Throw New ExpressionFoundException("MenuLevel")
        End If

        Me.m_MenuLevel = Value

        DirtyFields("MenuLevel") = "MenuLevel"
        AssignmentParams("@param_MenuLevel") = Value
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Set

  End Property

  Public Property [ModuleId]() As Integer

    Get
      If Not IsAffected Then
        Return Me.m_ModuleId
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Get

    Set(ByVal Value As Integer)

      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ModuleId") Then
          Throw New ExpressionFoundException("ModuleId")
        End If

        Me.m_ModuleId = Value

        DirtyFields("ModuleId") = "ModuleId"
        AssignmentParams("@param_ModuleId") = Value
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Set

  End Property
  ''' <summary>
  ''' Text, as the Menutype column holds it: for example "Master".
  ''' </summary>
  Public Property [Menutype]() As String
    Get
      If Not IsAffected Then
        ' CStr on a String value is an identity conversion, so a Nothing field is returned as
        ' Nothing.
        Return CStr(Me.m_Menutype)
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If

    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Menutype") Then
          Throw New ExpressionFoundException("Menutype")
        End If

        Me.m_Menutype = Value

        DirtyFields("Menutype") = "Menutype"
        AssignmentParams("@param_Menutype") = Value
      Else
        Throw New NoCurrentMenuPermission4RolesException
      End If
    End Set
  End Property
  ''' <summary>
  ''' Transaction defaults to Nothing and is passed to the base constructor as it is.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

    MyBase.New(Connection, Transaction)
    ' Table is set only after the base constructor returns, so the base constructor runs before
    ' Table holds this name.
    Me.Table = "MenuPermission4Roles"
  End Sub

  ''' <summary>
  ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged, and
  ''' IsLockRequired defaults to False.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ' As in the other constructor, Table is assigned only after MyBase.New has finished.
    Me.Table = "MenuPermission4Roles"
  End Sub

  ''' <summary>
  ''' A NULL column leaves its field unchanged, keeping the type default (0, False or Nothing) or
  ''' any earlier value.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

    ' One Try covers every column. If a later column fails, the fields already read keep their new
    ' values and the rest keep their old ones. For example, a missing ModuleId column leaves
    ' MenuID through MenuLevel updated but ModuleId and Menutype unchanged.
    Try

      ' Each column is looked up by name with GetOrdinal, once for the NULL test and once for the
      ' read. An unknown name raises IndexOutOfRangeException, which is handled by the first
      ' Catch.
      If Not Reader.IsDBNull(Reader.GetOrdinal("MenuID")) Then
        ' CInt rounds a fractional value to the nearest even integer, so a stored 2.5 becomes 2
        ' and 3.5 becomes 4.
        Me.m_MenuID = CInt(Reader.GetValue(Reader.GetOrdinal("MenuID")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Caption")) Then
        Me.m_Caption = CStr(Reader.GetValue(Reader.GetOrdinal("Caption")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ParentID")) Then
        Me.m_ParentID = CInt(Reader.GetValue(Reader.GetOrdinal("ParentID")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("HasChild")) Then
        ' CBool turns any nonzero number into True and zero into False. It also accepts the
        ' strings "True" and "False".
        Me.m_HasChild = CBool(Reader.GetValue(Reader.GetOrdinal("HasChild")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Shortcut")) Then
        Me.m_Shortcut = CStr(Reader.GetValue(Reader.GetOrdinal("Shortcut")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Icon")) Then
        ' CType needs the column value to be a Byte array already. Any other type raises
        ' InvalidCastException, which is handled by the general Catch.
        Me.m_Icon = CType(Reader.GetValue(Reader.GetOrdinal("Icon")), Byte())
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MenuGroupID")) Then
        Me.m_MenuGroupID = CInt(Reader.GetValue(Reader.GetOrdinal("MenuGroupID")))
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MenuLevel")) Then
        ' CByte accepts only 0 to 255. A larger stored level raises an OverflowException, which
        ' is handled by the general catch below.
        Me.m_MenuLevel = CByte(Reader.GetValue(Reader.GetOrdinal("MenuLevel")))
      End If


      If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
        Me.m_ModuleId = CInt(Reader.GetValue(Reader.GetOrdinal("ModuleId")))
      End If


      If Not Reader.IsDBNull(Reader.GetOrdinal("Menutype")) Then
        Me.m_Menutype = CStr(Reader.GetValue(Reader.GetOrdinal("Menutype")))
      End If
    Catch E As IndexOutOfRangeException
      ' The reader is closed on both failure paths, so callers must not read from it after an
      ' exception.
      Reader.Close()
      ' Only the message text of the caught exception is carried into the new
      ' ApplicationException, which also names the table from Me.Table.
      Throw New System.ApplicationException("The Field " & E.Message & " does not exist in table " & Me.Table)
    Catch E As Exception
      Reader.Close()
      ' Exceptions other than IndexOutOfRangeException, such as InvalidCastException from the Icon
      ' read or OverflowException from CByte, are thrown again as the same object after the reader
      ' is closed.
      Throw E
    End Try

  End Sub

End Class
