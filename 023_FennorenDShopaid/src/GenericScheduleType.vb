' Maps one row of the ScheduleTypes table onto typed properties for derived classes built on
' GenericWrapper. SetFieldValuesToFieldMembers fills the private fields from a data reader. A
' property setter updates its field and also records the column in DirtyFields and its value in
' AssignmentParams under an "@param_" name, for the base class to use. Every getter and setter
' first checks IsAffected and throws NoCurrentScheduleTypeException when it is true, and a setter
' refuses any column whose parameter is already in ExpressionParams. SetProperties and
' GetProperties move several values at once by column name, through a Hashtable.
Imports System.Data
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericScheduleType
    Inherits GenericWrapper

    ''' <summary>
    ''' The backing fields hold the last values loaded from a reader or assigned through a setter,
    ''' and each is reachable only through its property.
    ''' </summary>
    Private m_ScheduleCode As Integer

    Private m_Description As String

    Private m_Abbreviation As String

    Private m_CreationDate As Date

    Private m_ModifiedDate As Date

    Private m_CreatedbyUser As String

    Private m_ModifiedbyUser As String

    Private m_IsActive As Boolean


    Public Property ScheduleCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                Return m_ScheduleCode
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                ' A column whose parameter is already in ExpressionParams can't also take a plain
                ' value. The check runs before any state changes, so when it throws, the field and
                ' both tables keep their earlier contents.
                If ExpressionParams.ContainsKey("@param_ScheduleCode") Then
                    Throw New ExpressionFoundException("ScheduleCode")
                Else
                    m_ScheduleCode = Value
                    DirtyFields.Item("ScheduleCode") = "ScheduleCode"
                    AssignmentParams.Item("@param_ScheduleCode") = Value
                End If
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                Return m_Description
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    m_Description = Value
                    DirtyFields.Item("Description") = "Description"
                    AssignmentParams.Item("@param_Description") = Value
                End If
            End If
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                Return m_Abbreviation
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = Value
                    DirtyFields.Item("Abbreviation") = "Abbreviation"
                    AssignmentParams.Item("@param_Abbreviation") = Value
                End If
            End If
        End Set
    End Property

    Public Property CreationDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                Return m_CreationDate
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_CreationDate") = Value
                End If
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                Return m_ModifiedDate
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                Return m_CreatedbyUser
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                Return m_ModifiedbyUser
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            End If
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                Return m_IsActive
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then
                Throw New NoCurrentScheduleTypeException
            Else
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields.Item("IsActive") = "IsActive"
                    AssignmentParams.Item("@param_IsActive") = Value
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Table is set only after the base constructor returns, so the base constructor does not see
    ''' "ScheduleTypes" as the table name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ScheduleTypes"
    End Sub


    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed unchanged to the base constructor, and
    ''' Table is then set the same way as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ScheduleTypes"
    End Sub

    ''' <summary>
    ''' Copies the current row of an open reader into the backing fields without touching
    ''' DirtyFields or AssignmentParams, so loaded values are not marked as changed.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Each column is found by name through GetOrdinal, so column order in the query does
            ' not matter, but all eight columns must be present. A DBNull column leaves its field
            ' as it was, which on a fresh object is 0, Nothing, the default Date or False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleCode")) Then m_ScheduleCode = CType(Reader.GetValue(Reader.GetOrdinal("ScheduleCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
        Catch exp As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + exp.Message + " does not exist in table " + Table)
        Catch exp As Exception
            Reader.Close()
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the property setters, this neither checks IsAffected or ExpressionParams nor updates
    ''' the backing fields. A getter therefore still returns the value that was loaded or set
    ''' earlier, while AssignmentParams holds the new one. Keys are not checked against the
    ''' properties, so any name is accepted.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim key As String
        Try
            For Each key In PropertyTable.Keys
                ' Keys lose their spaces in both DirtyFields and the parameter name. For example,
                ' the key "Is Active" gives DirtyFields("IsActive") and
                ' AssignmentParams("@param_IsActive"). Keys must be strings, since the loop variable
                ' is String. A Nothing value is stored as is.
                DirtyFields.Item(Replace(key.ToString, " ", "")) = "" + Replace(key.ToString, " ", "") + ""
                AssignmentParams.Item("@param_" + Replace(key.ToString, " ", "")) = PropertyTable(key)

            Next
        Catch exp As Exception
            Throw exp
        End Try

    End Sub


    ''' <summary>
    ''' Replaces the value of each key in PropertyTable with the current value of the property of
    ''' the same name with its spaces removed. The table is passed ByRef, but only its entries are
    ''' changed. The caller supplies the keys, and their values are overwritten.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim key As String
        Dim PropInfo As System.Reflection.PropertyInfo
        Dim ObjType As System.Type
        Dim TempTable As New Hashtable
        Try
            ObjType = Me.GetType
            ' The keys are copied first because assigning PropertyTable.Item while enumerating
            ' PropertyTable.Keys would invalidate the enumerator.
            For Each key In PropertyTable.Keys
                TempTable.Add(key, PropertyTable.Item(key))
            Next

            For Each key In TempTable.Keys
                ' The lookup runs on the runtime type, so it also finds public properties a
                ' derived class adds. For example, the key "Is Active" finds IsActive, and its
                ' value is written back under the original key "Is Active".
                PropInfo = ObjType.GetProperty(Replace(key, " ", ""))
                If PropInfo IsNot Nothing Then
                    ' Reading a property runs its getter, so when IsAffected is true the
                    ' NoCurrentScheduleTypeException arrives wrapped in a
                    ' TargetInvocationException by reflection.
                    PropertyTable.Item(key) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown key stops the loop, and entries handled before it already
                    ' hold their new values. The exception text always names "ScheduleType",
                    ' whatever the runtime type is.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " + Replace(key, " ", "") + " in type " + "ScheduleType", Replace(key, " ", ""), "ScheduleType")
                End If

            Next

        Catch exp As Exception
            Throw exp
        End Try
    End Sub

End Class
