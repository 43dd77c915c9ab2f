''' <summary>
''' Represents the record from the Menu4Modules table.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMenu4Module
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields start at 0 for the two Integer columns and Nothing for the String columns.
    ''' They are filled either by SetFieldValuesToFieldMembers or through the property setters.
    ''' </summary>
    Private m_ModuleId As Integer
    Private m_MenuInformation As String
    Private m_Options4Modules As String
    Private m_MasterSettings As String
    Private m_StatisticsSettings As String
    Private m_SeriesSettings As String
    Private m_PrintManager As String
    Private m_PackageId As Integer
    Private m_AutolistSettings As String
    Private m_Column1 As String
    Private m_Column2 As String
    Private m_Column3 As String
    Private m_Column4 As String
    Private m_Column5 As String
    Private m_Column6 As String
    Private m_Column7 As String

    Public Property [ModuleId]() As Integer
        Get
            ' While IsAffected is true the cached value is not handed out and
            ' NoCurrentMenu4ModuleException is thrown instead. The setter below uses the same
            ' gate, so no field can be read or changed in that state.
            If Not IsAffected Then
                Return m_ModuleId
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The checks run before any state is touched. A column that already has an entry
                ' under its "@param_" key in ExpressionParams cannot also take a plain value, and
                ' ExpressionFoundException names the property.
                If ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw New ExpressionFoundException("ModuleId")
                End If

                m_ModuleId = Value
                ' Key and value are both the column name, so setting the same property twice keeps
                ' a single entry under that key.
                DirtyFields("ModuleId") = "ModuleId"
                ' The "@param_ModuleId" key here must be spelled exactly like the one tested in
                ' ExpressionParams above, or the conflict check and the stored value would refer
                ' to different entries.
                AssignmentParams("@param_ModuleId") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    Public Property [MenuInformation]() As String
        Get
            If Not IsAffected Then
                Return m_MenuInformation
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The key tested here and the key written into AssignmentParams must stay
                ' identical when renaming this column.
                If ExpressionParams.ContainsKey("@param_MenuInformation") Then
                    Throw New ExpressionFoundException("MenuInformation")
                End If

                m_MenuInformation = Value
                DirtyFields("MenuInformation") = "MenuInformation"
                AssignmentParams("@param_MenuInformation") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    Public Property [Options4Modules]() As String
        Get
            If Not IsAffected Then
                Return m_Options4Modules
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Options4Modules") Then
                    Throw New ExpressionFoundException("Options4Modules")
                End If

                m_Options4Modules = Value
                DirtyFields("Options4Modules") = "Options4Modules"
                AssignmentParams("@param_Options4Modules") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the ModuleId pattern for MasterSettings. A conflicting expression entry is rejected
    ''' before m_MasterSettings changes.
    ''' </summary>
    Public Property [MasterSettings]() As String
        Get
            If Not IsAffected Then
                Return m_MasterSettings
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterSettings") Then
                    Throw New ExpressionFoundException("MasterSettings")
                End If

                m_MasterSettings = Value
                DirtyFields("MasterSettings") = "MasterSettings"
                AssignmentParams("@param_MasterSettings") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the ModuleId pattern for StatisticsSettings. Reading or writing while IsAffected is
    ''' true throws NoCurrentMenu4ModuleException.
    ''' </summary>
    Public Property [StatisticsSettings]() As String
        Get
            If Not IsAffected Then
                Return m_StatisticsSettings
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StatisticsSettings") Then
                    Throw New ExpressionFoundException("StatisticsSettings")
                End If

                m_StatisticsSettings = Value
                DirtyFields("StatisticsSettings") = "StatisticsSettings"
                AssignmentParams("@param_StatisticsSettings") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    Public Property [SeriesSettings]() As String
        Get
            If Not IsAffected Then
                Return m_SeriesSettings
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesSettings") Then
                    Throw New ExpressionFoundException("SeriesSettings")
                End If

                m_SeriesSettings = Value
                DirtyFields("SeriesSettings") = "SeriesSettings"
                AssignmentParams("@param_SeriesSettings") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the ModuleId pattern for PrintManager. Assigning Nothing is accepted and is queued
    ''' in AssignmentParams like any other value.
    ''' </summary>
    Public Property [PrintManager]() As String
        Get
            If Not IsAffected Then
                Return m_PrintManager
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintManager") Then
                    Throw New ExpressionFoundException("PrintManager")
                End If

                m_PrintManager = Value
                DirtyFields("PrintManager") = "PrintManager"
                AssignmentParams("@param_PrintManager") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column using the ModuleId pattern. Its default of 0 is indistinguishable from a
    ''' stored 0 or a NULL column that was skipped during loading.
    ''' </summary>
    Public Property [PackageId]() As Integer
        Get
            If Not IsAffected Then
                Return m_PackageId
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PackageId") Then
                    Throw New ExpressionFoundException("PackageId")
                End If

                m_PackageId = Value
                DirtyFields("PackageId") = "PackageId"
                AssignmentParams("@param_PackageId") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    Public Property [AutolistSettings]() As String
        Get
            If Not IsAffected Then
                Return m_AutolistSettings
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutolistSettings") Then
                    Throw New ExpressionFoundException("AutolistSettings")
                End If

                m_AutolistSettings = Value
                DirtyFields("AutolistSettings") = "AutolistSettings"
                AssignmentParams("@param_AutolistSettings") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    Public Property [Column1]() As String
        Get
            If Not IsAffected Then
                Return m_Column1
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column1") Then
                    Throw New ExpressionFoundException("Column1")
                End If

                m_Column1 = Value
                DirtyFields("Column1") = "Column1"
                AssignmentParams("@param_Column1") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same gate, conflict check and bookkeeping as Column1, for Column2.
    ''' </summary>
    Public Property [Column2]() As String
        Get
            If Not IsAffected Then
                Return m_Column2
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column2") Then
                    Throw New ExpressionFoundException("Column2")
                End If

                m_Column2 = Value
                DirtyFields("Column2") = "Column2"
                AssignmentParams("@param_Column2") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same gate, conflict check and bookkeeping as Column1, for Column3.
    ''' </summary>
    Public Property [Column3]() As String
        Get
            If Not IsAffected Then
                Return m_Column3
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column3") Then
                    Throw New ExpressionFoundException("Column3")
                End If

                m_Column3 = Value
                DirtyFields("Column3") = "Column3"
                AssignmentParams("@param_Column3") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same gate, conflict check and bookkeeping as Column1, for Column4.
    ''' </summary>
    Public Property [Column4]() As String
        Get
            If Not IsAffected Then
                Return m_Column4
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column4") Then
                    Throw New ExpressionFoundException("Column4")
                End If

                m_Column4 = Value
                DirtyFields("Column4") = "Column4"
                AssignmentParams("@param_Column4") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same gate, conflict check and bookkeeping as Column1, for Column5.
    ''' </summary>
    Public Property [Column5]() As String
        Get
            If Not IsAffected Then
                Return m_Column5
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column5") Then
                    Throw New ExpressionFoundException("Column5")
                End If

                m_Column5 = Value
                DirtyFields("Column5") = "Column5"
                AssignmentParams("@param_Column5") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same gate, conflict check and bookkeeping as Column1, for Column6.
    ''' </summary>
    Public Property [Column6]() As String
        Get
            If Not IsAffected Then
                Return m_Column6
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column6") Then
                    Throw New ExpressionFoundException("Column6")
                End If

                m_Column6 = Value
                DirtyFields("Column6") = "Column6"
                AssignmentParams("@param_Column6") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same gate, conflict check and bookkeeping as Column1, for Column7, the last mapped column.
    ''' </summary>
    Public Property [Column7]() As String
        Get
            If Not IsAffected Then
                Return m_Column7
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column7") Then
                    Throw New ExpressionFoundException("Column7")
                End If

                m_Column7 = Value
                DirtyFields("Column7") = "Column7"
                AssignmentParams("@param_Column7") = Value
            Else
                Throw New NoCurrentMenu4ModuleException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Only passes the connection and optional transaction to GenericWrapper, without a condition
    ''' string. Table is set only after the base constructor has returned, so nothing the base
    ''' constructor runs can see "Menu4Modules" yet.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "Menu4Modules"
    End Sub

    ' Constructor.
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition, connection, transaction and lock flag go to GenericWrapper unchanged.
        ' Because Table is assigned afterwards, any work the base constructor does happens before
        ' Table holds the table name.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "Menu4Modules"
    End Sub

    ' Set the record values to the internal member variables.
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Writes straight into the backing fields, bypassing the setters. Loaded values are
        ' therefore neither checked against ExpressionParams nor added to DirtyFields or
        ' AssignmentParams.
        Try
            ' Each column is found by name with GetOrdinal, so the reader must expose all sixteen
            ' columns; a missing one makes GetOrdinal throw. A NULL column is skipped and the
            ' field keeps its previous value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
                ' CType converts the boxed database value rather than requiring an exact Int32. A
                ' value outside the Integer range raises an OverflowException.
                m_ModuleId = CType(Reader.GetValue(Reader.GetOrdinal("ModuleId")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuInformation")) Then
                ' Text columns are cast to String. Any non-NULL value, including an empty string,
                ' replaces the field.
                m_MenuInformation = CType(Reader.GetValue(Reader.GetOrdinal("MenuInformation")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Options4Modules")) Then
                m_Options4Modules = CType(Reader.GetValue(Reader.GetOrdinal("Options4Modules")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterSettings")) Then
                m_MasterSettings = CType(Reader.GetValue(Reader.GetOrdinal("MasterSettings")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("StatisticsSettings")) Then
                m_StatisticsSettings = CType(Reader.GetValue(Reader.GetOrdinal("StatisticsSettings")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesSettings")) Then
                m_SeriesSettings = CType(Reader.GetValue(Reader.GetOrdinal("SeriesSettings")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintManager")) Then
                m_PrintManager = CType(Reader.GetValue(Reader.GetOrdinal("PrintManager")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageId")) Then
                ' PackageId gets the same Integer conversion as ModuleId. A NULL here leaves
                ' m_PackageId at 0 on a fresh instance.
                m_PackageId = CType(Reader.GetValue(Reader.GetOrdinal("PackageId")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AutolistSettings")) Then
                m_AutolistSettings = CType(Reader.GetValue(Reader.GetOrdinal("AutolistSettings")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column1")) Then
                ' Column1 through Column7 are loaded in the same way; only non-NULL values
                ' overwrite their fields.
                m_Column1 = CType(Reader.GetValue(Reader.GetOrdinal("Column1")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column2")) Then
                m_Column2 = CType(Reader.GetValue(Reader.GetOrdinal("Column2")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column3")) Then
                m_Column3 = CType(Reader.GetValue(Reader.GetOrdinal("Column3")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column4")) Then
                m_Column4 = CType(Reader.GetValue(Reader.GetOrdinal("Column4")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column5")) Then
                m_Column5 = CType(Reader.GetValue(Reader.GetOrdinal("Column5")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column6")) Then
                m_Column6 = CType(Reader.GetValue(Reader.GetOrdinal("Column6")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column7")) Then
                m_Column7 = CType(Reader.GetValue(Reader.GetOrdinal("Column7")), String)
            End If

        Catch ex As Exception
            ' The caught exception is thrown again, so the caller sees the same exception object
            ' from GetOrdinal, IsDBNull or a conversion.
            Throw ex
        End Try
    End Sub

End Class
