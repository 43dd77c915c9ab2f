' Maps one row of the ExecutiveDistributorLinkApproved table onto eight typed fields, the same
' columns as ExecutiveDistributorLink plus ModifiedOn, behind guarded properties for a
' GenericWrapper subclass. SetFieldValuesToFieldMembers loads the fields from a data reader, while
' the property setters and SetProperties queue changes by recording the column in DirtyFields and
' its value under a "p_" key in AssignmentParams. Each accessor throws
' NoCurrentExecutiveDistributorLinkApprovedException once IsAffected is True, and each setter
' rejects a column already held in ExpressionParams. GetProperties reads values back through
' reflection but, unlike the ExecutiveDistributorLink version, passes over names that match no
' property.
Imports System
Imports System.Data.Common
Imports System.Collections
Imports System.Reflection

'''<summary>
''' Represents a row in the 'ExecutiveDistributorLinkApproved' table
'''</summary>
<Serializable()> Public MustInherit Class GenericExecutiveDistributorLinkApproved
    Inherits GenericWrapper

#Region " Fields "
    ''' <summary>
    ''' Fields start at 0, Nothing, False or DateTime.MinValue and keep that value when the loaded
    ''' column is DBNull, so a default date here can mean a null column.
    ''' </summary>
    Protected m_ExecutiveID As Integer
    Protected m_DistributorCode As String
    Protected m_RequestedOn As DateTime
    Protected m_IsApproved As Boolean
    Protected m_ApprovedOn As DateTime
    Protected m_DivisionCode As String
    Protected m_DivisionName As String
    Protected m_ModifiedOn As DateTime
#End Region

#Region " Properties "

    ''' <summary>
    ''' The getter, as in all eight properties, returns the field only while IsAffected is False.
    ''' The setter checks IsAffected and ExpressionParams first, then writes the field, puts the
    ''' bare name in DirtyFields and the value in AssignmentParams under "p_ExecutiveID"; both
    ''' guards throw before any of those writes.
    ''' </summary>
    Public Overloads Property [ExecutiveID]() As Integer
        Get
            If Not IsAffected Then
                Return m_ExecutiveID
            End If
            Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A column already carrying an expression in ExpressionParams cannot be given a
                ' plain value as well.
                If ExpressionParams.ContainsKey("p_ExecutiveID") Then
                    Throw (New ExpressionFoundException("ExecutiveID"))
                End If
                m_ExecutiveID = Value
                DirtyFields("ExecutiveID") = "ExecutiveID"
                AssignmentParams("p_ExecutiveID") = Value
            Else
                Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
            End If
        End Set
    End Property

    Public Overloads Property [DistributorCode]() As String
        Get
            If Not IsAffected Then
                Return m_DistributorCode
            End If
            Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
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
                Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
            End If
        End Set
    End Property

    Public Overloads Property [RequestedOn]() As DateTime
        Get
            If Not IsAffected Then
                Return m_RequestedOn
            End If
            Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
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
                Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
            End If
        End Set
    End Property

    Public Overloads Property [IsApproved]() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsApproved
            End If
            Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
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
                Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' ApprovedOn and IsApproved are set independently; no code here keeps them consistent.
    ''' </summary>
    Public Overloads Property [ApprovedOn]() As DateTime
        Get
            If Not IsAffected Then
                Return m_ApprovedOn
            End If
            Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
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
                Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
            End If
        End Set
    End Property

    Public Overloads Property [DivisionCode]() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            End If
            Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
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
                Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
            End If
        End Set
    End Property

    Public Overloads Property [DivisionName]() As String
        Get
            If Not IsAffected Then
                Return m_DivisionName
            End If
            Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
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
                Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifiedOn follows the same guard-and-record pattern; nothing here fills it automatically,
    ''' so it changes only when assigned or loaded.
    ''' </summary>
    Public Overloads Property [ModifiedOn]() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedOn
            End If
            Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ModifiedOn") Then
                    Throw (New ExpressionFoundException("ModifiedOn"))
                End If
                m_ModifiedOn = Value
                DirtyFields("ModifiedOn") = "ModifiedOn"
                AssignmentParams("p_ModifiedOn") = Value
            Else
                Throw (New NoCurrentExecutiveDistributorLinkApprovedException())
            End If
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Table is set after MyBase.New returns, so the base constructor has already run by the time
    ''' Table names this table.
    ''' </summary>
    Protected Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
        MyBase.New(Connection, Transaction)
        Me.Table = "ExecutiveDistributorLinkApproved"
    End Sub

    ''' <summary>
    ''' Forwards the condition, connection, transaction and lock settings unchanged to the base
    ''' constructor, then names the table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, _
        ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Me.Table = "ExecutiveDistributorLinkApproved"
    End Sub
#End Region

#Region " Base Methods "

    ''' <summary>
    ''' Loads the current reader row into the fields by column name; GetOrdinal throws when the
    ''' reader has no such column, so the query must return all eight, ModifiedOn included. A DBNull
    ''' column leaves its field as it was rather than resetting it. Each value must convert with
    ''' CType, e.g. an integer 0 in IsApproved becomes False.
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedOn")) Then
                m_ModifiedOn = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedOn")), System.DateTime)
            End If
        Catch exception As Exception
            ' Any failure closes the reader before rethrowing, so the caller cannot read further
            ' rows from it.
            Reader.Close()
            Throw (exception)
        End Try
    End Sub

    ''' <summary>
    ''' Queues several column writes at once, bypassing the setters: the IsAffected and
    ''' ExpressionParams checks are skipped and the m_ fields are not updated. The DirtyFields key
    ''' is used as given, while the AssignmentParams key drops spaces, so ("Modified On", x) yields
    ''' DirtyFields("Modified On") and AssignmentParams("p_ModifiedOn") = x.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            For Each PropertyName In PropertyTable.Keys
                DirtyFields(PropertyName) = "" & PropertyName & ""
                ' An empty ToString result is written as DBNull.Value, so "" clears the column; a
                ' Nothing value cannot be passed, because ToString is called on it.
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
    ''' Replaces the value of each key already in PropertyTable with the matching public property of
    ''' the runtime type, found after removing spaces from the key. Reading goes through the
    ''' property getter, so an IsAffected object throws here, wrapped by reflection.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim thisType As Type
        Dim nameTable As New Hashtable
        Dim myPropertyInfo As Reflection.PropertyInfo
        Try
            thisType = Me.GetType()
            ' Keys are first copied to nameTable because assigning to PropertyTable while
            ' enumerating its own Keys would invalidate the enumerator.
            For Each PropertyName In PropertyTable.Keys
                nameTable.Add(PropertyName, PropertyTable(PropertyName))
            Next

            For Each PropertyName In nameTable.Keys
                myPropertyInfo = thisType.GetProperty(Replace(PropertyName, " ", ""))

                ' A key with no matching property keeps its original value and raises no error.
                If Not myPropertyInfo Is Nothing Then
                    ' Get the value for the column and set the value in the hashtable.
                    PropertyTable(PropertyName) = myPropertyInfo.GetValue(Me, Nothing)
                End If
            Next
        Catch exception As Exception
            Throw (exception)
        End Try
    End Sub

#End Region

End Class
