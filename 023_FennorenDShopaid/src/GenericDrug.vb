' Wraps one row of the Drug table as an object with typed properties, building on GenericWrapper,
' which supplies IsAffected, ExpressionParams, DirtyFields, AssignmentParams and Table. Reads come
' from private cached fields, which SetFieldValuesToFieldMembers fills from an open data reader.
' Each write updates the cache, records the column in DirtyFields and stages the value in
' AssignmentParams under an "@param_<Column>" key. Every property accessor throws
' NoCurrentDrugException while IsAffected is true. Each setter also refuses a column that already
' has an entry in ExpressionParams. SetProperties and GetProperties move many values at once
' through a Hashtable keyed by column name, with spaces removed from the keys.
Imports System.Reflection
Imports Fennoren

#Region "GenericDrug : Business class related to the table Drug."

''' <summary>
''' Base class which implements the operations on a business object.
''' </summary>
''' <remarks>
''' GenericDrug : Business class related to the table Drug.
''' GenericDrug implements the wrapper between the database object and the user application. 
''' Each of the property methods correspond to the fields in the table Drug. 
''' </remarks>
<Serializable()> _
Public MustInherit Class GenericDrug
    Inherits GenericWrapper

    ' Used to cache the fields in the required and original state.
#Region "Variables"
    ''' <summary>
    ''' Each field caches one column of the Drug row. A field keeps its type's default (0, Nothing,
    ''' Date.MinValue or False) until a reader fills it or a setter assigns it.
    ''' </summary>
    Private m_DrugCode As Integer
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
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
#End Region

#Region "Property Methods"
    ''' <summary>
    ''' All nineteen properties follow the same pattern. The getter returns the cached field, but
    ''' only while IsAffected is false. The setter checks, in order: IsAffected, then a clash with
    ''' an expression parameter for the same column. Only then does it update the cache, the dirty
    ''' list and the staged parameter, so a rejected assignment leaves all three untouched.
    ''' </summary>
    Public Property DrugCode() As Integer
        Get
            If Not IsAffected Then
                Return m_DrugCode
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DrugCode") Then
                    Throw New ExpressionFoundException("DrugCode")
                Else
                    m_DrugCode = Value
                    ' The dirty entry uses the bare column name as both key and value. This
                    ' matches what SetProperties writes for a key with no spaces, so both paths
                    ' mark the same entry.
                    DirtyFields("DrugCode") = "DrugCode"
                    ' The staged parameter name is "@param_" followed by the column name, for
                    ' example "@param_DrugCode" holding the new Integer value.
                    AssignmentParams.Item("@param_DrugCode") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property DrugName() As String
        Get
            If Not IsAffected Then
                Return m_DrugName
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DrugName") Then
                    Throw New ExpressionFoundException("DrugName")
                Else
                    m_DrugName = Value
                    DirtyFields("DrugName") = "DrugName"
                    AssignmentParams.Item("@param_DrugName") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pregnancy holds whatever text the column stores; no value is checked or normalised on either
    ''' get or set.
    ''' </summary>
    Public Property Pregnancy() As String
        Get
            If Not IsAffected Then
                Return m_Pregnancy
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pregnancy") Then
                    Throw New ExpressionFoundException("Pregnancy")
                Else
                    m_Pregnancy = Value
                    DirtyFields("Pregnancy") = "Pregnancy"
                    AssignmentParams.Item("@param_Pregnancy") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property Lactation() As String
        Get
            If Not IsAffected Then
                Return m_Lactation
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lactation") Then
                    Throw New ExpressionFoundException("Lactation")
                Else
                    m_Lactation = Value
                    DirtyFields("Lactation") = "Lactation"
                    AssignmentParams.Item("@param_Lactation") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property Lab() As String
        Get
            If Not IsAffected Then
                Return m_Lab
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lab") Then
                    Throw New ExpressionFoundException("Lab")
                Else
                    m_Lab = Value
                    DirtyFields("Lab") = "Lab"
                    AssignmentParams.Item("@param_Lab") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property Food() As String
        Get
            If Not IsAffected Then
                Return m_Food
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Food") Then
                    Throw New ExpressionFoundException("Food")
                Else
                    m_Food = Value
                    DirtyFields("Food") = "Food"
                    AssignmentParams.Item("@param_Food") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Class1 to Class4 are four independent text columns with identical handling; none of them is
    ''' derived from another.
    ''' </summary>
    Public Property Class1() As String
        Get
            If Not IsAffected Then
                Return m_Class1
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Class1") Then
                    Throw New ExpressionFoundException("Class1")
                Else
                    m_Class1 = Value
                    DirtyFields("Class1") = "Class1"
                    AssignmentParams.Item("@param_Class1") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property Class2() As String
        Get
            If Not IsAffected Then
                Return m_Class2
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Class2") Then
                    Throw New ExpressionFoundException("Class2")
                Else
                    m_Class2 = Value
                    DirtyFields("Class2") = "Class2"
                    AssignmentParams.Item("@param_Class2") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property Class3() As String
        Get
            If Not IsAffected Then
                Return m_Class3
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Class3") Then
                    Throw New ExpressionFoundException("Class3")
                Else
                    m_Class3 = Value
                    DirtyFields("Class3") = "Class3"
                    AssignmentParams.Item("@param_Class3") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property Class4() As String
        Get
            If Not IsAffected Then
                Return m_Class4
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Class4") Then
                    Throw New ExpressionFoundException("Class4")
                Else
                    m_Class4 = Value
                    DirtyFields("Class4") = "Class4"
                    AssignmentParams.Item("@param_Class4") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property Category() As String
        Get
            If Not IsAffected Then
                Return m_Category
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Category") Then
                    Throw New ExpressionFoundException("Category")
                Else
                    m_Category = Value
                    DirtyFields("Category") = "Category"
                    AssignmentParams.Item("@param_Category") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property Action() As String
        Get
            If Not IsAffected Then
                Return m_Action
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Action") Then
                    Throw New ExpressionFoundException("Action")
                Else
                    m_Action = Value
                    DirtyFields("Action") = "Action"
                    AssignmentParams.Item("@param_Action") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property IndicationsAndDosage() As String
        Get
            If Not IsAffected Then
                Return m_IndicationsAndDosage
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IndicationsAndDosage") Then
                    Throw New ExpressionFoundException("IndicationsAndDosage")
                Else
                    m_IndicationsAndDosage = Value
                    DirtyFields("IndicationsAndDosage") = "IndicationsAndDosage"
                    AssignmentParams.Item("@param_IndicationsAndDosage") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SafetyAlert is stored and staged as given. Nothing here rejects Nothing or an empty string.
    ''' </summary>
    Public Property SafetyAlert() As String
        Get
            If Not IsAffected Then
                Return m_SafetyAlert
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SafetyAlert") Then
                    Throw New ExpressionFoundException("SafetyAlert")
                Else
                    m_SafetyAlert = Value
                    DirtyFields("SafetyAlert") = "SafetyAlert"
                    AssignmentParams.Item("@param_SafetyAlert") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreationDate is a Date value type, so it reads back as Date.MinValue if it was never loaded
    ''' or set, or if the column was NULL on every load.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifiedDate is not refreshed automatically by any setter in this class. It changes only
    ''' when assigned directly or loaded from a reader.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' isActive defaults to False until assigned or loaded, so a NULL column on a fresh object
    ''' reads as inactive.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentDrugException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    ' The Boolean value is staged as is. Its mapping to the column's storage type
                    ' is left to whatever consumes AssignmentParams.
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams.Item("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentDrugException()
            End If
        End Set
    End Property

#End Region
    ' Constructor with a non default connection.

#Region "Constructor"
    ''' <summary>
    ''' Builds the wrapper over a caller-supplied connection and optional transaction. Table is set
    ''' only after the base constructor returns, because MyBase.New must be the first statement.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Drug"
    End Sub

    ''' <summary>
    ''' Passes a condition string and a lock flag through to the base constructor, then names the
    ''' table. Any work the base constructor does happens before Table is "Drug".
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Drug"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the cached fields, looking each column up by name. A
    ''' NULL column is skipped and keeps its previous cached value. For example, reloading a reused
    ''' object from a row whose Lab is NULL still returns the old Lab. DirtyFields and
    ''' AssignmentParams are not touched, so loaded values are never staged as changes. The method
    ''' is Overridable so a derived class can add more columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal is called once for the NULL test and again for the read, so a missing
            ' column fails at the first call.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrugCode")) Then
                ' CInt raises an exception for a value that is non-numeric or outside the Integer
                ' range. That exception falls into the general handler below.
                m_DrugCode = CInt(Reader.GetValue(Reader.GetOrdinal("DrugCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrugName")) Then
                ' CStr turns the non-NULL column value into text; strings pass through unchanged.
                m_DrugName = CStr(Reader.GetValue(Reader.GetOrdinal("DrugName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pregnancy")) Then
                m_Pregnancy = CStr(Reader.GetValue(Reader.GetOrdinal("Pregnancy")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lactation")) Then
                m_Lactation = CStr(Reader.GetValue(Reader.GetOrdinal("Lactation")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lab")) Then
                m_Lab = CStr(Reader.GetValue(Reader.GetOrdinal("Lab")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Food")) Then
                m_Food = CStr(Reader.GetValue(Reader.GetOrdinal("Food")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Class1")) Then
                m_Class1 = CStr(Reader.GetValue(Reader.GetOrdinal("Class1")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Class2")) Then
                m_Class2 = CStr(Reader.GetValue(Reader.GetOrdinal("Class2")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Class3")) Then
                m_Class3 = CStr(Reader.GetValue(Reader.GetOrdinal("Class3")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Class4")) Then
                m_Class4 = CStr(Reader.GetValue(Reader.GetOrdinal("Class4")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Category")) Then
                m_Category = CStr(Reader.GetValue(Reader.GetOrdinal("Category")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Action")) Then
                m_Action = CStr(Reader.GetValue(Reader.GetOrdinal("Action")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IndicationsAndDosage")) Then
                m_IndicationsAndDosage = CStr(Reader.GetValue(Reader.GetOrdinal("IndicationsAndDosage")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SafetyAlert")) Then
                m_SafetyAlert = CStr(Reader.GetValue(Reader.GetOrdinal("SafetyAlert")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' CDate converts the stored value to a Date; a value it cannot convert raises an
                ' exception.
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
                ' CBool maps numeric 0 to False and any other number to True. It also accepts
                ' "True" or "False" text.
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
        Catch ia As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " & ia.Message & " does not exist in table " & Table)
        Catch e As Exception
            ' Any other failure, such as a bad conversion, also closes the reader before the
            ' exception propagates. This means a failed load never leaves the reader open.
            Reader.Close()
            Throw e
        End Try
    End Sub


    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim PropertyName As String
            For Each PropertyName In PropertyTable.Keys
                ' The dirty entry drops the key's spaces, as the parameter name below does.
                DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" & Replace(PropertyName.ToString, " ", "") & ""
                ' The value is staged exactly as it appears in the table, including Nothing. A key
                ' seen twice after space removal, such as "Lab" and "L ab", leaves only the value
                ' written last.
                AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch e As Exception
            ' Failures, such as a null key, propagate unchanged to the caller.
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's Hashtable in place. The caller supplies the keys as property names, and
    ''' each key's value is replaced by the current property value. Spaces are stripped before
    ''' lookup, so the key "Safety Alert" reads SafetyAlert.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyMethod As PropertyInfo
        ' Keys are first copied into a separate table. Assigning PropertyTable(key) while
        ' enumerating PropertyTable.Keys would change the collection being enumerated, and a
        ' Hashtable enumerator rejects that with InvalidOperationException.
        Dim InputTable As Hashtable = New Hashtable
        Dim PropertyName As String
        Dim ThisType As Type
        Try
            ' GetType returns the runtime type, so properties declared by a derived class can also
            ' be read by name.
            ThisType = Me.GetType
            For Each PropertyName In PropertyTable.Keys
                InputTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            For Each PropertyName In InputTable.Keys
                ' GetProperty with only a name matches public properties case-sensitively. This
                ' means "drugcode" is not found, while "DrugCode" and "Drug Code" are.
                PropertyMethod = ThisType.GetProperty(Replace(PropertyName, " ", ""))
                If Not PropertyMethod Is Nothing Then
                    ' The value is read through the property getter. If IsAffected is true, that
                    ' getter's NoCurrentDrugException reaches the caller wrapped in a
                    ' TargetInvocationException by reflection. Keys processed before a failure
                    ' have already been overwritten in the caller's table.
                    PropertyTable(PropertyName) = PropertyMethod.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop at that key. The exception carries the
                    ' space-stripped name and "Drug" as the type, so the caller can tell which key
                    ' failed.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type Drug", Replace(PropertyName, " ", ""), "Drug")
                End If
            Next
        Catch e As Exception
            ' Both the not-found error and reflection errors leave the method through this handler
            ' unchanged.
            Throw e
        End Try
    End Sub

#End Region

End Class
#End Region
