<Serializable()> _
Public MustInherit Class GenericThemeMaster
    Inherits GenericWrapper

    ''' <summary>
    ''' ThemeID is an Integer and LastModifiedDate a Date, so before any load or assignment they
    ''' read as 0 and as the Date default (midnight, 1 January of year 1) rather than Nothing.
    ''' </summary>
    Dim m_ThemeID As Integer
    Dim m_ThemeDescription As String
    ''' <summary>
    ''' The Strings here and below start as Nothing, and Nothing is what a getter returns when no
    ''' value has been loaded or assigned.
    ''' </summary>
    Dim m_LastModifiedUser As String
    Dim m_LastModifiedDate As Date
    Dim m_MenuBackColor1 As String
    Dim m_MenuBackColor2 As String
    Dim m_DefaultMenuBackColor1 As String
    Dim m_DefaultMenuBackColor2 As String
    Dim m_MenuForeColor1 As String
    Dim m_MenuForeColor2 As String
    Dim m_DefaultMenuForeColor1 As String
    Dim m_DefaultMenuForeColor2 As String
    Dim m_SelectedMenuBackColor1 As String
    Dim m_SelectedMenuBackColor2 As String
    Dim m_DefaultSelectedMenuBackColor1 As String
    Dim m_DefaultSelectedMenuBackColor2 As String
    Dim m_SelectedMenuForeColor1 As String
    Dim m_SelectedMenuForeColor2 As String
    Dim m_DefaultSelectedMenuForeColor1 As String
    Dim m_DefaultSelectedMenuForeColor2 As String
    Dim m_MenuSeparatorColor1 As String
    Dim m_MenuSeparatorColor2 As String
    Dim m_DefaultMenuSeparatorColor1 As String
    Dim m_DefaultMenuSeparatorColor2 As String
    Public Property ThemeID() As Integer
        Get
            ' Reading while IsAffected is True throws NoCurrentThemeMasterException instead of
            ' returning the member, so callers must check IsAffected first or handle the
            ' exception.
            If Not IsAffected Then
                Return m_ThemeID
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            'check for previous Expression
            If Not IsAffected Then
                ' The expression check runs before anything is stored, so when it throws,
                ' m_ThemeID, DirtyFields and AssignmentParams are all left exactly as they were.
                If ExpressionParams.ContainsKey("@param_ThemeID") Then
                    Throw New ExpressionFoundException("ThemeID")
                Else
                    ' No range or uniqueness check is made on the ID; any Integer, including 0 or
                    ' a negative number, is stored and recorded.
                    m_ThemeID = Value
                    DirtyFields("ThemeID") = "ThemeID"
                    ' The value is recorded under the same @param_ThemeID name that the check
                    ' above looks up in ExpressionParams, so each column uses one parameter name
                    ' across both collections.
                    AssignmentParams("@param_ThemeID") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property ThemeDescription() As String
        Get
            ' Same guard as ThemeID: the description is only returned while IsAffected is False.
            If Not IsAffected Then
                Return m_ThemeDescription
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ThemeDescription") Then
                    Throw New ExpressionFoundException("ThemeDescription")
                Else
                    ' For example, with IsAffected False and no @param_ThemeDescription
                    ' expression, assigning "Dark" sets m_ThemeDescription to "Dark",
                    ' DirtyFields("ThemeDescription") to "ThemeDescription" and
                    ' AssignmentParams("@param_ThemeDescription") to "Dark".
                    m_ThemeDescription = Value
                    DirtyFields("ThemeDescription") = "ThemeDescription"
                    ' Assigning again replaces the earlier value under the same key, so after two
                    ' assignments only the second value is held for this column.
                    AssignmentParams("@param_ThemeDescription") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property LastModifiedUser() As String
        Get
            If Not IsAffected Then
                Return m_LastModifiedUser
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                ' A value is refused here only when an expression is already registered; the
                ' setter never checks whether a value was assigned earlier.
                If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw New ExpressionFoundException("LastModifiedUser")
                Else
                    ' The setter does not compare the old and new values, so assigning the value
                    ' the member already holds still adds the DirtyFields entry and the parameter.
                    m_LastModifiedUser = Value
                    DirtyFields("LastModifiedUser") = "LastModifiedUser"
                    AssignmentParams("@param_LastModifiedUser") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property LastModifiedDate() As Date
        Get
            ' Date is a value type, so this getter never returns Nothing; with no load or
            ' assignment it returns the Date default.
            If Not IsAffected Then
                Return m_LastModifiedDate
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw New ExpressionFoundException("LastModifiedDate")
                Else
                    ' The Date is stored as given, time part included; the setter neither rounds
                    ' it nor checks its range.
                    m_LastModifiedDate = Value
                    DirtyFields("LastModifiedDate") = "LastModifiedDate"
                    ' AssignmentParams receives the same Date value that the getter will return
                    ' afterwards.
                    AssignmentParams("@param_LastModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property MenuBackColor1() As String
        Get
            ' The colour getters apply the same IsAffected guard as the other properties; the
            ' colour strings get no special treatment on read.
            If Not IsAffected Then
                Return m_MenuBackColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                ' No format check is made on colour strings; any String, Nothing included, passes
                ' this point and is stored as is.
                If ExpressionParams.ContainsKey("@param_MenuBackColor1") Then
                    ' The exception is built with the property name, not the @param_ key that was
                    ' found.
                    Throw New ExpressionFoundException("MenuBackColor1")
                Else
                    m_MenuBackColor1 = Value
                    DirtyFields("MenuBackColor1") = "MenuBackColor1"
                    AssignmentParams("@param_MenuBackColor1") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property MenuBackColor2() As String
        Get
            If Not IsAffected Then
                ' Independent of MenuBackColor1: reading or assigning one has no effect on the
                ' other's member, dirty entry or parameter.
                Return m_MenuBackColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuBackColor2") Then
                    Throw New ExpressionFoundException("MenuBackColor2")
                Else
                    m_MenuBackColor2 = Value
                    DirtyFields("MenuBackColor2") = "MenuBackColor2"
                    AssignmentParams("@param_MenuBackColor2") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property DefaultMenuBackColor1() As String
        Get
            If Not IsAffected Then
                ' The class never copies between a Default property and its plain counterpart in
                ' either direction; any such copy must be made by the caller through both setters.
                Return m_DefaultMenuBackColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuBackColor1") Then
                    Throw New ExpressionFoundException("DefaultMenuBackColor1")
                Else
                    ' A successful assignment here is what the getter returns until a later load
                    ' overwrites the member from a non-NULL column.
                    m_DefaultMenuBackColor1 = Value
                    DirtyFields("DefaultMenuBackColor1") = "DefaultMenuBackColor1"
                    AssignmentParams("@param_DefaultMenuBackColor1") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property DefaultMenuBackColor2() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuBackColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuBackColor2") Then
                    Throw New ExpressionFoundException("DefaultMenuBackColor2")
                Else
                    ' If a later load overwrites this member, the DirtyFields entry and
                    ' AssignmentParams value from this assignment stay behind, so the member and
                    ' the recorded parameter can then differ.
                    m_DefaultMenuBackColor2 = Value
                    DirtyFields("DefaultMenuBackColor2") = "DefaultMenuBackColor2"
                    AssignmentParams("@param_DefaultMenuBackColor2") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property MenuForeColor1() As String
        Get
            If Not IsAffected Then
                ' As with every getter, the member is returned only after the IsAffected check,
                ' never before it.
                Return m_MenuForeColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                ' An expression registered for MenuForeColor1 blocks only this property;
                ' MenuForeColor2 and the Default fore colours can still be assigned.
                If ExpressionParams.ContainsKey("@param_MenuForeColor1") Then
                    Throw New ExpressionFoundException("MenuForeColor1")
                Else
                    m_MenuForeColor1 = Value
                    DirtyFields("MenuForeColor1") = "MenuForeColor1"
                    AssignmentParams("@param_MenuForeColor1") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property MenuForeColor2() As String
        Get
            If Not IsAffected Then
                Return m_MenuForeColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuForeColor2") Then
                    Throw New ExpressionFoundException("MenuForeColor2")
                Else
                    ' Member, DirtyFields and AssignmentParams are written in that order; the
                    ' member already holds the new value if a later step throws.
                    m_MenuForeColor2 = Value
                    DirtyFields("MenuForeColor2") = "MenuForeColor2"
                    AssignmentParams("@param_MenuForeColor2") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property DefaultMenuForeColor1() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuForeColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuForeColor1") Then
                    Throw New ExpressionFoundException("DefaultMenuForeColor1")
                Else
                    ' The same three-step record as the other setters; nothing else in the class
                    ' reads DirtyFields or AssignmentParams.
                    m_DefaultMenuForeColor1 = Value
                    DirtyFields("DefaultMenuForeColor1") = "DefaultMenuForeColor1"
                    AssignmentParams("@param_DefaultMenuForeColor1") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property DefaultMenuForeColor2() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuForeColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuForeColor2") Then
                    Throw New ExpressionFoundException("DefaultMenuForeColor2")
                Else
                    ' Setting this property does not clear or alter any ExpressionParams entry; it
                    ' only records a plain value.
                    m_DefaultMenuForeColor2 = Value
                    DirtyFields("DefaultMenuForeColor2") = "DefaultMenuForeColor2"
                    AssignmentParams("@param_DefaultMenuForeColor2") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property SelectedMenuBackColor1() As String
        Get
            If Not IsAffected Then
                ' Returns the member loaded or assigned most recently, whichever came last.
                Return m_SelectedMenuBackColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SelectedMenuBackColor1") Then
                    Throw New ExpressionFoundException("SelectedMenuBackColor1")
                Else
                    ' For example, assigning "Red" twice leaves m_SelectedMenuBackColor1 as "Red",
                    ' one DirtyFields key "SelectedMenuBackColor1" and
                    ' AssignmentParams("@param_SelectedMenuBackColor1") as "Red".
                    m_SelectedMenuBackColor1 = Value
                    DirtyFields("SelectedMenuBackColor1") = "SelectedMenuBackColor1"
                    AssignmentParams("@param_SelectedMenuBackColor1") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property SelectedMenuBackColor2() As String
        Get
            If Not IsAffected Then
                Return m_SelectedMenuBackColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SelectedMenuBackColor2") Then
                    Throw New ExpressionFoundException("SelectedMenuBackColor2")
                Else
                    ' The numbered pair is never checked for consistency; SelectedMenuBackColor2
                    ' can be assigned without SelectedMenuBackColor1 and the reverse.
                    m_SelectedMenuBackColor2 = Value
                    DirtyFields("SelectedMenuBackColor2") = "SelectedMenuBackColor2"
                    AssignmentParams("@param_SelectedMenuBackColor2") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property DefaultSelectedMenuBackColor1() As String
        Get
            If Not IsAffected Then
                Return m_DefaultSelectedMenuBackColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultSelectedMenuBackColor1") Then
                    Throw New ExpressionFoundException("DefaultSelectedMenuBackColor1")
                Else
                    ' Assigning Nothing is accepted and recorded, which differs from a NULL column
                    ' during loading, which leaves the member unchanged.
                    m_DefaultSelectedMenuBackColor1 = Value
                    DirtyFields("DefaultSelectedMenuBackColor1") = "DefaultSelectedMenuBackColor1"
                    AssignmentParams("@param_DefaultSelectedMenuBackColor1") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property DefaultSelectedMenuBackColor2() As String
        Get
            If Not IsAffected Then
                Return m_DefaultSelectedMenuBackColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultSelectedMenuBackColor2") Then
                    Throw New ExpressionFoundException("DefaultSelectedMenuBackColor2")
                Else
                    ' Like every setter in this class, this throws NoCurrentThemeMasterException
                    ' while IsAffected is True and records nothing.
                    m_DefaultSelectedMenuBackColor2 = Value
                    DirtyFields("DefaultSelectedMenuBackColor2") = "DefaultSelectedMenuBackColor2"
                    AssignmentParams("@param_DefaultSelectedMenuBackColor2") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property SelectedMenuForeColor1() As String
        Get
            If Not IsAffected Then
                Return m_SelectedMenuForeColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SelectedMenuForeColor1") Then
                    Throw New ExpressionFoundException("SelectedMenuForeColor1")
                Else
                    ' The DirtyFields key is the bare property name while the AssignmentParams key
                    ' carries the @param_ prefix; both must be kept in step if a column is
                    ' renamed.
                    m_SelectedMenuForeColor1 = Value
                    DirtyFields("SelectedMenuForeColor1") = "SelectedMenuForeColor1"
                    AssignmentParams("@param_SelectedMenuForeColor1") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property SelectedMenuForeColor2() As String
        Get
            If Not IsAffected Then
                Return m_SelectedMenuForeColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SelectedMenuForeColor2") Then
                    Throw New ExpressionFoundException("SelectedMenuForeColor2")
                Else
                    ' Renaming the column requires changing the member, both collection keys, the
                    ' ExpressionParams check and the loader line together, since each spells the
                    ' name separately.
                    m_SelectedMenuForeColor2 = Value
                    DirtyFields("SelectedMenuForeColor2") = "SelectedMenuForeColor2"
                    AssignmentParams("@param_SelectedMenuForeColor2") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property DefaultSelectedMenuForeColor1() As String
        Get
            If Not IsAffected Then
                Return m_DefaultSelectedMenuForeColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultSelectedMenuForeColor1") Then
                    Throw New ExpressionFoundException("DefaultSelectedMenuForeColor1")
                Else
                    ' The exception names DefaultSelectedMenuForeColor1 so the caller can tell
                    ' which of the similarly named colour properties was blocked.
                    m_DefaultSelectedMenuForeColor1 = Value
                    DirtyFields("DefaultSelectedMenuForeColor1") = "DefaultSelectedMenuForeColor1"
                    AssignmentParams("@param_DefaultSelectedMenuForeColor1") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property DefaultSelectedMenuForeColor2() As String
        Get
            If Not IsAffected Then
                Return m_DefaultSelectedMenuForeColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultSelectedMenuForeColor2") Then
                    Throw New ExpressionFoundException("DefaultSelectedMenuForeColor2")
                Else
                    ' Same setter contract as above: the check is made first, then the member,
                    ' DirtyFields and AssignmentParams are updated.
                    m_DefaultSelectedMenuForeColor2 = Value
                    DirtyFields("DefaultSelectedMenuForeColor2") = "DefaultSelectedMenuForeColor2"
                    AssignmentParams("@param_DefaultSelectedMenuForeColor2") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property MenuSeparatorColor1() As String
        Get
            If Not IsAffected Then
                Return m_MenuSeparatorColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuSeparatorColor1") Then
                    Throw New ExpressionFoundException("MenuSeparatorColor1")
                Else
                    ' Separator colours follow the same pair and Default pattern as the menu
                    ' colours, with no link between them in this class.
                    m_MenuSeparatorColor1 = Value
                    DirtyFields("MenuSeparatorColor1") = "MenuSeparatorColor1"
                    AssignmentParams("@param_MenuSeparatorColor1") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property MenuSeparatorColor2() As String
        Get
            If Not IsAffected Then
                Return m_MenuSeparatorColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuSeparatorColor2") Then
                    Throw New ExpressionFoundException("MenuSeparatorColor2")
                Else
                    ' A later assignment to MenuSeparatorColor1 leaves this member and its
                    ' recorded parameter untouched.
                    m_MenuSeparatorColor2 = Value
                    DirtyFields("MenuSeparatorColor2") = "MenuSeparatorColor2"
                    AssignmentParams("@param_MenuSeparatorColor2") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property DefaultMenuSeparatorColor1() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuSeparatorColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuSeparatorColor1") Then
                    Throw New ExpressionFoundException("DefaultMenuSeparatorColor1")
                Else
                    ' This setter is only reached from client code; the loader assigns
                    ' m_DefaultMenuSeparatorColor1 directly.
                    m_DefaultMenuSeparatorColor1 = Value
                    DirtyFields("DefaultMenuSeparatorColor1") = "DefaultMenuSeparatorColor1"
                    AssignmentParams("@param_DefaultMenuSeparatorColor1") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
    Public Property DefaultMenuSeparatorColor2() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuSeparatorColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuSeparatorColor2") Then
                    Throw New ExpressionFoundException("DefaultMenuSeparatorColor2")
                Else
                    ' Last of the twenty colour setters; all of them record into the same
                    ' inherited DirtyFields and AssignmentParams collections.
                    m_DefaultMenuSeparatorColor2 = Value
                    DirtyFields("DefaultMenuSeparatorColor2") = "DefaultMenuSeparatorColor2"
                    AssignmentParams("@param_DefaultMenuSeparatorColor2") = Value
                End If
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Protected, so only derived classes can build an instance; Transaction defaults to Nothing
    ''' when omitted, and no condition is passed to the base.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ThemesMaster"
    End Sub
    ''' <summary>
    ''' Unlike GenericTerminal, this overload lets callers choose IsLockRequired, defaulting to
    ''' False, and passes Condition, Connection, Transaction and the flag straight to the base
    ''' constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Table is assigned only once the base constructor has returned, and both overloads set
        ' the same "ThemesMaster" name.
        Table = "ThemesMaster"
    End Sub

    ''' <summary>
    ''' Expects Reader to be positioned on a row; each of the 24 columns is found by name with
    ''' GetOrdinal, which throws when a column is absent, so the result set must contain all 24, in
    ''' any order.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Each line looks up its own ordinal, so a failure partway leaves earlier members
            ' updated and later ones as they were.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ThemeID")) Then m_ThemeID = Reader.GetValue(Reader.GetOrdinal("ThemeID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ThemeDescription")) Then m_ThemeDescription = Reader.GetValue(Reader.GetOrdinal("ThemeDescription"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
            ' The date column value is converted implicitly to Date; a NULL leaves
            ' m_LastModifiedDate unchanged, which on a fresh object is the Date default.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then m_LastModifiedDate = Reader.GetValue(Reader.GetOrdinal("LastModifiedDate"))
            ' A NULL colour column leaves the member unchanged instead of setting it to Nothing,
            ' so reusing one object for a second row can carry a colour over from the first.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuBackColor1")) Then m_MenuBackColor1 = Reader.GetValue(Reader.GetOrdinal("MenuBackColor1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuBackColor2")) Then m_MenuBackColor2 = Reader.GetValue(Reader.GetOrdinal("MenuBackColor2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuBackColor1")) Then m_DefaultMenuBackColor1 = Reader.GetValue(Reader.GetOrdinal("DefaultMenuBackColor1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuBackColor2")) Then m_DefaultMenuBackColor2 = Reader.GetValue(Reader.GetOrdinal("DefaultMenuBackColor2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuForeColor1")) Then m_MenuForeColor1 = Reader.GetValue(Reader.GetOrdinal("MenuForeColor1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuForeColor2")) Then m_MenuForeColor2 = Reader.GetValue(Reader.GetOrdinal("MenuForeColor2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuForeColor1")) Then m_DefaultMenuForeColor1 = Reader.GetValue(Reader.GetOrdinal("DefaultMenuForeColor1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuForeColor2")) Then m_DefaultMenuForeColor2 = Reader.GetValue(Reader.GetOrdinal("DefaultMenuForeColor2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectedMenuBackColor1")) Then m_SelectedMenuBackColor1 = Reader.GetValue(Reader.GetOrdinal("SelectedMenuBackColor1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectedMenuBackColor2")) Then m_SelectedMenuBackColor2 = Reader.GetValue(Reader.GetOrdinal("SelectedMenuBackColor2"))
            ' The Default columns are read independently of their plain counterparts; a NULL here
            ' does not fall back to SelectedMenuBackColor1.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSelectedMenuBackColor1")) Then m_DefaultSelectedMenuBackColor1 = Reader.GetValue(Reader.GetOrdinal("DefaultSelectedMenuBackColor1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSelectedMenuBackColor2")) Then m_DefaultSelectedMenuBackColor2 = Reader.GetValue(Reader.GetOrdinal("DefaultSelectedMenuBackColor2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectedMenuForeColor1")) Then m_SelectedMenuForeColor1 = Reader.GetValue(Reader.GetOrdinal("SelectedMenuForeColor1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectedMenuForeColor2")) Then m_SelectedMenuForeColor2 = Reader.GetValue(Reader.GetOrdinal("SelectedMenuForeColor2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSelectedMenuForeColor1")) Then m_DefaultSelectedMenuForeColor1 = Reader.GetValue(Reader.GetOrdinal("DefaultSelectedMenuForeColor1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSelectedMenuForeColor2")) Then m_DefaultSelectedMenuForeColor2 = Reader.GetValue(Reader.GetOrdinal("DefaultSelectedMenuForeColor2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuSeparatorColor1")) Then m_MenuSeparatorColor1 = Reader.GetValue(Reader.GetOrdinal("MenuSeparatorColor1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuSeparatorColor2")) Then m_MenuSeparatorColor2 = Reader.GetValue(Reader.GetOrdinal("MenuSeparatorColor2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuSeparatorColor1")) Then m_DefaultMenuSeparatorColor1 = Reader.GetValue(Reader.GetOrdinal("DefaultMenuSeparatorColor1"))
            ' The loader writes members directly instead of through the setters, so it ignores
            ' IsAffected and ExpressionParams and records nothing in DirtyFields or
            ' AssignmentParams.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuSeparatorColor2")) Then m_DefaultMenuSeparatorColor2 = Reader.GetValue(Reader.GetOrdinal("DefaultMenuSeparatorColor2"))
        Catch Ex As Exception
            ' Any failure, such as a missing column or a value that will not convert, propagates
            ' to the caller with the members assigned before it still holding their new values.
            Throw Ex
        End Try
    End Sub
End Class
