' Holds one row of the Users table as typed private fields and records each change so that the
' base GenericWrapper can build parameterised statements from it. Rows come in through
' SetFieldValuesToFieldMembers, which copies non-null reader columns straight into the fields, and
' the public properties then read those fields. Writing a property stores the value, marks the
' column in DirtyFields and puts the value in AssignmentParams under an "@param_" key, which is
' state shared with the base class. SetProperties and GetProperties work in bulk from a Hashtable:
' the first fills only the change lists, and the second reads values back by reflection. Every
' property access first requires IsAffected to be False.
Imports Fennoren.Framework.Persistence
Imports System.Reflection

''' <summary>
''' Wrapper class for the table Users
''' </summary>
<Serializable()> _
Public MustInherit Class GenericUser
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields for the Users columns, one per property below. SetFieldValuesToFieldMembers
    ''' and the property setters fill them, but SetProperties does not, so after a bulk set they
    ''' still hold the last loaded or individually set values.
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
    ''' Until a non-null CreationDate is read or assigned, this field holds the DateTime default
    ''' (DateTime.MinValue), not a real timestamp.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_MasterId As Integer
    Private m_SystemName As String

    ''' <summary>
    ''' Property Username, read-write maps to field Username
    ''' </summary>
    Public Property Username() As String
        Get
            ' Reads are refused while IsAffected, inherited from GenericWrapper, is True. The same
            ' guard opens every getter and setter in this class, so any property access on such an
            ' instance raises NoCurrentUserException.
            If Not Me.IsAffected Then
                Return m_Username
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            ' The setter checks IsAffected first, so a refused write leaves the field, DirtyFields
            ' and AssignmentParams untouched.
            If Not Me.IsAffected Then

                ' A column already bound to an expression under "@param_Username" in
                ' ExpressionParams cannot also take a plain value. The setter throws
                ' ExpressionFoundException naming the column, and nothing is changed.
                If ExpressionParams.ContainsKey("@param_Username") Then
                    Throw New ExpressionFoundException("Username")
                End If

                ' The three writes keep the field, the dirty list and the parameter in step. The
                ' getter returns the new value, DirtyFields lists the column once however often it
                ' is set (key and value are both the column name), and AssignmentParams holds the
                ' latest value under the "@param_" name.
                m_Username = value
                DirtyFields("Username") = "Username"
                ' Assigning through the indexer adds or replaces the entry, so setting Username to
                ' "a" and then "b" leaves one parameter whose value is "b".
                AssignmentParams("@param_Username") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property RoleId, read-write maps to field RoleId
    ''' </summary>
    Public Property RoleId() As Integer
        Get
            If Not Me.IsAffected Then
                ' RoleId is an Integer, so a row whose RoleId is null, or an object never loaded,
                ' returns 0 here rather than any marker for a missing value.
                Return m_RoleId
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As Integer)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_RoleId") Then
                    Throw New ExpressionFoundException("RoleId")
                End If

                m_RoleId = value
                DirtyFields("RoleId") = "RoleId"
                AssignmentParams("@param_RoleId") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Password, read-write maps to field Password
    ''' </summary>
    Public Property Password() As String
        Get
            If Not Me.IsAffected Then
                ' The value is returned exactly as it sits in the field; nothing in this class
                ' transforms Password on read or on write.
                Return m_Password
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Password") Then
                    Throw New ExpressionFoundException("Password")
                End If

                m_Password = value
                DirtyFields("Password") = "Password"
                ' The value goes into AssignmentParams unchanged, so whatever form the caller
                ' passes is what the base class receives for this column.
                AssignmentParams("@param_Password") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Address1, read-write maps to field Address1
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address1
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                End If

                ' Address1, Address2 and Address3 are independent columns, each with its own dirty
                ' entry and parameter; setting one leaves the others as they were.
                m_Address1 = value
                DirtyFields("Address1") = "Address1"
                AssignmentParams("@param_Address1") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Address2, read-write maps to field Address2
    ''' </summary>
    Public Property Address2() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address2
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                End If

                m_Address2 = value
                DirtyFields("Address2") = "Address2"
                AssignmentParams("@param_Address2") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Address3, read-write maps to field Address3
    ''' </summary>
    Public Property Address3() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address3
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                End If

                m_Address3 = value
                DirtyFields("Address3") = "Address3"
                AssignmentParams("@param_Address3") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Citycode, read-write maps to field Citycode
    ''' </summary>
    Public Property Citycode() As Integer
        Get
            If Not Me.IsAffected Then
                ' Citycode is an Integer and reads as 0 when it was null in the row or never
                ' loaded.
                Return m_Citycode
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As Integer)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Citycode") Then
                    Throw New ExpressionFoundException("Citycode")
                End If

                m_Citycode = value
                DirtyFields("Citycode") = "Citycode"
                AssignmentParams("@param_Citycode") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property State, read-write maps to field State
    ''' </summary>
    Public Property State() As String
        Get
            If Not Me.IsAffected Then
                Return m_State
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_State") Then
                    Throw New ExpressionFoundException("State")
                End If

                m_State = value
                DirtyFields("State") = "State"
                AssignmentParams("@param_State") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Pincode, read-write maps to field Pincode
    ''' </summary>
    Public Property Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Pincode
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                End If

                ' Pincode is held as a String, so a value such as "007" keeps its leading zeros,
                ' unlike the Integer Citycode.
                m_Pincode = value
                DirtyFields("Pincode") = "Pincode"
                AssignmentParams("@param_Pincode") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Telephone, read-write maps to field Telephone
    ''' </summary>
    Public Property Telephone() As String
        Get
            If Not Me.IsAffected Then
                Return m_Telephone
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Telephone") Then
                    Throw New ExpressionFoundException("Telephone")
                End If

                m_Telephone = value
                DirtyFields("Telephone") = "Telephone"
                AssignmentParams("@param_Telephone") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Email, read-write maps to field Email
    ''' </summary>
    Public Property Email() As String
        Get
            If Not Me.IsAffected Then
                Return m_Email
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Email") Then
                    Throw New ExpressionFoundException("Email")
                End If

                m_Email = value
                DirtyFields("Email") = "Email"
                AssignmentParams("@param_Email") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Configurationfile, read-write maps to field Configurationfile
    ''' </summary>
    Public Property Configurationfile() As String
        Get
            If Not Me.IsAffected Then
                Return m_Configurationfile
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Configurationfile") Then
                    Throw New ExpressionFoundException("Configurationfile")
                End If

                m_Configurationfile = value
                DirtyFields("Configurationfile") = "Configurationfile"
                AssignmentParams("@param_Configurationfile") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property Disableuser, read-write maps to field Disableuser
    ''' </summary>
    Public Property Disableuser() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_Disableuser
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_Disableuser") Then
                    Throw New ExpressionFoundException("Disableuser")
                End If

                ' Disableuser and isActive are separate Boolean columns, and neither setter
                ' changes the other, so both can be True at once.
                m_Disableuser = value
                DirtyFields("Disableuser") = "Disableuser"
                AssignmentParams("@param_Disableuser") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property CreationDate, read-write maps to field CreationDate
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If

                ' CreationDate, ModifiedDate, CreatedbyUser and ModifiedbyUser are ordinary
                ' settable values here. This class never fills them on its own, so callers must
                ' assign them whenever they should change.
                m_CreationDate = value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property ModifiedDate, read-write maps to field ModifiedDate
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If

                m_ModifiedDate = value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property CreatedbyUser, read-write maps to field CreatedbyUser
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If

                m_CreatedbyUser = value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property ModifiedbyUser, read-write maps to field ModifiedbyUser
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If

                m_ModifiedbyUser = value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property isActive, read-write maps to field isActive
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                End If

                m_isActive = value
                DirtyFields("isActive") = "isActive"
                AssignmentParams("@param_isActive") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property MasterId, read-write maps to field MasterId
    ''' </summary>
    Public Property MasterId() As Integer
        Get
            If Not Me.IsAffected Then
                ' MasterId reads as 0, the Integer default, when it was null in the row or never
                ' loaded.
                Return m_MasterId
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As Integer)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_MasterId") Then
                    Throw New ExpressionFoundException("MasterId")
                End If

                m_MasterId = value
                DirtyFields("MasterId") = "MasterId"
                AssignmentParams("@param_MasterId") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property SystemName, read-write maps to field SystemName
    ''' </summary>
    Public Property SystemName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SystemName
            Else
                Throw New NoCurrentUserException
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                End If

                m_SystemName = value
                DirtyFields("SystemName") = "SystemName"
                AssignmentParams("@param_SystemName") = value
            Else
                Throw New NoCurrentUserException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Initializes the table to Users
    ''' </summary>
    ''' <param name="Connection">: Transient parameter; Use appropriately</param>
    ''' <param name="Transaction">: Transient parameter; Use appropriately</param>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Table is assigned only after MyBase.New returns. It is therefore "Users" for every call
        ' made after construction, but not while the base constructor itself runs.
        MyBase.New(Connection, Transaction)
        Table = "Users"
    End Sub

    ''' <summary>
    ''' Initializes the table to Users with a condition
    ''' </summary>
    ''' <param name="Condition">: Transient parameter; Use appropriately </param>
    ''' <param name="Connection">: Transient parameter; Use appropriately</param>
    ''' <param name="Transaction">: Transient parameter; Use appropriately</param>
    ''' <param name="IsLockRequired">: Transient parameter; Use appropriately</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' This overload passes the condition string, the transaction and the lock flag straight to
        ' GenericWrapper, which decides what to do with them. Table is again set only after that
        ' call returns.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Users"
    End Sub

    ''' <summary>
    ''' Sets the field values in the corresponding private member for each field
    ''' </summary>
    ''' <param name="Reader">A valid data reader</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Copies one reader row into the private fields directly, bypassing the setters. Loading
        ' therefore checks neither IsAffected nor ExpressionParams and adds nothing to DirtyFields
        ' or AssignmentParams. The reader must already be positioned on a row, and each of the
        ' twenty columns is looked up by name, so the query behind it must return all of them or
        ' GetOrdinal fails.
        Try

            ' A null column is skipped rather than written, so its field keeps whatever it held
            ' before. On a fresh object that is Nothing, 0, False or DateTime.MinValue; on an
            ' object loaded a second time it is the previous row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then
                m_Username = CStr(Reader.GetValue(Reader.GetOrdinal("Username")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RoleId")) Then
                ' CInt converts whatever numeric type the column holds. A value outside the
                ' Integer range makes the conversion throw, and the Catch below passes that on.
                m_RoleId = CInt(Reader.GetValue(Reader.GetOrdinal("RoleId")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Password")) Then
                m_Password = CStr(Reader.GetValue(Reader.GetOrdinal("Password")))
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

            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                m_Citycode = CInt(Reader.GetValue(Reader.GetOrdinal("Citycode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = CStr(Reader.GetValue(Reader.GetOrdinal("State")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                m_Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("Pincode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Telephone")) Then
                m_Telephone = CStr(Reader.GetValue(Reader.GetOrdinal("Telephone")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                m_Email = CStr(Reader.GetValue(Reader.GetOrdinal("Email")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Configurationfile")) Then
                m_Configurationfile = CStr(Reader.GetValue(Reader.GetOrdinal("Configurationfile")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Disableuser")) Then
                ' CBool accepts a Boolean or a numeric column value, and any non-zero number gives
                ' True.
                m_Disableuser = CBool(Reader.GetValue(Reader.GetOrdinal("Disableuser")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' A DateTime value passes through CDate as it is, while a string value would be
                ' parsed using the current culture.
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then
                m_MasterId = CInt(Reader.GetValue(Reader.GetOrdinal("MasterId")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                m_SystemName = CStr(Reader.GetValue(Reader.GetOrdinal("SystemName")))
            End If

        Catch ex As Exception
            ' The exception is rethrown, so a missing column or failed conversion stops the load
            ' partway, with the fields before it already updated.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Queues a bulk update from a Hashtable mapping column names to values, without touching the
    ''' private fields or calling the setters. Neither the IsAffected check nor the ExpressionParams
    ''' check runs, and the getters keep returning the old values afterwards.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            For Each Key As String In PropertyTable.Keys
                ' The dirty entry keeps the key exactly as given, spaces included, while the
                ' parameter name drops the spaces. For example, key "Pin code" with value "X1"
                ' gives DirtyFields("Pin code") = "Pin code" and
                ' AssignmentParams("@param_Pincode") = "X1".
                DirtyFields(Key) = "" & Key & ""
                ' Keys are not checked against the property list, so a name that matches no column
                ' is still queued.
                AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Replaces each value in the caller's Hashtable with the current value of the property its key
    ''' names, read through reflection. The caller supplies the keys and gets the same table back
    ''' with new values.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        Dim p As PropertyInfo
        Dim t As Type
        Dim ltable As New Hashtable

        Try
            ' GetType returns the runtime type, so properties declared by a derived class can be
            ' read as well as those declared here.
            t = Me.GetType

            ' The keys are copied into ltable first because writing to PropertyTable while
            ' enumerating its own Keys would invalidate that enumeration and throw
            ' InvalidOperationException.
            For Each Key In PropertyTable.Keys
                ltable.Add(Key, PropertyTable(Key))
            Next

            For Each Key In ltable.Keys
                ' Spaces are removed before the lookup, as in SetProperties, so the key "Pin code"
                ' finds the Pincode property. The lookup is case-sensitive, so "pincode" finds
                ' nothing.
                p = t.GetProperty(Replace(Key, " ", ""))
                If Not p Is Nothing Then
                    ' GetValue runs the real getter, so an instance with IsAffected True raises
                    ' NoCurrentUserException here. A value queued only by SetProperties is not
                    ' what comes back, since the getter reads the private field. The result is
                    ' stored under the original key, spaces kept.
                    PropertyTable(Key) = p.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop with PropertyNotFoundException, which carries
                    ' the space-free name and the type label "User". Keys handled before it have
                    ' already had their values overwritten in PropertyTable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type User", Replace(Key, " ", ""), "User")
                End If
            Next
        Catch ex As Exception
            ' Exceptions raised inside the loop, including PropertyNotFoundException and those
            ' from the getters, leave the method unchanged through this rethrow.
            Throw ex
        End Try

    End Sub

End Class
