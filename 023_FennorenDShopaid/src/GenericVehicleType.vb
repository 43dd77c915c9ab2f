' Maps one row of the VehicleType table onto typed properties for a subclass to build on, using
' the change-tracking collections inherited from GenericWrapper. Data comes in through
' SetFieldValuesToFieldMembers, which copies reader columns straight into the private fields. Data
' goes out through the property setters or SetProperties, which record each change in DirtyFields
' and AssignmentParams under an "@param_" name. GetProperties reads values back by property name
' through reflection. While IsAffected is True, every getter and setter here throws
' NoCurrentVehicleTypeException.
Imports System
Imports System.Data
Imports Fennoren
#Region "VehicleType"
<Serializable()> Public MustInherit Class GenericVehicleType : Inherits Fennoren.GenericWrapper
    'Constructor
#Region "Constructor"
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so anything the base constructor does runs
    ''' before Table holds "VehicleType".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "VehicleType"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "VehicleType"
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Until a row is loaded or a property is set, these fields keep their type defaults: 0,
    ''' Nothing, DateTime.MinValue and False.
    ''' </summary>
    Private m_VehicleTypeCode As Int32
    Private m_VehicleTypeName As String
    Private m_Abbreviation As String
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_IsActive As Boolean

    Public Property VehicleTypeCode() As Int32
        Get
            If Me.IsAffected = False Then
                Return m_VehicleTypeCode
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Get
        Set(ByVal Value As Int32)
            ' The IsAffected check runs first and the ExpressionParams check second. The field,
            ' DirtyFields and AssignmentParams are updated together only when both checks pass, so
            ' a rejected assignment leaves all three unchanged.
            If IsAffected = False Then
                ' A field whose "@param_" key is already in ExpressionParams cannot also take a
                ' plain value, so the setter throws ExpressionFoundException naming the property.
                If ExpressionParams.ContainsKey("@param_VehicleTypeCode") Then
                    Throw New ExpressionFoundException("VehicleTypeCode")
                Else
                    m_VehicleTypeCode = Value
                    ' Both collections are keyed by name, so setting the property twice leaves one
                    ' entry; setting 3 then 7 leaves "@param_VehicleTypeCode" = 7.
                    DirtyFields.Item("VehicleTypeCode") = "VehicleTypeCode"
                    AssignmentParams("@param_VehicleTypeCode") = Value
                End If
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Set
    End Property

    Public Property VehicleTypeName() As String
        Get
            If Me.IsAffected = False Then
                Return m_VehicleTypeName
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_VehicleTypeName") Then
                    Throw New ExpressionFoundException("VehicleTypeName")
                Else
                    m_VehicleTypeName = Value
                    DirtyFields.Item("VehicleTypeName") = "VehicleTypeName"
                    AssignmentParams("@param_VehicleTypeName") = Value
                End If
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If Me.IsAffected = False Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = Value
                    DirtyFields.Item("Abbreviation") = "Abbreviation"
                    AssignmentParams("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields.Item("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentVehicleTypeException
            End If

        End Set
    End Property


#End Region
    'Methods
#Region "Methods"
    ''' <summary>
    ''' Assigns the private fields directly, not through the setters, so a load neither checks
    ''' IsAffected nor adds to DirtyFields or AssignmentParams. A DBNull column is skipped and its
    ''' field keeps its previous value: reading a row with a null Abbreviation after one holding
    ''' "CAR" leaves "CAR" in place.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        '
        'This routine reads the table field values to the properties 
        '(or field members if no property exist) each time it is called
        '
        Try

            ' Columns are found by name through GetOrdinal, so their order in the reader does not
            ' matter, but all eight names must be present.
            If Reader.IsDBNull(Reader.GetOrdinal("VehicleTypeCode")) = False Then
                m_VehicleTypeCode = CType(Reader.GetValue(Reader.GetOrdinal("VehicleTypeCode")), Int32)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("VehicleTypeName")) = False Then
                m_VehicleTypeName = CType(Reader.GetValue(Reader.GetOrdinal("VehicleTypeName")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) = False Then
                m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("IsActive")) = False Then
                m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            End If

        Catch e As IndexOutOfRangeException ' when column not in record
            ' Both Catch branches close the reader before throwing, so a failed load does not
            ' leave it open; after a successful load it stays open for the caller.
            Reader.Close()
            ' GetOrdinal raises IndexOutOfRangeException for an unknown column name; that
            ' exception is turned into an ApplicationException quoting its message and Table.
            Throw New System.ApplicationException("The Field " & e.Message & " does not exist in table " & Table)
        Catch e As Exception
            Reader.Close()
            Throw e
        End Try

    End Sub

    ''' <summary>
    ''' Skips the property setters, so neither IsAffected nor ExpressionParams is checked and the
    ''' backing fields are not updated; a getter still returns the old value afterwards. Every key
    ''' must be a String because it is assigned to a String loop variable. An empty table changes
    ''' nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyKey As String
        Try
            '       Mark each given property as changed and store its value as an assignment parameter
            For Each PropertyKey In PropertyTable.Keys
                ' Keys that become equal once spaces are removed, such as "IsActive" and "Is
                ' Active", share one entry, and the one enumerated last wins in both collections.
                DirtyFields.Item(Replace(PropertyKey.ToString, " ", "")) = "" & Replace(PropertyKey.ToString, " ", "") & ""
                ' Spaces are removed from both the DirtyFields key and the parameter name. For key
                ' "Vehicle Type Name", DirtyFields gets "VehicleTypeName" and the parameter is
                ' "@param_VehicleTypeName".
                AssignmentParams("@param_" & Replace(PropertyKey.ToString, " ", "")) = PropertyTable(PropertyKey)
            Next 'PropertyKey

        Catch e As Exception
            Throw e
        End Try
    End Sub

    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim ParamTable As Hashtable = New Hashtable
        Dim PropertyKey As String
        Dim pInfo As Reflection.PropertyInfo
        Dim pTypeInfo As Type

        Try
            ' Me.GetType is the runtime subclass, so properties declared by a subclass can be
            ' requested as well.
            pTypeInfo = Me.GetType

            '       Copy the requested names to a new hashtable with name,value pair
            For Each PropertyKey In PropertyTable.Keys
                ' The keys are copied first because the next loop assigns into PropertyTable, and
                ' assigning to a Hashtable while enumerating its own Keys throws
                ' InvalidOperationException.
                ParamTable.Add(PropertyKey, PropertyTable(PropertyKey))
            Next 'Fieldkey

            '       Read the value of the property of the same name (blank spaces removed)
            '       and store it in the requested table
            For Each PropertyKey In ParamTable.Keys
                ' The lookup is case-sensitive and uses the name with spaces removed, while the
                ' result goes under the caller's original key. For "Vehicle Type Code",
                ' VehicleTypeCode is read and its value is stored under "Vehicle Type Code".
                pInfo = pTypeInfo.GetProperty(Replace(PropertyKey, " ", ""))

                If Not (pInfo Is Nothing) Then
                    ' GetValue runs the getter, so while IsAffected is True the
                    ' NoCurrentVehicleTypeException arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(PropertyKey) = pInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop, so keys enumerated earlier may already hold
                    ' property values while later ones keep what the caller passed in.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyKey, " ", "") & " in type VehicleType", Replace(PropertyKey, " ", ""), "VehicleType")
                End If

            Next 'Fieldkey

        Catch e As Exception
            Throw e
        End Try

    End Sub
#End Region

End Class
#End Region
