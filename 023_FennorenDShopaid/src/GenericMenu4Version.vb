<Serializable()> _
Public MustInherit Class GenericMenu4Version
    Inherits GenericWrapper


#Region "Public Class Properties"

    ''' <summary>
    ''' Backing fields hold the value last loaded by SetFieldValuesToFieldMembers or last assigned
    ''' through a setter. Before either happens they keep the language defaults, 0 for the two
    ''' Integer ids and Nothing for each String. A NULL column leaves them as they were.
    ''' </summary>
    Dim m_PackageId As Integer
    Dim m_ModuleId As Integer
    Dim m_VersionNumber As String
    Dim m_MenuInformation As String
    Dim m_Options4Modules As String
    Dim m_MasterSettings As String
    Dim m_StatisticsSettings As String
    Dim m_SeriesSettings As String
    Dim m_PrintManager As String
    Dim m_AutoListSettings As String
    Dim m_Column1 As String
    Dim m_Column2 As String
    Dim m_Column3 As String
    Dim m_Column4 As String
    Dim m_Column5 As String
    Dim m_Column6 As String
    Dim m_Column7 As String
#End Region

#Region "Properties"

    ''' <summary>
    ''' Both accessors test IsAffected first. When it is True, reading or writing throws
    ''' NoCurrentMenu4VersionException, so code that may run in that state must check it before
    ''' touching any property. The getter returns only the in-memory field and does not go back to
    ''' the database.
    ''' </summary>
    Public Property PackageId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PackageId
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' An entry "@param_PackageId" in ExpressionParams makes a plain assignment fail
                ' with ExpressionFoundException. The check runs before any state changes, so a
                ' rejected set leaves the field, DirtyFields and AssignmentParams exactly as they
                ' were.
                If Me.ExpressionParams.ContainsKey("@param_PackageId") Then
                    Throw New ExpressionFoundException("PackageId")
                End If
                m_PackageId = Value
                ' The column name serves as both key and value. Setting PackageId twice writes the
                ' same key again, so DirtyFields lists the column once, however many times it was
                ' changed.
                DirtyFields("PackageId") = "PackageId"
                ' The key is "@param_" followed by the exact column name, the same literal tested
                ' against ExpressionParams a few lines up. Renaming a column means changing the
                ' field name, both "@param_" strings and the reader column name together. For
                ' example, assigning 7 leaves AssignmentParams("@param_PackageId") = 7.
                AssignmentParams("@param_PackageId") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' ModuleId follows the PackageId pattern with its own keys. A stored 0 looks the same through
    ''' the getter as a field that was never loaded or assigned.
    ''' </summary>
    Public Property ModuleId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ModuleId
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw New ExpressionFoundException("ModuleId")
                End If
                m_ModuleId = Value
                DirtyFields("ModuleId") = "ModuleId"
                AssignmentParams("@param_ModuleId") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' The setter takes any String, including Nothing or an empty string, and records it in
    ''' AssignmentParams as given, with no length or format check.
    ''' </summary>
    Public Property VersionNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_VersionNumber
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VersionNumber") Then
                    Throw New ExpressionFoundException("VersionNumber")
                End If
                m_VersionNumber = Value
                DirtyFields("VersionNumber") = "VersionNumber"
                AssignmentParams("@param_VersionNumber") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' The getter returns Nothing, not an empty string, when the loaded column was NULL on a fresh
    ''' instance and nothing was assigned since.
    ''' </summary>
    Public Property MenuInformation() As String
        Get
            If Not Me.IsAffected Then
                Return m_MenuInformation
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MenuInformation") Then
                    Throw New ExpressionFoundException("MenuInformation")
                End If
                m_MenuInformation = Value
                DirtyFields("MenuInformation") = "MenuInformation"
                AssignmentParams("@param_MenuInformation") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Each String property from here on repeats the same guard, expression check, assignment and
    ''' two recordings, keyed by its own name. Editing one touches only that column's keys.
    ''' </summary>
    Public Property Options4Modules() As String
        Get
            If Not Me.IsAffected Then
                Return m_Options4Modules
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Options4Modules") Then
                    Throw New ExpressionFoundException("Options4Modules")
                End If
                m_Options4Modules = Value
                DirtyFields("Options4Modules") = "Options4Modules"
                AssignmentParams("@param_Options4Modules") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property MasterSettings() As String
        Get
            If Not Me.IsAffected Then
                Return m_MasterSettings
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MasterSettings") Then
                    Throw New ExpressionFoundException("MasterSettings")
                End If
                m_MasterSettings = Value
                DirtyFields("MasterSettings") = "MasterSettings"
                AssignmentParams("@param_MasterSettings") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property StatisticsSettings() As String
        Get
            If Not Me.IsAffected Then
                Return m_StatisticsSettings
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_StatisticsSettings") Then
                    Throw New ExpressionFoundException("StatisticsSettings")
                End If
                m_StatisticsSettings = Value
                DirtyFields("StatisticsSettings") = "StatisticsSettings"
                AssignmentParams("@param_StatisticsSettings") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property SeriesSettings() As String
        Get
            If Not Me.IsAffected Then
                Return m_SeriesSettings
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesSettings") Then
                    Throw New ExpressionFoundException("SeriesSettings")
                End If
                m_SeriesSettings = Value
                DirtyFields("SeriesSettings") = "SeriesSettings"
                AssignmentParams("@param_SeriesSettings") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property PrintManager() As String
        Get
            If Not Me.IsAffected Then
                Return m_PrintManager
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintManager") Then
                    Throw New ExpressionFoundException("PrintManager")
                End If
                m_PrintManager = Value
                DirtyFields("PrintManager") = "PrintManager"
                AssignmentParams("@param_PrintManager") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property AutoListSettings() As String
        Get
            If Not Me.IsAffected Then
                Return m_AutoListSettings
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AutoListSettings") Then
                    Throw New ExpressionFoundException("AutoListSettings")
                End If
                m_AutoListSettings = Value
                DirtyFields("AutoListSettings") = "AutoListSettings"
                AssignmentParams("@param_AutoListSettings") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property Column1() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column1
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column1") Then
                    Throw New ExpressionFoundException("Column1")
                End If
                m_Column1 = Value
                DirtyFields("Column1") = "Column1"
                AssignmentParams("@param_Column1") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property Column2() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column2
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column2") Then
                    Throw New ExpressionFoundException("Column2")
                End If
                m_Column2 = Value
                DirtyFields("Column2") = "Column2"
                AssignmentParams("@param_Column2") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property Column3() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column3
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column3") Then
                    Throw New ExpressionFoundException("Column3")
                End If
                m_Column3 = Value
                DirtyFields("Column3") = "Column3"
                AssignmentParams("@param_Column3") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property Column4() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column4
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column4") Then
                    Throw New ExpressionFoundException("Column4")
                End If
                m_Column4 = Value
                DirtyFields("Column4") = "Column4"
                AssignmentParams("@param_Column4") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property Column5() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column5
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column5") Then
                    Throw New ExpressionFoundException("Column5")
                End If
                m_Column5 = Value
                DirtyFields("Column5") = "Column5"
                AssignmentParams("@param_Column5") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property Column6() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column6
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column6") Then
                    Throw New ExpressionFoundException("Column6")
                End If
                m_Column6 = Value
                DirtyFields("Column6") = "Column6"
                AssignmentParams("@param_Column6") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


    Public Property Column7() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column7
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column7") Then
                    Throw New ExpressionFoundException("Column7")
                End If
                m_Column7 = Value
                DirtyFields("Column7") = "Column7"
                AssignmentParams("@param_Column7") = Value
            Else
                Throw New NoCurrentMenu4VersionException()
            End If
        End Set
    End Property


#End Region

#Region "Methods"

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. Any work the base constructor performs
    ''' therefore runs before Table holds "Menu4Version".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "Menu4Version"

    End Sub


    ''' <summary>
    ''' Condition and IsLockRequired are passed to GenericWrapper unchanged. Their meaning lives
    ''' entirely in the base class, and IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "Menu4Version"
    End Sub
#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Copies the current row of Reader into the backing fields, so the reader must already be
    ''' positioned on a row. Each column is looked up by name twice, once for IsDBNull and once for
    ''' GetValue. A NULL column is skipped, and its field keeps its earlier value rather than being
    ''' reset. The method writes the fields directly, bypassing the setters, so loading adds nothing
    ''' to DirtyFields or AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Columns are read in this fixed order. If a later column fails, the fields already
            ' assigned keep their new values while the remaining ones keep their old values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageId")) Then
                ' GetValue returns Object, and the assignment relies on Visual Basic's implicit
                ' conversion to the field type. A value that cannot be converted raises
                ' InvalidCastException, which the general handler below catches.
                Me.m_PackageId = Reader.GetValue(Reader.GetOrdinal("PackageId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
                Me.m_ModuleId = Reader.GetValue(Reader.GetOrdinal("ModuleId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VersionNumber")) Then
                ' The other fields use the same conversion. A numeric column read into a String
                ' field becomes its text form, for example the number 3 becomes "3".
                Me.m_VersionNumber = Reader.GetValue(Reader.GetOrdinal("VersionNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuInformation")) Then
                Me.m_MenuInformation = Reader.GetValue(Reader.GetOrdinal("MenuInformation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Options4Modules")) Then
                Me.m_Options4Modules = Reader.GetValue(Reader.GetOrdinal("Options4Modules"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterSettings")) Then
                Me.m_MasterSettings = Reader.GetValue(Reader.GetOrdinal("MasterSettings"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StatisticsSettings")) Then
                Me.m_StatisticsSettings = Reader.GetValue(Reader.GetOrdinal("StatisticsSettings"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesSettings")) Then
                Me.m_SeriesSettings = Reader.GetValue(Reader.GetOrdinal("SeriesSettings"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintManager")) Then
                Me.m_PrintManager = Reader.GetValue(Reader.GetOrdinal("PrintManager"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoListSettings")) Then
                Me.m_AutoListSettings = Reader.GetValue(Reader.GetOrdinal("AutoListSettings"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column1")) Then
                Me.m_Column1 = Reader.GetValue(Reader.GetOrdinal("Column1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column2")) Then
                Me.m_Column2 = Reader.GetValue(Reader.GetOrdinal("Column2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column3")) Then
                Me.m_Column3 = Reader.GetValue(Reader.GetOrdinal("Column3"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column4")) Then
                Me.m_Column4 = Reader.GetValue(Reader.GetOrdinal("Column4"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column5")) Then
                Me.m_Column5 = Reader.GetValue(Reader.GetOrdinal("Column5"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column6")) Then
                Me.m_Column6 = Reader.GetValue(Reader.GetOrdinal("Column6"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column7")) Then
                Me.m_Column7 = Reader.GetValue(Reader.GetOrdinal("Column7"))
            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException when a named column is absent from the
            ' result set. The reader is closed before the new exception is thrown, so the caller
            ' must not read from it afterwards.
            Reader.Close()
            ' The caught exception's Message is inserted as-is between "The Field " and the table
            ' name. The final text therefore depends on what the data provider puts in that
            ' message.
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Any other failure, including a conversion error, also closes the reader before
            ' rethrowing. On success the reader stays open on the same row, and closing it is up
            ' to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
