' Loads and edits one row of the ThemesMaster table as a serializable abstract entity that holds a
' theme's description, audit fields and menu colour strings. Most of its data-access state comes
' from GenericWrapper: IsAffected, DirtyFields, AssignmentParams, ExpressionParams and Table.
' Every property getter returns its backing field, but throws NoCurrentThemeMasterException
' whenever IsAffected is True. Every setter makes the same check, rejects a column that already
' has an expression parameter, then stores the value, marks the column in DirtyFields and records
' it under "@param_<Column>" in AssignmentParams. The constructors hand the connection,
' transaction, condition and lock flag to the base, then set Table. SetFieldValuesToFieldMembers
' copies non-null reader columns straight into the fields without marking them dirty.
Imports Fennoren
Imports System.Data.SqlClient
Imports System.Data.OleDb
''' <summary>
''' Subclasses can only construct this type through the two Protected constructors, because it is
''' MustInherit. SetFieldValuesToFieldMembers is Overridable, so a subclass can read extra columns
''' after calling this version.
''' </summary>
<System.Serializable()> Public MustInherit Class GenericThemeMaster
    Inherits GenericWrapper

#Region "Member Fields..."
    ''' <summary>
    ''' If ThemeID is null in the row or never loaded, this keeps its previous value, which is 0 on
    ''' a fresh object.
    ''' </summary>
    Private m_ThemeID As Integer
    ''' <summary>
    ''' Written by the setter or by SetFieldValuesToFieldMembers; a null column leaves it Nothing on
    ''' a fresh object.
    ''' </summary>
    Private m_ThemeDescription As String
    ''' <summary>
    ''' Nothing in this class stamps this field automatically; it changes only through its setter or
    ''' a loaded row.
    ''' </summary>
    Private m_LastModifiedUser As String
    ''' <summary>
    ''' A Date is a value type, so until a non-null value is loaded or set this holds the Date
    ''' default (1/1/0001 00:00).
    ''' </summary>
    Private m_LastModifiedDate As Date
    ''' <summary>
    ''' Each colour field below maps one-to-one to a column of the same name; the strings are stored
    ''' as given and never parsed or validated here.
    ''' </summary>
    Private m_MenuBackColor1 As String
    Private m_MenuBackColor2 As String
    ''' <summary>
    ''' The Default* fields are separate columns with their own dirty and parameter entries; nothing
    ''' here copies a default into its matching current colour or back.
    ''' </summary>
    Private m_DefaultMenuBackColor1 As String
    Private m_DefaultMenuBackColor2 As String
    Private m_MenuForeColor1 As String
    Private m_MenuForeColor2 As String
    Private m_DefaultMenuForeColor1 As String
    Private m_DefaultMenuForeColor2 As String
    Private m_SelectedMenuBackColor1 As String
    Private m_SelectedMenuBackColor2 As String
    Private m_DefaultSelectedMenuBackColor1 As String
    Private m_DefaultSelectedMenuBackColor2 As String
    Private m_SelectedMenuForeColor1 As String
    Private m_SelectedMenuForeColor2 As String
    Private m_DefaultSelectedMenuForeColor1 As String
    Private m_DefaultSelectedMenuForeColor2 As String
    Private m_MenuSeparatorColor1 As String
    Private m_MenuSeparatorColor2 As String
    Private m_DefaultMenuSeparatorColor1 As String
    Private m_DefaultMenuSeparatorColor2 As String
#End Region
#Region "Properties for ThemeID..."
    ''' <summary>
    ''' Get and Set both require IsAffected to be False. A setter's checks and writes happen in a
    ''' fixed order, so a rejected assignment leaves every piece of state unchanged.
    ''' </summary>
    Public Property ThemeID() As Integer
        Get
            ' IsAffected True means the object has no current row to expose, so even reading is
            ' refused rather than returning a stale field.
            If Not IsAffected Then
                Return m_ThemeID
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' An expression already registered for this column blocks a literal value. The
                ' check comes before any write, so the failed call leaves m_ThemeID, DirtyFields
                ' and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_ThemeID") Then
                    Throw New ExpressionFoundException("ThemeID")
                End If
                ' The field is updated first so the getter reflects the new value immediately,
                ' before any write to the database.
                m_ThemeID = Value
                ' The column name serves as both key and value, so assigning ThemeID twice targets
                ' the same key and the column is still recorded once.
                DirtyFields.Item("ThemeID") = "ThemeID"
                ' Example: ThemeID = 7 leaves m_ThemeID = 7, DirtyFields("ThemeID") = "ThemeID"
                ' and AssignmentParams("@param_ThemeID") = 7.
                AssignmentParams.Item("@param_ThemeID") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for ThemeDescription..."
    Public Property ThemeDescription() As String
        Get
            If Not IsAffected Then
                Return m_ThemeDescription
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ThemeDescription") Then
                    Throw New ExpressionFoundException("ThemeDescription")
                End If
                ' Nothing or an empty string passes straight through to the field and the
                ' parameter; no length or content check is made.
                m_ThemeDescription = Value
                DirtyFields.Item("ThemeDescription") = "ThemeDescription"
                AssignmentParams.Item("@param_ThemeDescription") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for LastModifiedUser..."
    ''' <summary>
    ''' Not filled in automatically on change; whoever edits the row must set it explicitly if it
    ''' should reflect the editor.
    ''' </summary>
    Public Property LastModifiedUser() As String
        Get
            If Not IsAffected Then
                Return m_LastModifiedUser
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw New ExpressionFoundException("LastModifiedUser")
                End If
                ' Stored verbatim, so the value recorded for the column is exactly what the caller
                ' passed.
                m_LastModifiedUser = Value
                DirtyFields.Item("LastModifiedUser") = "LastModifiedUser"
                AssignmentParams.Item("@param_LastModifiedUser") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for LastModifiedDate..."
    Public Property LastModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastModifiedDate
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw New ExpressionFoundException("LastModifiedDate")
                End If
                ' The Date value itself is placed in AssignmentParams, not a formatted string, so
                ' any conversion is left to whatever consumes the parameter.
                m_LastModifiedDate = Value
                DirtyFields.Item("LastModifiedDate") = "LastModifiedDate"
                AssignmentParams.Item("@param_LastModifiedDate") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for MenuBackColor1..."
    ''' <summary>
    ''' A first-slot menu background colour, tracked under "MenuBackColor1"; any string is accepted.
    ''' </summary>
    Public Property MenuBackColor1() As String
        Get
            If Not IsAffected Then
                Return m_MenuBackColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuBackColor1") Then
                    Throw New ExpressionFoundException("MenuBackColor1")
                End If
                ' The field, DirtyFields and AssignmentParams are written in the same call, so
                ' they agree once the setter returns.
                m_MenuBackColor1 = Value
                DirtyFields.Item("MenuBackColor1") = "MenuBackColor1"
                AssignmentParams.Item("@param_MenuBackColor1") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for MenuBackColor2..."
    ''' <summary>
    ''' Second-slot partner of MenuBackColor1; setting one slot does not touch the other, so each is
    ''' marked dirty on its own.
    ''' </summary>
    Public Property MenuBackColor2() As String
        Get
            If Not IsAffected Then
                Return m_MenuBackColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuBackColor2") Then
                    Throw New ExpressionFoundException("MenuBackColor2")
                End If
                m_MenuBackColor2 = Value
                DirtyFields.Item("MenuBackColor2") = "MenuBackColor2"
                AssignmentParams.Item("@param_MenuBackColor2") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for DefaultMenuBackColor1..."
    ''' <summary>
    ''' Default counterpart of MenuBackColor1, kept in its own column and dirty entry; assigning it
    ''' does not change MenuBackColor1.
    ''' </summary>
    Public Property DefaultMenuBackColor1() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuBackColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuBackColor1") Then
                    Throw New ExpressionFoundException("DefaultMenuBackColor1")
                End If
                ' Like every setter here, the only condition checked is IsAffected plus the
                ' expression guard; the old value is not compared.
                m_DefaultMenuBackColor1 = Value
                DirtyFields.Item("DefaultMenuBackColor1") = "DefaultMenuBackColor1"
                AssignmentParams.Item("@param_DefaultMenuBackColor1") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for DefaultMenuBackColor2..."
    ''' <summary>
    ''' Default counterpart of MenuBackColor2, tracked under "DefaultMenuBackColor2".
    ''' </summary>
    Public Property DefaultMenuBackColor2() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuBackColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuBackColor2") Then
                    Throw New ExpressionFoundException("DefaultMenuBackColor2")
                End If
                m_DefaultMenuBackColor2 = Value
                DirtyFields.Item("DefaultMenuBackColor2") = "DefaultMenuBackColor2"
                AssignmentParams.Item("@param_DefaultMenuBackColor2") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for MenuForeColor1..."
    Public Property MenuForeColor1() As String
        Get
            If Not IsAffected Then
                Return m_MenuForeColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuForeColor1") Then
                    Throw New ExpressionFoundException("MenuForeColor1")
                End If
                m_MenuForeColor1 = Value
                DirtyFields.Item("MenuForeColor1") = "MenuForeColor1"
                AssignmentParams.Item("@param_MenuForeColor1") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for MenuForeColor2..."
    ''' <summary>
    ''' Second-slot menu foreground colour; independent of MenuForeColor1 for dirty tracking.
    ''' </summary>
    Public Property MenuForeColor2() As String
        Get
            If Not IsAffected Then
                Return m_MenuForeColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuForeColor2") Then
                    Throw New ExpressionFoundException("MenuForeColor2")
                End If
                m_MenuForeColor2 = Value
                DirtyFields.Item("MenuForeColor2") = "MenuForeColor2"
                AssignmentParams.Item("@param_MenuForeColor2") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for DefaultMenuForeColor1..."
    ''' <summary>
    ''' Default counterpart of MenuForeColor1, stored separately from the current value.
    ''' </summary>
    Public Property DefaultMenuForeColor1() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuForeColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuForeColor1") Then
                    Throw New ExpressionFoundException("DefaultMenuForeColor1")
                End If
                m_DefaultMenuForeColor1 = Value
                DirtyFields.Item("DefaultMenuForeColor1") = "DefaultMenuForeColor1"
                AssignmentParams.Item("@param_DefaultMenuForeColor1") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for DefaultMenuForeColor2..."
    ''' <summary>
    ''' Default counterpart of MenuForeColor2, tracked under "DefaultMenuForeColor2".
    ''' </summary>
    Public Property DefaultMenuForeColor2() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuForeColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuForeColor2") Then
                    Throw New ExpressionFoundException("DefaultMenuForeColor2")
                End If
                m_DefaultMenuForeColor2 = Value
                DirtyFields.Item("DefaultMenuForeColor2") = "DefaultMenuForeColor2"
                AssignmentParams.Item("@param_DefaultMenuForeColor2") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for SelectedMenuBackColor1..."
    ''' <summary>
    ''' First-slot background colour for a selected menu item, tracked under
    ''' "SelectedMenuBackColor1".
    ''' </summary>
    Public Property SelectedMenuBackColor1() As String
        Get
            If Not IsAffected Then
                Return m_SelectedMenuBackColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SelectedMenuBackColor1") Then
                    Throw New ExpressionFoundException("SelectedMenuBackColor1")
                End If
                ' Setting the same value twice still goes through all three writes; the column
                ' stays marked dirty even if the value matches what was loaded.
                m_SelectedMenuBackColor1 = Value
                DirtyFields.Item("SelectedMenuBackColor1") = "SelectedMenuBackColor1"
                AssignmentParams.Item("@param_SelectedMenuBackColor1") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for SelectedMenuBackColor2..."
    ''' <summary>
    ''' Second-slot selected background colour, tracked separately from the first slot.
    ''' </summary>
    Public Property SelectedMenuBackColor2() As String
        Get
            If Not IsAffected Then
                Return m_SelectedMenuBackColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SelectedMenuBackColor2") Then
                    Throw New ExpressionFoundException("SelectedMenuBackColor2")
                End If
                m_SelectedMenuBackColor2 = Value
                DirtyFields.Item("SelectedMenuBackColor2") = "SelectedMenuBackColor2"
                AssignmentParams.Item("@param_SelectedMenuBackColor2") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for DefaultSelectedMenuBackColor1..."
    Public Property DefaultSelectedMenuBackColor1() As String
        Get
            If Not IsAffected Then
                Return m_DefaultSelectedMenuBackColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultSelectedMenuBackColor1") Then
                    Throw New ExpressionFoundException("DefaultSelectedMenuBackColor1")
                End If
                m_DefaultSelectedMenuBackColor1 = Value
                DirtyFields.Item("DefaultSelectedMenuBackColor1") = "DefaultSelectedMenuBackColor1"
                AssignmentParams.Item("@param_DefaultSelectedMenuBackColor1") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for DefaultSelectedMenuBackColor2..."
    ''' <summary>
    ''' Default counterpart of SelectedMenuBackColor2, tracked under
    ''' "DefaultSelectedMenuBackColor2".
    ''' </summary>
    Public Property DefaultSelectedMenuBackColor2() As String
        Get
            If Not IsAffected Then
                Return m_DefaultSelectedMenuBackColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultSelectedMenuBackColor2") Then
                    Throw New ExpressionFoundException("DefaultSelectedMenuBackColor2")
                End If
                m_DefaultSelectedMenuBackColor2 = Value
                DirtyFields.Item("DefaultSelectedMenuBackColor2") = "DefaultSelectedMenuBackColor2"
                AssignmentParams.Item("@param_DefaultSelectedMenuBackColor2") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for SelectedMenuForeColor1..."
    ''' <summary>
    ''' First-slot foreground colour for a selected menu item, tracked under
    ''' "SelectedMenuForeColor1".
    ''' </summary>
    Public Property SelectedMenuForeColor1() As String
        Get
            If Not IsAffected Then
                Return m_SelectedMenuForeColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SelectedMenuForeColor1") Then
                    Throw New ExpressionFoundException("SelectedMenuForeColor1")
                End If
                m_SelectedMenuForeColor1 = Value
                DirtyFields.Item("SelectedMenuForeColor1") = "SelectedMenuForeColor1"
                AssignmentParams.Item("@param_SelectedMenuForeColor1") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for SelectedMenuForeColor2..."
    ''' <summary>
    ''' Second-slot selected foreground colour; follows the same guard and tracking sequence.
    ''' </summary>
    Public Property SelectedMenuForeColor2() As String
        Get
            If Not IsAffected Then
                Return m_SelectedMenuForeColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SelectedMenuForeColor2") Then
                    Throw New ExpressionFoundException("SelectedMenuForeColor2")
                End If
                m_SelectedMenuForeColor2 = Value
                DirtyFields.Item("SelectedMenuForeColor2") = "SelectedMenuForeColor2"
                AssignmentParams.Item("@param_SelectedMenuForeColor2") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for DefaultSelectedMenuForeColor1..."
    ''' <summary>
    ''' Default counterpart of SelectedMenuForeColor1, tracked under
    ''' "DefaultSelectedMenuForeColor1".
    ''' </summary>
    Public Property DefaultSelectedMenuForeColor1() As String
        Get
            If Not IsAffected Then
                Return m_DefaultSelectedMenuForeColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultSelectedMenuForeColor1") Then
                    Throw New ExpressionFoundException("DefaultSelectedMenuForeColor1")
                End If
                m_DefaultSelectedMenuForeColor1 = Value
                DirtyFields.Item("DefaultSelectedMenuForeColor1") = "DefaultSelectedMenuForeColor1"
                AssignmentParams.Item("@param_DefaultSelectedMenuForeColor1") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for DefaultSelectedMenuForeColor2..."
    ''' <summary>
    ''' Default counterpart of SelectedMenuForeColor2, tracked under
    ''' "DefaultSelectedMenuForeColor2".
    ''' </summary>
    Public Property DefaultSelectedMenuForeColor2() As String
        Get
            If Not IsAffected Then
                Return m_DefaultSelectedMenuForeColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultSelectedMenuForeColor2") Then
                    Throw New ExpressionFoundException("DefaultSelectedMenuForeColor2")
                End If
                m_DefaultSelectedMenuForeColor2 = Value
                DirtyFields.Item("DefaultSelectedMenuForeColor2") = "DefaultSelectedMenuForeColor2"
                AssignmentParams.Item("@param_DefaultSelectedMenuForeColor2") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for MenuSeparatorColor1..."
    ''' <summary>
    ''' First-slot menu separator colour, tracked under "MenuSeparatorColor1".
    ''' </summary>
    Public Property MenuSeparatorColor1() As String
        Get
            If Not IsAffected Then
                Return m_MenuSeparatorColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuSeparatorColor1") Then
                    Throw New ExpressionFoundException("MenuSeparatorColor1")
                End If
                m_MenuSeparatorColor1 = Value
                DirtyFields.Item("MenuSeparatorColor1") = "MenuSeparatorColor1"
                AssignmentParams.Item("@param_MenuSeparatorColor1") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for MenuSeparatorColor2..."
    ''' <summary>
    ''' Second-slot menu separator colour, tracked under "MenuSeparatorColor2".
    ''' </summary>
    Public Property MenuSeparatorColor2() As String
        Get
            If Not IsAffected Then
                Return m_MenuSeparatorColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuSeparatorColor2") Then
                    Throw New ExpressionFoundException("MenuSeparatorColor2")
                End If
                m_MenuSeparatorColor2 = Value
                DirtyFields.Item("MenuSeparatorColor2") = "MenuSeparatorColor2"
                AssignmentParams.Item("@param_MenuSeparatorColor2") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for DefaultMenuSeparatorColor1..."
    ''' <summary>
    ''' Default counterpart of MenuSeparatorColor1, tracked under "DefaultMenuSeparatorColor1".
    ''' </summary>
    Public Property DefaultMenuSeparatorColor1() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuSeparatorColor1
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuSeparatorColor1") Then
                    Throw New ExpressionFoundException("DefaultMenuSeparatorColor1")
                End If
                m_DefaultMenuSeparatorColor1 = Value
                DirtyFields.Item("DefaultMenuSeparatorColor1") = "DefaultMenuSeparatorColor1"
                AssignmentParams.Item("@param_DefaultMenuSeparatorColor1") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
#Region "Properties for DefaultMenuSeparatorColor2..."
    ''' <summary>
    ''' Default counterpart of MenuSeparatorColor2, the last column in the set that
    ''' SetFieldValuesToFieldMembers reads.
    ''' </summary>
    Public Property DefaultMenuSeparatorColor2() As String
        Get
            If Not IsAffected Then
                Return m_DefaultMenuSeparatorColor2
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultMenuSeparatorColor2") Then
                    Throw New ExpressionFoundException("DefaultMenuSeparatorColor2")
                End If
                ' As with every setter, the parameter name is "@param_" followed by the exact
                ' column name, so the DirtyFields key and the parameter key stay paired.
                m_DefaultMenuSeparatorColor2 = Value
                DirtyFields.Item("DefaultMenuSeparatorColor2") = "DefaultMenuSeparatorColor2"
                AssignmentParams.Item("@param_DefaultMenuSeparatorColor2") = Value
            Else
                Throw New NoCurrentThemeMasterException
            End If
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Takes only a connection and an optional transaction, passing both to the base unchanged; no
    ''' condition is given here.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns. It names the table in the
        ' error text built by SetFieldValuesToFieldMembers.
        Table = "ThemesMaster"
    End Sub
    ''' <summary>
    ''' Forwards Condition, Connection, Transaction and IsLockRequired to the base in that order;
    ''' IsLockRequired defaults to False and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Set after the base call, as in the other constructor, so both construction paths end
        ' with Table = "ThemesMaster".
        Table = "ThemesMaster"
    End Sub
#Region "Setting Field values to the respective Field members..."
    ''' <summary>
    ''' Expects Reader to be positioned on a row already. Each column is located by name, so column
    ''' order in the result does not matter. Fields are written directly, bypassing the setters, so
    ''' loading skips the IsAffected and expression checks and adds nothing to DirtyFields or
    ''' AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' All 24 columns are read inside one Try, so the first missing or unconvertible column
        ' stops the load and any later columns are not read.
        Try
            ' GetOrdinal raises IndexOutOfRangeException for a column name that is not in the
            ' result, which the first Catch turns into a clearer message.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ThemeID")) Then
                ' Null columns skip the assignment, so the field keeps what it held before.
                ' Example: a fresh object loading a null ThemeID keeps m_ThemeID = 0.
                m_ThemeID = CType(Reader.GetValue(Reader.GetOrdinal("ThemeID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ThemeDescription")) Then
                ' CType converts the boxed value; a column whose value cannot convert to String
                ' raises an exception handled by the general Catch.
                m_ThemeDescription = CType(Reader.GetValue(Reader.GetOrdinal("ThemeDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
                m_LastModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then
                ' The database value must convert to Date; an unconvertible value goes to the
                ' general Catch and leaves m_LastModifiedDate unchanged.
                m_LastModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuBackColor1")) Then
                ' From here on, every colour column is read and converted the same way, one If
                ' block per column.
                m_MenuBackColor1 = CType(Reader.GetValue(Reader.GetOrdinal("MenuBackColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuBackColor2")) Then
                m_MenuBackColor2 = CType(Reader.GetValue(Reader.GetOrdinal("MenuBackColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuBackColor1")) Then
                m_DefaultMenuBackColor1 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultMenuBackColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuBackColor2")) Then
                m_DefaultMenuBackColor2 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultMenuBackColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuForeColor1")) Then
                ' Example: a row whose MenuForeColor1 is null leaves m_MenuForeColor1 as Nothing
                ' on a fresh object, and the getter returns Nothing.
                m_MenuForeColor1 = CType(Reader.GetValue(Reader.GetOrdinal("MenuForeColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuForeColor2")) Then
                m_MenuForeColor2 = CType(Reader.GetValue(Reader.GetOrdinal("MenuForeColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuForeColor1")) Then
                m_DefaultMenuForeColor1 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultMenuForeColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuForeColor2")) Then
                m_DefaultMenuForeColor2 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultMenuForeColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectedMenuBackColor1")) Then
                ' Selected-item colours load exactly like the plain menu colours; no default value
                ' is substituted when a column is null.
                m_SelectedMenuBackColor1 = CType(Reader.GetValue(Reader.GetOrdinal("SelectedMenuBackColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectedMenuBackColor2")) Then
                m_SelectedMenuBackColor2 = CType(Reader.GetValue(Reader.GetOrdinal("SelectedMenuBackColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSelectedMenuBackColor1")) Then
                m_DefaultSelectedMenuBackColor1 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultSelectedMenuBackColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSelectedMenuBackColor2")) Then
                m_DefaultSelectedMenuBackColor2 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultSelectedMenuBackColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectedMenuForeColor1")) Then
                m_SelectedMenuForeColor1 = CType(Reader.GetValue(Reader.GetOrdinal("SelectedMenuForeColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectedMenuForeColor2")) Then
                m_SelectedMenuForeColor2 = CType(Reader.GetValue(Reader.GetOrdinal("SelectedMenuForeColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSelectedMenuForeColor1")) Then
                ' Default colours are loaded into their own fields only; a null current colour is
                ' not filled from its default.
                m_DefaultSelectedMenuForeColor1 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultSelectedMenuForeColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSelectedMenuForeColor2")) Then
                m_DefaultSelectedMenuForeColor2 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultSelectedMenuForeColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuSeparatorColor1")) Then
                m_MenuSeparatorColor1 = CType(Reader.GetValue(Reader.GetOrdinal("MenuSeparatorColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuSeparatorColor2")) Then
                m_MenuSeparatorColor2 = CType(Reader.GetValue(Reader.GetOrdinal("MenuSeparatorColor2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuSeparatorColor1")) Then
                m_DefaultMenuSeparatorColor1 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultMenuSeparatorColor1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultMenuSeparatorColor2")) Then
                ' This is the last column read; reaching the end means every listed column existed
                ' in the result.
                m_DefaultMenuSeparatorColor2 = CType(Reader.GetValue(Reader.GetOrdinal("DefaultMenuSeparatorColor2")), String)
            End If
        Catch Ex As System.IndexOutOfRangeException
            ' The reader is closed before the wrapped exception is thrown, so the caller cannot
            ' keep reading from it. Fields copied before the failure keep their new values.
            Reader.Close()
            ' The message combines the provider's exception text with Table, e.g. ending "does not
            ' exist in table ThemesMaster".
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
        Catch Ex As Exception
            ' Other failures, such as a failed CType conversion, also close the reader first and
            ' then rethrow the same exception object.
            Reader.Close()
            Throw Ex
        End Try
    End Sub
#End Region
End Class
