' Maps one row of the ThemeSetting4Controls table onto typed fields and tracks changes to them for
' the GenericWrapper base class. On load, SetFieldValuesToFieldMembers copies columns from an
' IDataReader into the private fields by column name and skips NULLs. On assignment, each property
' setter first refuses the value if an expression is already registered for that parameter. It
' then stores the value, records the field name in DirtyFields and puts the value in
' AssignmentParams under "@param_" plus the field name. The inherited IsAffected flag guards every
' getter and setter. The inherited collections and the Table name set by the constructors are the
' state this class shares with its base.
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' Marks the type for runtime serialization. The fields this class adds are only Integer, Double
''' and String values, so whether an instance serializes otherwise depends on what GenericWrapper
''' holds.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericThemeSetting4Control
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' The backing fields hold the last loaded or assigned column values. They start at 0 or
    ''' Nothing until SetFieldValuesToFieldMembers or a property setter writes them.
    ''' </summary>
    Private m_ThemeID As Integer
    Private m_MenuGroupID As Integer
    ''' <summary>
    ''' ControlType and ControlName are free text. No setter or loader line checks their length,
    ''' content or emptiness.
    ''' </summary>
    Private m_ControlType As String
    Private m_ControlName As String
    ''' <summary>
    ''' Each colour comes as a pair: a current value and a Default value. The two are separate
    ''' columns, dirty keys and parameters, and nothing in this class copies one into the other.
    ''' </summary>
    Private m_BackColor1 As String
    Private m_DefaultBackColor1 As String
    Private m_BackColor2 As String
    Private m_DefaultBackColor2 As String
    Private m_ForeColor As String
    Private m_DefaultForeColor As String
    Private m_Style As String
    ''' <summary>
    ''' Height and width are the only Double fields. The loader converts their column values with
    ''' CType, so a numeric column of another type is converted to Double on load.
    ''' </summary>
    Private m_Height As Double
    Private m_width As Double
    Private m_FixedColumnColor As String
    Private m_DefaultFixedColumnColor As String
    Private m_DynamicColumnColor As String
    Private m_DefaultDynamicColumnColor As String
    Private m_AutoSuggestBackColor As String
    Private m_DefaultAutoSuggestBackColor As String
    Private m_AutoSuggestForeColor As String
    Private m_DefaultAutoSuggestForeColor As String

    ''' <summary>
    ''' The getter returns the cached value only while IsAffected is False. Once IsAffected is True,
    ''' every getter and setter in this class throws NoCurrentThemeSetting4ControlException instead,
    ''' so callers must not read or write properties in that state.
    ''' </summary>
    Public Property ThemeID() As Integer
        Get
            If Not IsAffected Then
                Return (m_ThemeID)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Order matters here. The expression check runs before anything is stored, so a
            ' rejected assignment leaves m_ThemeID, DirtyFields and AssignmentParams exactly as
            ' they were.
            If Not IsAffected Then
                ' A field can carry a plain value or an expression entry under the same
                ' "@param_ThemeID" key, but not both. Assigning a plain value after an expression
                ' was registered throws ExpressionFoundException with the property name "ThemeID".
                If ExpressionParams.ContainsKey("@param_ThemeID") Then
                    Throw New ExpressionFoundException("ThemeID")
                End If
                m_ThemeID = Value
                ' The field name is both the key and the value. Setting ThemeID a second time
                ' writes to the same "ThemeID" key again rather than using a new one.
                DirtyFields("ThemeID") = "ThemeID"
                ' The value is stored under the "@param_" prefixed key. For example, setting
                ' ThemeID to 7 and then to 9 leaves 9 in m_ThemeID and writes 9 to
                ' "@param_ThemeID" last.
                AssignmentParams("@param_ThemeID") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Public Property MenuGroupID() As Integer
        Get
            If Not IsAffected Then
                Return (m_MenuGroupID)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuGroupID") Then
                    Throw New ExpressionFoundException("MenuGroupID")
                End If
                m_MenuGroupID = Value
                DirtyFields("MenuGroupID") = "MenuGroupID"
                AssignmentParams("@param_MenuGroupID") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for a String field. Nothing and empty text are accepted and stored unchanged,
    ''' because the setter only checks IsAffected and the expression key.
    ''' </summary>
    Public Property ControlType() As String
        Get
            If Not IsAffected Then
                Return (m_ControlType)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ControlType") Then
                    Throw New ExpressionFoundException("ControlType")
                End If
                m_ControlType = Value
                DirtyFields("ControlType") = "ControlType"
                AssignmentParams("@param_ControlType") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Public Property ControlName() As String
        Get
            If Not IsAffected Then
                Return (m_ControlName)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ControlName") Then
                    Throw New ExpressionFoundException("ControlName")
                End If
                m_ControlName = Value
                DirtyFields("ControlName") = "ControlName"
                AssignmentParams("@param_ControlName") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The colour text is stored and tracked exactly as given. No setter here parses or validates
    ''' colour strings.
    ''' </summary>
    Public Property BackColor1() As String
        Get
            If Not IsAffected Then
                Return (m_BackColor1)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BackColor1") Then
                    Throw New ExpressionFoundException("BackColor1")
                End If
                m_BackColor1 = Value
                DirtyFields("BackColor1") = "BackColor1"
                AssignmentParams("@param_BackColor1") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning BackColor1 does not touch DefaultBackColor1, and the reverse is also true. Each
    ''' marks only its own dirty key.
    ''' </summary>
    Public Property DefaultBackColor1() As String
        Get
            If Not IsAffected Then
                Return (m_DefaultBackColor1)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultBackColor1") Then
                    Throw New ExpressionFoundException("DefaultBackColor1")
                End If
                m_DefaultBackColor1 = Value
                DirtyFields("DefaultBackColor1") = "DefaultBackColor1"
                AssignmentParams("@param_DefaultBackColor1") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second background colour, following the same guard, expression check and tracking as
    ''' BackColor1, keyed "BackColor2".
    ''' </summary>
    Public Property BackColor2() As String
        Get
            If Not IsAffected Then
                Return (m_BackColor2)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BackColor2") Then
                    Throw New ExpressionFoundException("BackColor2")
                End If
                m_BackColor2 = Value
                DirtyFields("BackColor2") = "BackColor2"
                AssignmentParams("@param_BackColor2") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Public Property DefaultBackColor2() As String
        Get
            If Not IsAffected Then
                Return (m_DefaultBackColor2)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultBackColor2") Then
                    Throw New ExpressionFoundException("DefaultBackColor2")
                End If
                m_DefaultBackColor2 = Value
                DirtyFields("DefaultBackColor2") = "DefaultBackColor2"
                AssignmentParams("@param_DefaultBackColor2") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreground colour text. A value rejected by the expression check raises
    ''' ExpressionFoundException("ForeColor") before m_ForeColor changes.
    ''' </summary>
    Public Property ForeColor() As String
        Get
            If Not IsAffected Then
                Return (m_ForeColor)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ForeColor") Then
                    Throw New ExpressionFoundException("ForeColor")
                End If
                m_ForeColor = Value
                DirtyFields("ForeColor") = "ForeColor"
                AssignmentParams("@param_ForeColor") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default counterpart of ForeColor. It is kept independent of ForeColor in both the field and
    ''' the tracking collections.
    ''' </summary>
    Public Property DefaultForeColor() As String
        Get
            If Not IsAffected Then
                Return (m_DefaultForeColor)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultForeColor") Then
                    Throw New ExpressionFoundException("DefaultForeColor")
                End If
                m_DefaultForeColor = Value
                DirtyFields("DefaultForeColor") = "DefaultForeColor"
                AssignmentParams("@param_DefaultForeColor") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Style is plain text with no allowed-value list enforced in this class.
    ''' </summary>
    Public Property Style() As String
        Get
            If Not IsAffected Then
                Return (m_Style)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Style") Then
                    Throw New ExpressionFoundException("Style")
                End If
                m_Style = Value
                DirtyFields("Style") = "Style"
                AssignmentParams("@param_Style") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Double property, so the setter stores a numeric value in AssignmentParams, not a string.
    ''' No range check is made, so zero or negative heights pass through.
    ''' </summary>
    Public Property Height() As Double
        Get
            If Not IsAffected Then
                Return (m_Height)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As Double)
            ' The guard order is the same as for the string properties: IsAffected first, then the
            ' expression key, then the store.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Height") Then
                    Throw New ExpressionFoundException("Height")
                End If
                m_Height = Value
                DirtyFields("Height") = "Height"
                AssignmentParams("@param_Height") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Public Property width() As Double
        Get
            If Not IsAffected Then
                Return (m_width)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As Double)
            ' No range check is made on the assigned width either. Any Double, including 0, is
            ' stored and tracked.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_width") Then
                    Throw New ExpressionFoundException("width")
                End If
                m_width = Value
                DirtyFields("width") = "width"
                AssignmentParams("@param_width") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Colour text for fixed columns. It follows the same tracking as the other colours, keyed
    ''' "FixedColumnColor".
    ''' </summary>
    Public Property FixedColumnColor() As String
        Get
            If Not IsAffected Then
                Return (m_FixedColumnColor)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FixedColumnColor") Then
                    Throw New ExpressionFoundException("FixedColumnColor")
                End If
                m_FixedColumnColor = Value
                DirtyFields("FixedColumnColor") = "FixedColumnColor"
                AssignmentParams("@param_FixedColumnColor") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Public Property DefaultFixedColumnColor() As String
        Get
            If Not IsAffected Then
                Return (m_DefaultFixedColumnColor)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultFixedColumnColor") Then
                    Throw New ExpressionFoundException("DefaultFixedColumnColor")
                End If
                m_DefaultFixedColumnColor = Value
                DirtyFields("DefaultFixedColumnColor") = "DefaultFixedColumnColor"
                AssignmentParams("@param_DefaultFixedColumnColor") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Public Property DynamicColumnColor() As String
        Get
            If Not IsAffected Then
                Return (m_DynamicColumnColor)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DynamicColumnColor") Then
                    Throw New ExpressionFoundException("DynamicColumnColor")
                End If
                m_DynamicColumnColor = Value
                DirtyFields("DynamicColumnColor") = "DynamicColumnColor"
                AssignmentParams("@param_DynamicColumnColor") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default counterpart of DynamicColumnColor. Setting it does not change DynamicColumnColor.
    ''' </summary>
    Public Property DefaultDynamicColumnColor() As String
        Get
            If Not IsAffected Then
                Return (m_DefaultDynamicColumnColor)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultDynamicColumnColor") Then
                    Throw New ExpressionFoundException("DefaultDynamicColumnColor")
                End If
                m_DefaultDynamicColumnColor = Value
                DirtyFields("DefaultDynamicColumnColor") = "DefaultDynamicColumnColor"
                AssignmentParams("@param_DefaultDynamicColumnColor") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Background colour text for the auto-suggest setting, tracked under "AutoSuggestBackColor".
    ''' </summary>
    Public Property AutoSuggestBackColor() As String
        Get
            If Not IsAffected Then
                Return (m_AutoSuggestBackColor)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutoSuggestBackColor") Then
                    Throw New ExpressionFoundException("AutoSuggestBackColor")
                End If
                m_AutoSuggestBackColor = Value
                DirtyFields("AutoSuggestBackColor") = "AutoSuggestBackColor"
                AssignmentParams("@param_AutoSuggestBackColor") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default counterpart of AutoSuggestBackColor, with its own dirty key and parameter.
    ''' </summary>
    Public Property DefaultAutoSuggestBackColor() As String
        Get
            If Not IsAffected Then
                Return (m_DefaultAutoSuggestBackColor)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultAutoSuggestBackColor") Then
                    Throw New ExpressionFoundException("DefaultAutoSuggestBackColor")
                End If
                m_DefaultAutoSuggestBackColor = Value
                DirtyFields("DefaultAutoSuggestBackColor") = "DefaultAutoSuggestBackColor"
                AssignmentParams("@param_DefaultAutoSuggestBackColor") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Public Property AutoSuggestForeColor() As String
        Get
            If Not IsAffected Then
                Return (m_AutoSuggestForeColor)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutoSuggestForeColor") Then
                    Throw New ExpressionFoundException("AutoSuggestForeColor")
                End If
                m_AutoSuggestForeColor = Value
                DirtyFields("AutoSuggestForeColor") = "AutoSuggestForeColor"
                AssignmentParams("@param_AutoSuggestForeColor") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default counterpart of AutoSuggestForeColor. It is the last of the guarded properties and
    ''' repeats the same pattern.
    ''' </summary>
    Public Property DefaultAutoSuggestForeColor() As String
        Get
            If Not IsAffected Then
                Return (m_DefaultAutoSuggestForeColor)
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultAutoSuggestForeColor") Then
                    Throw New ExpressionFoundException("DefaultAutoSuggestForeColor")
                End If
                m_DefaultAutoSuggestForeColor = Value
                DirtyFields("DefaultAutoSuggestForeColor") = "DefaultAutoSuggestForeColor"
                AssignmentParams("@param_DefaultAutoSuggestForeColor") = Value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This constructor is Protected because the class is MustInherit, so only subclasses call it.
    ''' The connection and optional transaction go to the base first, and then Table is set to the
    ''' name that the loader's missing-column message also uses.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ThemeSetting4Controls"
    End Sub

    ''' <summary>
    ''' Passes the condition text, connection, transaction and lock flag through to GenericWrapper
    ''' unchanged. When omitted, Transaction defaults to Nothing and IsLockRequired to False. Table
    ''' is assigned only after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ThemeSetting4Controls"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the backing fields by column name. The fields are
    ''' written directly, not through the properties, so loading skips the IsAffected guard and the
    ''' expression check and leaves DirtyFields and AssignmentParams untouched. The reader must
    ''' already be on a row, and Overridable lets a subclass extend the mapping.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped, so its field keeps what it held before. On a new instance
            ' that is 0 for numbers and Nothing for strings; if the same instance is loaded again,
            ' it is the previous row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ThemeID")) Then m_ThemeID = CType(Reader.GetValue(Reader.GetOrdinal("ThemeID")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuGroupID")) Then m_MenuGroupID = CType(Reader.GetValue(Reader.GetOrdinal("MenuGroupID")), Integer)
            ' String columns are converted with CType. A non-string column of another type is
            ' converted to its text, while a value that cannot convert raises an exception that
            ' the general handler below receives.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ControlType")) Then m_ControlType = CType(Reader.GetValue(Reader.GetOrdinal("ControlType")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ControlName")) Then m_ControlName = CType(Reader.GetValue(Reader.GetOrdinal("ControlName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BackColor1")) Then m_BackColor1 = CType(Reader.GetValue(Reader.GetOrdinal("BackColor1")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultBackColor1")) Then m_DefaultBackColor1 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultBackColor1")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BackColor2")) Then m_BackColor2 = CType(Reader.GetValue(Reader.GetOrdinal("BackColor2")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultBackColor2")) Then m_DefaultBackColor2 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultBackColor2")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ForeColor")) Then m_ForeColor = CType(Reader.GetValue(Reader.GetOrdinal("ForeColor")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultForeColor")) Then m_DefaultForeColor = CType(Reader.GetValue(Reader.GetOrdinal("DefaultForeColor")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Style")) Then m_Style = CType(Reader.GetValue(Reader.GetOrdinal("Style")), String)
            ' The boxed Height value is converted to Double. A value that cannot convert raises
            ' InvalidCastException, which falls to the general handler below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Height")) Then m_Height = CType(Reader.GetValue(Reader.GetOrdinal("Height")), Double)
            ' The column is read as "width", which must match the reader's column name. Otherwise
            ' GetOrdinal throws and the first handler below reports the missing field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("width")) Then m_width = CType(Reader.GetValue(Reader.GetOrdinal("width")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FixedColumnColor")) Then m_FixedColumnColor = CType(Reader.GetValue(Reader.GetOrdinal("FixedColumnColor")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultFixedColumnColor")) Then m_DefaultFixedColumnColor = CType(Reader.GetValue(Reader.GetOrdinal("DefaultFixedColumnColor")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicColumnColor")) Then m_DynamicColumnColor = CType(Reader.GetValue(Reader.GetOrdinal("DynamicColumnColor")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultDynamicColumnColor")) Then m_DefaultDynamicColumnColor = CType(Reader.GetValue(Reader.GetOrdinal("DefaultDynamicColumnColor")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoSuggestBackColor")) Then m_AutoSuggestBackColor = CType(Reader.GetValue(Reader.GetOrdinal("AutoSuggestBackColor")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultAutoSuggestBackColor")) Then m_DefaultAutoSuggestBackColor = CType(Reader.GetValue(Reader.GetOrdinal("DefaultAutoSuggestBackColor")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoSuggestForeColor")) Then m_AutoSuggestForeColor = CType(Reader.GetValue(Reader.GetOrdinal("AutoSuggestForeColor")), String)
            ' This is the last column read. An exception on any earlier column stops the sequence,
            ' so fields after the failing column keep their previous values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultAutoSuggestForeColor")) Then m_DefaultAutoSuggestForeColor = CType(Reader.GetValue(Reader.GetOrdinal("DefaultAutoSuggestForeColor")), String)
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before rethrowing on both failure paths, so a caller that
            ' catches the error is left holding a closed reader. On success the reader stays open,
            ' and closing it is up to the caller.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
