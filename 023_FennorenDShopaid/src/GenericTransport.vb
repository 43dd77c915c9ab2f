<Serializable()> _
Public MustInherit Class GenericTransport
    Inherits Fennoren.GenericWrapper


#Region "Field Members "
    ''' <summary>
    ''' Backing values for the TransportMaster columns. They are written only by the property
    ''' setters and by SetFieldValuesToFieldMembers, so a column that is never loaded and never set
    ''' keeps the type default: Nothing for strings, 0 for Int32, False for Boolean and
    ''' Date.MinValue for dates.
    ''' </summary>
    Private m_TransportCode As String
    Private m_TransportName As String
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    Private m_CityCode As Int32
    Private m_Pincode As String
    Private m_PhoneNumber As String
    Private m_MobileNumber As String
    Private m_ContactPerson As String
    Private m_CreatedbyUser As String
    Private m_CreationDate As Date
    Private m_ModifiedbyUser As String
    Private m_ModifiedDate As Date
    Private m_IsActive As Boolean
    Private m_Masterid As Int32

#End Region

#Region "Properties "
    ''' <summary>
    ''' Every property below follows this pattern, so a change to how one column is guarded or
    ''' recorded usually has to be repeated in all sixteen.
    ''' </summary>
    Public Property TransportCode() As String
        Get
            ' When IsAffected is True, both the getter and the setter throw
            ' NoCurrentTransportException instead of touching the field.
            If Me.IsAffected = False Then
                TransportCode = m_TransportCode
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                ' When an expression parameter is already registered for this column, a plain
                ' value would compete with it for the same column. The setter therefore throws
                ' ExpressionFoundException with the property name and leaves the field,
                ' DirtyFields and AssignmentParams unchanged.
                If ExpressionParams.ContainsKey("@param_TransportCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("TransportCode")
                Else
                    m_TransportCode = Value
                    ' The key and the value are both the column name, so setting the same property
                    ' twice still leaves a single DirtyFields entry for it.
                    DirtyFields("TransportCode") = "TransportCode"
                    ' The parameter name is "@param_" plus the column name, the same form that
                    ' ExpressionParams is checked against above and that SetProperties builds.
                    ' Assigning by key means a later set replaces the value held for this column.
                    AssignmentParams.Item("@param_TransportCode") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property TransportName() As String
        Get
            If Me.IsAffected = False Then
                TransportName = m_TransportName
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransportName") = True Then
                    Throw New Fennoren.ExpressionFoundException("TransportName")
                Else
                    m_TransportName = Value
                    DirtyFields("TransportName") = "TransportName"
                    AssignmentParams.Item("@param_TransportName") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property Address1() As String
        Get
            If Me.IsAffected = False Then
                Address1 = m_Address1
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address1") = True Then
                    Throw New Fennoren.ExpressionFoundException("Address1")
                Else
                    m_Address1 = Value
                    DirtyFields("Address1") = "Address1"
                    AssignmentParams.Item("@param_Address1") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property Address2() As String
        Get
            If Me.IsAffected = False Then
                Address2 = m_Address2
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address2") = True Then
                    Throw New Fennoren.ExpressionFoundException("Address2")
                Else
                    m_Address2 = Value
                    DirtyFields("Address2") = "Address2"
                    AssignmentParams.Item("@param_Address2") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property Address3() As String
        Get
            If Me.IsAffected = False Then
                Address3 = m_Address3
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address3") = True Then
                    Throw New Fennoren.ExpressionFoundException("Address3")
                Else
                    m_Address3 = Value
                    DirtyFields("Address3") = "Address3"
                    AssignmentParams.Item("@param_Address3") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The only integer columns are CityCode and Masterid. When either is null in the loaded row,
    ''' it reads as 0, or as whatever value the field held before the load.
    ''' </summary>
    Public Property CityCode() As Int32
        Get
            If Me.IsAffected = False Then
                CityCode = m_CityCode
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CityCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("CityCode")
                Else
                    m_CityCode = Value
                    DirtyFields("CityCode") = "CityCode"
                    AssignmentParams.Item("@param_CityCode") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property Pincode() As String
        Get
            If Me.IsAffected = False Then
                Pincode = m_Pincode
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Pincode") = True Then
                    Throw New Fennoren.ExpressionFoundException("Pincode")
                Else
                    m_Pincode = Value
                    DirtyFields("Pincode") = "Pincode"
                    AssignmentParams.Item("@param_Pincode") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property PhoneNumber() As String
        Get
            If Me.IsAffected = False Then
                PhoneNumber = m_PhoneNumber
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PhoneNumber") = True Then
                    Throw New Fennoren.ExpressionFoundException("PhoneNumber")
                Else
                    m_PhoneNumber = Value
                    DirtyFields("PhoneNumber") = "PhoneNumber"
                    AssignmentParams.Item("@param_PhoneNumber") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property MobileNumber() As String
        Get
            If Me.IsAffected = False Then
                MobileNumber = m_MobileNumber
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MobileNumber") = True Then
                    Throw New Fennoren.ExpressionFoundException("MobileNumber")
                Else
                    m_MobileNumber = Value
                    DirtyFields("MobileNumber") = "MobileNumber"
                    AssignmentParams.Item("@param_MobileNumber") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property ContactPerson() As String
        Get
            If Me.IsAffected = False Then
                ContactPerson = m_ContactPerson
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ContactPerson") = True Then
                    Throw New Fennoren.ExpressionFoundException("ContactPerson")
                Else
                    m_ContactPerson = Value
                    DirtyFields("ContactPerson") = "ContactPerson"
                    AssignmentParams.Item("@param_ContactPerson") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Me.IsAffected = False Then
                CreatedbyUser = m_CreatedbyUser
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") = True Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' When the row's CreationDate is null and nothing has been assigned, this returns
    ''' Date.MinValue rather than Nothing, because Date is a value type.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Me.IsAffected = False Then
                CreationDate = m_CreationDate
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Me.IsAffected = False Then
                ModifiedbyUser = m_ModifiedbyUser
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") = True Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If Me.IsAffected = False Then
                ModifiedDate = m_ModifiedDate
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A null IsActive column is skipped on load, so it reads as False on a fresh object, the same
    ''' as an explicit False.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Me.IsAffected = False Then
                IsActive = m_IsActive
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsActive") = True Then
                    Throw New Fennoren.ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams.Item("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property

    Public Property Masterid() As Int32
        Get
            If Me.IsAffected = False Then
                Masterid = m_Masterid
            Else
                Throw New NoCurrentTransportException()
            End If
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Masterid") = True Then
                    Throw New Fennoren.ExpressionFoundException("Masterid")
                Else
                    m_Masterid = Value
                    DirtyFields("Masterid") = "Masterid"
                    AssignmentParams.Item("@param_Masterid") = Value
                End If
            Else
                Throw New NoCurrentTransportException()
            End If
        End Set
    End Property


#End Region

#Region "Constructors"
    ''' <summary>
    ''' The base constructor runs first and Table is assigned only after it returns. Anything the
    ''' base constructor does therefore runs before Table holds "TransportMaster".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "TransportMaster"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged.
    ''' Table is again set only after the base call, as in the constructor above.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "TransportMaster"
    End Sub

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Copies one reader row into the private fields directly, bypassing the setters. It does not
    ''' check IsAffected, does not mark anything in DirtyFields and does not touch AssignmentParams.
    ''' The reader must already be on a row. Derived classes may override it to read more columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Try
            ' Each column is looked up by name. A DBNull value is skipped, so the field keeps its
            ' previous value instead of being reset. For example, loading a row with a null
            ' Pincode into an object that already holds "560001" leaves "560001" in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransportCode")) Then
                m_TransportCode = CType(Reader.GetValue(Reader.GetOrdinal("TransportCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransportName")) Then
                m_TransportName = CType(Reader.GetValue(Reader.GetOrdinal("TransportName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
                ' CType from the reader's object value needs a value convertible to Int32. A
                ' failing conversion falls to the general Catch below, which closes the reader and
                ' rethrows.
                m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PhoneNumber")) Then
                m_PhoneNumber = CType(Reader.GetValue(Reader.GetOrdinal("PhoneNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MobileNumber")) Then
                m_MobileNumber = CType(Reader.GetValue(Reader.GetOrdinal("MobileNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson")) Then
                m_ContactPerson = CType(Reader.GetValue(Reader.GetOrdinal("ContactPerson")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Masterid")) Then
                m_Masterid = CType(Reader.GetValue(Reader.GetOrdinal("Masterid")), Int32)
            End If

        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column name the reader does not
            ' have. The reader is closed, and the error is rethrown as an ApplicationException
            ' naming the table. Any fields assigned before the failing column keep their new
            ' values.
            Reader.Close()
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a bad cast, also closes the reader before rethrowing.
            ' Callers cannot keep reading from it after an exception here.
            Reader.Close()
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Marks each Hashtable key as a dirty column and queues its value as an assignment parameter.
    ''' Unlike the property setters, it checks neither IsAffected nor ExpressionParams and does not
    ''' write the private fields. The getters therefore still return the old values after this call.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Dim Key As String
        Try
            For Each Key In PropertyTable.Keys
                ' The DirtyFields key and the parameter name below both drop any spaces. For
                ' example, "Transport Code" gives DirtyFields("TransportCode") and
                ' "@param_TransportCode".
                DirtyFields(Replace(Key.ToString(), " ", "")) = "" & Replace(Key.ToString(), " ", "") & ""
                ' The value is stored exactly as given, with no conversion to the column's type. A
                ' key that matches no column is accepted here without any check.
                AssignmentParams.Item("@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
            Next

        Catch ex As Exception
            ' Any exception from enumeration or assignment is passed to the caller unchanged in
            ' type. Entries already processed stay in DirtyFields and AssignmentParams.
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Fills each value in the caller's Hashtable by reading the property whose name equals the key
    ''' with spaces removed. The keys themselves are left as given. For example, the key "Transport
    ''' Name" is looked up as the property TransportName, and its current value is stored back under
    ''' "Transport Name".
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim Key As String
        Dim Type As System.Type
        Dim Property1 As System.Reflection.PropertyInfo
        Dim FieldTable As New System.Collections.Hashtable
        Try
            Type = Me.GetType

            ' The keys are first copied into a separate table because PropertyTable is written to
            ' in the loop below. Changing a Hashtable while enumerating its own Keys collection
            ' makes the enumerator throw InvalidOperationException.
            For Each Key In PropertyTable.Keys
                FieldTable.Add(Key, PropertyTable(Key))
            Next

            For Each Key In FieldTable.Keys
                ' Me.GetType is the runtime type, so public properties added by a derived class
                ' are found as well. The lookup is case-sensitive, so "transportcode" does not
                ' match TransportCode.
                Property1 = Type.GetProperty(Replace(Key, " ", ""))
                If Not Property1 Is Nothing Then
                    ' The value is read through the property getter. When IsAffected is True, this
                    ' throws NoCurrentTransportException, as a direct read of the property would.
                    PropertyTable.Item(Key) = Property1.GetValue(Me, Nothing)
                Else
                    ' A key with no matching property stops the loop with
                    ' PropertyNotFoundException, reporting the space-stripped name and the type
                    ' name "Transport". Hashtable order is unspecified, so which of the other keys
                    ' were already filled before the throw is not predictable.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type Transport", Replace(Key, " ", ""), "Transport")
                End If
            Next

        Catch ex As Exception
            ' Exceptions from the getters or from the lookup reach the caller without being
            ' wrapped. PropertyTable may be left partly updated.
            Throw ex
        End Try
    End Sub


#End Region

End Class
