' Wraps one row of the Drug table as typed properties on top of GenericWrapper, which supplies
' IsAffected, ExpressionParams, DirtyFields, AssignmentParams and Table.
' SetFieldValuesToFieldMembers loads a row from an IDataReader into the private m_ fields. Each
' property getter returns its field. Each setter updates its field, records the column name in
' DirtyFields and stores the value in AssignmentParams under an "@param_" key. SetProperties and
' GetProperties do the same recording and reading in bulk through a Hashtable keyed by property
' name, with spaces removed before matching. While IsAffected is True, every property getter and
' setter throws NoCurrentDrugException instead of touching the fields.
Imports System.Data
Imports Fennoren.Remoting
Imports System.Data.SqlClient
Imports Fennoren

' Class representing datarow of Drug table

<Serializable()> _
Public MustInherit Class GenericDrug
    Inherits GenericWrapper

    'Fields declaration part
    Private m_DrugCode As Integer
    ''' <summary>
    ''' Each string field stays Nothing until a loaded non-null column or a setter gives it a value,
    ''' because SetFieldValuesToFieldMembers skips null columns.
    ''' </summary>
    Private m_DrugName As String
    Private m_Pregnancy As String
    Private m_Lactation As String
    Private m_Lab As String
    Private m_Food As String
    Private m_Class1 As String
    Private m_Class2 As String
    Private m_Class3 As String
    Private m_Class4 As String
    Private m_Category As String
    Private m_Action As String
    Private m_IndicationsAndDosage As String
    Private m_SafetyAlert As String
    ''' <summary>
    ''' The dates are value types, so a new instance whose date columns are null keeps
    ''' DateTime.MinValue here rather than Nothing.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    ''' <summary>
    ''' A Boolean defaults to False, so on a new instance a null isActive column reads back as
    ''' False, the same as a stored false.
    ''' </summary>
    Private m_isActive As Boolean



    ''' <summary>
    ''' Each of the nineteen properties below follows this same pattern. DrugCode is an Integer, so
    ''' a null DrugCode column leaves 0 on a new instance.
    ''' </summary>
    Public Property DrugCode() As Integer
        Get
            ' The getter returns the field only while IsAffected is False. Otherwise it throws
            ' NoCurrentDrugException, so reads must not happen in that state.
            If Not IsAffected Then
                Return m_DrugCode
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The key is "@param_" plus the property name, for example "@param_DrugCode". If
                ' ExpressionParams already holds it, the setter throws ExpressionFoundException
                ' and leaves the field, DirtyFields and AssignmentParams untouched.
                If ExpressionParams.ContainsKey("@param_" & "DrugCode") Then
                    Throw New ExpressionFoundException("DrugCode")
                Else
                    ' The field is written before the bookkeeping, so the getter returns the new
                    ' value straight away.
                    m_DrugCode = Value
                    ' DirtyFields maps the column name to itself, and a second assignment writes
                    ' under the same key again.
                    DirtyFields.Item("DrugCode") = "DrugCode"
                    ' AssignmentParams gets the value under the same "@param_DrugCode" key that
                    ' ExpressionParams was checked for, which keeps the dirty column and its
                    ' parameter in step.
                    AssignmentParams.Item("@param_" & "DrugCode") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String setters accept Nothing and an empty string alike. Both are stored and recorded in
    ''' AssignmentParams without any check.
    ''' </summary>
    Public Property DrugName() As String
        Get
            If Not IsAffected Then
                Return m_DrugName
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "DrugName") Then
                    Throw New ExpressionFoundException("DrugName")
                Else
                    m_DrugName = Value
                    DirtyFields.Item("DrugName") = "DrugName"
                    AssignmentParams.Item("@param_" & "DrugName") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property Pregnancy() As String
        Get
            If Not IsAffected Then
                Return m_Pregnancy
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Pregnancy") Then
                    Throw New ExpressionFoundException("Pregnancy")
                Else
                    m_Pregnancy = Value
                    DirtyFields.Item("Pregnancy") = "Pregnancy"
                    AssignmentParams.Item("@param_" & "Pregnancy") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property Lactation() As String
        Get
            If Not IsAffected Then
                Return m_Lactation
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Lactation") Then
                    Throw New ExpressionFoundException("Lactation")
                Else
                    m_Lactation = Value
                    DirtyFields.Item("Lactation") = "Lactation"
                    AssignmentParams.Item("@param_" & "Lactation") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property Lab() As String
        Get
            If Not IsAffected Then
                Return m_Lab
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Lab") Then
                    Throw New ExpressionFoundException("Lab")
                Else
                    m_Lab = Value
                    DirtyFields.Item("Lab") = "Lab"
                    AssignmentParams.Item("@param_" & "Lab") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property Food() As String
        Get
            If Not IsAffected Then
                Return m_Food
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Food") Then
                    Throw New ExpressionFoundException("Food")
                Else
                    m_Food = Value
                    DirtyFields.Item("Food") = "Food"
                    AssignmentParams.Item("@param_" & "Food") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property Class1() As String
        Get
            If Not IsAffected Then
                Return m_Class1
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Class1") Then
                    Throw New ExpressionFoundException("Class1")
                Else
                    m_Class1 = Value
                    DirtyFields.Item("Class1") = "Class1"
                    AssignmentParams.Item("@param_" & "Class1") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property Class2() As String
        Get
            If Not IsAffected Then
                Return m_Class2
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Class2") Then
                    Throw New ExpressionFoundException("Class2")
                Else
                    m_Class2 = Value
                    DirtyFields.Item("Class2") = "Class2"
                    AssignmentParams.Item("@param_" & "Class2") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property Class3() As String
        Get
            If Not IsAffected Then
                Return m_Class3
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Class3") Then
                    Throw New ExpressionFoundException("Class3")
                Else
                    m_Class3 = Value
                    DirtyFields.Item("Class3") = "Class3"
                    AssignmentParams.Item("@param_" & "Class3") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property Class4() As String
        Get
            If Not IsAffected Then
                Return m_Class4
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Class4") Then
                    Throw New ExpressionFoundException("Class4")
                Else
                    m_Class4 = Value
                    DirtyFields.Item("Class4") = "Class4"
                    AssignmentParams.Item("@param_" & "Class4") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property Category() As String
        Get
            If Not IsAffected Then
                Return m_Category
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Category") Then
                    Throw New ExpressionFoundException("Category")
                Else
                    m_Category = Value
                    DirtyFields.Item("Category") = "Category"
                    AssignmentParams.Item("@param_" & "Category") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property Action() As String
        Get
            If Not IsAffected Then
                Return m_Action
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Action") Then
                    Throw New ExpressionFoundException("Action")
                Else
                    m_Action = Value
                    DirtyFields.Item("Action") = "Action"
                    AssignmentParams.Item("@param_" & "Action") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property IndicationsAndDosage() As String
        Get
            If Not IsAffected Then
                Return m_IndicationsAndDosage
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "IndicationsAndDosage") Then
                    Throw New ExpressionFoundException("IndicationsAndDosage")
                Else
                    m_IndicationsAndDosage = Value
                    DirtyFields.Item("IndicationsAndDosage") = "IndicationsAndDosage"
                    AssignmentParams.Item("@param_" & "IndicationsAndDosage") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property SafetyAlert() As String
        Get
            If Not IsAffected Then
                Return m_SafetyAlert
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "SafetyAlert") Then
                    Throw New ExpressionFoundException("SafetyAlert")
                Else
                    m_SafetyAlert = Value
                    DirtyFields.Item("SafetyAlert") = "SafetyAlert"
                    AssignmentParams.Item("@param_" & "SafetyAlert") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting CreationDate records it like any other column. Nothing in this class fills it or
    ''' ModifiedDate automatically.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_" & "CreationDate") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_" & "ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The name keeps its lower-case "by", and DirtyFields, the parameter key and the reader column
    ''' all use that spelling, so a rename must change all of them together.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_" & "CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_" & "ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The name starts with a lower-case "is". Reflection in GetProperties matches
    ''' case-sensitively, so a Hashtable key must read "isActive" or "is Active".
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentDrugException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields.Item("isActive") = "isActive"
                    AssignmentParams.Item("@param_" & "isActive") = Value
                End If
            Else
                Throw New NoCurrentDrugException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Passes the connection and the optional transaction to GenericWrapper, then sets Table to
    ''' "Drug" once the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Drug"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go straight to the base constructor. As in the
    ''' first overload, Table is assigned only after that constructor has run.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Drug"
    End Sub

    ''' <summary>
    ''' Copies one row from the reader into the fields, one column per line. The reader must already
    ''' be positioned on a row, and GetOrdinal throws if any of the nineteen column names is missing
    ''' from the result set.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A null column is skipped, so its field keeps whatever it held before. On a reused
            ' instance that is the previous row's value, not a default.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrugCode")) Then m_DrugCode = CInt(Reader.GetValue(Reader.GetOrdinal("DrugCode")))
            ' These loads bypass the setters, so the loaded values are not written to DirtyFields
            ' or AssignmentParams.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrugName")) Then m_DrugName = CStr(Reader.GetValue(Reader.GetOrdinal("DrugName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pregnancy")) Then m_Pregnancy = CStr(Reader.GetValue(Reader.GetOrdinal("Pregnancy")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lactation")) Then m_Lactation = CStr(Reader.GetValue(Reader.GetOrdinal("Lactation")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lab")) Then m_Lab = CStr(Reader.GetValue(Reader.GetOrdinal("Lab")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Food")) Then m_Food = CStr(Reader.GetValue(Reader.GetOrdinal("Food")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Class1")) Then m_Class1 = CStr(Reader.GetValue(Reader.GetOrdinal("Class1")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Class2")) Then m_Class2 = CStr(Reader.GetValue(Reader.GetOrdinal("Class2")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Class3")) Then m_Class3 = CStr(Reader.GetValue(Reader.GetOrdinal("Class3")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Class4")) Then m_Class4 = CStr(Reader.GetValue(Reader.GetOrdinal("Class4")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Category")) Then m_Category = CStr(Reader.GetValue(Reader.GetOrdinal("Category")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Action")) Then m_Action = CStr(Reader.GetValue(Reader.GetOrdinal("Action")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IndicationsAndDosage")) Then m_IndicationsAndDosage = CStr(Reader.GetValue(Reader.GetOrdinal("IndicationsAndDosage")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SafetyAlert")) Then m_SafetyAlert = CStr(Reader.GetValue(Reader.GetOrdinal("SafetyAlert")))
            ' CDate and CBool convert the boxed values. A column whose value cannot be converted
            ' raises InvalidCastException, which the handler below passes on.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
        Catch ex As Exception
            ' Passes the exception to the caller. Fields assigned before the failing column keep
            ' their new values.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks every key of PropertyTable as dirty and stores its value as a parameter, as a bulk
    ''' form of the setters.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            ' This loop checks neither IsAffected nor ExpressionParams, and it does not write the
            ' m_ fields, so after a call the getters still return the loaded values. Each key is
            ' cast to String, so a non-string key raises InvalidCastException.
            For Each PropertyName In PropertyTable.Keys
                ' DirtyFields keeps the key exactly as given, spaces included, while the parameter
                ' key drops the spaces. For example, "Drug Name" yields DirtyFields("Drug Name")
                ' and AssignmentParams("@param_DrugName").
                DirtyFields.Item(PropertyName) = "" & PropertyName & ""
                ' Keys are not checked against real properties here, so an unknown name is
                ' recorded just as a known one would be.
                AssignmentParams.Item("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's Hashtable in place. Each key names a property, and its value is replaced
    ''' with that property's current value, read by reflection.
    ''' </summary>
    Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String, PropInfo As System.Reflection.PropertyInfo, CurrType As Type, TempTable As New Hashtable
        Try
            CurrType = Me.GetType
            ' Keys are copied first because assigning into PropertyTable while enumerating its own
            ' Keys would make the Hashtable enumerator throw InvalidOperationException.
            For Each PropertyName In PropertyTable.Keys
                TempTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            For Each PropertyName In TempTable.Keys
                ' Spaces are removed before the lookup, and the match is case-sensitive. "Drug
                ' Name" finds DrugName, but "drugname" finds nothing.
                PropInfo = CurrType.GetProperty(Replace(PropertyName, " ", ""))
                If Not PropInfo Is Nothing Then
                    ' The getter runs through reflection, so while IsAffected is True its
                    ' NoCurrentDrugException surfaces wrapped in a TargetInvocationException.
                    PropertyTable.Item(PropertyName) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' The loop stops at the first unknown name. Entries handled earlier already
                    ' hold their new values, and the order follows the Hashtable's own ordering,
                    ' not the caller's insertion order.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type Drug", Replace(PropertyName, " ", ""), "Drug")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
