''' <summary>
''' Represents one TransportMaster row as sixteen typed members with guarded properties, a
''' reader-based loader and two Hashtable-based bulk accessors, all built on GenericWrapper. Data
''' enters from a reader through SetFieldValuesToFieldMembers, through the typed setters, or through
''' SetProperties. Only the setters and SetProperties record changes in DirtyFields and
''' AssignmentParams. GetProperties reads values back by reflection over the runtime type's public
''' properties. Every typed getter and setter throws NoCurrentTransportException while IsAffected is
''' True, so field access through them only works while it is False.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTransport
    Inherits GenericWrapper

#Region "Properties"
    Private m_TransportCode As String
    Private m_TransportName As String
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    ''' <summary>
    ''' CityCode and Masterid stay 0 until they are loaded or assigned, and a NULL column leaves
    ''' them at 0 on a fresh object. Here 0 therefore cannot be told apart from a missing value.
    ''' </summary>
    Private m_CityCode As Integer
    Private m_Pincode As String
    Private m_PhoneNumber As String
    Private m_MobileNumber As String
    Private m_ContactPerson As String
    Private m_CreatedbyUser As String
    ''' <summary>
    ''' Date members hold Date.MinValue until they are loaded or assigned, and a NULL column on a
    ''' fresh object leaves them there.
    ''' </summary>
    Private m_CreationDate As Date
    Private m_ModifiedbyUser As String
    Private m_ModifiedDate As Date
    ''' <summary>
    ''' IsActive starts as False and stays False for a NULL column, which looks the same as an
    ''' explicitly inactive row.
    ''' </summary>
    Private m_IsActive As Boolean
    Private m_Masterid As Integer
#End Region

#Region "Property Access Methods"
    ''' <summary>
    ''' Getter and setter share one guard: when IsAffected is True both throw
    ''' NoCurrentTransportException. Every property below follows the same pattern.
    ''' </summary>
    Public Property TransportCode() As String
        Get
            If Not IsAffected Then
                Return m_TransportCode
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Rejects the assignment when an expression is already registered under the same
                ' "@param_" key. The check comes before all writes, so a throw leaves the member,
                ' DirtyFields and AssignmentParams unchanged.
                If ExpressionParams.ContainsKey("@param_TransportCode") Then
                    Throw New ExpressionFoundException("TransportCode")
                End If
                m_TransportCode = value
                ' DirtyFields maps the field name to itself, so assigning the same property twice
                ' overwrites one entry instead of adding a duplicate. AssignmentParams likewise
                ' keeps only the latest value.
                DirtyFields("TransportCode") = "TransportCode"
                AssignmentParams("@param_TransportCode") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Strings are stored as given, including Nothing or an empty string. No trimming or length
    ''' check happens here.
    ''' </summary>
    Public Property TransportName() As String
        Get
            If Not IsAffected Then
                Return m_TransportName
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransportName") Then
                    Throw New ExpressionFoundException("TransportName")
                End If
                m_TransportName = value
                DirtyFields("TransportName") = "TransportName"
                AssignmentParams("@param_TransportName") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property Address1() As String
        Get
            If Not IsAffected Then
                Return m_Address1
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                End If
                m_Address1 = value
                DirtyFields("Address1") = "Address1"
                AssignmentParams("@param_Address1") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property Address2() As String
        Get
            If Not IsAffected Then
                Return m_Address2
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                End If
                m_Address2 = value
                DirtyFields("Address2") = "Address2"
                AssignmentParams("@param_Address2") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property Address3() As String
        Get
            If Not IsAffected Then
                Return m_Address3
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                End If
                m_Address3 = value
                DirtyFields("Address3") = "Address3"
                AssignmentParams("@param_Address3") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property CityCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CityCode
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CityCode") Then
                    Throw New ExpressionFoundException("CityCode")
                End If
                m_CityCode = value
                DirtyFields("CityCode") = "CityCode"
                AssignmentParams("@param_CityCode") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pincode is kept as a String, so leading zeros survive both the loader, which uses CStr, and
    ''' the setter.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If Not IsAffected Then
                Return m_Pincode
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                End If
                m_Pincode = value
                DirtyFields("Pincode") = "Pincode"
                AssignmentParams("@param_Pincode") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property PhoneNumber() As String
        Get
            If Not IsAffected Then
                Return m_PhoneNumber
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PhoneNumber") Then
                    Throw New ExpressionFoundException("PhoneNumber")
                End If
                m_PhoneNumber = value
                DirtyFields("PhoneNumber") = "PhoneNumber"
                AssignmentParams("@param_PhoneNumber") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property MobileNumber() As String
        Get
            If Not IsAffected Then
                Return m_MobileNumber
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MobileNumber") Then
                    Throw New ExpressionFoundException("MobileNumber")
                End If
                m_MobileNumber = value
                DirtyFields("MobileNumber") = "MobileNumber"
                AssignmentParams("@param_MobileNumber") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property ContactPerson() As String
        Get
            If Not IsAffected Then
                Return m_ContactPerson
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ContactPerson") Then
                    Throw New ExpressionFoundException("ContactPerson")
                End If
                m_ContactPerson = value
                DirtyFields("ContactPerson") = "ContactPerson"
                AssignmentParams("@param_ContactPerson") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Dates are stored as given, including any time-of-day part. The loader converts with CDate,
    ''' so a reader value that is already a Date passes through unchanged.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                End If
                m_IsActive = value
                DirtyFields("IsActive") = "IsActive"
                AssignmentParams("@param_IsActive") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Masterid uses the same guard, expression check and dirty tracking as the other properties.
    ''' </summary>
    Public Property Masterid() As Integer
        Get
            If Not IsAffected Then
                Return m_Masterid
            Else
                Throw New NoCurrentTransportException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Masterid") Then
                    Throw New ExpressionFoundException("Masterid")
                End If
                m_Masterid = value
                DirtyFields("Masterid") = "Masterid"
                AssignmentParams("@param_Masterid") = value
            Else
                Throw New NoCurrentTransportException
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The optional Transaction defaults to Nothing and is passed to GenericWrapper unchanged.
    ''' Table is assigned after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "TransportMaster"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go straight to the base constructor. This overload only adds
    ''' the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "TransportMaster"
    End Sub

    ''' <summary>
    ''' Copies each column of the reader's current row into its member, converting with CStr, CInt,
    ''' CDate or CBool. A NULL column is skipped, so that member keeps its prior value. GetOrdinal
    ''' is called per column and fails when a column is absent, so the reader must supply all
    ''' sixteen columns. Nothing is written to DirtyFields or AssignmentParams, so freshly loaded
    ''' values are not treated as pending changes. The IsAffected guard is not checked here.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransportCode")) Then
                m_TransportCode = CStr(Reader.GetValue(Reader.GetOrdinal("TransportCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransportName")) Then
                m_TransportName = CStr(Reader.GetValue(Reader.GetOrdinal("TransportName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("Address1")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("Address2")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("Address3")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
                ' CInt rounds a non-integral numeric value to the nearest even integer, so 2.5
                ' becomes 2 and 3.5 becomes 4. It throws OverflowException outside the Integer
                ' range.
                m_CityCode = CInt(Reader.GetValue(Reader.GetOrdinal("CityCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                m_Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("Pincode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PhoneNumber")) Then
                m_PhoneNumber = CStr(Reader.GetValue(Reader.GetOrdinal("PhoneNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MobileNumber")) Then
                m_MobileNumber = CStr(Reader.GetValue(Reader.GetOrdinal("MobileNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson")) Then
                m_ContactPerson = CStr(Reader.GetValue(Reader.GetOrdinal("ContactPerson")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' CBool accepts a Boolean or a numeric value, and any nonzero number becomes True.
                m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Masterid")) Then
                m_Masterid = CInt(Reader.GetValue(Reader.GetOrdinal("Masterid")))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''-------------------------------------------------------------------------------
    ''' <summary>
    ''' Updates the values of all the properties of an object.
    ''' </summary>
    ''' <remarks>This function is useful when you're binding multiple controls on 
    ''' a form to the same class file. The Updation is through a Hashtable.</remarks>
    ''' <example>
    '''     Dim thissubstance As New Transport()
    '''     With thissubstance
    '''         .Initialize(subst_id)
    '''         Dim htProps As New Hashtable()
    '''         htProps("Property Name") = p_Value
    '''         
    '''         thissubstance.SetProperties(htProps)
    '''         thissubstance.Update()
    '''     End With
    ''' </example>
    ''-------------------------------------------------------------------------------
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Each key names a property and may contain spaces. DirtyFields gets the name exactly as
        ' given, while the AssignmentParams key has spaces removed. For example, "Contact Person"
        ' becomes "@param_ContactPerson", but its DirtyFields entry keeps the space. Unlike the
        ' typed setters, this path skips the IsAffected and ExpressionParams checks and does not
        ' check that the name matches a property. It also leaves the m_ members unchanged, so
        ' getters keep returning the previous values.
        Try
            Dim propname As String
            ' An empty table writes nothing. Otherwise the entries are written in the Hashtable's
            ' own order.
            For Each propname In PropertyTable.Keys
                DirtyFields(propname) = "" & propname & ""
                ' The value is stored as it is, with no type conversion, so its type is whatever
                ' the caller put into the Hashtable.
                AssignmentParams("@param_" & Replace(propname.ToString, " ", "")) = PropertyTable(propname)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''-------------------------------------------------------------------------------
    ''' <summary>
    ''' Get the values of all the properties of an object.
    ''' </summary>
    ''' <remarks>This function is useful when you're binding multiple controls on 
    ''' a form to the same class file. The gets through a Hashtable.</remarks>
    ''' <example>
    '''     Dim thissubstance As New Transport()
    '''     With thissubstance
    '''         .Initialize(subst_id)
    '''         Dim PropList As New Hashtable()
    '''         PropList.Add("property_name","")
    '''     
    '''         thissubstance.GetProperties(PropList)
    '''     End With
    ''' </example>
    ''-------------------------------------------------------------------------------
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' Fills in the caller's table in place. Keys name properties, with spaces allowed and
        ' removed before lookup, and each value is overwritten with that property's current value.
        ' The values passed in are ignored.
        Try
            Dim propname As String
            ' The keys are copied first because assigning into PropertyTable while enumerating its
            ' own Keys collection would invalidate the enumerator and throw
            ' InvalidOperationException.
            Dim htProperties As New Hashtable()
            ' Me.GetType returns the runtime subclass, so properties declared there are found as
            ' well as those of this class.
            Dim thistype As Type = Me.GetType()
            Dim propinfo As System.Reflection.PropertyInfo
            For Each propname In PropertyTable.Keys
                htProperties.Add(propname, PropertyTable(propname))
            Next
            For Each propname In htProperties.Keys
                ' GetProperty matches by exact, case-sensitive name. For example, "transport name"
                ' becomes "transportname" and does not match TransportName.
                propinfo = thistype.GetProperty(Replace(propname, " ", ""))
                If Not propinfo Is Nothing Then
                    ' Invoking a getter while IsAffected is True raises
                    ' NoCurrentTransportException, which reflection delivers wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(propname) = propinfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop, and values already written for earlier keys
                    ' stay in the caller's table. Hashtable order is unspecified, so which entries
                    ' were filled before the throw cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & _
                                    Replace(propname, " ", "") & " in type Transport", Replace(propname, " ", ""), "Transport")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
