' Two abstract row classes, one for the PNetCity table and one for the PNetDistrict table, hold
' one row's column values in protected fields and expose them through properties built on
' GenericWrapper state. Every getter and setter first checks IsAffected and throws the table's
' NoCurrent exception when it is True. A setter refuses a column that already has a key in
' ExpressionParams. Otherwise it stores the value, records the column in DirtyFields and puts the
' value in AssignmentParams under a "p_" key. SetFieldValuesToFieldMembers fills the fields from a
' data reader, while SetProperties and GetProperties write and read columns by name through
' hashtables.
Imports Fennoren


''' <summary>
''' Marked serializable so derived row objects, with the column fields below, can go through the
''' runtime's serialization formatters; those formatters also need every base type to be
''' serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPNetCity
    Inherits GenericWrapper

    ''' <summary>
    ''' Each field mirrors one PNetCity column and is filled either by SetFieldValuesToFieldMembers
    ''' or by a property setter, never by SetProperties. Before any load the fields hold type
    ''' defaults: 0, Nothing, Date.MinValue or False.
    ''' </summary>
    Protected m_CityCode As Integer
    Protected m_CityName As String
    Protected m_DistrictCode As Integer
    Protected m_CreationDate As Date
    Protected m_ModifiedDate As Date
    Protected m_Createdbyuser As String
    Protected m_ModifiedByUser As String
    Protected m_IsInActive As Boolean


    ''' <summary>
    ''' Pattern shared by every property in both classes: the getter returns the field only while
    ''' IsAffected is False. The setter rejects a column whose "p_" key is already in
    ''' ExpressionParams, so through this setter a column cannot get both an expression and a plain
    ''' value. Otherwise it updates the field, marks the column and records the value.
    ''' </summary>
    Public Property CityCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CityCode
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Get
        Set(Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CityCode") = False Then
                    m_CityCode = Value
                    ' DirtyFields uses the property name as both key and value. A second
                    ' assignment to the same column writes the same keys again, and
                    ' AssignmentParams then holds the latest value.
                    DirtyFields("CityCode") = "CityCode"
                    AssignmentParams("p_CityCode") = Value
                Else
                    Throw New ExpressionFoundException("CityCode")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The same checks apply to CityName. A Nothing value is stored and passed on to
    ''' AssignmentParams as is, with no trimming or validation.
    ''' </summary>
    Public Property CityName() As String
        Get
            If Not IsAffected Then
                Return m_CityName
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CityName") = False Then
                    m_CityName = Value
                    DirtyFields("CityName") = "CityName"
                    AssignmentParams("p_CityName") = Value
                Else
                    Throw New ExpressionFoundException("CityName")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Set
    End Property


    Public Property DistrictCode() As Integer
        Get
            If Not IsAffected Then
                Return m_DistrictCode
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Get
        Set(Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_DistrictCode") = False Then
                    m_DistrictCode = Value
                    DirtyFields("DistrictCode") = "DistrictCode"
                    AssignmentParams("p_DistrictCode") = Value
                Else
                    Throw New ExpressionFoundException("DistrictCode")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Nothing in this class fills CreationDate or ModifiedDate on its own, so callers must set
    ''' them. An unset date stays at Date.MinValue.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Get
        Set(Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CreationDate") = False Then
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("p_CreationDate") = Value
                Else
                    Throw New ExpressionFoundException("CreationDate")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Set
    End Property


    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Get
        Set(Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ModifiedDate") = False Then
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("p_ModifiedDate") = Value
                Else
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The spelling Createdbyuser, with lower-case b and u, is used alike for the field, the
    ''' DirtyFields key, the p_ parameter and the reader column. Renaming it in only one place
    ''' breaks the match.
    ''' </summary>
    Public Property Createdbyuser() As String
        Get
            If Not IsAffected Then
                Return m_Createdbyuser
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_Createdbyuser") = False Then
                    m_Createdbyuser = Value
                    DirtyFields("Createdbyuser") = "Createdbyuser"
                    AssignmentParams("p_Createdbyuser") = Value
                Else
                    Throw New ExpressionFoundException("Createdbyuser")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Set
    End Property


    Public Property ModifiedByUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedByUser
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ModifiedByUser") = False Then
                    m_ModifiedByUser = Value
                    DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("p_ModifiedByUser") = Value
                Else
                    Throw New ExpressionFoundException("ModifiedByUser")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Set
    End Property


    ''' <summary>
    ''' IsInActive is a plain Boolean. Setting it records the change the same way the other setters
    ''' do and triggers nothing else here.
    ''' </summary>
    Public Property IsInActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsInActive
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Get
        Set(Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_IsInActive") = False Then
                    m_IsInActive = Value
                    DirtyFields("IsInActive") = "IsInActive"
                    AssignmentParams("p_IsInActive") = Value
                Else
                    Throw New ExpressionFoundException("IsInActive")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetCityException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Builds an empty row object on the given connection, with no transaction unless one is
    ''' passed. Table is set to the PNetCity name after the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.Common.DbConnection, Optional ByVal Transaction As System.Data.Common.DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "PNetCity"
    End Sub

    ''' <summary>
    ''' Passes Condition, Transaction, IsLockRequired and LockType unchanged to the GenericWrapper
    ''' constructor, then names the table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Table = "PNetCity"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the fields by column name. Each name goes through GetOrdinal, so
    ''' the result set must contain all eight columns or the lookup fails. A NULL column is skipped
    ''' and leaves its field at the earlier value. CType converts what the reader returns, so a
    ''' numeric 1 in IsInActive becomes True and a Decimal 5 in CityCode becomes 5. The fields
    ''' filled here are not marked dirty. Because the method is Overridable, a derived class can
    ''' replace or extend it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
                m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CityName")) Then
                m_CityName = CType(Reader.GetValue(Reader.GetOrdinal("CityName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DistrictCode")) Then
                m_DistrictCode = CType(Reader.GetValue(Reader.GetOrdinal("DistrictCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then
                m_Createdbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsInActive")) Then
                m_IsInActive = CType(Reader.GetValue(Reader.GetOrdinal("IsInActive")), Boolean)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Bulk assignment from a hashtable that maps column names to values. Unlike the setters, it
    ''' skips the IsAffected and ExpressionParams checks and leaves the m_ fields untouched, so
    ''' getters keep returning the old values. Keys must be strings, or the For Each cast fails.
    ''' Names are not checked against real properties.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Try
            For Each fld As String In PropertyTable.Keys
                DirtyFields(fld) = "" + fld + ""
                ' Spaces are stripped only for the parameter key. "City Name" therefore gives
                ' DirtyFields("City Name") but AssignmentParams("p_CityName"), which is the same
                ' key the CityName setter uses.
                AssignmentParams("p_" + Replace(fld.ToString, " ", "")) = PropertyTable(fld)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Pass a hashtable that contains Keys as properties names and empty values.
    ''' The hashtable is populated with the current values of the corresponding properties for which the key was defined 
    ''' <example>
    ''' <code>
    ''' Dim htbPropertyToRead as New Hashtable
    ''' 
    ''' htbPropertiesRead.Add ("PropertyName1",Nothing)
    ''' htbPropertiesRead.Add ("PropertyName2",Nothing)
    ''' htbPropertiesRead.Add ("PropertyName3",Nothing)
    ''' 
    ''' myRowObject.GetProperties (ref htbProperiesRead)
    ''' 
    ''' MessageBox.Show (htbPropertiesRead("PropertyName2"))
    ''' MessageBox.Show (htbPropertiesRead("PropertyName3"))
    ''' </code>
    ''' </example>
    ''' </summary>
    ''' <param name="PropertyTable">The Hashtable to populate with current values.</param>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        ' The keys are copied into tempTable first, because writing PropertyTable(k) while
        ' enumerating PropertyTable.Keys would invalidate that enumerator. The loop below walks
        ' the copy and writes into the caller's table in place.
        Dim tempTable As New Hashtable
        Dim pinf As Reflection.PropertyInfo
        Try
            Dim tp As Type = Me.GetType
            For Each s As String In PropertyTable.Keys
                tempTable.Add(s, PropertyTable(s))
            Next

            For Each k As String In tempTable.Keys
                ' Me.GetType is the concrete derived type, so public properties added by a
                ' subclass are found too. Spaces are removed for the lookup, yet the value goes
                ' back under the caller's original key, so "City Name" reads CityName and is
                ' stored under "City Name".
                pinf = tp.GetProperty(Replace(k, " ", ""))
                If Not pinf Is Nothing Then
                    ' GetValue runs the getter. When IsAffected is True, the
                    ' NoCurrentPNetCityException therefore arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(k) = pinf.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Keys processed before it already hold their
                    ' new values, while the rest keep what the caller put in. The order follows
                    ' the hashtable's enumeration, which is not the order of insertion.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(k, " ", "") + " in type " + "PNetCity", Replace(k, " ", ""), "PNetCity")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class


''' <summary>
''' District counterpart of GenericPNetCity, with the same field-and-tracking pattern over the
''' PNetDistrict table. It throws NoCurrentPNetDistrictException when IsAffected is True.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPNetDistrict
    Inherits GenericWrapper

    ''' <summary>
    ''' DistrictCode is an Integer here, but StateCode is held as a String. The setter types and the
    ''' reader casts follow that split.
    ''' </summary>
    Protected m_DistrictCode As Integer
    Protected m_DistrictName As String
    Protected m_StateCode As String
    Protected m_CreationDate As Date
    Protected m_ModifiedDate As Date
    Protected m_Createdbyuser As String
    Protected m_ModifiedByUser As String
    Protected m_IsInActive As Boolean


    ''' <summary>
    ''' Same guard and tracking sequence as the city properties; only the exception type differs.
    ''' </summary>
    Public Property DistrictCode() As Integer
        Get
            If Not IsAffected Then
                Return m_DistrictCode
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Get
        Set(Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_DistrictCode") = False Then
                    m_DistrictCode = Value
                    DirtyFields("DistrictCode") = "DistrictCode"
                    AssignmentParams("p_DistrictCode") = Value
                Else
                    Throw New ExpressionFoundException("DistrictCode")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Set
    End Property


    Public Property DistrictName() As String
        Get
            If Not IsAffected Then
                Return m_DistrictName
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_DistrictName") = False Then
                    m_DistrictName = Value
                    DirtyFields("DistrictName") = "DistrictName"
                    AssignmentParams("p_DistrictName") = Value
                Else
                    Throw New ExpressionFoundException("DistrictName")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Set
    End Property


    ''' <summary>
    ''' StateCode takes any string, including Nothing or an empty value, with no format check before
    ''' it is recorded.
    ''' </summary>
    Public Property StateCode() As String
        Get
            If Not IsAffected Then
                Return m_StateCode
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_StateCode") = False Then
                    m_StateCode = Value
                    DirtyFields("StateCode") = "StateCode"
                    AssignmentParams("p_StateCode") = Value
                Else
                    Throw New ExpressionFoundException("StateCode")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Set
    End Property


    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Get
        Set(Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CreationDate") = False Then
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("p_CreationDate") = Value
                Else
                    Throw New ExpressionFoundException("CreationDate")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Set
    End Property


    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Get
        Set(Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ModifiedDate") = False Then
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("p_ModifiedDate") = Value
                Else
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Set
    End Property


    ''' <summary>
    ''' This class uses the same Createdbyuser spelling for the field, the keys and the column.
    ''' </summary>
    Public Property Createdbyuser() As String
        Get
            If Not IsAffected Then
                Return m_Createdbyuser
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_Createdbyuser") = False Then
                    m_Createdbyuser = Value
                    DirtyFields("Createdbyuser") = "Createdbyuser"
                    AssignmentParams("p_Createdbyuser") = Value
                Else
                    Throw New ExpressionFoundException("Createdbyuser")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Set
    End Property


    Public Property ModifiedByUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedByUser
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ModifiedByUser") = False Then
                    m_ModifiedByUser = Value
                    DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("p_ModifiedByUser") = Value
                Else
                    Throw New ExpressionFoundException("ModifiedByUser")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Set
    End Property


    Public Property IsInActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsInActive
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Get
        Set(Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_IsInActive") = False Then
                    m_IsInActive = Value
                    DirtyFields("IsInActive") = "IsInActive"
                    AssignmentParams("p_IsInActive") = Value
                Else
                    Throw New ExpressionFoundException("IsInActive")
                End If
            Else
                Throw New Fennoren.PNet.NoCurrentPNetDistrictException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Sets Table to PNetDistrict once the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.Common.DbConnection, Optional ByVal Transaction As System.Data.Common.DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "PNetDistrict"
    End Sub

    ''' <summary>
    ''' Forwards the condition, transaction and lock settings unchanged before naming the table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Table = "PNetDistrict"
    End Sub

    ''' <summary>
    ''' Loads the row the same way as the city version, with DistrictName and StateCode in place of
    ''' CityCode and CityName. All eight columns must be present, and NULLs keep the prior field
    ''' values.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("DistrictCode")) Then
                m_DistrictCode = CType(Reader.GetValue(Reader.GetOrdinal("DistrictCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DistrictName")) Then
                m_DistrictName = CType(Reader.GetValue(Reader.GetOrdinal("DistrictName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StateCode")) Then
                ' CType to String turns a numeric column value into its text, so 12 becomes "12".
                m_StateCode = CType(Reader.GetValue(Reader.GetOrdinal("StateCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then
                m_Createdbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsInActive")) Then
                m_IsInActive = CType(Reader.GetValue(Reader.GetOrdinal("IsInActive")), Boolean)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Like the city version, this fills only DirtyFields and AssignmentParams and bypasses the
    ''' fields and the ExpressionParams check. A key such as "District Name" lands as
    ''' DirtyFields("District Name") and AssignmentParams("p_DistrictName").
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Try
            For Each fld As String In PropertyTable.Keys
                DirtyFields(fld) = "" + fld + ""
                AssignmentParams("p_" + Replace(fld.ToString, " ", "")) = PropertyTable(fld)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Pass a hashtable that contains Keys as properties names and empty values.
    ''' The hashtable is populated with the current values of the corresponding properties for which the key was defined 
    ''' <example>
    ''' <code>
    ''' Dim htbPropertyToRead as New Hashtable
    ''' 
    ''' htbPropertiesRead.Add ("PropertyName1",Nothing)
    ''' htbPropertiesRead.Add ("PropertyName2",Nothing)
    ''' htbPropertiesRead.Add ("PropertyName3",Nothing)
    ''' 
    ''' myRowObject.GetProperties (ref htbProperiesRead)
    ''' 
    ''' MessageBox.Show (htbPropertiesRead("PropertyName2"))
    ''' MessageBox.Show (htbPropertiesRead("PropertyName3"))
    ''' </code>
    ''' </example>
    ''' </summary>
    ''' <param name="PropertyTable">The Hashtable to populate with current values.</param>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        ' Copying the keys first lets the second loop write into PropertyTable without breaking
        ' the enumeration.
        Dim tempTable As New Hashtable
        Dim pinf As Reflection.PropertyInfo
        Try
            Dim tp As Type = Me.GetType
            For Each s As String In PropertyTable.Keys
                tempTable.Add(s, PropertyTable(s))
            Next

            For Each k As String In tempTable.Keys
                ' The lookup uses the runtime type with spaces stripped, and the value is written
                ' back under the key as the caller spelled it.
                pinf = tp.GetProperty(Replace(k, " ", ""))
                If Not pinf Is Nothing Then
                    PropertyTable(k) = pinf.GetValue(Me, Nothing)
                Else
                    ' The exception carries the stripped property name and the PNetDistrict type
                    ' name. Values already written for earlier keys stay in the caller's table.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(k, " ", "") + " in type " + "PNetDistrict", Replace(k, " ", ""), "PNetDistrict")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
