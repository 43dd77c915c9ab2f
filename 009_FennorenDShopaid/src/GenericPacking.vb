' Holds one row of the Packing table in typed fields and records each change by column name. Every
' property setter stores its value, marks the column in DirtyFields and queues the value in
' AssignmentParams under "@param_" plus the column name. A setter refuses while IsAffected is
' True, or when an expression is already bound to that parameter. SetFieldValuesToFieldMembers
' loads a reader row straight into the fields without touching either map. SetProperties and
' GetProperties move values in and out by name through a Hashtable, the second by reflection.
Imports System.Data.SqlClient
Imports System.Reflection
Imports Fennoren
<Serializable()> _
Public MustInherit Class GenericPacking
    Inherits GenericWrapper
#Region "Data Members"
#Region "Public Members"
    ''' <summary>
    ''' These backing fields are filled by a setter or by SetFieldValuesToFieldMembers. A column
    ''' that is NULL in the row keeps the field's earlier value: 0, Nothing or False on a new
    ''' object.
    ''' </summary>
    Private m_PackingCode As Integer
    Private m_PackingName As String
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_OldCode As Integer
#End Region
#Region "Private Members"
#End Region
#End Region
#Region "Properties"
#Region "Public Properties"

    ''' <summary>
    ''' Every property below repeats this pattern. Reading or writing throws
    ''' NoCurrentPackingException while IsAffected is True, so no value can be read or changed once
    ''' the object is in that state.
    ''' </summary>
    Public Property PackingCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PackingCode
            Else
                Throw New NoCurrentPackingException()
            End If
        End Get
        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value. The setter throws ExpressionFoundException instead of leaving two
                ' sources for one parameter name.
                If ExpressionParams.ContainsKey("@param_PackingCode") Then
                    Throw New ExpressionFoundException("PackingCode")
                Else
                    m_PackingCode = Value
                    ' DirtyFields uses the column name as both key and value, so repeated sets
                    ' leave one entry, and the last value wins in AssignmentParams. For example,
                    ' setting PackingCode to 5 and then to 7 leaves one dirty entry and
                    ' "@param_PackingCode" = 7.
                    DirtyFields("PackingCode") = "PackingCode"
                    AssignmentParams("@param_PackingCode") = Value
                End If

            Else
                Throw New NoCurrentPackingException()
            End If

        End Set
    End Property
    Public Property PackingName() As String
        Get
            If Not Me.IsAffected Then
                Return m_PackingName
            Else
                Throw New NoCurrentPackingException()
            End If
        End Get
        Set(Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PackingName") Then
                    Throw New ExpressionFoundException("PackingName")
                Else
                    m_PackingName = Value
                    DirtyFields("PackingName") = "PackingName"
                    AssignmentParams("@param_PackingName") = Value
                End If

            Else
                Throw New NoCurrentPackingException()
            End If

        End Set
    End Property
    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentPackingException()
            End If
        End Get
        Set(Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If

            Else
                Throw New NoCurrentPackingException()
            End If

        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentPackingException()
            End If
        End Get
        Set(Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If

            Else
                Throw New NoCurrentPackingException()
            End If

        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentPackingException()
            End If
        End Get
        Set(Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If

            Else
                Throw New NoCurrentPackingException()
            End If

        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentPackingException()
            End If
        End Get
        Set(Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If

            Else
                Throw New NoCurrentPackingException()
            End If

        End Set
    End Property
    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentPackingException()
            End If
        End Get
        Set(Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If

            Else
                Throw New NoCurrentPackingException()
            End If

        End Set
    End Property
#End Region
#Region "Private Properties"
    ''' <summary>
    ''' OldCode sits in the private region, but it is public and goes through the same checks and
    ''' maps as the other properties.
    ''' </summary>
    Public Property OldCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentPackingException()
            End If
        End Get
        Set(Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    m_OldCode = Value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams("@param_OldCode") = Value
                End If

            Else
                Throw New NoCurrentPackingException()
            End If

        End Set
    End Property
#End Region
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so "Packing" is in place once either
    ''' constructor finishes.
    ''' </summary>
    Protected Sub New(Connection As Data.IDbConnection, Optional Transaction As Data.IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Table = "Packing"
    End Sub
    ''' <summary>
    ''' The condition, lock flag and transaction are passed through unchanged to the base
    ''' constructor; this class adds only the table name.
    ''' </summary>
    Protected Sub New(Condition As String, Connection As Data.IDbConnection, Optional Transaction As Data.IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Table = "Packing"
    End Sub
#End Region
#Region "Methods"
#Region "Private Methods"
    ''' <summary>
    ''' Each column is located by name with GetOrdinal, so the reader must expose all eight columns
    ''' or the lookup throws. Values go through Visual Basic's implicit conversion into the field
    ''' types. Neither DirtyFields nor AssignmentParams changes, so a freshly loaded row has nothing
    ''' marked for writing.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)

        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackingCode")) Then
                m_PackingCode = Reader.GetValue(Reader.GetOrdinal("PackingCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackingName")) Then
                m_PackingName = Reader.GetValue(Reader.GetOrdinal("PackingName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Unlike the property setters, this path skips the IsAffected and expression checks and leaves
    ''' the m_ fields untouched. Getters therefore keep returning the old values after it runs.
    ''' </summary>
    Public Sub SetProperties(PropertyTable As Hashtable)
        Dim field As String
        Try
            For Each field In PropertyTable.Keys
                ' The dirty key keeps the caller's spelling, spaces included. For example, key
                ' "Packing Name" is stored as DirtyFields("Packing Name") but as
                ' AssignmentParams("@param_PackingName").
                DirtyFields(field) = "" & field & ""
                AssignmentParams("@param_" & Replace(field.ToString, " ", "")) = PropertyTable(field)
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each key in PropertyTable names a property. Its entry is overwritten with that property's
    ''' current value, so the caller reads the results back from the same table.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim t As Type = Me.GetType()
        Dim field As String
        Dim propInfo As PropertyInfo
        Dim ProptypeValue As Hashtable = New Hashtable
        Try
            ' The keys are copied into a separate table first because assigning
            ' PropertyTable(field) while enumerating PropertyTable.Keys would change the
            ' collection being enumerated.
            For Each field In PropertyTable.Keys
                ProptypeValue.Add(field, PropertyTable.Item(field))
            Next

            For Each field In ProptypeValue.Keys
                ' The lookup uses Me.GetType(), so properties declared on a derived class are
                ' found as well. Spaces are removed, so "Packing Name" resolves to PackingName.
                propInfo = t.GetProperty(Replace(field, " ", ""))
                If Not propInfo Is Nothing Then
                    ' This getter call throws NoCurrentPackingException when IsAffected is True.
                    ' Any entries already filled stay overwritten in the caller's table.
                    PropertyTable(field) = propInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop with PropertyNotFoundException, and values
                    ' copied before it remain in PropertyTable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(field, " ", "") & " in type Packing", Replace(field, " ", ""), "Packing")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
#End Region
End Class
