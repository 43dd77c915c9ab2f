' Maps one row of the Employee table onto eighteen typed fields for a class derived from
' Fennoren.GenericWrapper, and offers two ways to move values in and out. Single values pass
' through the properties: getters return the m_ fields, and setters update them while recording
' the column in DirtyFields and the value in AssignmentParams under "@param_" plus the column
' name. SetFieldValuesToFieldMembers fills the fields from an open reader. SetProperties and
' GetProperties work on a Hashtable keyed by property name, with spaces in the keys dropped. Every
' property getter and setter first checks IsAffected and throws NoCurrentEmployeeException when it
' is True.
Imports Fennoren
Imports System
Imports System.Data
''' <summary>
''' MustInherit with only Protected constructors, so instances exist only through a derived class,
''' whose runtime type is what GetProperties reflects over.
''' </summary>
<Serializable()> Public MustInherit Class GenericEmployee
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing fields keep the last loaded or assigned value. A DBNull column at load leaves its
    ''' field at the type's default on a fresh instance: Nothing for the Strings, 0 for the two code
    ''' fields, DateTime.MinValue for the dates and False for isActive.
    ''' </summary>
    Private m_EmployeeCode As String
    Private m_EmployeeName As String
    ''' <summary>
    ''' PrefixCode and DesignationCode are Integers, so a NULL column reads back as 0, the same as a
    ''' stored zero.
    ''' </summary>
    Private m_PrefixCode As Integer
    Private m_DesignationCode As Integer
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_Address3 As String
    Private m_City As String
    Private m_State As String
    Private m_Pincode As String
    Private m_PhoneNo As String
    Private m_CellNo As String
    Private m_Emailid As String
    Private m_CreationDate As System.DateTime
    Private m_ModifiedDate As System.DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    ''' <summary>
    ''' isActive defaults to False, so a NULL in that column reads back as inactive.
    ''' </summary>
    Private m_isActive As Boolean


    Public Property EmployeeCode() As String
        Get
            If Me.IsAffected = False Then
                Return m_EmployeeCode
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                ' The check runs before any state changes, so a rejected assignment leaves the
                ' field, DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_EmployeeCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("EmployeeCode")
                Else
                    m_EmployeeCode = NewValue
                    ' Key and value are the same column name, so repeated assignments keep one
                    ' entry, and the later value replaces the earlier one in AssignmentParams.
                    DirtyFields("EmployeeCode") = "EmployeeCode"
                    AssignmentParams("@param_EmployeeCode") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property EmployeeName() As String
        Get
            If Me.IsAffected = False Then
                Return m_EmployeeName
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_EmployeeName") = True Then
                    Throw New Fennoren.ExpressionFoundException("EmployeeName")
                Else
                    m_EmployeeName = NewValue
                    DirtyFields("EmployeeName") = "EmployeeName"
                    AssignmentParams("@param_EmployeeName") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same pattern as EmployeeCode. The Integer goes into AssignmentParams as given, with no range
    ''' check, so 0 or a negative code is recorded like any other.
    ''' </summary>
    Public Property PrefixCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_PrefixCode
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PrefixCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("PrefixCode")
                Else
                    m_PrefixCode = NewValue
                    DirtyFields("PrefixCode") = "PrefixCode"
                    AssignmentParams("@param_PrefixCode") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property DesignationCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_DesignationCode
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DesignationCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("DesignationCode")
                Else
                    m_DesignationCode = NewValue
                    DirtyFields("DesignationCode") = "DesignationCode"
                    AssignmentParams("@param_DesignationCode") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property Address1() As String
        Get
            If Me.IsAffected = False Then
                Return m_Address1
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address1") = True Then
                    Throw New Fennoren.ExpressionFoundException("Address1")
                Else
                    m_Address1 = NewValue
                    DirtyFields("Address1") = "Address1"
                    AssignmentParams("@param_Address1") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property Address2() As String
        Get
            If Me.IsAffected = False Then
                Return m_Address2
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address2") = True Then
                    Throw New Fennoren.ExpressionFoundException("Address2")
                Else
                    m_Address2 = NewValue
                    DirtyFields("Address2") = "Address2"
                    AssignmentParams("@param_Address2") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property Address3() As String
        Get
            If Me.IsAffected = False Then
                Return m_Address3
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Address3") = True Then
                    Throw New Fennoren.ExpressionFoundException("Address3")
                Else
                    m_Address3 = NewValue
                    DirtyFields("Address3") = "Address3"
                    AssignmentParams("@param_Address3") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property City() As String
        Get
            If Me.IsAffected = False Then
                Return m_City
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_City") = True Then
                    Throw New Fennoren.ExpressionFoundException("City")
                Else
                    m_City = NewValue
                    DirtyFields("City") = "City"
                    AssignmentParams("@param_City") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property State() As String
        Get
            If Me.IsAffected = False Then
                Return m_State
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_State") = True Then
                    Throw New Fennoren.ExpressionFoundException("State")
                Else
                    m_State = NewValue
                    DirtyFields("State") = "State"
                    AssignmentParams("@param_State") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property Pincode() As String
        Get
            If Me.IsAffected = False Then
                Return m_Pincode
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Pincode") = True Then
                    Throw New Fennoren.ExpressionFoundException("Pincode")
                Else
                    m_Pincode = NewValue
                    DirtyFields("Pincode") = "Pincode"
                    AssignmentParams("@param_Pincode") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property PhoneNo() As String
        Get
            If Me.IsAffected = False Then
                Return m_PhoneNo
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PhoneNo") = True Then
                    Throw New Fennoren.ExpressionFoundException("PhoneNo")
                Else
                    m_PhoneNo = NewValue
                    DirtyFields("PhoneNo") = "PhoneNo"
                    AssignmentParams("@param_PhoneNo") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property CellNo() As String
        Get
            If Me.IsAffected = False Then
                Return m_CellNo
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CellNo") = True Then
                    Throw New Fennoren.ExpressionFoundException("CellNo")
                Else
                    m_CellNo = NewValue
                    DirtyFields("CellNo") = "CellNo"
                    AssignmentParams("@param_CellNo") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Emailid is stored as given with no format check, so any String, including Nothing, is
    ''' recorded.
    ''' </summary>
    Public Property Emailid() As String
        Get
            If Me.IsAffected = False Then
                Return m_Emailid
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Emailid") = True Then
                    Throw New Fennoren.ExpressionFoundException("Emailid")
                Else
                    m_Emailid = NewValue
                    DirtyFields("Emailid") = "Emailid"
                    AssignmentParams("@param_Emailid") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Nothing here fills CreationDate or ModifiedDate automatically. They change only when set or
    ''' loaded, and a date never set or loaded stays at DateTime.MinValue.
    ''' </summary>
    Public Property CreationDate() As System.DateTime
        Get
            If Me.IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As System.DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = NewValue
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property ModifiedDate() As System.DateTime
        Get
            If Me.IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As System.DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = NewValue
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property CreatedbyUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") = True Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = NewValue
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") = True Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = NewValue
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property

    ''' <summary>
    ''' The Boolean is recorded even when it equals the current value, so setting isActive to False
    ''' on an inactive row still marks the column dirty.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_isActive
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Get
        Set(ByVal NewValue As Boolean)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_isActive") = True Then
                    Throw New Fennoren.ExpressionFoundException("isActive")
                Else
                    m_isActive = NewValue
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = NewValue
                End If
            Else
                Throw New NoCurrentEmployeeException
            End If
        End Set

    End Property


    ''' <summary>
    ''' Table is assigned after MyBase.New returns, so "Employee" is in place for every later member
    ''' that reads it, including the load error message.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "Employee"
    End Sub

    ''' <summary>
    ''' Forwards Condition, Transaction and IsLockRequired unchanged to the base constructor and
    ''' adds only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "Employee"
    End Sub

    ''' <summary>
    ''' Overridable so a derived class can read further columns. The reader must already be
    ''' positioned on a record, since each column is taken from its current row. All eighteen column
    ''' names must be present in the result set, or the lookup below fails.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name, and a DBNull value skips its assignment, leaving the
            ' field as it was. GetValue returns Object, which is converted to the field's type at
            ' run time, so a value that cannot convert, such as text in PrefixCode, lands in the
            ' general Catch.
            If Reader.IsDBNull(Reader.GetOrdinal("EmployeeCode")) = False Then
                m_EmployeeCode = Reader.GetValue(Reader.GetOrdinal("EmployeeCode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("EmployeeName")) = False Then
                m_EmployeeName = Reader.GetValue(Reader.GetOrdinal("EmployeeName"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("PrefixCode")) = False Then
                m_PrefixCode = Reader.GetValue(Reader.GetOrdinal("PrefixCode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DesignationCode")) = False Then
                m_DesignationCode = Reader.GetValue(Reader.GetOrdinal("DesignationCode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Address1")) = False Then
                m_Address1 = Reader.GetValue(Reader.GetOrdinal("Address1"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Address2")) = False Then
                m_Address2 = Reader.GetValue(Reader.GetOrdinal("Address2"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Address3")) = False Then
                m_Address3 = Reader.GetValue(Reader.GetOrdinal("Address3"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("City")) = False Then
                m_City = Reader.GetValue(Reader.GetOrdinal("City"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("State")) = False Then
                m_State = Reader.GetValue(Reader.GetOrdinal("State"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Pincode")) = False Then
                m_Pincode = Reader.GetValue(Reader.GetOrdinal("Pincode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("PhoneNo")) = False Then
                m_PhoneNo = Reader.GetValue(Reader.GetOrdinal("PhoneNo"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CellNo")) = False Then
                m_CellNo = Reader.GetValue(Reader.GetOrdinal("CellNo"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Emailid")) = False Then
                m_Emailid = Reader.GetValue(Reader.GetOrdinal("Emailid"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            ' The column value is converted to Boolean at run time, so a numeric value becomes
            ' True when nonzero and False when zero.
            If Reader.IsDBNull(Reader.GetOrdinal("isActive")) = False Then
                m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If

        Catch ex As System.IndexOutOfRangeException
            ' The reader is closed before either rethrow, so a failed load does not leave it open,
            ' and the caller cannot keep reading from it.
            Reader.Close()
            ' GetOrdinal throws IndexOutOfRangeException for a name missing from the result set.
            ' It is rewrapped as an ApplicationException whose text includes the exception message
            ' and ends with "does not exist in table Employee".
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As System.Exception
            Reader.Close()
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Records every key of PropertyTable as a dirty column, with its value in AssignmentParams, in
    ''' one pass. Unlike the property setters, it does not check IsAffected or ExpressionParams and
    ''' does not check that a matching property exists. It also leaves the m_ fields unchanged, so
    ''' the getters keep returning the old values.
    ''' </summary>
    Public Overloads Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Try
            Dim Key As String
            ' Keys are visited in Hashtable order, which is unspecified. Two keys that match after
            ' space removal, such as "Employee Code" and "EmployeeCode", end with the value of
            ' whichever is visited last.
            For Each Key In PropertyTable.Keys
                ' DirtyFields and the parameter name both have the key's spaces removed. For
                ' example, "Employee Code" gives DirtyFields("EmployeeCode") and
                ' AssignmentParams("@param_EmployeeCode").
                DirtyFields(Replace(Key.ToString, " ", "")) = "" + Replace(Key.ToString, " ", "") + ""
                ' The value is stored as given, with no conversion to the column's type, so a
                ' caller passing "5" for PrefixCode puts a String into AssignmentParams.
                AssignmentParams("@param_" + Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Fills in the values of an existing Hashtable: the caller supplies property names as keys,
    ''' and each key's value is replaced with the current value of the matching property. Keys may
    ''' contain spaces, so "Employee Name" is looked up as EmployeeName and the result is written
    ''' back under the original "Employee Name" key.
    ''' </summary>
    Public Overloads Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Try
            Dim PropertyName As String
            ' The keys are copied into PopulateTable first, because writing to PropertyTable while
            ' enumerating its own Keys would invalidate the enumerator and throw
            ' InvalidOperationException.
            Dim PopulateTable As New Hashtable
            Dim props As System.Reflection.PropertyInfo
            ' Me.GetType gives the runtime type, so properties declared on the derived class can
            ' be requested as well as the eighteen here.
            Dim proptype As Type = Me.GetType
            For Each PropertyName In PropertyTable.Keys
                ' Add cannot hit a duplicate here, because the keys come from another Hashtable.
                PopulateTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            For Each PropertyName In PopulateTable.Keys
                ' GetProperty with only a name matches public members case-sensitively, so
                ' "employeecode" is not found and raises PropertyNotFoundException.
                props = proptype.GetProperty(Replace(PropertyName, " ", ""))
                If props IsNot Nothing Then
                    ' The value comes through the property getter, so an object whose IsAffected
                    ' is True makes this throw. Reflection delivers the getter's exception wrapped
                    ' in a TargetInvocationException.
                    PropertyTable(PropertyName) = props.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Entries already written keep their new
                    ' values, and since Hashtable order is unspecified, which ones those are
                    ' cannot be predicted. The message always names type Employee, even when Me is
                    ' a derived type.
                    Throw New Fennoren.PropertyNotFoundException(("Property Not Found : " + Replace(PropertyName, " ", "") + " in type Employee"), Replace(PropertyName, " ", ""), "Employee")
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
