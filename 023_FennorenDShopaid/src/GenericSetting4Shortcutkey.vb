' Holds one row of the Settings4Shortcutkey table as seventeen typed fields layered on
' GenericWrapper, whose IsAffected flag, ExpressionParams, DirtyFields, AssignmentParams and Table
' members it uses but does not define. Loading runs through SetFieldValuesToFieldMembers, which
' copies each non-NULL column of the reader's current row straight into its field. Changes run the
' other way through the property setters, each of which updates the field and records the column
' name in DirtyFields and the value under an "@param_" key in AssignmentParams. Once IsAffected is
' True every property read or write throws NoCurrentSetting4ShortcutkeyException, and a write also
' fails if that column already has an expression parameter.
Option Explicit On 
Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopaid.NewtorksBase
''' <summary>
''' Only a derived class can create an instance, through the Protected constructors, and both
''' constructors point Table at Settings4Shortcutkey.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSetting4Shortcutkey
    Inherits GenericWrapper
#Region " Declarations "
    Private m_ModuleId As Integer
    Private m_Keys As String
    Private m_Caption As String
    ''' <summary>
    ''' Shortcut is a plain Integer kept apart from the three modifier flags below; nothing here
    ''' combines them or checks them against Keys.
    ''' </summary>
    Private m_Shortcut As Integer
    ''' <summary>
    ''' ControlKey, AltKey and ShiftKey are independent Booleans, each loaded and set on its own, so
    ''' any combination, including none, can be stored.
    ''' </summary>
    Private m_ControlKey As Boolean
    Private m_AltKey As Boolean
    Private m_ShiftKey As Boolean
    Private m_LastModifiedUser As String
    ''' <summary>
    ''' LastModifiedDate starts as the default Date (DateTime.MinValue) and keeps it when the column
    ''' is NULL; it is not stamped when another property changes, and LastModifiedUser likewise
    ''' changes only when assigned.
    ''' </summary>
    Private m_LastModifiedDate As DateTime
    ''' <summary>
    ''' DefaultVisibility and CustomVisibility are separate stored flags; no code here derives one
    ''' from the other.
    ''' </summary>
    Private m_DefaultVisibility As Boolean
    Private m_CustomVisibility As Boolean
    Private m_ShortcutDescription As String
    Private m_OptionGroupId As Integer
    Private m_ParameterId As Integer
    Private m_PackageId As Integer
    Private m_HelpDescription As String
    ''' <summary>
    ''' ReportId is a String while ModuleId, OptionGroupId, ParameterId and PackageId are Integers,
    ''' so it is read with CStr and queued as a string value.
    ''' </summary>
    Private m_ReportId As String
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Getter and setter share one guard: after IsAffected turns True, even reading the last loaded
    ''' value throws.
    ''' </summary>
    Public Property ModuleId() As Integer
        Get
            If IsAffected = False Then
                Return m_ModuleId
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Setter order: IsAffected check, then the expression clash check, then the three
            ' updates; a throw at either check leaves the field and both collections untouched,
            ' and when both pass the field and pending parameter change together. Example:
            ' ModuleId = 12 stores 12 in m_ModuleId, sets DirtyFields("ModuleId") to "ModuleId"
            ' and AssignmentParams("@param_ModuleId") to 12.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw New ExpressionFoundException("ModuleId")
                Else
                    m_ModuleId = Value
                    DirtyFields("ModuleId") = "ModuleId"
                    AssignmentParams("@param_ModuleId") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property Keys() As String
        Get
            If IsAffected = False Then
                Return m_Keys
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As String)
            ' The string is not validated, so Nothing is stored and queued as is; there is no
            ' comparison with the old value, so re-assigning the same text still marks Keys dirty.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Keys") Then
                    Throw New ExpressionFoundException("Keys")
                Else
                    m_Keys = Value
                    DirtyFields("Keys") = "Keys"
                    AssignmentParams("@param_Keys") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property Caption() As String
        Get
            If IsAffected = False Then
                Return m_Caption
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Caption") Then
                    Throw New ExpressionFoundException("Caption")
                Else
                    m_Caption = Value
                    DirtyFields("Caption") = "Caption"
                    AssignmentParams("@param_Caption") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property Shortcut() As Integer
        Get
            If IsAffected = False Then
                Return m_Shortcut
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Because entries are written by key, assigning Shortcut twice, say 65 then 66, leaves
            ' one pending value of 66 under "@param_Shortcut".
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Shortcut") Then
                    Throw New ExpressionFoundException("Shortcut")
                Else
                    m_Shortcut = Value
                    DirtyFields("Shortcut") = "Shortcut"
                    AssignmentParams("@param_Shortcut") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property ControlKey() As Boolean
        Get
            If IsAffected = False Then
                Return m_ControlKey
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                ' The key checked here and the key written below are both "@param_" plus the
                ' column name with the same spelling and casing; changing one without the other
                ' would let a plain value and an expression coexist for the column.
                If ExpressionParams.ContainsKey("@param_ControlKey") Then
                    Throw New ExpressionFoundException("ControlKey")
                Else
                    m_ControlKey = Value
                    DirtyFields("ControlKey") = "ControlKey"
                    AssignmentParams("@param_ControlKey") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property AltKey() As Boolean
        Get
            If IsAffected = False Then
                Return m_AltKey
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AltKey") Then
                    Throw New ExpressionFoundException("AltKey")
                Else
                    m_AltKey = Value
                    DirtyFields("AltKey") = "AltKey"
                    AssignmentParams("@param_AltKey") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property ShiftKey() As Boolean
        Get
            If IsAffected = False Then
                Return m_ShiftKey
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ShiftKey") Then
                    Throw New ExpressionFoundException("ShiftKey")
                Else
                    m_ShiftKey = Value
                    DirtyFields("ShiftKey") = "ShiftKey"
                    AssignmentParams("@param_ShiftKey") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property LastModifiedUser() As String
        Get
            If IsAffected = False Then
                Return m_LastModifiedUser
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw New ExpressionFoundException("LastModifiedUser")
                Else
                    m_LastModifiedUser = Value
                    DirtyFields("LastModifiedUser") = "LastModifiedUser"
                    AssignmentParams("@param_LastModifiedUser") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property LastModifiedDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_LastModifiedDate
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As DateTime)
            ' The DateTime is queued exactly as given, time part included; no conversion happens
            ' in the setter.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw New ExpressionFoundException("LastModifiedDate")
                Else
                    m_LastModifiedDate = Value
                    DirtyFields("LastModifiedDate") = "LastModifiedDate"
                    AssignmentParams("@param_LastModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property DefaultVisibility() As Boolean
        Get
            If IsAffected = False Then
                Return m_DefaultVisibility
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DefaultVisibility") Then
                    Throw New ExpressionFoundException("DefaultVisibility")
                Else
                    m_DefaultVisibility = Value
                    DirtyFields("DefaultVisibility") = "DefaultVisibility"
                    AssignmentParams("@param_DefaultVisibility") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property CustomVisibility() As Boolean
        Get
            If IsAffected = False Then
                Return m_CustomVisibility
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Boolean setters queue the Boolean itself; conversion to a column value is left to
            ' whatever consumes AssignmentParams.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CustomVisibility") Then
                    Throw New ExpressionFoundException("CustomVisibility")
                Else
                    m_CustomVisibility = Value
                    DirtyFields("CustomVisibility") = "CustomVisibility"
                    AssignmentParams("@param_CustomVisibility") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property ShortcutDescription() As String
        Get
            If IsAffected = False Then
                Return m_ShortcutDescription
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ShortcutDescription") Then
                    Throw New ExpressionFoundException("ShortcutDescription")
                Else
                    m_ShortcutDescription = Value
                    DirtyFields("ShortcutDescription") = "ShortcutDescription"
                    AssignmentParams("@param_ShortcutDescription") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property OptionGroupId() As Integer
        Get
            If IsAffected = False Then
                Return m_OptionGroupId
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Zero is accepted and queued like any other value, while a field never loaded or set
            ' also reads 0, so the getter cannot tell the two apart.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OptionGroupId") Then
                    Throw New ExpressionFoundException("OptionGroupId")
                Else
                    m_OptionGroupId = Value
                    DirtyFields("OptionGroupId") = "OptionGroupId"
                    AssignmentParams("@param_OptionGroupId") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property ParameterId() As Integer
        Get
            If IsAffected = False Then
                Return m_ParameterId
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ParameterId") Then
                    Throw New ExpressionFoundException("ParameterId")
                Else
                    m_ParameterId = Value
                    DirtyFields("ParameterId") = "ParameterId"
                    AssignmentParams("@param_ParameterId") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property PackageId() As Integer
        Get
            If IsAffected = False Then
                Return m_PackageId
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PackageId") Then
                    Throw New ExpressionFoundException("PackageId")
                Else
                    m_PackageId = Value
                    DirtyFields("PackageId") = "PackageId"
                    AssignmentParams("@param_PackageId") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    Public Property HelpDescription() As String
        Get
            If IsAffected = False Then
                Return m_HelpDescription
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_HelpDescription") Then
                    Throw New ExpressionFoundException("HelpDescription")
                Else
                    m_HelpDescription = Value
                    DirtyFields("HelpDescription") = "HelpDescription"
                    AssignmentParams("@param_HelpDescription") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when ReportId was never assigned and its column was NULL or never loaded.
    ''' </summary>
    Public Property ReportId() As String
        Get
            If IsAffected = False Then
                Return m_ReportId
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReportId") Then
                    Throw New ExpressionFoundException("ReportId")
                Else
                    m_ReportId = Value
                    DirtyFields("ReportId") = "ReportId"
                    AssignmentParams("@param_ReportId") = Value
                End If
            Else
                Throw New NoCurrentSetting4ShortcutkeyException
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Creates an instance with no condition, passing only the connection and optional transaction
    ''' to the base; Table is assigned after MyBase.New returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "Settings4Shortcutkey"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go unchanged to the base constructor, which
    ''' receives them before Table is set here.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "Settings4Shortcutkey"
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Expects a reader already positioned on a row, as it never calls Read itself; every column
    ''' named below must exist in the result set, and being Overridable lets a derived class load
    ''' more.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name twice, once for the NULL test and once for the
            ' value. A NULL leaves the field at its previous value rather than resetting it, so
            ' loading a second row into the same instance can keep values from the first. Values
            ' go straight into fields, bypassing setters, so DirtyFields and AssignmentParams stay
            ' unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then m_ModuleId = CInt(Reader.GetValue(Reader.GetOrdinal("ModuleId")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Keys")) Then m_Keys = CStr(Reader.GetValue(Reader.GetOrdinal("Keys")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Caption")) Then m_Caption = CStr(Reader.GetValue(Reader.GetOrdinal("Caption")))
            ' CInt follows VB rounding if the provider returns a non-integer type: a Decimal 2.5
            ' becomes 2 and 3.5 becomes 4, and a value beyond Integer range raises
            ' OverflowException, handled by the general Catch below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Shortcut")) Then m_Shortcut = CInt(Reader.GetValue(Reader.GetOrdinal("Shortcut")))
            ' CBool takes a Boolean from a bit column as is, and numeric values convert as zero to
            ' False and anything else to True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ControlKey")) Then m_ControlKey = CBool(Reader.GetValue(Reader.GetOrdinal("ControlKey")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AltKey")) Then m_AltKey = CBool(Reader.GetValue(Reader.GetOrdinal("AltKey")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftKey")) Then m_ShiftKey = CBool(Reader.GetValue(Reader.GetOrdinal("ShiftKey")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then m_LastModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")))
            ' CDate passes a DateTime through unchanged; a string column would be parsed using the
            ' current culture, and a failure lands in the general Catch.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then m_LastModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultVisibility")) Then m_DefaultVisibility = CBool(Reader.GetValue(Reader.GetOrdinal("DefaultVisibility")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomVisibility")) Then m_CustomVisibility = CBool(Reader.GetValue(Reader.GetOrdinal("CustomVisibility")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShortcutDescription")) Then m_ShortcutDescription = CStr(Reader.GetValue(Reader.GetOrdinal("ShortcutDescription")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupId")) Then m_OptionGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("OptionGroupId")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterId")) Then m_ParameterId = CInt(Reader.GetValue(Reader.GetOrdinal("ParameterId")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageId")) Then m_PackageId = CInt(Reader.GetValue(Reader.GetOrdinal("PackageId")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("HelpDescription")) Then m_HelpDescription = CStr(Reader.GetValue(Reader.GetOrdinal("HelpDescription")))
            ' ReportId is read with CStr, so a numeric column would arrive as its text, for
            ' example 42 as "42".
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then m_ReportId = CStr(Reader.GetValue(Reader.GetOrdinal("ReportId")))
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column name missing from the result
            ' set; that exception's message is placed into the new ApplicationException text along
            ' with Table.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error, also closes the reader before
            ' rethrowing, so the caller cannot read further rows from it.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
