' Holds one CBank table row as typed fields behind guarded properties and records each assignment
' for later use. Every setter writes its field, marks the column in DirtyFields and stores the
' value in AssignmentParams under "@param_" plus the column name; these collections,
' ExpressionParams, IsAffected and Table come from GenericWrapper. Loading goes the other way:
' SetFieldValuesToFieldMembers copies non-NULL reader columns straight into the fields, bypassing
' the setters. SetProperties and GetProperties move many values at once through a Hashtable keyed
' by column name. Every accessor throws NoCurrentCBankException while IsAffected is True.
Option Explicit On
Option Strict On
''' <summary>
''' The Serializable attribute lets the fields below take part in runtime serialization; MustInherit
''' with Protected constructors means only a derived class can create an instance.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericCBank
    Inherits GenericWrapper
    ''' <summary>
    ''' One field per CBank column; each keeps its type default (0, Nothing, False or the minimum
    ''' Date) until a setter or SetFieldValuesToFieldMembers writes it, and a NULL column leaves it
    ''' unchanged.
    ''' </summary>
    Dim m_Bankcode As Integer
    Dim m_Bankname As String
    Dim m_Abbreviation As String
    Dim m_Address1 As String
    Dim m_Address2 As String
    Dim m_Address3 As String
    Dim m_Citycode As Integer
    Dim m_State As String
    Dim m_Pincode As String
    Dim m_Phone As String
    Dim m_Email As String
    Dim m_CreationDate As Date
    Dim m_ModifiedDate As Date
    Dim m_CreatedbyUser As String
    Dim m_ModifiedbyUser As String
    Dim m_isActive As Boolean
    Dim m_MobileNumber As String
    Dim m_OldCode As String
    Dim m_BankBranch As String
    ''' <summary>
    ''' Every property below follows the same pattern: the getter returns the field only while
    ''' IsAffected is False, and the setter additionally refuses a column already bound in
    ''' ExpressionParams before recording the new value.
    ''' </summary>
    Public Property Bankcode() As Integer
        Get
            ' Reading is blocked once IsAffected is True, so callers must check it, or catch
            ' NoCurrentCBankException, before touching any property.
            If Not IsAffected Then
                Return Me.m_Bankcode
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The check runs before the field is written, so when the column is already bound
                ' to an expression the object is left exactly as it was and the exception names
                ' the property.
                If ExpressionParams.ContainsKey("@param_Bankcode") Then Throw New ExpressionFoundException("Bankcode")
                Me.m_Bankcode = Value
                ' Key and value are both the column name, so setting the same property twice
                ' leaves a single entry rather than a duplicate.
                DirtyFields.Item("Bankcode") = "Bankcode"
                ' The parameter name is "@param_" plus the property name; setting Bankcode to 7
                ' and then to 9 leaves 9 under "@param_Bankcode", because Item replaces the
                ' earlier value.
                AssignmentParams.Item("@param_Bankcode") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guarded pattern; a Nothing value is stored and recorded like any other string.
    ''' </summary>
    Public Property Bankname() As String
        Get
            If Not IsAffected Then
                Return Me.m_Bankname
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Bankname") Then Throw New ExpressionFoundException("Bankname")
                Me.m_Bankname = Value
                DirtyFields.Item("Bankname") = "Bankname"
                AssignmentParams.Item("@param_Bankname") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guarded pattern for the Abbreviation column.
    ''' </summary>
    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then
                Return Me.m_Abbreviation
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then Throw New ExpressionFoundException("Abbreviation")
                Me.m_Abbreviation = Value
                DirtyFields.Item("Abbreviation") = "Abbreviation"
                AssignmentParams.Item("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Address1 through Address3 each have their own field, dirty entry and parameter, so setting
    ''' one address line never marks the others.
    ''' </summary>
    Public Property Address1() As String
        Get
            If Not IsAffected Then
                Return Me.m_Address1
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") Then Throw New ExpressionFoundException("Address1")
                Me.m_Address1 = Value
                DirtyFields.Item("Address1") = "Address1"
                AssignmentParams.Item("@param_Address1") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    Public Property Address2() As String
        Get
            If Not IsAffected Then
                Return Me.m_Address2
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") Then Throw New ExpressionFoundException("Address2")
                Me.m_Address2 = Value
                DirtyFields.Item("Address2") = "Address2"
                AssignmentParams.Item("@param_Address2") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    Public Property Address3() As String
        Get
            If Not IsAffected Then
                Return Me.m_Address3
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") Then Throw New ExpressionFoundException("Address3")
                Me.m_Address3 = Value
                DirtyFields.Item("Address3") = "Address3"
                AssignmentParams.Item("@param_Address3") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column; the value is boxed into AssignmentParams as an Integer.
    ''' </summary>
    Public Property Citycode() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_Citycode
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Citycode") Then Throw New ExpressionFoundException("Citycode")
                Me.m_Citycode = Value
                DirtyFields.Item("Citycode") = "Citycode"
                AssignmentParams.Item("@param_Citycode") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guarded pattern for the State column.
    ''' </summary>
    Public Property State() As String
        Get
            If Not IsAffected Then
                Return Me.m_State
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_State") Then Throw New ExpressionFoundException("State")
                Me.m_State = Value
                DirtyFields.Item("State") = "State"
                AssignmentParams.Item("@param_State") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Pincode is held as a String, so leading zeros in the value survive.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If Not IsAffected Then
                Return Me.m_Pincode
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then Throw New ExpressionFoundException("Pincode")
                Me.m_Pincode = Value
                DirtyFields.Item("Pincode") = "Pincode"
                AssignmentParams.Item("@param_Pincode") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Phone and MobileNumber are separate columns with separate parameters.
    ''' </summary>
    Public Property Phone() As String
        Get
            If Not IsAffected Then
                Return Me.m_Phone
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Phone") Then Throw New ExpressionFoundException("Phone")
                Me.m_Phone = Value
                DirtyFields.Item("Phone") = "Phone"
                AssignmentParams.Item("@param_Phone") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guarded pattern; the value is stored as given.
    ''' </summary>
    Public Property Email() As String
        Get
            If Not IsAffected Then
                Return Me.m_Email
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Email") Then Throw New ExpressionFoundException("Email")
                Me.m_Email = Value
                DirtyFields.Item("Email") = "Email"
                AssignmentParams.Item("@param_Email") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date column; a value that was never loaded or set reads back as the minimum Date.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                Me.m_CreationDate = Value
                DirtyFields.Item("CreationDate") = "CreationDate"
                AssignmentParams.Item("@param_CreationDate") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting ModifiedDate records only that column; nothing here updates it when other properties
    ''' change.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                Me.m_ModifiedDate = Value
                DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreatedbyUser and ModifiedbyUser are plain strings recorded like the other columns.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return Me.m_CreatedbyUser
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                Me.m_CreatedbyUser = Value
                DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                Me.m_ModifiedbyUser = Value
                DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean column; a NULL in the database leaves the field at False on load.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return Me.m_isActive
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
                Me.m_isActive = Value
                DirtyFields.Item("isActive") = "isActive"
                AssignmentParams.Item("@param_isActive") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guarded pattern for the MobileNumber column.
    ''' </summary>
    Public Property MobileNumber() As String
        Get
            If Not IsAffected Then
                Return Me.m_MobileNumber
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MobileNumber") Then Throw New ExpressionFoundException("MobileNumber")
                Me.m_MobileNumber = Value
                DirtyFields.Item("MobileNumber") = "MobileNumber"
                AssignmentParams.Item("@param_MobileNumber") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OldCode is a String column, independent of the Integer Bankcode.
    ''' </summary>
    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return Me.m_OldCode
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then Throw New ExpressionFoundException("OldCode")
                Me.m_OldCode = Value
                DirtyFields.Item("OldCode") = "OldCode"
                AssignmentParams.Item("@param_OldCode") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property
    ''' <summary>
    ''' BankBranch is the last column; its name is also the one SetFieldValuesToFieldMembers reads
    ''' last.
    ''' </summary>
    Public Property BankBranch() As String
        Get
            If Not IsAffected Then
                Return Me.m_BankBranch
            Else
                Throw New NoCurrentCBankException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BankBranch") Then Throw New ExpressionFoundException("BankBranch")
                Me.m_BankBranch = Value
                DirtyFields.Item("BankBranch") = "BankBranch"
                AssignmentParams.Item("@param_BankBranch") = Value
            Else
                Throw New NoCurrentCBankException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Connection and Transaction are passed to GenericWrapper unchanged; Table is assigned
        ' only after the base constructor returns.
        MyBase.New(Connection, Transaction)
        Table = "CBank"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are handed to the GenericWrapper constructor as
    ''' given; either constructor leaves Table set to "CBank".
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CBank"
    End Sub
    ''' <summary>
    ''' Each column is found by name with GetOrdinal, so column order in the query does not matter,
    ''' but a missing column name makes the reader throw. NULL columns are skipped, leaving the
    ''' field at its previous value. Fields are written directly, so DirtyFields and
    ''' AssignmentParams stay untouched and the IsAffected and ExpressionParams checks do not run.
    ''' CType converts the boxed value, so a column whose database type does not convert to the
    ''' field type raises an exception.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' For example, a Bankcode column holding 12 sets m_Bankcode to 12; if it is NULL,
            ' m_Bankcode keeps whatever it held before this call.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Bankcode")) Then m_Bankcode = CType(Reader.GetValue(Reader.GetOrdinal("Bankcode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Bankname")) Then m_Bankname = CType(Reader.GetValue(Reader.GetOrdinal("Bankname")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then m_Citycode = CType(Reader.GetValue(Reader.GetOrdinal("Citycode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then m_Email = CType(Reader.GetValue(Reader.GetOrdinal("Email")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MobileNumber")) Then m_MobileNumber = CType(Reader.GetValue(Reader.GetOrdinal("MobileNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankBranch")) Then m_BankBranch = CType(Reader.GetValue(Reader.GetOrdinal("BankBranch")), String)
        Catch ex As Exception
            ' Any failure, such as a missing column or a failed conversion, reaches the caller
            ' with its original exception type.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Records a batch of assignments without touching the typed fields, so getters keep returning
    ''' the old values. The IsAffected and ExpressionParams checks used by the property setters are
    ''' not applied here.
    ''' </summary>
    Overloads Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Dim key As String
        Try
            ' Keys must be Strings; any other key type makes the CType below fail.
            Dim en As System.Collections.IEnumerator = PropertyTable.Keys.GetEnumerator
            While en.MoveNext
                key = CType(en.Current, String)
                ' The dirty entry keeps the key exactly as given, spaces included.
                DirtyFields.Item(key) = key
                ' Spaces are removed only in the parameter name: a key "Bank Branch" marks "Bank
                ' Branch" dirty but stores its value under "@param_BankBranch".
                AssignmentParams.Item("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)
            End While
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's table in place: for each key it reads the matching public property and
    ''' overwrites that key's value. Because values come through the property getters, the call
    ''' throws NoCurrentCBankException while IsAffected is True.
    ''' </summary>
    Overloads Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim key As String
        ' Keys are copied into this second table first because a Hashtable throws if it is
        ' modified while its Keys are being enumerated, and the loop below writes to
        ' PropertyTable.
        Dim DesiredPropertyTable As New System.Collections.Hashtable
        Dim PropInfo As System.Reflection.PropertyInfo
        ' The runtime type is used, so properties declared by a derived class can be looked up as
        ' well as the ones in this class.
        Dim CurrentType As Type = Me.GetType
        Try
            Dim en As System.Collections.IEnumerator = PropertyTable.Keys.GetEnumerator
            While en.MoveNext
                key = CType(en.Current, String)
                ' Add cannot meet a duplicate here because the source keys come from a Hashtable
                ' and are already unique.
                DesiredPropertyTable.Add(key, PropertyTable(key))
            End While
            Dim en1 As System.Collections.IEnumerator = DesiredPropertyTable.Keys.GetEnumerator
            While en1.MoveNext
                key = CType(en1.Current, String)
                ' Spaces are stripped and the lookup is case-sensitive, so "Bank code" finds
                ' Bankcode while "bankcode" finds nothing and leads to PropertyNotFoundException.
                PropInfo = CurrentType.GetProperty(Replace(key, " ", ""))
                If Not PropInfo Is Nothing Then
                    ' The original key, spaces included, receives the value, so the caller reads
                    ' it back under the same key it supplied.
                    PropertyTable.Item(key) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' The exception carries the stripped property name and "CBank", and keys
                    ' processed before it have already been overwritten in PropertyTable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type CBank", Replace(key, " ", ""), "CBank")
                End If
            End While
        Catch ex As Exception
            ' Errors, including PropertyNotFoundException and NoCurrentCBankException, reach the
            ' caller with their original type.
            Throw ex
        End Try
    End Sub
End Class
