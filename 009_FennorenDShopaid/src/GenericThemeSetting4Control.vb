' Provides an abstract row object for the "ThemeSetting4Controls" table, with one typed property
' per column, built on the inherited GenericWrapper state. Each property setter keeps three things
' in step: a private backing field, a DirtyFields entry keyed by the bare column name, and an
' AssignmentParams entry keyed "@param_" plus that name. A setter refuses the write with
' ExpressionFoundException if ExpressionParams already holds that key.
' SetFieldValuesToFieldMembers fills the backing fields straight from an IDataReader row without
' touching those collections. Every getter and setter works only while IsAffected is False, and
' throws NoCurrentThemeSetting4ControlException otherwise.
Option Explicit On 


Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' The class is MustInherit and both constructors are Protected, so an instance exists only through
''' a derived class. Serializable lets the private backing fields below be serialized with the
''' object.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericThemeSetting4Control
    Inherits GenericWrapper

    ''' <summary>
    ''' Hands the connection to GenericWrapper, with the transaction left as Nothing when the caller
    ''' omits it. Table is assigned only after the base constructor returns, so it holds
    ''' "ThemeSetting4Controls" only from this point on.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ThemeSetting4Controls"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired (False by default) are forwarded to the base
    ''' constructor unchanged. As in the other constructor, Table is set after that call.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ThemeSetting4Controls"
    End Sub

    ''' <summary>
    ''' Stays 0 on a new instance until the property setter or a reader row with a non-NULL ThemeID
    ''' writes it.
    ''' </summary>
    Private m_ThemeID As Integer

    ''' <summary>
    ''' The getter and setter share one gate. When IsAffected is True, neither a read nor a write is
    ''' allowed and both throw NoCurrentThemeSetting4ControlException. The other properties in this
    ''' class repeat this gate and the same setter steps, changing only the column name and type.
    ''' </summary>
    Public Property ThemeID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ThemeID
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' This check runs before any state changes. If "@param_ThemeID" is already in
                ' ExpressionParams, the exception leaves m_ThemeID, DirtyFields and
                ' AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_" & "ThemeID") Then Throw New ExpressionFoundException("ThemeID")
                m_ThemeID = value
                ' The setter does not compare old and new values. Setting ThemeID to 5 when it
                ' already holds 5 still records it under "ThemeID" here and under "@param_ThemeID"
                ' below. Both writes go through the indexer by key, so repeated sets reuse the
                ' same key.
                DirtyFields("ThemeID") = "ThemeID"
                AssignmentParams("@param_" & "ThemeID") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_MenuGroupID As Integer

    ''' <summary>
    ''' Follows the ThemeID pattern: the IsAffected gate, then the ExpressionParams check, then the
    ''' field, DirtyFields and AssignmentParams updates in that order.
    ''' </summary>
    Public Property MenuGroupID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_MenuGroupID
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "MenuGroupID") Then Throw New ExpressionFoundException("MenuGroupID")
                m_MenuGroupID = value
                DirtyFields("MenuGroupID") = "MenuGroupID"
                AssignmentParams("@param_" & "MenuGroupID") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds Nothing until set or loaded. A NULL ControlType column leaves it Nothing, because the
    ''' loader skips NULL values.
    ''' </summary>
    Private m_ControlType As String

    Public Property ControlType() As String
        Get
            If Not Me.IsAffected Then
                Return m_ControlType
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ControlType") Then Throw New ExpressionFoundException("ControlType")
                m_ControlType = value
                DirtyFields("ControlType") = "ControlType"
                ' The value goes into AssignmentParams exactly as given. A Nothing or empty string
                ' gets no check or conversion here.
                AssignmentParams("@param_" & "ControlType") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_ControlName As String

    Public Property ControlName() As String
        Get
            If Not Me.IsAffected Then
                Return m_ControlName
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ControlName") Then Throw New ExpressionFoundException("ControlName")
                m_ControlName = value
                DirtyFields("ControlName") = "ControlName"
                AssignmentParams("@param_" & "ControlName") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the other color members, the value is kept as a plain string, and no color format is
    ''' checked anywhere in this class.
    ''' </summary>
    Private m_BackColor1 As String

    Public Property BackColor1() As String
        Get
            If Not Me.IsAffected Then
                Return m_BackColor1
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "BackColor1") Then Throw New ExpressionFoundException("BackColor1")
                m_BackColor1 = value
                DirtyFields("BackColor1") = "BackColor1"
                AssignmentParams("@param_" & "BackColor1") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_DefaultBackColor1 As String

    Public Property DefaultBackColor1() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultBackColor1
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "DefaultBackColor1") Then Throw New ExpressionFoundException("DefaultBackColor1")
                m_DefaultBackColor1 = value
                DirtyFields("DefaultBackColor1") = "DefaultBackColor1"
                AssignmentParams("@param_" & "DefaultBackColor1") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second back color column, handled separately from BackColor1 and from DefaultBackColor2.
    ''' </summary>
    Private m_BackColor2 As String

    Public Property BackColor2() As String
        Get
            If Not Me.IsAffected Then
                Return m_BackColor2
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "BackColor2") Then Throw New ExpressionFoundException("BackColor2")
                m_BackColor2 = value
                DirtyFields("BackColor2") = "BackColor2"
                AssignmentParams("@param_" & "BackColor2") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_DefaultBackColor2 As String

    Public Property DefaultBackColor2() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultBackColor2
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "DefaultBackColor2") Then Throw New ExpressionFoundException("DefaultBackColor2")
                m_DefaultBackColor2 = value
                DirtyFields("DefaultBackColor2") = "DefaultBackColor2"
                AssignmentParams("@param_" & "DefaultBackColor2") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting ForeColor records only "ForeColor" as dirty. DefaultForeColor stays out of
    ''' DirtyFields unless it is set itself.
    ''' </summary>
    Private m_ForeColor As String

    Public Property ForeColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_ForeColor
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ForeColor") Then Throw New ExpressionFoundException("ForeColor")
                m_ForeColor = value
                DirtyFields("ForeColor") = "ForeColor"
                AssignmentParams("@param_" & "ForeColor") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_DefaultForeColor As String

    Public Property DefaultForeColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultForeColor
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "DefaultForeColor") Then Throw New ExpressionFoundException("DefaultForeColor")
                m_DefaultForeColor = value
                DirtyFields("DefaultForeColor") = "DefaultForeColor"
                AssignmentParams("@param_" & "DefaultForeColor") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Style is stored as a free string. Nothing here parses or validates it.
    ''' </summary>
    Private m_Style As String

    Public Property Style() As String
        Get
            If Not Me.IsAffected Then
                Return m_Style
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Style") Then Throw New ExpressionFoundException("Style")
                m_Style = value
                DirtyFields("Style") = "Style"
                AssignmentParams("@param_" & "Style") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds 0.0 until set or loaded. A NULL Height column leaves it at that default on a new
    ''' instance.
    ''' </summary>
    Private m_Height As Double

    Public Property Height() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Height
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Height") Then Throw New ExpressionFoundException("Height")
                m_Height = value
                DirtyFields("Height") = "Height"
                AssignmentParams("@param_" & "Height") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column is spelled in lowercase "width", and that same spelling is used for the property,
    ''' both dictionary keys and the reader lookup. Renaming one place alone would split them apart.
    ''' </summary>
    Private m_width As Double

    Public Property width() As Double
        Get
            If Not Me.IsAffected Then
                Return m_width
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                ' Because the key is "@param_width", a differently cased entry such as
                ' "@param_Width" in ExpressionParams would only match if that collection compares
                ' keys without regard to case.
                If ExpressionParams.ContainsKey("@param_" & "width") Then Throw New ExpressionFoundException("width")
                m_width = value
                DirtyFields("width") = "width"
                AssignmentParams("@param_" & "width") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed column and dynamic column colors, and their defaults, are four separate string
    ''' columns, each with its own dirty entry.
    ''' </summary>
    Private m_FixedColumnColor As String

    Public Property FixedColumnColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_FixedColumnColor
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "FixedColumnColor") Then Throw New ExpressionFoundException("FixedColumnColor")
                m_FixedColumnColor = value
                DirtyFields("FixedColumnColor") = "FixedColumnColor"
                AssignmentParams("@param_" & "FixedColumnColor") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_DefaultFixedColumnColor As String

    Public Property DefaultFixedColumnColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultFixedColumnColor
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "DefaultFixedColumnColor") Then Throw New ExpressionFoundException("DefaultFixedColumnColor")
                m_DefaultFixedColumnColor = value
                DirtyFields("DefaultFixedColumnColor") = "DefaultFixedColumnColor"
                AssignmentParams("@param_" & "DefaultFixedColumnColor") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_DynamicColumnColor As String

    Public Property DynamicColumnColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DynamicColumnColor
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "DynamicColumnColor") Then Throw New ExpressionFoundException("DynamicColumnColor")
                m_DynamicColumnColor = value
                DirtyFields("DynamicColumnColor") = "DynamicColumnColor"
                AssignmentParams("@param_" & "DynamicColumnColor") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_DefaultDynamicColumnColor As String

    Public Property DefaultDynamicColumnColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultDynamicColumnColor
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "DefaultDynamicColumnColor") Then Throw New ExpressionFoundException("DefaultDynamicColumnColor")
                m_DefaultDynamicColumnColor = value
                DirtyFields("DefaultDynamicColumnColor") = "DefaultDynamicColumnColor"
                AssignmentParams("@param_" & "DefaultDynamicColumnColor") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Auto-suggest back color, paired with DefaultAutoSuggestBackColor in the same way as the
    ''' other color and default pairs.
    ''' </summary>
    Private m_AutoSuggestBackColor As String

    Public Property AutoSuggestBackColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_AutoSuggestBackColor
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "AutoSuggestBackColor") Then Throw New ExpressionFoundException("AutoSuggestBackColor")
                m_AutoSuggestBackColor = value
                DirtyFields("AutoSuggestBackColor") = "AutoSuggestBackColor"
                AssignmentParams("@param_" & "AutoSuggestBackColor") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_DefaultAutoSuggestBackColor As String

    Public Property DefaultAutoSuggestBackColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultAutoSuggestBackColor
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "DefaultAutoSuggestBackColor") Then Throw New ExpressionFoundException("DefaultAutoSuggestBackColor")
                m_DefaultAutoSuggestBackColor = value
                DirtyFields("DefaultAutoSuggestBackColor") = "DefaultAutoSuggestBackColor"
                AssignmentParams("@param_" & "DefaultAutoSuggestBackColor") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_AutoSuggestForeColor As String

    Public Property AutoSuggestForeColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_AutoSuggestForeColor
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "AutoSuggestForeColor") Then Throw New ExpressionFoundException("AutoSuggestForeColor")
                m_AutoSuggestForeColor = value
                DirtyFields("AutoSuggestForeColor") = "AutoSuggestForeColor"
                AssignmentParams("@param_" & "AutoSuggestForeColor") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    Private m_DefaultAutoSuggestForeColor As String

    ''' <summary>
    ''' Last column property. It closes the set of columns that SetFieldValuesToFieldMembers reads,
    ''' in the same order they are declared.
    ''' </summary>
    Public Property DefaultAutoSuggestForeColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultAutoSuggestForeColor
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "DefaultAutoSuggestForeColor") Then Throw New ExpressionFoundException("DefaultAutoSuggestForeColor")
                m_DefaultAutoSuggestForeColor = value
                DirtyFields("DefaultAutoSuggestForeColor") = "DefaultAutoSuggestForeColor"
                AssignmentParams("@param_" & "DefaultAutoSuggestForeColor") = value
            Else
                Throw New NoCurrentThemeSetting4ControlException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the current row of Reader into the backing fields. It writes the m_ fields directly
    ''' and does not go through the setters, so loading never checks IsAffected or ExpressionParams
    ''' and never adds to DirtyFields or AssignmentParams. It is Overridable, so a derived class may
    ''' replace or extend the loading. The reader must already be positioned on a row that has every
    ''' column named here.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is first checked for NULL. A NULL value skips the assignment and keeps
            ' whatever the field held before, so reusing an instance for a second row can carry a
            ' value over from the first row wherever the second row has NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ThemeID")) Then
                m_ThemeID = CType(Reader.GetValue(Reader.GetOrdinal("ThemeID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuGroupID")) Then
                m_MenuGroupID = CType(Reader.GetValue(Reader.GetOrdinal("MenuGroupID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ControlType")) Then
                ' CType to String converts the non-NULL value read from the column. A value that
                ' cannot be converted raises an exception, which goes to the Catch below.
                m_ControlType = CType(Reader.GetValue(Reader.GetOrdinal("ControlType")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ControlName")) Then
                m_ControlName = CType(Reader.GetValue(Reader.GetOrdinal("ControlName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BackColor1")) Then
                m_BackColor1 = CType(Reader.GetValue(Reader.GetOrdinal("BackColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultBackColor1")) Then
                m_DefaultBackColor1 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultBackColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BackColor2")) Then
                m_BackColor2 = CType(Reader.GetValue(Reader.GetOrdinal("BackColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultBackColor2")) Then
                m_DefaultBackColor2 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultBackColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ForeColor")) Then
                m_ForeColor = CType(Reader.GetValue(Reader.GetOrdinal("ForeColor")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultForeColor")) Then
                m_DefaultForeColor = CType(Reader.GetValue(Reader.GetOrdinal("DefaultForeColor")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Style")) Then
                m_Style = CType(Reader.GetValue(Reader.GetOrdinal("Style")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Height")) Then
                ' CType converts a numeric database value to Double. For example, an integer 30
                ' read from Height becomes 30.0. A non-numeric value throws instead.
                m_Height = CType(Reader.GetValue(Reader.GetOrdinal("Height")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("width")) Then
                ' Same NULL skip and Double conversion as Height, using the lowercase "width"
                ' column name.
                m_width = CType(Reader.GetValue(Reader.GetOrdinal("width")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FixedColumnColor")) Then
                m_FixedColumnColor = CType(Reader.GetValue(Reader.GetOrdinal("FixedColumnColor")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultFixedColumnColor")) Then
                m_DefaultFixedColumnColor = CType(Reader.GetValue(Reader.GetOrdinal("DefaultFixedColumnColor")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicColumnColor")) Then
                m_DynamicColumnColor = CType(Reader.GetValue(Reader.GetOrdinal("DynamicColumnColor")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultDynamicColumnColor")) Then
                m_DefaultDynamicColumnColor = CType(Reader.GetValue(Reader.GetOrdinal("DefaultDynamicColumnColor")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoSuggestBackColor")) Then
                m_AutoSuggestBackColor = CType(Reader.GetValue(Reader.GetOrdinal("AutoSuggestBackColor")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultAutoSuggestBackColor")) Then
                m_DefaultAutoSuggestBackColor = CType(Reader.GetValue(Reader.GetOrdinal("DefaultAutoSuggestBackColor")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoSuggestForeColor")) Then
                m_AutoSuggestForeColor = CType(Reader.GetValue(Reader.GetOrdinal("AutoSuggestForeColor")), String)
            End If
            ' Last column read. Fields are assigned in declaration order, so a failure partway
            ' through leaves the earlier fields already updated and the later ones unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultAutoSuggestForeColor")) Then
                m_DefaultAutoSuggestForeColor = CType(Reader.GetValue(Reader.GetOrdinal("DefaultAutoSuggestForeColor")), String)
            End If
        Catch exp As Exception
            ' Any exception, such as GetOrdinal not finding a column or a failed conversion, is
            ' thrown on to the caller. No field is rolled back.
            Throw exp
        End Try
    End Sub

End Class
