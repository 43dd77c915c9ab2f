' Maps one row of the ExecutiveDistributorLink table onto seven typed fields and exposes them
' through guarded properties for a GenericWrapper subclass to build on. Values arrive either from
' a data reader through SetFieldValuesToFieldMembers, which fills the fields directly, or from
' callers through the property setters and SetProperties, which record each change in DirtyFields
' and put the value under a "p_"-prefixed key in AssignmentParams. Every property accessor refuses
' to work once IsAffected is True, and every setter refuses a column already present in
' ExpressionParams. GetProperties reads values back by name through reflection, so it passes
' through the same getter guards.
Imports System
Imports System.Data.Common
Imports System.Collections
Imports System.Reflection

'''<summary>
''' Represents a row in the 'ExecutiveDistributorLink' table
'''</summary>
<Serializable()> Public MustInherit Class GenericExecutiveDistributorLink
    Inherits GenericWrapper

#Region " Fields "
    ''' <summary>
    ''' The fields hold the last values read or assigned; a DBNull column leaves its field
    ''' untouched, so on a fresh object it keeps 0, Nothing, False or DateTime.MinValue.
    ''' </summary>
    Protected m_ExecutiveID As Integer
    Protected m_DistributorCode As String
    Protected m_RequestedOn As DateTime
    Protected m_IsApproved As Boolean
    Protected m_ApprovedOn As DateTime
    Protected m_DivisionCode As String
    Protected m_DivisionName As String
#End Region

#Region " Properties "

    ''' <summary>
    ''' Like the six properties after it, the getter returns the field only while IsAffected is
    ''' False and otherwise throws NoCurrentExecutiveDistributorLinkException. The setter makes the
    ''' same check, then stores the value three times: in the field, in DirtyFields under the bare
    ''' column name, and in AssignmentParams under "p_" plus the name.
    ''' </summary>
    Public Overloads Property [ExecutiveID]() As Integer
        Get
            If Not IsAffected Then
                Return m_ExecutiveID
            End If
            Throw (New NoCurrentExecutiveDistributorLinkException())
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A column already bound in ExpressionParams cannot also take a plain value, so
                ' the setter throws before anything changes.
                If ExpressionParams.ContainsKey("p_ExecutiveID") Then
                    Throw (New ExpressionFoundException("ExecutiveID"))
                End If
                m_ExecutiveID = Value
                DirtyFields("ExecutiveID") = "ExecutiveID"
                AssignmentParams("p_ExecutiveID") = Value
            Else
                Throw (New NoCurrentExecutiveDistributorLinkException())
            End If
        End Set
    End Property

    Public Overloads Property [DistributorCode]() As String
        Get
            If Not IsAffected Then
                Return m_DistributorCode
            End If
            Throw (New NoCurrentExecutiveDistributorLinkException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_DistributorCode") Then
                    Throw (New ExpressionFoundException("DistributorCode"))
                End If
                m_DistributorCode = Value
                DirtyFields("DistributorCode") = "DistributorCode"
                AssignmentParams("p_DistributorCode") = Value
            Else
                Throw (New NoCurrentExecutiveDistributorLinkException())
            End If
        End Set
    End Property

    Public Overloads Property [RequestedOn]() As DateTime
        Get
            If Not IsAffected Then
                Return m_RequestedOn
            End If
            Throw (New NoCurrentExecutiveDistributorLinkException())
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_RequestedOn") Then
                    Throw (New ExpressionFoundException("RequestedOn"))
                End If
                m_RequestedOn = Value
                DirtyFields("RequestedOn") = "RequestedOn"
                AssignmentParams("p_RequestedOn") = Value
            Else
                Throw (New NoCurrentExecutiveDistributorLinkException())
            End If
        End Set
    End Property

    Public Overloads Property [IsApproved]() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsApproved
            End If
            Throw (New NoCurrentExecutiveDistributorLinkException())
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_IsApproved") Then
                    Throw (New ExpressionFoundException("IsApproved"))
                End If
                m_IsApproved = Value
                DirtyFields("IsApproved") = "IsApproved"
                AssignmentParams("p_IsApproved") = Value
            Else
                Throw (New NoCurrentExecutiveDistributorLinkException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' ApprovedOn is stored independently of IsApproved; nothing here keeps the two consistent.
    ''' </summary>
    Public Overloads Property [ApprovedOn]() As DateTime
        Get
            If Not IsAffected Then
                Return m_ApprovedOn
            End If
            Throw (New NoCurrentExecutiveDistributorLinkException())
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ApprovedOn") Then
                    Throw (New ExpressionFoundException("ApprovedOn"))
                End If
                m_ApprovedOn = Value
                DirtyFields("ApprovedOn") = "ApprovedOn"
                AssignmentParams("p_ApprovedOn") = Value
            Else
                Throw (New NoCurrentExecutiveDistributorLinkException())
            End If
        End Set
    End Property

    Public Overloads Property [DivisionCode]() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            End If
            Throw (New NoCurrentExecutiveDistributorLinkException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_DivisionCode") Then
                    Throw (New ExpressionFoundException("DivisionCode"))
                End If
                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("p_DivisionCode") = Value
            Else
                Throw (New NoCurrentExecutiveDistributorLinkException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' DivisionName and DivisionCode are set separately and no check ties one to the other.
    ''' </summary>
    Public Overloads Property [DivisionName]() As String
        Get
            If Not IsAffected Then
                Return m_DivisionName
            End If
            Throw (New NoCurrentExecutiveDistributorLinkException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_DivisionName") Then
                    Throw (New ExpressionFoundException("DivisionName"))
                End If
                m_DivisionName = Value
                DirtyFields("DivisionName") = "DivisionName"
                AssignmentParams("p_DivisionName") = Value
            Else
                Throw (New NoCurrentExecutiveDistributorLinkException())
            End If
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Table is assigned only after MyBase.New has returned, so the base constructor runs before
    ''' Table names this table.
    ''' </summary>
    Protected Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
        MyBase.New(Connection, Transaction)
        Me.Table = "ExecutiveDistributorLink"
    End Sub

    ''' <summary>
    ''' Passes the row condition, connection, transaction and lock choice straight to the base
    ''' constructor, then names the table as the other constructor does.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, _
        ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Me.Table = "ExecutiveDistributorLink"
    End Sub
#End Region

#Region " Base Methods "

    ''' <summary>
    ''' Copies the reader's current row into the fields, looking each column up by name with
    ''' GetOrdinal, which throws if the reader lacks that column. A DBNull column is skipped rather
    ''' than reset, so a reused object keeps the previous row's value there. CType must be able to
    ''' convert each value: an integer 1 in IsApproved becomes True, while a non-numeric string
    ''' there throws.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExecutiveID")) Then
                m_ExecutiveID = CType(Reader.GetValue(Reader.GetOrdinal("ExecutiveID")), System.Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DistributorCode")) Then
                m_DistributorCode = CType(Reader.GetValue(Reader.GetOrdinal("DistributorCode")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RequestedOn")) Then
                m_RequestedOn = CType(Reader.GetValue(Reader.GetOrdinal("RequestedOn")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsApproved")) Then
                m_IsApproved = CType(Reader.GetValue(Reader.GetOrdinal("IsApproved")), System.Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedOn")) Then
                m_ApprovedOn = CType(Reader.GetValue(Reader.GetOrdinal("ApprovedOn")), System.DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), System.String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionName")) Then
                m_DivisionName = CType(Reader.GetValue(Reader.GetOrdinal("DivisionName")), System.String)
            End If
        Catch exception As Exception
            ' The reader is closed before the exception is rethrown, so a caller that catches it
            ' cannot keep reading from Reader.
            Reader.Close()
            Throw (exception)
        End Try
    End Sub

    ''' <summary>
    ''' Marks a batch of columns for writing without the property setters, so neither the IsAffected
    ''' nor the ExpressionParams check applies and the m_ fields stay unchanged. DirtyFields gets
    ''' each key as given, while the AssignmentParams key drops spaces: the pair ("Division Name",
    ''' "D1") gives DirtyFields("Division Name") and AssignmentParams("p_DivisionName") = "D1".
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            For Each PropertyName In PropertyTable.Keys
                DirtyFields(PropertyName) = "" & PropertyName & ""
                ' A value whose ToString is empty is sent as DBNull.Value, so "" clears the
                ' column; values must not be Nothing, since ToString is called on each.
                If (PropertyTable(PropertyName).ToString <> "") Then
                    AssignmentParams("p_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
                Else
                    AssignmentParams("p_" & Replace(PropertyName.ToString, " ", "")) = DBNull.Value
                End If
            Next
        Catch exception As Exception
            Throw (exception)
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the values for keys already in PropertyTable, matching each key with spaces removed
    ''' to a public property of the runtime type and reading it through its getter, so an IsAffected
    ''' object fails here too, with reflection wrapping the getter's exception.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim thisType As Type
        Dim nameTable As New Hashtable
        Dim myPropertyInfo As Reflection.PropertyInfo
        Try
            thisType = Me.GetType()
            ' Keys are copied into nameTable first because writing PropertyTable entries while
            ' enumerating PropertyTable.Keys would invalidate that enumerator.
            For Each PropertyName In PropertyTable.Keys
                nameTable.Add(PropertyName, PropertyTable(PropertyName))
            Next

            For Each PropertyName In nameTable.Keys
                myPropertyInfo = thisType.GetProperty(Replace(PropertyName, " ", ""))

                ' A key with no matching property aborts the call with PropertyNotFoundException;
                ' entries already filled before it keep their new values.
                If Not myPropertyInfo Is Nothing Then
                    ' Get the value for the column and set the value in the hashtable.
                    PropertyTable(PropertyName) = myPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' If the Column is not found as part of the public properties of the class,
                    ' the application throws a PropertyNotFoundException.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(PropertyName, " ", "") + " in type ExecutiveDistributorLink", Replace(PropertyName, " ", ""), "ExecutiveDistributorLink")
                End If
            Next
        Catch exception As Exception
            Throw (exception)
        End Try
    End Sub

#End Region

End Class
