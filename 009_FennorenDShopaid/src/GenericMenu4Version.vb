' Holds one row of the Menu4Version table as typed members and records each change for the
' inherited GenericWrapper machinery. Every property setter does three things: it stores the
' value, marks the column name in DirtyFields, and puts the value under "@param_<Column>" in
' AssignmentParams. The write is refused when ExpressionParams already has that key. Getters and
' setters throw NoCurrentMenu4VersionException once the inherited IsAffected flag is True, so
' values can be read or written only before that point. SetFieldValuesToFieldMembers fills the
' members straight from a data reader without going through the setters, so loaded values are not
' recorded as changes. The constructors pass the connection, optional transaction, condition and
' lock flag to the base, then set the table name.
Imports System
Imports System.Data

' This is a generated base class for <see cref=" Menu4Version"/> business objects.
' This class is not intended to be used directly.
<Serializable()> _
Public MustInherit Class GenericMenu4Version
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing field for PackageId. It stays 0 until it is set or loaded, and a NULL PackageId
    ''' column also leaves it at 0, so a stored 0 and a NULL read back the same.
    ''' </summary>
    Private m_PackageId As Integer
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property PackageId() As Integer
        Get
            ' The value is returned only while IsAffected is False; otherwise control falls
            ' through to the throw below, so callers must read before the wrapper enters that
            ' state.
            If Not Me.IsAffected Then Return Me.m_PackageId
            ' Once IsAffected is True, reading is an error rather than a return of the last value,
            ' so the old m_PackageId is no longer exposed.
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As Integer)
            ' Uses the same IsAffected gate as the getter. It is checked before anything is
            ' touched, so a rejected write changes neither the field nor the tracking collections.
            If Not Me.IsAffected Then
                ' A column already bound in ExpressionParams cannot also take a plain value. The
                ' check comes first, so when it throws, the member, DirtyFields and
                ' AssignmentParams stay as they were.
                If Me.ExpressionParams.ContainsKey("@param_PackageId") Then Throw New ExpressionFoundException("PackageId")
                ' These three writes keep the member, the dirty-column record and the parameter
                ' value in step. For example, setting 5 gives m_PackageId = 5,
                ' DirtyFields("PackageId") = "PackageId" and AssignmentParams("@param_PackageId")
                ' = 5; a later set of 7 writes the same two keys again with 7.
                Me.m_PackageId = Value
                ' DirtyFields is indexed by the column name and stores that same name as its
                ' value, so setting one property repeatedly writes the same key again.
                Me.DirtyFields("PackageId") = "PackageId"
                ' The parameter key is "@param_" plus the column name, the same pattern the
                ' ExpressionParams check above uses; the two strings must match for that guard to
                ' apply.
                Me.AssignmentParams.Item("@param_PackageId") = Value
            Else
                ' A write attempted after IsAffected turns True throws the same exception as a
                ' read, and nothing is stored.
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModuleId is an Integer like PackageId, so it also starts at 0 and keeps 0 for a NULL column.
    ''' </summary>
    Private m_ModuleId As Integer
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property ModuleId() As Integer
        Get
            If Not Me.IsAffected Then Return Me.m_ModuleId
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The guard key must be spelled exactly like the key written two lines down.
                ' Renaming the column means changing both strings, the DirtyFields name and the
                ' reader column name together.
                If Me.ExpressionParams.ContainsKey("@param_ModuleId") Then Throw New ExpressionFoundException("ModuleId")
                Me.m_ModuleId = Value
                Me.DirtyFields("ModuleId") = "ModuleId"
                Me.AssignmentParams.Item("@param_ModuleId") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String members start as Nothing, and NULL columns are skipped when loading, so Nothing can
    ''' mean either never set or NULL in the row.
    ''' </summary>
    Private m_VersionNumber As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property VersionNumber() As String
        Get
            If Not Me.IsAffected Then Return Me.m_VersionNumber
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VersionNumber") Then Throw New ExpressionFoundException("VersionNumber")
                Me.m_VersionNumber = Value
                Me.DirtyFields("VersionNumber") = "VersionNumber"
                ' Nothing is accepted here and stored as is in AssignmentParams; the setter checks
                ' neither length nor content.
                Me.AssignmentParams.Item("@param_VersionNumber") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MenuInformation through AutoListSettings are strings that follow the same pattern, so each
    ''' reads back Nothing until it is set or loaded from a non-NULL column.
    ''' </summary>
    Private m_MenuInformation As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property MenuInformation() As String
        Get
            If Not Me.IsAffected Then Return Me.m_MenuInformation
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MenuInformation") Then Throw New ExpressionFoundException("MenuInformation")
                Me.m_MenuInformation = Value
                Me.DirtyFields("MenuInformation") = "MenuInformation"
                Me.AssignmentParams.Item("@param_MenuInformation") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_Options4Modules As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Options4Modules() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Options4Modules
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Options4Modules") Then Throw New ExpressionFoundException("Options4Modules")
                Me.m_Options4Modules = Value
                Me.DirtyFields("Options4Modules") = "Options4Modules"
                Me.AssignmentParams.Item("@param_Options4Modules") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_MasterSettings As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property MasterSettings() As String
        Get
            If Not Me.IsAffected Then Return Me.m_MasterSettings
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MasterSettings") Then Throw New ExpressionFoundException("MasterSettings")
                Me.m_MasterSettings = Value
                Me.DirtyFields("MasterSettings") = "MasterSettings"
                Me.AssignmentParams.Item("@param_MasterSettings") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_StatisticsSettings As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property StatisticsSettings() As String
        Get
            If Not Me.IsAffected Then Return Me.m_StatisticsSettings
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_StatisticsSettings") Then Throw New ExpressionFoundException("StatisticsSettings")
                Me.m_StatisticsSettings = Value
                Me.DirtyFields("StatisticsSettings") = "StatisticsSettings"
                Me.AssignmentParams.Item("@param_StatisticsSettings") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_SeriesSettings As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property SeriesSettings() As String
        Get
            If Not Me.IsAffected Then Return Me.m_SeriesSettings
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesSettings") Then Throw New ExpressionFoundException("SeriesSettings")
                Me.m_SeriesSettings = Value
                Me.DirtyFields("SeriesSettings") = "SeriesSettings"
                Me.AssignmentParams.Item("@param_SeriesSettings") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_PrintManager As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property PrintManager() As String
        Get
            If Not Me.IsAffected Then Return Me.m_PrintManager
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintManager") Then Throw New ExpressionFoundException("PrintManager")
                Me.m_PrintManager = Value
                Me.DirtyFields("PrintManager") = "PrintManager"
                Me.AssignmentParams.Item("@param_PrintManager") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_AutoListSettings As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property AutoListSettings() As String
        Get
            If Not Me.IsAffected Then Return Me.m_AutoListSettings
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AutoListSettings") Then Throw New ExpressionFoundException("AutoListSettings")
                Me.m_AutoListSettings = Value
                Me.DirtyFields("AutoListSettings") = "AutoListSettings"
                Me.AssignmentParams.Item("@param_AutoListSettings") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_Column1 As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Column1() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Column1
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column1") Then Throw New ExpressionFoundException("Column1")
                Me.m_Column1 = Value
                Me.DirtyFields("Column1") = "Column1"
                Me.AssignmentParams.Item("@param_Column1") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_Column2 As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Column2() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Column2
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column2") Then Throw New ExpressionFoundException("Column2")
                Me.m_Column2 = Value
                Me.DirtyFields("Column2") = "Column2"
                Me.AssignmentParams.Item("@param_Column2") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_Column3 As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Column3() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Column3
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column3") Then Throw New ExpressionFoundException("Column3")
                Me.m_Column3 = Value
                Me.DirtyFields("Column3") = "Column3"
                Me.AssignmentParams.Item("@param_Column3") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_Column4 As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Column4() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Column4
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column4") Then Throw New ExpressionFoundException("Column4")
                Me.m_Column4 = Value
                Me.DirtyFields("Column4") = "Column4"
                Me.AssignmentParams.Item("@param_Column4") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_Column5 As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Column5() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Column5
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column5") Then Throw New ExpressionFoundException("Column5")
                Me.m_Column5 = Value
                Me.DirtyFields("Column5") = "Column5"
                Me.AssignmentParams.Item("@param_Column5") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    Private m_Column6 As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Column6() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Column6
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column6") Then Throw New ExpressionFoundException("Column6")
                Me.m_Column6 = Value
                Me.DirtyFields("Column6") = "Column6"
                Me.AssignmentParams.Item("@param_Column6") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Column7 is the last member. Any column added to the table needs a field, a property in this
    ''' pattern and a matching line in SetFieldValuesToFieldMembers, or it is never loaded.
    ''' </summary>
    Private m_Column7 As String
    ''' <exception cref="ExpressionFoundException">If the value is already part of an expression.</exception>
    Public Property Column7() As String
        Get
            If Not Me.IsAffected Then Return Me.m_Column7
            Throw New NoCurrentMenu4VersionException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column7") Then Throw New ExpressionFoundException("Column7")
                Me.m_Column7 = Value
                Me.DirtyFields("Column7") = "Column7"
                Me.AssignmentParams.Item("@param_Column7") = Value
            Else
                Throw New NoCurrentMenu4VersionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Creates a new instance of the <see cref=" Menu4Version"/> type.
    ''' </summary>        
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor receives the connection and the optional transaction first; Table
        ' is assigned only after it returns.
        MyBase.New(Connection, Transaction)
        ' Names the table this wrapper maps to. It must match the table whose column names are
        ' read by name in SetFieldValuesToFieldMembers.
        Me.Table = "Menu4Version"
    End Sub

    ''' <summary>
    ''' Creates a new instance of the <see cref=" Menu4Version"/> type.
    ''' </summary>        
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Passes the Condition string and the IsLockRequired flag (False unless given) straight to
        ' the base constructor, which decides how they are used.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Sets the same table name as the other constructor, so both construction paths map to
        ' Menu4Version.
        Me.Table = "Menu4Version"
    End Sub

    ''' <summary>
    ''' Initializes members from a <see cref="IDataReader"/>.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is looked up by name with GetOrdinal and tested for DBNull; if it holds a
        ' value, it is converted with CType and stored directly in the backing field. Writing the
        ' fields rather than the properties skips the IsAffected and ExpressionParams checks and
        ' leaves DirtyFields and AssignmentParams untouched. The reader must already be on a row
        ' that exposes all seventeen column names, or GetOrdinal fails.
        Try
            ' For example, a row value of 12 sets m_PackageId to 12, while NULL leaves whatever
            ' the field held before, which is 0 on a fresh object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageId")) Then Me.m_PackageId = CType(Reader.GetValue(Reader.GetOrdinal("PackageId")), Integer)
            ' GetOrdinal is called twice per column, once for the null test and once for the read,
            ' and both calls give the same index for the same name.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then Me.m_ModuleId = CType(Reader.GetValue(Reader.GetOrdinal("ModuleId")), Integer)
            ' CType converts the provider's value to String. A value that cannot convert makes the
            ' whole call fail at that column, with earlier fields already assigned.
            If Not Reader.IsDBNull(Reader.GetOrdinal("VersionNumber")) Then Me.m_VersionNumber = CType(Reader.GetValue(Reader.GetOrdinal("VersionNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuInformation")) Then Me.m_MenuInformation = CType(Reader.GetValue(Reader.GetOrdinal("MenuInformation")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Options4Modules")) Then Me.m_Options4Modules = CType(Reader.GetValue(Reader.GetOrdinal("Options4Modules")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterSettings")) Then Me.m_MasterSettings = CType(Reader.GetValue(Reader.GetOrdinal("MasterSettings")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("StatisticsSettings")) Then Me.m_StatisticsSettings = CType(Reader.GetValue(Reader.GetOrdinal("StatisticsSettings")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesSettings")) Then Me.m_SeriesSettings = CType(Reader.GetValue(Reader.GetOrdinal("SeriesSettings")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintManager")) Then Me.m_PrintManager = CType(Reader.GetValue(Reader.GetOrdinal("PrintManager")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoListSettings")) Then Me.m_AutoListSettings = CType(Reader.GetValue(Reader.GetOrdinal("AutoListSettings")), String)
            ' Column1 to Column7 are read last, in declaration order, after the ten named columns.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column1")) Then Me.m_Column1 = CType(Reader.GetValue(Reader.GetOrdinal("Column1")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column2")) Then Me.m_Column2 = CType(Reader.GetValue(Reader.GetOrdinal("Column2")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column3")) Then Me.m_Column3 = CType(Reader.GetValue(Reader.GetOrdinal("Column3")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column4")) Then Me.m_Column4 = CType(Reader.GetValue(Reader.GetOrdinal("Column4")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column5")) Then Me.m_Column5 = CType(Reader.GetValue(Reader.GetOrdinal("Column5")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column6")) Then Me.m_Column6 = CType(Reader.GetValue(Reader.GetOrdinal("Column6")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column7")) Then Me.m_Column7 = CType(Reader.GetValue(Reader.GetOrdinal("Column7")), String)

        Catch ex As Exception
            ' Any exception from the lookups or conversions is passed on to the caller; no field
            ' assigned before the failure is reset.
            Throw ex
        End Try
    End Sub

End Class
