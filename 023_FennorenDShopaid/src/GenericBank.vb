'''<summary>
'''	Template class GenericBank.
'''</summary>
<Serializable()> _
Public MustInherit Class GenericBank
    Inherits Fennoren.GenericWrapper


    ''' <summary>
    ''' The m_ fields hold the row values that the getters return. SetFieldValuesToFieldMembers
    ''' fills them from a data reader, and each property setter overwrites one of them.
    ''' SetProperties changes none of them.
    ''' </summary>
    Private m_Bankcode As Integer
    Private m_Bankname As System.String
    Private m_Abbreviation As System.String
    Private m_Address1 As System.String
    Private m_Address2 As System.String
    Private m_Address3 As System.String
    Private m_Citycode As Integer
    Private m_State As System.String
    Private m_Pincode As System.String
    Private m_Phone As System.String
    Private m_Email As System.String
    Private m_Accountnumber As System.String
    ''' <summary>
    ''' A DateTime field that is never assigned, for example because its column was NULL on a fresh
    ''' instance, reads back as DateTime.MinValue and not as a missing value.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As System.String
    Private m_ModifiedbyUser As System.String
    Private m_isActive As Boolean
    Private m_MobileNumber As System.String
    Private m_OldCode As System.String
    Private m_ChequeTemplateId As Integer
    Private m_EligibleforCashPickup As Boolean

    ''' <summary>
    ''' Every property here follows this pattern. Both accessors throw NoCurrentBankException
    ''' whenever the inherited IsAffected flag is True, so values can be read or written only while
    ''' that flag is False.
    ''' </summary>
    Public Property Bankcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Bankcode
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The expression check runs before anything is written. A rejected assignment
            ' therefore leaves the field, DirtyFields and AssignmentParams unchanged.
            If (IsAffected = False) Then
                ' A column that already has an entry in ExpressionParams cannot also take a plain
                ' value. Both dictionaries use the same key format, "@param_" followed by the
                ' property name.
                If (ExpressionParams.ContainsKey("@param_Bankcode") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Bankcode")
                End If
                m_Bankcode = Value
                ' The change is recorded in DirtyFields under the property's own name, and the
                ' value is stored under "@param_Bankcode" in AssignmentParams. Setting the
                ' property twice overwrites both entries, so only the last value is kept.
                DirtyFields("Bankcode") = "Bankcode"
                AssignmentParams("@param_Bankcode") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String fields stay Nothing until they are loaded or set. A NULL column on a fresh instance
    ''' also leaves them Nothing.
    ''' </summary>
    Public Property Bankname() As System.String
        Get
            If IsAffected = False Then
                Return m_Bankname
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Bankname") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Bankname")
                End If
                m_Bankname = Value
                DirtyFields("Bankname") = "Bankname"
                AssignmentParams("@param_Bankname") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property Abbreviation() As System.String
        Get
            If IsAffected = False Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Abbreviation") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Abbreviation")
                End If
                m_Abbreviation = Value
                DirtyFields("Abbreviation") = "Abbreviation"
                AssignmentParams("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property Address1() As System.String
        Get
            If IsAffected = False Then
                Return m_Address1
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Address1") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Address1")
                End If
                m_Address1 = Value
                DirtyFields("Address1") = "Address1"
                AssignmentParams("@param_Address1") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property Address2() As System.String
        Get
            If IsAffected = False Then
                Return m_Address2
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Address2") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Address2")
                End If
                m_Address2 = Value
                DirtyFields("Address2") = "Address2"
                AssignmentParams("@param_Address2") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property Address3() As System.String
        Get
            If IsAffected = False Then
                Return m_Address3
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Address3") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Address3")
                End If
                m_Address3 = Value
                DirtyFields("Address3") = "Address3"
                AssignmentParams("@param_Address3") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Citycode is an Integer, so a NULL column on a fresh instance leaves it at 0. That cannot be
    ''' told apart from a stored zero.
    ''' </summary>
    Public Property Citycode() As Integer
        Get
            If IsAffected = False Then
                Return m_Citycode
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Citycode") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Citycode")
                End If
                m_Citycode = Value
                DirtyFields("Citycode") = "Citycode"
                AssignmentParams("@param_Citycode") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property State() As System.String
        Get
            If IsAffected = False Then
                Return m_State
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_State") = True) Then
                    Throw New Fennoren.ExpressionFoundException("State")
                End If
                m_State = Value
                DirtyFields("State") = "State"
                AssignmentParams("@param_State") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property Pincode() As System.String
        Get
            If IsAffected = False Then
                Return m_Pincode
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Pincode") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Pincode")
                End If
                m_Pincode = Value
                DirtyFields("Pincode") = "Pincode"
                AssignmentParams("@param_Pincode") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property Phone() As System.String
        Get
            If IsAffected = False Then
                Return m_Phone
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Phone") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Phone")
                End If
                m_Phone = Value
                DirtyFields("Phone") = "Phone"
                AssignmentParams("@param_Phone") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property Email() As System.String
        Get
            If IsAffected = False Then
                Return m_Email
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Email") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Email")
                End If
                m_Email = Value
                DirtyFields("Email") = "Email"
                AssignmentParams("@param_Email") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property Accountnumber() As System.String
        Get
            If IsAffected = False Then
                Return m_Accountnumber
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Accountnumber") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Accountnumber")
                End If
                m_Accountnumber = Value
                DirtyFields("Accountnumber") = "Accountnumber"
                AssignmentParams("@param_Accountnumber") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreationDate and ModifiedDate are ordinary settable properties. Nothing in this class fills
    ''' them automatically: they change only through their setters, SetProperties or a reload from a
    ''' reader.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_CreationDate") = True) Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ModifiedDate") = True) Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As System.String
        Get
            If IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_CreatedbyUser") = True) Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As System.String
        Get
            If IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ModifiedbyUser") = True) Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name starts in lower case. GetProperties finds properties by a case-sensitive reflection
    ''' lookup, so a key of "IsActive" or "Is Active" would not reach this property.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If IsAffected = False Then
                Return m_isActive
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_isActive") = True) Then
                    Throw New Fennoren.ExpressionFoundException("isActive")
                End If
                m_isActive = Value
                DirtyFields("isActive") = "isActive"
                AssignmentParams("@param_isActive") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property MobileNumber() As System.String
        Get
            If IsAffected = False Then
                Return m_MobileNumber
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_MobileNumber") = True) Then
                    Throw New Fennoren.ExpressionFoundException("MobileNumber")
                End If
                m_MobileNumber = Value
                DirtyFields("MobileNumber") = "MobileNumber"
                AssignmentParams("@param_MobileNumber") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    Public Property OldCode() As System.String
        Get
            If IsAffected = False Then
                Return m_OldCode
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As System.String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_OldCode") = True) Then
                    Throw New Fennoren.ExpressionFoundException("OldCode")
                End If
                m_OldCode = Value
                DirtyFields("OldCode") = "OldCode"
                AssignmentParams("@param_OldCode") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ChequeTemplateId, like the other Integer properties, holds 0 when its column was NULL on a
    ''' fresh instance.
    ''' </summary>
    Public Property ChequeTemplateId() As Integer
        Get
            If IsAffected = False Then
                Return m_ChequeTemplateId
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ChequeTemplateId") = True) Then
                    Throw New Fennoren.ExpressionFoundException("ChequeTemplateId")
                End If
                m_ChequeTemplateId = Value
                DirtyFields("ChequeTemplateId") = "ChequeTemplateId"
                AssignmentParams("@param_ChequeTemplateId") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean fields default to False, so a NULL column on a fresh instance reads as False.
    ''' </summary>
    Public Property EligibleforCashPickup() As Boolean
        Get
            If IsAffected = False Then
                Return m_EligibleforCashPickup
            Else
                Throw New NoCurrentBankException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_EligibleforCashPickup") = True) Then
                    Throw New Fennoren.ExpressionFoundException("EligibleforCashPickup")
                End If
                m_EligibleforCashPickup = Value
                DirtyFields("EligibleforCashPickup") = "EligibleforCashPickup"
                AssignmentParams("@param_EligibleforCashPickup") = Value
            Else
                Throw New NoCurrentBankException
            End If
        End Set
    End Property

    '''<summary>
    '''	Constructs an instance of the 'GenericBank' class.
    '''	</summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Table is assigned after the base constructor returns. From then on it names the Bank
        ' table, and the missing-column error in SetFieldValuesToFieldMembers quotes it.
        MyBase.New(Connection, Transaction)
        Table = "Bank"
    End Sub

    '''<summary>
    '''	Constructs an instance of the 'GenericBank' class.
    '''	</summary>
    Protected Sub New(ByVal Condition As System.String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition, transaction and lock flag go straight to the base class; this constructor
        ' only adds the table name.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Bank"
    End Sub

    ''' <summary>
    ''' Copies the current row of Reader into the m_ fields by column name. Column order in the
    ''' query does not matter, but all 21 named columns must be present, and the reader must already
    ''' be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Fields are assigned one after another. A failure partway through leaves the earlier
        ' fields holding the new row's values and the later ones holding their old values.
        Try

            ' A NULL column is skipped, so the field keeps whatever it held before. On a reused
            ' instance that is the previous row's value, not a default.
            If (Reader.IsDBNull(Reader.GetOrdinal("Bankcode")) = False) Then
                ' CType converts the boxed value, so a column of another numeric type, such as a
                ' 16-bit integer, is widened to Int32. A value that cannot be converted raises an
                ' exception, which the general handler below catches.
                m_Bankcode = CType(Reader.GetValue(Reader.GetOrdinal("Bankcode")), System.Int32)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Bankname")) = False) Then
                m_Bankname = CType(Reader.GetValue(Reader.GetOrdinal("Bankname")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) = False) Then
                m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Address1")) = False) Then
                m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Address2")) = False) Then
                m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Address3")) = False) Then
                m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Citycode")) = False) Then
                m_Citycode = CType(Reader.GetValue(Reader.GetOrdinal("Citycode")), System.Int32)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("State")) = False) Then
                m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Pincode")) = False) Then
                m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Phone")) = False) Then
                m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Email")) = False) Then
                m_Email = CType(Reader.GetValue(Reader.GetOrdinal("Email")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Accountnumber")) = False) Then
                m_Accountnumber = CType(Reader.GetValue(Reader.GetOrdinal("Accountnumber")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("isActive")) = False) Then
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), System.Boolean)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("MobileNumber")) = False) Then
                m_MobileNumber = CType(Reader.GetValue(Reader.GetOrdinal("MobileNumber")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("OldCode")) = False) Then
                m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), System.String)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("ChequeTemplateId")) = False) Then
                m_ChequeTemplateId = CType(Reader.GetValue(Reader.GetOrdinal("ChequeTemplateId")), System.Int32)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("EligibleforCashPickup")) = False) Then
                m_EligibleforCashPickup = CType(Reader.GetValue(Reader.GetOrdinal("EligibleforCashPickup")), System.Boolean)
            End If

        Catch ex As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column the reader does not return.
            ' The reader is closed before the error is reported as an ApplicationException naming
            ' the field and Table, so the caller cannot read further rows from it.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As System.Exception
            ' Any other failure, such as a value that cannot be converted, also closes the reader
            ' before being rethrown.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Records each entry of PropertyTable as a pending assignment without going through the
    ''' property setters. The IsAffected and ExpressionParams checks are not made, and the m_ fields
    ''' are not updated, so the getters keep returning the old values.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Try
            ' Keys are not checked against the class's properties, so an unknown name still
            ' produces DirtyFields and AssignmentParams entries. Keys that differ only in spaces,
            ' such as "Bank name" and "Bankname", land on the same entries. Because Hashtable
            ' enumeration order is unspecified, either value may be the one kept.
            For Each Key As String In PropertyTable.Keys
                DirtyFields(Replace(Key.ToString, " ", "")) = Replace(Key.ToString, " ", "")
                ' Spaces are removed from both the DirtyFields key and the parameter name. For
                ' example, key "Bank name" gives DirtyFields("Bankname") and
                ' AssignmentParams("@param_Bankname").
                AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch ex As System.Exception

            ' Entries handled before a failure stay in DirtyFields and AssignmentParams.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the value under each key of PropertyTable with the current value of the property
    ''' named by that key with spaces removed. The keys decide which properties are read; their
    ''' incoming values are ignored.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        ' The keys are copied into a separate table first. Assigning PropertyTable(KEY) while
        ' enumerating PropertyTable.Keys changes the Hashtable, which invalidates its enumerator
        ' and throws InvalidOperationException.
        Dim TempPropertyTable As New System.Collections.Hashtable
        ' Me.GetType returns the runtime type, so properties declared by a derived class are found
        ' as well as those declared here.
        Dim CurrentType As System.Type = Me.GetType
        Dim CurrentInfo As System.Reflection.PropertyInfo
        Try
            For Each KEY As String In PropertyTable.Keys
                TempPropertyTable.Add(KEY, PropertyTable(KEY))
            Next
            For Each KEY As String In TempPropertyTable.Keys
                ' The lookup is case-sensitive. For example, the key "Bank name" reads the
                ' Bankname property and stores the result back under "Bank name", while "bank
                ' name" finds nothing.
                CurrentInfo = CurrentType.GetProperty(Replace(KEY, " ", ""))
                If Not CurrentInfo Is Nothing Then
                    ' Reading through reflection runs the getter. When IsAffected is True, the
                    ' NoCurrentBankException therefore arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(KEY) = CurrentInfo.GetValue(Me, Nothing)
                Else
                    ' An unmatched name stops the loop. Keys handled earlier already hold property
                    ' values, while the remaining keys keep their original values.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(KEY, " ", "") & " in type " & "Bank", Replace(KEY, " ", ""), "Bank")
                End If
            Next
        Catch ex As Exception

            Throw ex
        End Try
    End Sub
End Class
