' Maps one row of the Users table to an abstract, serializable entity whose typed properties feed
' the change tracking of the Fennoren.GenericWrapper base. Loading goes one way:
' SetFieldValuesToFieldMembers copies the non-null columns of an open reader into the private
' fields, and each getter returns its field. Changes go the other way: each setter stores the
' value, marks the column in DirtyFields and queues the value in AssignmentParams under an
' "@param_" key, and SetProperties fills those two collections straight from a Hashtable. Every
' accessor first checks the base's IsAffected flag and throws NoCurrentUserException when it is
' True, and a setter refuses a column that ExpressionParams already holds. GetProperties reads
' current values back by reflection into a caller's Hashtable.
Option Strict On
''' <summary>
''' Declared MustInherit, so instances come only from derived classes through the Protected
''' constructors below. GetProperties looks properties up on the runtime type, so properties those
''' classes add are reachable by key as well.
''' </summary>
<Serializable()> Public MustInherit Class GenericUser
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing fields, one per column, each named after its column with an m_ prefix. The loader
    ''' writes them without touching DirtyFields, so values read from a row do not count as changes.
    ''' A DBNull column leaves its field as it was, which on a new object is Nothing for strings, 0
    ''' for integers and False for booleans.
    ''' </summary>
    Private m_Username As String
    Private m_RoleId As Integer
    Private m_Password As String
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    Private m_Citycode As Integer
    Private m_State As String
    Private m_Pincode As String
    Private m_Telephone As String
    Private m_Email As String
    Private m_Configurationfile As String
    Private m_Disableuser As Boolean
    ''' <summary>
    ''' Both Date fields hold Date's default value, midnight on 1 January of year 1, until a
    ''' non-null column or a setter assigns them.
    ''' </summary>
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_MasterId As Integer
    Private m_SystemName As String
    Private m_PosPassword As String
    Private m_UserType As Integer


    Public Property Username() As String
        Get
            ' IsAffected belongs to the base class. While it is True, reads are refused as well as
            ' writes, so a caller must check it or catch NoCurrentUserException rather than get a
            ' field value.
            If Not IsAffected Then
                Return Me.m_Username
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' A column cannot carry both a queued expression and a plain value. If
                ' ExpressionParams has this key, the setter throws ExpressionFoundException before
                ' any state changes, so the field, DirtyFields and AssignmentParams stay as they
                ' were.
                If ExpressionParams.ContainsKey("@param_Username") Then
                    Throw New ExpressionFoundException("Username")
                End If
                Me.m_Username = Value
                ' Here and in the "@param_" key on the next line, the column name is the same one
                ' the loader passes to GetOrdinal. Renaming one of the three without the others
                ' breaks that pairing.
                DirtyFields("Username") = "Username"
                ' The dictionary keeps only the last value. Setting Username to "a" and then "b"
                ' leaves "b" queued, and DirtyFields still holds a single Username entry because
                ' its key and value are both the column name.
                AssignmentParams("@param_Username") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' If the row held DBNull for RoleId, this returns 0, since the loader skips nulls and the
    ''' field keeps its default.
    ''' </summary>
    Public Property RoleId() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_RoleId
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RoleId") Then
                    Throw New ExpressionFoundException("RoleId")
                End If
                Me.m_RoleId = Value
                DirtyFields("RoleId") = "RoleId"
                AssignmentParams("@param_RoleId") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property Password() As String
        Get
            If Not IsAffected Then
                Return Me.m_Password
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Password") Then
                    Throw New ExpressionFoundException("Password")
                End If
                Me.m_Password = Value
                DirtyFields("Password") = "Password"
                AssignmentParams("@param_Password") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property Address1() As String
        Get
            If Not IsAffected Then
                Return Me.m_Address1
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                End If
                Me.m_Address1 = Value
                DirtyFields("Address1") = "Address1"
                AssignmentParams("@param_Address1") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property Address2() As String
        Get
            If Not IsAffected Then
                Return Me.m_Address2
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                End If
                Me.m_Address2 = Value
                DirtyFields("Address2") = "Address2"
                AssignmentParams("@param_Address2") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property Address3() As String
        Get
            If Not IsAffected Then
                Return Me.m_Address3
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                End If
                Me.m_Address3 = Value
                DirtyFields("Address3") = "Address3"
                AssignmentParams("@param_Address3") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property Citycode() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_Citycode
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Citycode") Then
                    Throw New ExpressionFoundException("Citycode")
                End If
                Me.m_Citycode = Value
                DirtyFields("Citycode") = "Citycode"
                AssignmentParams("@param_Citycode") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property State() As String
        Get
            If Not IsAffected Then
                Return Me.m_State
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_State") Then
                    Throw New ExpressionFoundException("State")
                End If
                Me.m_State = Value
                DirtyFields("State") = "State"
                AssignmentParams("@param_State") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property Pincode() As String
        Get
            If Not IsAffected Then
                Return Me.m_Pincode
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                End If
                Me.m_Pincode = Value
                DirtyFields("Pincode") = "Pincode"
                AssignmentParams("@param_Pincode") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property Telephone() As String
        Get
            If Not IsAffected Then
                Return Me.m_Telephone
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Telephone") Then
                    Throw New ExpressionFoundException("Telephone")
                End If
                Me.m_Telephone = Value
                DirtyFields("Telephone") = "Telephone"
                AssignmentParams("@param_Telephone") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property Email() As String
        Get
            If Not IsAffected Then
                Return Me.m_Email
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Email") Then
                    Throw New ExpressionFoundException("Email")
                End If
                Me.m_Email = Value
                DirtyFields("Email") = "Email"
                AssignmentParams("@param_Email") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property Configurationfile() As String
        Get
            If Not IsAffected Then
                Return Me.m_Configurationfile
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Configurationfile") Then
                    Throw New ExpressionFoundException("Configurationfile")
                End If
                Me.m_Configurationfile = Value
                DirtyFields("Configurationfile") = "Configurationfile"
                AssignmentParams("@param_Configurationfile") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean columns load through CBool, so a numeric column value of 1, or any other non-zero
    ''' number, reads as True and 0 reads as False.
    ''' </summary>
    Public Property Disableuser() As Boolean
        Get
            If Not IsAffected Then
                Return Me.m_Disableuser
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Disableuser") Then
                    Throw New ExpressionFoundException("Disableuser")
                End If
                Me.m_Disableuser = Value
                DirtyFields("Disableuser") = "Disableuser"
                AssignmentParams("@param_Disableuser") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Within this class, nothing fills CreationDate or ModifiedDate automatically. They are marked
    ''' dirty and queued only when a caller assigns them.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                Me.m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                Me.m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return Me.m_CreatedbyUser
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                Me.m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                Me.m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetProperties finds properties by exact, case-sensitive name, so a Hashtable key must spell
    ''' this one "isActive" (spaces aside) for the lookup to succeed.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return Me.m_isActive
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                End If
                Me.m_isActive = Value
                DirtyFields("isActive") = "isActive"
                AssignmentParams("@param_isActive") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property MasterId() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_MasterId
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterId") Then
                    Throw New ExpressionFoundException("MasterId")
                End If
                Me.m_MasterId = Value
                DirtyFields("MasterId") = "MasterId"
                AssignmentParams("@param_MasterId") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property SystemName() As String
        Get
            If Not IsAffected Then
                Return Me.m_SystemName
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                End If
                Me.m_SystemName = Value
                DirtyFields("SystemName") = "SystemName"
                AssignmentParams("@param_SystemName") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    Public Property PosPassword() As String
        Get
            If Not IsAffected Then
                Return Me.m_PosPassword
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PosPassword") Then
                    Throw New ExpressionFoundException("PosPassword")
                End If
                Me.m_PosPassword = Value
                DirtyFields("PosPassword") = "PosPassword"
                AssignmentParams("@param_PosPassword") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Adding a column means adding a field, a property of this shape and a matching block in
    ''' SetFieldValuesToFieldMembers, all using one name.
    ''' </summary>
    Public Property UserType() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_UserType
            Else
                Throw New NoCurrentUserException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserType") Then
                    Throw New ExpressionFoundException("UserType")
                End If
                Me.m_UserType = Value
                DirtyFields("UserType") = "UserType"
                AssignmentParams("@param_UserType") = Value
            Else
                Throw New NoCurrentUserException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Builds an entity with no row condition on the given connection and optional transaction.
    ''' Table is assigned only after MyBase.New returns, so any work the base constructor does
    ''' happens before the table name is in place.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "Users"
    End Sub
    ''' <summary>
    ''' Passes Condition, the connection, the optional transaction and IsLockRequired (False unless
    ''' asked for) to the base constructor unchanged. It then names the table "Users", as the other
    ''' constructor does.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                      ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, _
                      Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "Users"
    End Sub
    ''' <summary>
    ''' Copies the reader's current row into the fields, finding each column by name with GetOrdinal
    ''' and skipping DBNull values. The reader must already be positioned on a row; this method does
    ''' not advance it and, on success, does not close it, so the caller keeps ownership. It assigns
    ''' fields directly, bypassing the setters, so IsAffected is not checked and nothing is marked
    ''' dirty.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then
                Me.m_Username = CStr(Reader.GetValue(Reader.GetOrdinal("Username")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RoleId")) Then
                ' CInt rounds a non-integral numeric value with banker's rounding, so 2.5 loads as
                ' 2 and 3.5 as 4. A value outside the Integer range raises OverflowException,
                ' which falls to the general Catch below.
                Me.m_RoleId = CInt(Reader.GetValue(Reader.GetOrdinal("RoleId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Password")) Then
                Me.m_Password = CStr(Reader.GetValue(Reader.GetOrdinal("Password")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                Me.m_Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("Address1")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                Me.m_Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("Address2")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                Me.m_Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("Address3")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                Me.m_Citycode = CInt(Reader.GetValue(Reader.GetOrdinal("Citycode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                Me.m_State = CStr(Reader.GetValue(Reader.GetOrdinal("State")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                Me.m_Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("Pincode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Telephone")) Then
                Me.m_Telephone = CStr(Reader.GetValue(Reader.GetOrdinal("Telephone")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                Me.m_Email = CStr(Reader.GetValue(Reader.GetOrdinal("Email")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Configurationfile")) Then
                Me.m_Configurationfile = CStr(Reader.GetValue(Reader.GetOrdinal("Configurationfile")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Disableuser")) Then
                Me.m_Disableuser = CBool(Reader.GetValue(Reader.GetOrdinal("Disableuser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' A Date column converts directly. A string column is parsed with the current
                ' culture, and text that does not parse raises an exception handled by the general
                ' Catch.
                Me.m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                Me.m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then
                Me.m_MasterId = CInt(Reader.GetValue(Reader.GetOrdinal("MasterId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                Me.m_SystemName = CStr(Reader.GetValue(Reader.GetOrdinal("SystemName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PosPassword")) Then
                Me.m_PosPassword = CStr(Reader.GetValue(Reader.GetOrdinal("PosPassword")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserType")) Then
                Me.m_UserType = CInt(Reader.GetValue(Reader.GetOrdinal("UserType")))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException when a name is not among the reader's
            ' columns, so this branch reports a missing column. The reader is closed before the
            ' exception leaves the method. The exception's message, not the column name itself, is
            ' spliced into the new text, followed by the value of Table.
            Reader.Close()
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As System.Exception
            ' Any other failure, such as a conversion error, also closes the reader before
            ' rethrowing. The reader is therefore closed on every error path but left open on
            ' success.
            Reader.Close()
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Queues a batch of column values from a Hashtable without going through the property setters.
    ''' The private fields stay unchanged, so getters keep returning the old values, and neither
    ''' IsAffected nor ExpressionParams is consulted. An empty table queues nothing. Two keys that
    ''' differ only by spaces, such as "Pin code" and "Pincode", collapse to one parameter, and
    ''' whichever the Hashtable enumerates last wins.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim name As String
        Try
            For Each name In PropertyTable.Keys
                ' The dirty entry drops the key's spaces, as the parameter key does.
                DirtyFields(Replace(name.ToString(), " ", "")) = "" & Replace(name.ToString(), " ", "") & ""
                ' The parameter key has its spaces removed too. For example, the key "Pin code"
                ' gives the dirty entry "Pincode" and the parameter "@param_Pincode". A table value
                ' of Nothing is queued as Nothing.
                AssignmentParams("@param_" & Replace(name.ToString(), " ", "")) = PropertyTable.Item(name)
            Next
        Catch ex As System.Exception
            ' Rethrows whatever the loop raised, for example NullReferenceException when the table
            ' is Nothing. Entries queued for earlier keys stay in DirtyFields and
            ' AssignmentParams.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's Hashtable in place. Each key names a property, with spaces ignored, and
    ''' its value is replaced by that property's current value, read by reflection. Values the
    ''' caller put in the table are only placeholders and are overwritten.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim name As String
        Dim refProperty As Reflection.PropertyInfo
        Dim tp As Type
        ' The keys are copied into a second table first. Assigning Item while enumerating
        ' PropertyTable.Keys would change the table under its own enumerator, and a Hashtable
        ' enumerator throws InvalidOperationException once its table changes.
        Dim inTable As New Hashtable
        Try
            tp = Me.GetType()
            For Each name In PropertyTable.Keys
                inTable.Add(name, PropertyTable.Item(name))
            Next
            For Each name In inTable.Keys
                ' Type.GetProperty matches the exact, case-sensitive public name on the runtime
                ' type, so "Pin code" finds Pincode but "pincode" finds nothing and ends in the
                ' Else branch.
                refProperty = tp.GetProperty(Replace(name, " ", ""))
                If Not refProperty Is Nothing Then
                    ' GetValue runs the getter, so while IsAffected is True this throws, with
                    ' reflection wrapping NoCurrentUserException in a TargetInvocationException.
                    ' The value is written under the original key, spaces included. Keys handled
                    ' before a failing one already hold their new values.
                    PropertyTable.Item(name) = refProperty.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the whole call. The message and arguments name the type
                    ' "User", whatever the runtime type is.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(name, " ", "") & " in type " & "User", Replace(name, " ", ""), "User")
                End If
            Next
        Catch ex As System.Exception
            ' Errors from either loop are rethrown. If the second loop had begun, PropertyTable is
            ' left partly updated.
            Throw ex
        End Try
    End Sub

End Class
