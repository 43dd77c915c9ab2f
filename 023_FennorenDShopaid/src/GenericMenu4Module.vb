' Holds one row of the Menu4Modules table as typed members on top of GenericWrapper, using its
' IsAffected flag, ExpressionParams, DirtyFields, AssignmentParams and Table members.
' SetFieldValuesToFieldMembers copies a data reader's current row into the private members. Each
' property guards both reads and writes on IsAffected. Each setter records the change in
' DirtyFields and AssignmentParams under the key "@param_" plus the column name, and refuses the
' write when an expression is already registered under that key. The two constructors pass the
' connection details to GenericWrapper and then name the table.
Imports System.Data
''' <summary>
''' Declared MustInherit with only protected constructors, so only a derived class can create an
''' instance; the Serializable attribute lets its fields take part in binary serialization.
''' </summary>
<Serializable()> Public MustInherit Class GenericMenu4Module
    Inherits GenericWrapper
#Region "Data Members"
    ''' <summary>
    ''' Backing fields hold the last loaded or assigned value; a column that was NULL in the loaded
    ''' row leaves its field at the prior value, which is 0 for the integers and Nothing for the
    ''' strings on a new instance.
    ''' </summary>
    Private m_ModuleId As Integer
    Private m_MenuInformation As String
    Private m_Options4Modules As String
    Private m_MasterSettings As String
    Private m_StatisticsSettings As String
    Private m_SeriesSettings As String
    Private m_PrintManager As String
    ''' <summary>
    ''' PackageId is the second integer column; like ModuleId it is filled from the reader by
    ''' implicit conversion of the Object returned by GetValue.
    ''' </summary>
    Private m_PackageId As Integer
    Private m_AutolistSettings As String
    Private m_Column1 As String
    Private m_Column2 As String
    Private m_Column3 As String
    Private m_Column4 As String
    Private m_Column5 As String
    Private m_Column6 As String
    Private m_Column7 As String
#End Region
#Region "Properties"
    ''' <summary>
    ''' Every property in this region follows one pattern: the getter returns the backing field
    ''' unless IsAffected is true, in which case it throws NoCurrentMenu4ModuleException instead of
    ''' returning the field.
    ''' </summary>
    Public Property ModuleId() As Integer
        Get
            If Not IsAffected Then
                Return m_ModuleId
            Else
                ' While IsAffected is true both the getter and the setter throw, so even reading a
                ' property is not allowed in that state.
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A column can be set by a literal value or by an expression, not both: if
                ' ExpressionParams already holds "@param_ModuleId", the write is refused before
                ' any state changes, so the field, DirtyFields and AssignmentParams stay as they
                ' were.
                If ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw New ExpressionFoundException("ModuleId")
                End If
                m_ModuleId = Value
                ' DirtyFields is keyed and valued by the column name, so setting ModuleId to 5 and
                ' then to 7 writes the same "ModuleId" key twice, and AssignmentParams receives 5
                ' and then 7 under the same "@param_ModuleId" key.
                DirtyFields("ModuleId") = "ModuleId"
                ' The parameter key is "@param_" plus the column name, the same key checked in
                ' ExpressionParams above; if the two keys ever differ, a literal and an expression
                ' could both be recorded for one column.
                AssignmentParams.Item("@param_ModuleId") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String columns follow the same guard and bookkeeping as ModuleId; Nothing may be assigned
    ''' and is stored in the field and passed unchanged to AssignmentParams.
    ''' </summary>
    Public Property MenuInformation() As String
        Get
            If Not IsAffected Then
                Return m_MenuInformation
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            ' The IsAffected check comes first, so in that state the exception is
            ' NoCurrentMenu4ModuleException even when an expression is also registered for the
            ' column.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MenuInformation") Then
                    Throw New ExpressionFoundException("MenuInformation")
                End If
                m_MenuInformation = Value
                DirtyFields("MenuInformation") = "MenuInformation"
                AssignmentParams.Item("@param_MenuInformation") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    Public Property Options4Modules() As String
        Get
            If Not IsAffected Then
                Return m_Options4Modules
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Options4Modules") Then
                    Throw New ExpressionFoundException("Options4Modules")
                End If
                m_Options4Modules = Value
                DirtyFields("Options4Modules") = "Options4Modules"
                AssignmentParams.Item("@param_Options4Modules") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter does not consult DirtyFields, so it returns the assigned value immediately after
    ''' a set.
    ''' </summary>
    Public Property MasterSettings() As String
        Get
            If Not IsAffected Then
                Return m_MasterSettings
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterSettings") Then
                    Throw New ExpressionFoundException("MasterSettings")
                End If
                m_MasterSettings = Value
                DirtyFields("MasterSettings") = "MasterSettings"
                AssignmentParams.Item("@param_MasterSettings") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    ''' <summary>
    ''' StatisticsSettings, SeriesSettings and PrintManager below differ from MenuInformation only
    ''' in their names; each stores its text as given, with no length or format check.
    ''' </summary>
    Public Property StatisticsSettings() As String
        Get
            If Not IsAffected Then
                Return m_StatisticsSettings
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StatisticsSettings") Then
                    Throw New ExpressionFoundException("StatisticsSettings")
                End If
                m_StatisticsSettings = Value
                DirtyFields("StatisticsSettings") = "StatisticsSettings"
                AssignmentParams.Item("@param_StatisticsSettings") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    Public Property SeriesSettings() As String
        Get
            If Not IsAffected Then
                Return m_SeriesSettings
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesSettings") Then
                    Throw New ExpressionFoundException("SeriesSettings")
                End If
                m_SeriesSettings = Value
                DirtyFields("SeriesSettings") = "SeriesSettings"
                AssignmentParams.Item("@param_SeriesSettings") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    Public Property PrintManager() As String
        Get
            If Not IsAffected Then
                Return m_PrintManager
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintManager") Then
                    Throw New ExpressionFoundException("PrintManager")
                End If
                m_PrintManager = Value
                DirtyFields("PrintManager") = "PrintManager"
                AssignmentParams.Item("@param_PrintManager") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    Public Property PackageId() As Integer
        Get
            If Not IsAffected Then
                Return m_PackageId
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PackageId") Then
                    Throw New ExpressionFoundException("PackageId")
                End If
                m_PackageId = Value
                DirtyFields("PackageId") = "PackageId"
                AssignmentParams.Item("@param_PackageId") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    Public Property AutolistSettings() As String
        Get
            If Not IsAffected Then
                Return m_AutolistSettings
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutolistSettings") Then
                    Throw New ExpressionFoundException("AutolistSettings")
                End If
                m_AutolistSettings = Value
                DirtyFields("AutolistSettings") = "AutolistSettings"
                AssignmentParams.Item("@param_AutolistSettings") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Column1 to Column7 are seven identically shaped string columns whose names differ only in
    ''' the trailing digit; when copying one block to make another, every name in it must change
    ''' together: the field, the DirtyFields key and value, both parameter keys and the exception
    ''' argument.
    ''' </summary>
    Public Property Column1() As String
        Get
            If Not IsAffected Then
                Return m_Column1
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column1") Then
                    Throw New ExpressionFoundException("Column1")
                End If
                m_Column1 = Value
                DirtyFields("Column1") = "Column1"
                AssignmentParams.Item("@param_Column1") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    Public Property Column2() As String
        Get
            If Not IsAffected Then
                Return m_Column2
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column2") Then
                    Throw New ExpressionFoundException("Column2")
                End If
                m_Column2 = Value
                DirtyFields("Column2") = "Column2"
                AssignmentParams.Item("@param_Column2") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    Public Property Column3() As String
        Get
            If Not IsAffected Then
                Return m_Column3
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column3") Then
                    Throw New ExpressionFoundException("Column3")
                End If
                m_Column3 = Value
                DirtyFields("Column3") = "Column3"
                AssignmentParams.Item("@param_Column3") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    Public Property Column4() As String
        Get
            If Not IsAffected Then
                Return m_Column4
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column4") Then
                    Throw New ExpressionFoundException("Column4")
                End If
                m_Column4 = Value
                DirtyFields("Column4") = "Column4"
                AssignmentParams.Item("@param_Column4") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    Public Property Column5() As String
        Get
            If Not IsAffected Then
                Return m_Column5
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column5") Then
                    Throw New ExpressionFoundException("Column5")
                End If
                m_Column5 = Value
                DirtyFields("Column5") = "Column5"
                AssignmentParams.Item("@param_Column5") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    Public Property Column6() As String
        Get
            If Not IsAffected Then
                Return m_Column6
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column6") Then
                    Throw New ExpressionFoundException("Column6")
                End If
                m_Column6 = Value
                DirtyFields("Column6") = "Column6"
                AssignmentParams.Item("@param_Column6") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Column7 is also the last column read by SetFieldValuesToFieldMembers; a new column needs
    ''' both a property here and a matching line there.
    ''' </summary>
    Public Property Column7() As String
        Get
            If Not IsAffected Then
                Return m_Column7
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column7") Then
                    Throw New ExpressionFoundException("Column7")
                End If
                m_Column7 = Value
                DirtyFields("Column7") = "Column7"
                AssignmentParams.Item("@param_Column7") = Value
            Else
                Throw New NoCurrentMenu4ModuleException
            End If
        End Set
    End Property
#End Region
#Region "Methods"


    ''' <summary>
    ''' Builds a wrapper with no row condition; Table is assigned only after the GenericWrapper
    ''' constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)


        MyBase.New(Connection, Transaction)
        ' The table name is also used in the error message raised when the reader lacks a column.
        Table = "Menu4Modules"
    End Sub
    ''' <summary>
    ''' Passes the condition, connection, transaction and lock flag straight to GenericWrapper;
    ''' Transaction defaults to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Menu4Modules"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the backing fields, so the reader must already be
    ''' positioned on a row. Fields are assigned directly, bypassing the setters, so loading neither
    ''' marks DirtyFields nor fills AssignmentParams, and IsAffected and ExpressionParams do not
    ''' block it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal is looked up twice per column; a NULL column skips the assignment, so the
            ' field keeps whatever value it held before this call instead of being reset.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then m_ModuleId = Reader.GetValue(Reader.GetOrdinal("ModuleId"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuInformation")) Then m_MenuInformation = Reader.GetValue(Reader.GetOrdinal("MenuInformation"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Options4Modules")) Then m_Options4Modules = Reader.GetValue(Reader.GetOrdinal("Options4Modules"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterSettings")) Then m_MasterSettings = Reader.GetValue(Reader.GetOrdinal("MasterSettings"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("StatisticsSettings")) Then m_StatisticsSettings = Reader.GetValue(Reader.GetOrdinal("StatisticsSettings"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesSettings")) Then m_SeriesSettings = Reader.GetValue(Reader.GetOrdinal("SeriesSettings"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintManager")) Then m_PrintManager = Reader.GetValue(Reader.GetOrdinal("PrintManager"))
            ' GetValue returns Object, which is converted implicitly to Integer; a value that
            ' cannot convert raises an exception that the second handler passes on after closing
            ' the reader.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageId")) Then m_PackageId = Reader.GetValue(Reader.GetOrdinal("PackageId"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutolistSettings")) Then m_AutolistSettings = Reader.GetValue(Reader.GetOrdinal("AutolistSettings"))
            ' Columns are read in order, so if one is missing the exception stops the copy there:
            ' earlier fields already hold the new row's values while later ones keep their old
            ' values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column1")) Then m_Column1 = Reader.GetValue(Reader.GetOrdinal("Column1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column2")) Then m_Column2 = Reader.GetValue(Reader.GetOrdinal("Column2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column3")) Then m_Column3 = Reader.GetValue(Reader.GetOrdinal("Column3"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column4")) Then m_Column4 = Reader.GetValue(Reader.GetOrdinal("Column4"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column5")) Then m_Column5 = Reader.GetValue(Reader.GetOrdinal("Column5"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column6")) Then m_Column6 = Reader.GetValue(Reader.GetOrdinal("Column6"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column7")) Then m_Column7 = Reader.GetValue(Reader.GetOrdinal("Column7"))
        Catch ex As System.IndexOutOfRangeException
            Reader.Close()
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As System.Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

#End Region

End Class
