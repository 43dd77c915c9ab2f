' Maps one row of the PNetDivisions table onto typed fields and records pending changes in
' collections inherited from GenericWrapper. Every property getter and setter first checks
' IsAffected and throws NoCurrentPNetDivisionException when it is True. A setter also refuses a
' column that already has an expression parameter queued; otherwise it stores the value, marks the
' column dirty and queues a "p_"-prefixed assignment parameter. SetFieldValuesToFieldMembers fills
' the fields from a data reader. SetProperties and GetProperties move values in bulk through
' hashtables keyed by property name.
Imports System.Xml.Serialization
Imports Fennoren
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.Data.Common

<Serializable()> _
Public MustInherit Class GenericPNetDivision : Inherits GenericWrapper

#Region " Current Object Properties "

    ''' <summary>
    ''' Backing field, written directly by SetFieldValuesToFieldMembers and through the property
    ''' setter for caller changes.
    ''' </summary>
    Protected m_DivisionCode As String
    Public Property DivisionCode() As String
        Get
            ' Reads are refused once IsAffected is True, so the object only serves values while it
            ' is not in that state.
            If (IsAffected = False) Then
                Return m_DivisionCode
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                ' A column may carry either an expression or a literal value, not both; assigning
                ' a literal after an expression was queued throws ExpressionFoundException naming
                ' the property.
                If (ExpressionParams.ContainsKey("p_DivisionCode")) Then
                    Throw (New ExpressionFoundException("DivisionCode"))
                Else
                    m_DivisionCode = Value
                    ' DirtyFields uses the column name as both key and value, so setting the
                    ' property twice leaves one entry. The later value replaces the earlier one
                    ' under "p_DivisionCode".
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("p_DivisionCode") = Value
                End If
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guard, expression check and change tracking as DivisionCode, keyed as "DivisionName"
    ''' and "p_DivisionName".
    ''' </summary>
    Protected m_DivisionName As String
    Public Property DivisionName() As String
        Get
            If (IsAffected = False) Then
                Return m_DivisionName
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_DivisionName")) Then
                    Throw (New ExpressionFoundException("DivisionName"))
                Else
                    m_DivisionName = Value
                    DirtyFields("DivisionName") = "DivisionName"
                    AssignmentParams("p_DivisionName") = Value
                End If
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern again, keyed as "ManufacturerCode" and "p_ManufacturerCode".
    ''' </summary>
    Protected m_ManufacturerCode As String
    Public Property ManufacturerCode() As String
        Get
            If (IsAffected = False) Then
                Return m_ManufacturerCode
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_ManufacturerCode")) Then
                    Throw (New ExpressionFoundException("ManufacturerCode"))
                Else
                    m_ManufacturerCode = Value
                    DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    AssignmentParams("p_ManufacturerCode") = Value
                End If
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date field cannot hold Nothing, so it stays at Date.MinValue when the column is null and
    ''' the field was never set.
    ''' </summary>
    Protected m_CreationDate As Date
    Public Property CreationDate() As Date
        Get
            If (IsAffected = False) Then
                Return m_CreationDate
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_CreationDate")) Then
                    Throw (New ExpressionFoundException("CreationDate"))
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("p_CreationDate") = Value
                End If
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as CreationDate; a null column leaves the field's previous or default value in
    ''' place.
    ''' </summary>
    Protected m_ModifiedDate As Date
    Public Property ModifiedDate() As Date
        Get
            If (IsAffected = False) Then
                Return m_ModifiedDate
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Get
        Set(ByVal Value As Date)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_ModifiedDate")) Then
                    Throw (New ExpressionFoundException("ModifiedDate"))
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("p_ModifiedDate") = Value
                End If
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern again, keyed as "Createdbyuser"; the key keeps the casing of the property name.
    ''' </summary>
    Protected m_Createdbyuser As String
    Public Property Createdbyuser() As String
        Get
            If (IsAffected = False) Then
                Return m_Createdbyuser
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_Createdbyuser")) Then
                    Throw (New ExpressionFoundException("Createdbyuser"))
                Else
                    m_Createdbyuser = Value
                    DirtyFields("Createdbyuser") = "Createdbyuser"
                    AssignmentParams("p_Createdbyuser") = Value
                End If
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern again, keyed as "ModifiedByUser" and "p_ModifiedByUser".
    ''' </summary>
    Protected m_ModifiedByUser As String
    Public Property ModifiedByUser() As String
        Get
            If (IsAffected = False) Then
                Return m_ModifiedByUser
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Get
        Set(ByVal Value As String)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_ModifiedByUser")) Then
                    Throw (New ExpressionFoundException("ModifiedByUser"))
                Else
                    m_ModifiedByUser = Value
                    DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("p_ModifiedByUser") = Value
                End If
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' A null column leaves this at its default of False, so a null flag reads the same as an
    ''' explicit False.
    ''' </summary>
    Protected m_IsInActive As Boolean
    Public Property IsInActive() As Boolean
        Get
            If (IsAffected = False) Then
                Return m_IsInActive
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("p_IsInActive")) Then
                    Throw (New ExpressionFoundException("IsInActive"))
                Else
                    m_IsInActive = Value
                    DirtyFields("IsInActive") = "IsInActive"
                    AssignmentParams("p_IsInActive") = Value
                End If
            Else
                Throw (New NoCurrentPNetDivisionException())
            End If
        End Set
    End Property

#End Region

#Region " ************ Constructors ************** "

#Region " New object, table only constructor "
    ''' <summary>
    ''' Table is assigned only after the base constructor returns, so any work in that constructor
    ''' runs before the table name is set here.
    ''' </summary>
    Protected Sub New(ByVal Connection As DbConnection, Optional ByVal Transaction As DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "PNetDivisions"
    End Sub
#End Region

#Region " New object, Condition and other required parameters constructor "
    ''' <summary>
    ''' Passes the row condition and lock settings straight to the base constructor, then names the
    ''' table the same way as the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        MyBase.Table = "PNetDivisions"
    End Sub
#End Region

#End Region

#Region " Generic Set, Get Value method \ overriden in Derived class "
    ''' <summary>
    ''' Looks each column up by name with GetOrdinal, so the reader must expose all eight columns or
    ''' the lookup throws. Fields are written directly rather than through the setters, so loading
    ''' marks nothing dirty and skips the IsAffected and expression checks.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Null columns are skipped, leaving the field's current value; a reused object can
            ' keep values from an earlier row.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DivisionCode"))) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DivisionName"))) Then
                m_DivisionName = CType(Reader.GetValue(Reader.GetOrdinal("DivisionName")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode"))) Then
                m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser"))) Then
                m_Createdbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser"))) Then
                m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IsInActive"))) Then
                m_IsInActive = CType(Reader.GetValue(Reader.GetOrdinal("IsInActive")), Boolean)
            End If
        Catch e As Exception
            Throw e
        End Try
    End Sub

#Region " Set Properties "
    ''' <summary>
    ''' Queues a bulk update without touching the m_ fields, so getters keep returning the old
    ''' values. The IsAffected and expression checks are also bypassed. Example: key "Division Name"
    ''' adds DirtyFields("Division Name") and AssignmentParams("p_DivisionName").
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim col As String
            ' Keys are enumerated as String, so a non-string key fails the conversion and throws.
            For Each col In PropertyTable.Keys
                DirtyFields(col) = "" & col & ""
                ' Spaces are removed only from the parameter name, not from the dirty-field key
                ' stored on the previous line.
                AssignmentParams("p_" & Replace(col.ToString(), " ", "")) = PropertyTable(col)
            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub
#End Region

#Region " Get Properties "
    ''' <summary>
    ''' Fills each entry of the caller's table with the current value of the property whose name
    ''' matches the key once spaces are removed; the entry stays under its original key.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Prop As PropertyInfo
        Dim col As String
        Dim objType As Type
        Dim Props As New Hashtable
        Try
            objType = Me.GetType
            ' Keys are copied first because writing to PropertyTable while enumerating its own
            ' Keys would invalidate the enumerator.
            For Each col In PropertyTable.Keys
                Props.Add(col, PropertyTable(col))
            Next
            For Each col In Props.Keys
                ' The lookup runs on the runtime type, so public properties of a derived class
                ' also resolve. Matching is case-sensitive, so "divisioncode" is not found.
                Prop = objType.GetProperty(Replace(col, " ", ""))
                If Not (Prop Is Nothing) Then
                    ' GetValue runs the getter, so when IsAffected is True the getter's exception
                    ' surfaces wrapped by reflection.
                    PropertyTable(col) = Prop.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop, but entries already processed have been
                    ' overwritten in the caller's table.
                    Throw (New PropertyNotFoundException("Property Not Found : " & Replace(col, " ", "") & " in type PNetDivision", Replace(col, " ", ""), "PNetDivision"))
                End If
            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub
#End Region

#End Region

End Class
