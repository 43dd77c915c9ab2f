' An abstract record wrapper for one row of the ThemeSetting4Forms table, holding two integer IDs
' and fourteen colour strings in private backing fields. Values reach those fields by one of two
' routes. SetFieldValuesToFieldMembers copies columns straight from an IDataReader. Each property
' setter stores the value and also records it in DirtyFields and AssignmentParams under keys built
' from the column name. Every getter and setter first checks IsAffected and ExpressionParams, so
' the state kept in those members decides whether a property can be used at all. The constructors
' pass the connection, transaction, condition and lock flag to the base class and then name the
' table.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.ui

Imports Fennoren
Imports Fennoren.DObjects

''' <summary>
''' MustInherit, so only a derived class can be created, and it must reach one of the Protected
''' constructors below. Serializable applies to the instance fields, so the sixteen backing values
''' below travel with a serialized instance.
''' </summary>
<Serializable()> Public MustInherit Class GenericThemeSetting4Form
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing value for ThemeID. It stays 0 until either the reader loader or the setter writes
    ''' it, and a NULL column leaves it unchanged.
    ''' </summary>
    Dim m_ThemeID As Integer
    ''' <summary>
    ''' Every property in this class follows the same pattern. The getter returns the backing field.
    ''' The setter refuses values for a column already present in ExpressionParams, then updates the
    ''' field, DirtyFields and AssignmentParams together so the three stay in step.
    ''' </summary>
    Public Property ThemeID() As Integer
        Get
            ' When IsAffected is True, reading throws NoCurrentThemeSetting4FormException instead
            ' of returning a possibly stale backing value. The setter applies the same guard.
            If Not IsAffected Then
                Return m_ThemeID
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A column whose "@param_" key already sits in ExpressionParams cannot also take a
                ' plain value. The setter throws ExpressionFoundException naming the column, and
                ' it leaves the field and both collections untouched.
                If ExpressionParams.ContainsKey("@param_ThemeID") Then
                    Throw New ExpressionFoundException("ThemeID")
                Else
                    m_ThemeID = Value
                    ' DirtyFields uses the column name as both key and value. Setting the same
                    ' property twice writes to the same key again and does not add a second entry.
                    DirtyFields.Item("ThemeID") = "ThemeID"
                    ' Example: ThemeID = 7 leaves m_ThemeID at 7, DirtyFields("ThemeID") at
                    ' "ThemeID" and AssignmentParams("@param_ThemeID") at 7. The parameter key is
                    ' "@param_" followed by the column name, matching the key tested in
                    ' ExpressionParams.
                    AssignmentParams.Item("@param_ThemeID") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer backing value like m_ThemeID. It is 0 on a new instance and keeps its prior value
    ''' when the MenuGroupID column is NULL.
    ''' </summary>
    Dim m_MenuGroupID As Integer
    Public Property MenuGroupID() As Integer
        Get
            If Not IsAffected Then
                Return m_MenuGroupID
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuGroupID") Then
                    Throw New ExpressionFoundException("MenuGroupID")
                Else
                    m_MenuGroupID = Value
                    DirtyFields.Item("MenuGroupID") = "MenuGroupID"
                    AssignmentParams.Item("@param_MenuGroupID") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' String backing fields start as Nothing. A NULL column in the reader leaves them Nothing, so
    ''' callers can see Nothing rather than an empty string.
    ''' </summary>
    Dim m_BackColor As String
    Public Property BackColor() As String
        Get
            If Not IsAffected Then
                Return m_BackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BackColor") Then
                    Throw New ExpressionFoundException("BackColor")
                Else
                    m_BackColor = Value
                    DirtyFields.Item("BackColor") = "BackColor"
                    AssignmentParams.Item("@param_BackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each colour has a separate Default counterpart with its own field, dirty key and parameter
    ''' key. Setting one of the pair never changes the other.
    ''' </summary>
    Dim m_DefaultBackColor As String
    Public Property DefaultBackColor() As String
        Get
            If Not IsAffected Then
                Return m_DefaultBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultBackColor") Then
                    Throw New ExpressionFoundException("DefaultBackColor")
                Else
                    m_DefaultBackColor = Value
                    DirtyFields.Item("DefaultBackColor") = "DefaultBackColor"
                    AssignmentParams.Item("@param_DefaultBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    Dim m_FixedLabelBackColor As String
    Public Property FixedLabelBackColor() As String
        Get
            If Not IsAffected Then
                Return m_FixedLabelBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FixedLabelBackColor") Then
                    Throw New ExpressionFoundException("FixedLabelBackColor")
                Else
                    m_FixedLabelBackColor = Value
                    DirtyFields.Item("FixedLabelBackColor") = "FixedLabelBackColor"
                    AssignmentParams.Item("@param_FixedLabelBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    Dim m_DefaultFixedLabelBackColor As String
    Public Property DefaultFixedLabelBackColor() As String
        Get
            If Not IsAffected Then
                Return m_DefaultFixedLabelBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultFixedLabelBackColor") Then
                    Throw New ExpressionFoundException("DefaultFixedLabelBackColor")
                Else
                    m_DefaultFixedLabelBackColor = Value
                    DirtyFields.Item("DefaultFixedLabelBackColor") = "DefaultFixedLabelBackColor"
                    AssignmentParams.Item("@param_DefaultFixedLabelBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    Dim m_FixedLabelForeColor As String
    Public Property FixedLabelForeColor() As String
        Get
            If Not IsAffected Then
                Return m_FixedLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FixedLabelForeColor") Then
                    Throw New ExpressionFoundException("FixedLabelForeColor")
                Else
                    m_FixedLabelForeColor = Value
                    DirtyFields.Item("FixedLabelForeColor") = "FixedLabelForeColor"
                    AssignmentParams.Item("@param_FixedLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    Dim m_DefaultFixedLabelForeColor As String
    Public Property DefaultFixedLabelForeColor() As String
        Get
            If Not IsAffected Then
                Return m_DefaultFixedLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultFixedLabelForeColor") Then
                    Throw New ExpressionFoundException("DefaultFixedLabelForeColor")
                Else
                    m_DefaultFixedLabelForeColor = Value
                    DirtyFields.Item("DefaultFixedLabelForeColor") = "DefaultFixedLabelForeColor"
                    AssignmentParams.Item("@param_DefaultFixedLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    Dim m_DynamicLabeBacklColor As String
    Public Property DynamicLabeBacklColor() As String
        Get
            If Not IsAffected Then
                Return m_DynamicLabeBacklColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DynamicLabeBacklColor") Then
                    Throw New ExpressionFoundException("DynamicLabeBacklColor")
                Else
                    m_DynamicLabeBacklColor = Value
                    DirtyFields.Item("DynamicLabeBacklColor") = "DynamicLabeBacklColor"
                    AssignmentParams.Item("@param_DynamicLabeBacklColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    Dim m_DefaultDynamicLabelBackColor As String
    Public Property DefaultDynamicLabelBackColor() As String
        Get
            If Not IsAffected Then
                Return m_DefaultDynamicLabelBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultDynamicLabelBackColor") Then
                    Throw New ExpressionFoundException("DefaultDynamicLabelBackColor")
                Else
                    m_DefaultDynamicLabelBackColor = Value
                    DirtyFields.Item("DefaultDynamicLabelBackColor") = "DefaultDynamicLabelBackColor"
                    AssignmentParams.Item("@param_DefaultDynamicLabelBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    Dim m_DynamicLabelForeColor As String
    Public Property DynamicLabelForeColor() As String
        Get
            If Not IsAffected Then
                Return m_DynamicLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DynamicLabelForeColor") Then
                    Throw New ExpressionFoundException("DynamicLabelForeColor")
                Else
                    m_DynamicLabelForeColor = Value
                    DirtyFields.Item("DynamicLabelForeColor") = "DynamicLabelForeColor"
                    AssignmentParams.Item("@param_DynamicLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    Dim m_DefaultDynamicLabelForeColor As String
    Public Property DefaultDynamicLabelForeColor() As String
        Get
            If Not IsAffected Then
                Return m_DefaultDynamicLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultDynamicLabelForeColor") Then
                    Throw New ExpressionFoundException("DefaultDynamicLabelForeColor")
                Else
                    m_DefaultDynamicLabelForeColor = Value
                    DirtyFields.Item("DefaultDynamicLabelForeColor") = "DefaultDynamicLabelForeColor"
                    AssignmentParams.Item("@param_DefaultDynamicLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The header colours follow the same pattern, each with its own guard, expression check and
    ''' pair of collection entries.
    ''' </summary>
    Dim m_HeaderLabelBackColor As String
    Public Property HeaderLabelBackColor() As String
        Get
            If Not IsAffected Then
                Return m_HeaderLabelBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderLabelBackColor") Then
                    Throw New ExpressionFoundException("HeaderLabelBackColor")
                Else
                    m_HeaderLabelBackColor = Value
                    DirtyFields.Item("HeaderLabelBackColor") = "HeaderLabelBackColor"
                    AssignmentParams.Item("@param_HeaderLabelBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    Dim m_DefaultHeaderLabelBackColor As String
    Public Property DefaultHeaderLabelBackColor() As String
        Get
            If Not IsAffected Then
                Return m_DefaultHeaderLabelBackColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultHeaderLabelBackColor") Then
                    Throw New ExpressionFoundException("DefaultHeaderLabelBackColor")
                Else
                    m_DefaultHeaderLabelBackColor = Value
                    DirtyFields.Item("DefaultHeaderLabelBackColor") = "DefaultHeaderLabelBackColor"
                    AssignmentParams.Item("@param_DefaultHeaderLabelBackColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    Dim m_HeaderLabelForeColor As String
    Public Property HeaderLabelForeColor() As String
        Get
            If Not IsAffected Then
                Return m_HeaderLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderLabelForeColor") Then
                    Throw New ExpressionFoundException("HeaderLabelForeColor")
                Else
                    m_HeaderLabelForeColor = Value
                    DirtyFields.Item("HeaderLabelForeColor") = "HeaderLabelForeColor"
                    AssignmentParams.Item("@param_HeaderLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Last of the sixteen properties. Any new column needs a property in this form, plus a
    ''' matching block in SetFieldValuesToFieldMembers.
    ''' </summary>
    Dim m_DefaultHeaderLabelForeColor As String
    Public Property DefaultHeaderLabelForeColor() As String
        Get
            If Not IsAffected Then
                Return m_DefaultHeaderLabelForeColor
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultHeaderLabelForeColor") Then
                    Throw New ExpressionFoundException("DefaultHeaderLabelForeColor")
                Else
                    m_DefaultHeaderLabelForeColor = Value
                    DirtyFields.Item("DefaultHeaderLabelForeColor") = "DefaultHeaderLabelForeColor"
                    AssignmentParams.Item("@param_DefaultHeaderLabelForeColor") = Value
                End If
            Else
                Throw New NoCurrentThemeSetting4FormException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Takes only a connection and an optional transaction, passes them to the base constructor and
    ''' names the table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns. Work done inside the base constructor
        ' therefore runs before Table holds "ThemeSetting4Forms"; later members, such as the error
        ' message in the loader, see the value.
        Table = "ThemeSetting4Forms"
    End Sub

    ''' <summary>
    ''' Passes Condition and IsLockRequired through to the base constructor along with the
    ''' connection and transaction. IsLockRequired defaults to False when omitted.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Same table name as the other constructor, again set after the base constructor has
        ' finished.
        Table = "ThemeSetting4Forms"
    End Sub


    ''' <summary>
    ''' Copies the current reader row into the backing fields directly, bypassing the setters.
    ''' Loaded values are therefore not added to DirtyFields or AssignmentParams, and the IsAffected
    ''' and ExpressionParams checks are skipped. The reader must already be positioned on a row.
    ''' Being Protected Overridable, it can be replaced by a derived type.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try

            ' GetOrdinal is called twice per column, once for the NULL test and once for the read.
            ' A missing column throws IndexOutOfRangeException at the first call, before any value
            ' is read for that column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ThemeID")) Then
                ' GetValue returns Object, and the assignment converts it implicitly to Integer. A
                ' value that cannot convert throws and ends up in the general Catch below.
                m_ThemeID = Reader.GetValue(Reader.GetOrdinal("ThemeID"))
            End If


            ' Columns are read in a fixed order, and a failure stops the sequence. If a later
            ' column is missing, fields loaded before it already hold the new row's values while
            ' the rest keep their old ones.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuGroupID")) Then
                m_MenuGroupID = Reader.GetValue(Reader.GetOrdinal("MenuGroupID"))
            End If


            ' String columns are copied as returned. An empty string in the database stays empty,
            ' and only a NULL keeps the previous value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BackColor")) Then
                m_BackColor = Reader.GetValue(Reader.GetOrdinal("BackColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultBackColor")) Then
                m_DefaultBackColor = Reader.GetValue(Reader.GetOrdinal("DefaultBackColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("FixedLabelBackColor")) Then
                m_FixedLabelBackColor = Reader.GetValue(Reader.GetOrdinal("FixedLabelBackColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultFixedLabelBackColor")) Then
                m_DefaultFixedLabelBackColor = Reader.GetValue(Reader.GetOrdinal("DefaultFixedLabelBackColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("FixedLabelForeColor")) Then
                m_FixedLabelForeColor = Reader.GetValue(Reader.GetOrdinal("FixedLabelForeColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultFixedLabelForeColor")) Then
                m_DefaultFixedLabelForeColor = Reader.GetValue(Reader.GetOrdinal("DefaultFixedLabelForeColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicLabeBacklColor")) Then
                m_DynamicLabeBacklColor = Reader.GetValue(Reader.GetOrdinal("DynamicLabeBacklColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultDynamicLabelBackColor")) Then
                m_DefaultDynamicLabelBackColor = Reader.GetValue(Reader.GetOrdinal("DefaultDynamicLabelBackColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicLabelForeColor")) Then
                m_DynamicLabelForeColor = Reader.GetValue(Reader.GetOrdinal("DynamicLabelForeColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultDynamicLabelForeColor")) Then
                m_DefaultDynamicLabelForeColor = Reader.GetValue(Reader.GetOrdinal("DefaultDynamicLabelForeColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderLabelBackColor")) Then
                m_HeaderLabelBackColor = Reader.GetValue(Reader.GetOrdinal("HeaderLabelBackColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultHeaderLabelBackColor")) Then
                m_DefaultHeaderLabelBackColor = Reader.GetValue(Reader.GetOrdinal("DefaultHeaderLabelBackColor"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderLabelForeColor")) Then
                m_HeaderLabelForeColor = Reader.GetValue(Reader.GetOrdinal("HeaderLabelForeColor"))
            End If


            ' Final column. After this block every non-NULL column has been copied, and the reader
            ' is left open for the caller.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultHeaderLabelForeColor")) Then
                m_DefaultHeaderLabelForeColor = Reader.GetValue(Reader.GetOrdinal("DefaultHeaderLabelForeColor"))
            End If

        Catch ex As IndexOutOfRangeException
            ' On either failure path the reader is closed before the exception leaves, so the
            ' caller gets back a closed reader. On success it stays open.
            Reader.Close()
            ' The IndexOutOfRangeException from GetOrdinal is turned into an ApplicationException.
            ' Its message is inserted where the field name goes, followed by the current Table
            ' value.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            Reader.Close()
            ' Any other exception, including a failed conversion from GetValue, is rethrown
            ' unchanged after the reader is closed.
            Throw ex
        End Try
    End Sub

End Class
