<Serializable()> Public MustInherit Class GenericThemeSetting4Form
	Inherits GenericWrapper
#Region " Member Variables "
    ''' <summary>
    ''' Integer key values start at 0 on a new instance and stay there until a non-NULL column is
    ''' loaded or a setter runs.
    ''' </summary>
    Private m_ThemeID As Integer
    Private m_MenuGroupID As Integer
    ''' <summary>
    ''' Color strings are kept exactly as stored, with no parsing or validation. Each value and its
    ''' Default partner are loaded and set independently, and no code here substitutes one for the
    ''' other when either is Nothing.
    ''' </summary>
    Private m_BackColor As String
    Private m_DefaultBackColor As String
    Private m_FixedLabelBackColor As String
    Private m_DefaultFixedLabelBackColor As String
    Private m_FixedLabelForeColor As String
    Private m_DefaultFixedLabelForeColor As String
    Private m_DynamicLabeBacklColor As String
    Private m_DefaultDynamicLabelBackColor As String
    Private m_DynamicLabelForeColor As String
    Private m_DefaultDynamicLabelForeColor As String
    Private m_HeaderLabelBackColor As String
    Private m_DefaultHeaderLabelBackColor As String
    Private m_HeaderLabelForeColor As String
    Private m_DefaultHeaderLabelForeColor As String
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Builds an instance without a row condition. Table is assigned only after MyBase.New returns,
    ''' because Visual Basic requires the base call to come first.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ThemeSetting4Forms"
    End Sub

    ''' <summary>
    ''' Passes Condition, Transaction and IsLockRequired straight to the base constructor, which
    ''' decides what is selected or locked. Table is then set to the same name as in the other
    ''' constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ThemeSetting4Forms"
    End Sub

    ''' <summary>
    ''' Copies the current row of Reader into the fields, so the reader must already be positioned
    ''' on a row. Each column is found by name, so column order in the query does not matter, but
    ''' every one of the sixteen names must exist. If one is missing, GetOrdinal fails partway, and
    ''' fields read before it keep their new values. A NULL column leaves its field unchanged rather
    ''' than clearing it. For example, if BackColor held a value from an earlier load and the new
    ''' row has NULL there, the earlier value remains.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ThemeID")) Then
                ' CInt converts whatever numeric type the provider returns, such as a 16- or
                ' 64-bit integer, into Integer. A 64-bit value above Integer.MaxValue makes CInt
                ' throw an OverflowException.
                m_ThemeID = CInt(Reader.GetValue(Reader.GetOrdinal("ThemeID")))	
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuGroupID")) Then
                m_MenuGroupID = CInt(Reader.GetValue(Reader.GetOrdinal("MenuGroupID")))	
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BackColor")) Then
                ' CStr turns the column value into a String; a text column comes through as its
                ' stored text.
                m_BackColor = CStr(Reader.GetValue(Reader.GetOrdinal("BackColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultBackColor")) Then
                m_DefaultBackColor = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultBackColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("FixedLabelBackColor")) Then
                ' Like every color column, this one is skipped when NULL, so a partially filled
                ' row updates only the non-NULL colors.
                m_FixedLabelBackColor = CStr(Reader.GetValue(Reader.GetOrdinal("FixedLabelBackColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultFixedLabelBackColor")) Then
                m_DefaultFixedLabelBackColor = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultFixedLabelBackColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("FixedLabelForeColor")) Then
                m_FixedLabelForeColor = CStr(Reader.GetValue(Reader.GetOrdinal("FixedLabelForeColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultFixedLabelForeColor")) Then
                m_DefaultFixedLabelForeColor = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultFixedLabelForeColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicLabeBacklColor")) Then
                ' The lookup uses the DynamicLabeBacklColor spelling, so the query must return a
                ' column with exactly that name.
                m_DynamicLabeBacklColor = CStr(Reader.GetValue(Reader.GetOrdinal("DynamicLabeBacklColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultDynamicLabelBackColor")) Then
                m_DefaultDynamicLabelBackColor = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultDynamicLabelBackColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicLabelForeColor")) Then
                m_DynamicLabelForeColor = CStr(Reader.GetValue(Reader.GetOrdinal("DynamicLabelForeColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultDynamicLabelForeColor")) Then
                m_DefaultDynamicLabelForeColor = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultDynamicLabelForeColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderLabelBackColor")) Then
                m_HeaderLabelBackColor = CStr(Reader.GetValue(Reader.GetOrdinal("HeaderLabelBackColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultHeaderLabelBackColor")) Then
                m_DefaultHeaderLabelBackColor = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultHeaderLabelBackColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderLabelForeColor")) Then
                m_HeaderLabelForeColor = CStr(Reader.GetValue(Reader.GetOrdinal("HeaderLabelForeColor")))	
            End if

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultHeaderLabelForeColor")) Then
                ' This is the last lookup. A failure on it leaves every earlier field already
                ' overwritten from this row.
                m_DefaultHeaderLabelForeColor = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultHeaderLabelForeColor")))	
            End if

        Catch Ex As Exception
            ' Any failure during the copy, from GetOrdinal, a conversion or the reader itself,
            ' goes on to the caller with its original type.
            Throw Ex
        End Try
    End Sub
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every property follows one pattern. The getter returns the field only while IsAffected is
    ''' False and otherwise throws NoCurrentThemeSetting4FormException, so reading requires the same
    ''' state as writing.
    ''' </summary>
    Public Property ThemeID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ThemeID
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The checks run in a fixed order: IsAffected first, then ExpressionParams. An
            ' affected instance therefore reports NoCurrentThemeSetting4FormException even when an
            ' expression is also registered for the column.
            If Not Me.IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value. The setter throws ExpressionFoundException naming the column and
                ' leaves the field, DirtyFields and AssignmentParams unchanged.
                If ExpressionParams.ContainsKey("@param_ThemeID") Then
                    Throw New ExpressionFoundException("ThemeID")
                Else
                    ' The field, the dirty marker and the parameter are written together. A later
                    ' SetFieldValuesToFieldMembers call overwrites the field but not DirtyFields
                    ' or AssignmentParams, so the pending parameter can then differ from what the
                    ' getter returns.
                    m_ThemeID = Value

                    ' Both writes go through a keyed indexer, using the column name here and the
                    ' "@param_" name below, so setting the property again reuses the same keys.
                    DirtyFields("ThemeID") = "ThemeID"
                    ' The parameter key is "@param_" plus the column name, such as
                    ' "@param_ThemeID". The ExpressionParams check above uses the same string, so
                    ' the two must be renamed together.
                    AssignmentParams("@param_ThemeID") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
	End Property

    ''' <summary>
    ''' MenuGroupID is the second Integer column and uses the same guard, conflict check and dirty
    ''' tracking as ThemeID.
    ''' </summary>
    Public Property MenuGroupID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_MenuGroupID
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuGroupID") Then
                    Throw New ExpressionFoundException("MenuGroupID")
                Else
                    m_MenuGroupID = Value

                    DirtyFields("MenuGroupID") = "MenuGroupID"
                    ' 0 is stored like any other value, so setting MenuGroupID to 0 still marks
                    ' the column dirty.
                    AssignmentParams("@param_MenuGroupID") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
	End Property

    ''' <summary>
    ''' The String properties repeat the Integer pattern. The value is not checked, so Nothing or an
    ''' empty string is stored and marked dirty like any other value.
    ''' </summary>
    Public Property BackColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_BackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BackColor") Then
                    Throw New ExpressionFoundException("BackColor")
                Else
                    ' Assigning the value the field already holds still writes DirtyFields and
                    ' AssignmentParams, because the setter never compares it with the old value.
                    m_BackColor = Value

                    DirtyFields("BackColor") = "BackColor"
                    AssignmentParams("@param_BackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default colors are separate columns with their own parameters. Changing DefaultBackColor
    ''' does not alter BackColor, and changing BackColor does not alter DefaultBackColor.
    ''' </summary>
    Public Property DefaultBackColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultBackColor") Then
                    Throw New ExpressionFoundException("DefaultBackColor")
                Else
                    m_DefaultBackColor = Value

                    DirtyFields("DefaultBackColor") = "DefaultBackColor"
                    AssignmentParams("@param_DefaultBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fixed-label pair starts here. Its back and fore colors, and their Defaults, are four
    ''' distinct columns, each tracked on its own.
    ''' </summary>
    Public Property FixedLabelBackColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_FixedLabelBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FixedLabelBackColor") Then
                    Throw New ExpressionFoundException("FixedLabelBackColor")
                Else
                    m_FixedLabelBackColor = Value

                    DirtyFields("FixedLabelBackColor") = "FixedLabelBackColor"
                    AssignmentParams("@param_FixedLabelBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Its key and parameter name differ from FixedLabelBackColor only by the Default prefix, so
    ''' the two never share a DirtyFields entry.
    ''' </summary>
    Public Property DefaultFixedLabelBackColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultFixedLabelBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultFixedLabelBackColor") Then
                    Throw New ExpressionFoundException("DefaultFixedLabelBackColor")
                Else
                    m_DefaultFixedLabelBackColor = Value

                    DirtyFields("DefaultFixedLabelBackColor") = "DefaultFixedLabelBackColor"
                    AssignmentParams("@param_DefaultFixedLabelBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guard and tracking as the other colors. A conflict here throws ExpressionFoundException
    ''' carrying "FixedLabelForeColor".
    ''' </summary>
    Public Property FixedLabelForeColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_FixedLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FixedLabelForeColor") Then
                    Throw New ExpressionFoundException("FixedLabelForeColor")
                Else
                    m_FixedLabelForeColor = Value

                    DirtyFields("FixedLabelForeColor") = "FixedLabelForeColor"
                    AssignmentParams("@param_FixedLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Can be set while FixedLabelForeColor stays Nothing, because no pairing between the two is
    ''' enforced.
    ''' </summary>
    Public Property DefaultFixedLabelForeColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultFixedLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultFixedLabelForeColor") Then
                    Throw New ExpressionFoundException("DefaultFixedLabelForeColor")
                Else
                    m_DefaultFixedLabelForeColor = Value

                    DirtyFields("DefaultFixedLabelForeColor") = "DefaultFixedLabelForeColor"
                    AssignmentParams("@param_DefaultFixedLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DynamicLabeBacklColor spelling appears in the exception message, the DirtyFields key and
    ''' the parameter name, matching the field and the column.
    ''' </summary>
    Public Property DynamicLabeBacklColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DynamicLabeBacklColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' The conflict check looks for "@param_DynamicLabeBacklColor", so an expression
                ' registered under any other spelling would not block this setter.
                If ExpressionParams.ContainsKey("@param_DynamicLabeBacklColor") Then
                    Throw New ExpressionFoundException("DynamicLabeBacklColor")
                Else
                    m_DynamicLabeBacklColor = Value

                    DirtyFields("DynamicLabeBacklColor") = "DynamicLabeBacklColor"
                    AssignmentParams("@param_DynamicLabeBacklColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Default partner is spelled DynamicLabelBackColor, unlike its non-Default counterpart, so
    ''' the two keys are not a simple prefix apart.
    ''' </summary>
    Public Property DefaultDynamicLabelBackColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultDynamicLabelBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultDynamicLabelBackColor") Then
                    Throw New ExpressionFoundException("DefaultDynamicLabelBackColor")
                Else
                    m_DefaultDynamicLabelBackColor = Value

                    DirtyFields("DefaultDynamicLabelBackColor") = "DefaultDynamicLabelBackColor"
                    AssignmentParams("@param_DefaultDynamicLabelBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Dynamic-label fore colors follow the same guard, conflict check and dirty tracking as the
    ''' other colors.
    ''' </summary>
    Public Property DynamicLabelForeColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DynamicLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DynamicLabelForeColor") Then
                    Throw New ExpressionFoundException("DynamicLabelForeColor")
                Else
                    m_DynamicLabelForeColor = Value

                    DirtyFields("DynamicLabelForeColor") = "DynamicLabelForeColor"
                    AssignmentParams("@param_DynamicLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading this while IsAffected is True throws, even if a value was loaded earlier.
    ''' </summary>
    Public Property DefaultDynamicLabelForeColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultDynamicLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultDynamicLabelForeColor") Then
                    Throw New ExpressionFoundException("DefaultDynamicLabelForeColor")
                Else
                    m_DefaultDynamicLabelForeColor = Value

                    DirtyFields("DefaultDynamicLabelForeColor") = "DefaultDynamicLabelForeColor"
                    AssignmentParams("@param_DefaultDynamicLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The header-label pair works like the fixed and dynamic pairs, with its own four columns.
    ''' </summary>
    Public Property HeaderLabelBackColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_HeaderLabelBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderLabelBackColor") Then
                    Throw New ExpressionFoundException("HeaderLabelBackColor")
                Else
                    m_HeaderLabelBackColor = Value

                    DirtyFields("HeaderLabelBackColor") = "HeaderLabelBackColor"
                    AssignmentParams("@param_HeaderLabelBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this marks only DefaultHeaderLabelBackColor dirty; HeaderLabelBackColor keeps its
    ''' loaded or assigned value.
    ''' </summary>
    Public Property DefaultHeaderLabelBackColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultHeaderLabelBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultHeaderLabelBackColor") Then
                    Throw New ExpressionFoundException("DefaultHeaderLabelBackColor")
                Else
                    m_DefaultHeaderLabelBackColor = Value

                    DirtyFields("DefaultHeaderLabelBackColor") = "DefaultHeaderLabelBackColor"
                    AssignmentParams("@param_DefaultHeaderLabelBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' As with the other colors, a NULL column at load time leaves this field holding whatever it
    ''' had before.
    ''' </summary>
    Public Property HeaderLabelForeColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_HeaderLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderLabelForeColor") Then
                    Throw New ExpressionFoundException("HeaderLabelForeColor")
                Else
                    m_HeaderLabelForeColor = Value

                    DirtyFields("HeaderLabelForeColor") = "HeaderLabelForeColor"
                    AssignmentParams("@param_HeaderLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last of the fourteen color properties. Like the others, it can be read or set only while
    ''' IsAffected is False, and a registered expression blocks setting it.
    ''' </summary>
    Public Property DefaultHeaderLabelForeColor() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultHeaderLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultHeaderLabelForeColor") Then
                    Throw New ExpressionFoundException("DefaultHeaderLabelForeColor")
                Else
                    m_DefaultHeaderLabelForeColor = Value

                    DirtyFields("DefaultHeaderLabelForeColor") = "DefaultHeaderLabelForeColor"
                    AssignmentParams("@param_DefaultHeaderLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

#End Region

End Class
