''' <summary>
''' Maps one row of the "Strength" table onto typed properties for derived classes to use. Each
''' property throws NoCurrentStrengthException while IsAffected() returns True; otherwise a setter
''' stores the value and records it in DirtyFields and AssignmentParams, the base class's
''' collections. SetFieldValuesToFieldMembers fills the private fields from a data reader without
''' recording anything as changed. SetProperties and GetProperties move values in and out by name
''' through a Hashtable: SetProperties writes only to the base collections, and GetProperties reads
''' the getters through reflection.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericStrength
    Inherits Fennoren.GenericWrapper

#Region "Field Members"
    ''' <summary>
    ''' Backing fields written by the setters and by SetFieldValuesToFieldMembers; a NULL column
    ''' leaves its field unchanged, so it keeps its type default or an earlier value.
    ''' </summary>
    Private m_Strength As String
    Private m_IsActive As Boolean
    Private m_StrengthCode As Integer
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
#End Region

#Region "Fields"
    Public Property Strength() As String
        Get
            If Not IsAffected() Then
                Return m_Strength
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                ' An existing ExpressionParams entry with the same parameter name makes the setter
                ' throw ExpressionFoundException before any state changes, so a column never has
                ' both an expression and a plain value queued.
                If ExpressionParams.ContainsKey("@param_Strength") Then
                    Throw New Fennoren.ExpressionFoundException("Strength")
                Else
                    m_Strength = Value
                    ' Key and value are both the property name, so setting the same property twice
                    ' overwrites one entry and the column is listed once.
                    DirtyFields.Item("Strength") = "Strength"
                    ' The same "@param_" naming that SetProperties builds, so both routes write to
                    ' the same AssignmentParams entry.
                    AssignmentParams.Item("@param_Strength") = Value
                End If
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Set
    End Property
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected() Then
                Return m_IsActive
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New Fennoren.ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields.Item("IsActive") = "IsActive"
                    AssignmentParams.Item("@param_IsActive") = Value
                End If
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer column; the setter records the value exactly as the other setters do.
    ''' </summary>
    Public Property StrengthCode() As Integer
        Get
            If Not IsAffected() Then
                Return m_StrengthCode
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_StrengthCode") Then
                    Throw New Fennoren.ExpressionFoundException("StrengthCode")
                Else
                    m_StrengthCode = Value
                    DirtyFields.Item("StrengthCode") = "StrengthCode"
                    AssignmentParams.Item("@param_StrengthCode") = Value
                End If
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreationDate and ModifiedDate are set only by callers or by the reader; nothing in this
    ''' class stamps them automatically.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected() Then
                Return m_CreationDate
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_CreationDate") = Value
                End If
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected() Then
                Return m_ModifiedDate
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' The user-name columns follow the same guard and recording steps as Strength.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected() Then
                Return m_CreatedbyUser
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected() Then
                Return m_ModifiedbyUser
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw (New NoCurrentStrengthException())
            End If
        End Set
    End Property

#End Region

#Region "Constructors and Destructor"

    ''' <summary>
    ''' Table is assigned after MyBase.New returns, so the table name is "Strength" once
    ''' construction ends, whatever the base set.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Strength"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired go to the base constructor unchanged; this class only fixes the
    ''' table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Strength"
    End Sub


#End Region

#Region "Methods"
    ''' <summary>
    ''' Each column is looked up by name with GetOrdinal and converted with CStr, CBool, CInt or
    ''' CDate. DirtyFields and AssignmentParams are not touched, so loaded values are not queued as
    ''' changes.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Strength")) Then m_Strength = CStr(Reader.GetValue(Reader.GetOrdinal("Strength")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("StrengthCode")) Then m_StrengthCode = CInt(Reader.GetValue(Reader.GetOrdinal("StrengthCode")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
        Catch e As IndexOutOfRangeException
            ' The reader is closed on both failure paths, so a caller that catches the exception
            ' receives a closed reader.
            Reader.Close()
            Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Table)
        Catch e As Exception
            Reader.Close()
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' Bypasses the property setters: no IsAffected() or ExpressionParams check runs and the m_
    ''' fields stay unchanged, so reading a property afterwards returns the earlier value. An empty
    ''' table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim prop As String
            For Each prop In PropertyTable.Keys
                DirtyFields.Item(Replace(prop.ToString(), " ", "")) = "" & Replace(prop.ToString(), " ", "") & ""
                ' Spaces are removed from both the DirtyFields key and the parameter name. For
                ' example, key "Strength Code" with value 5 gives DirtyFields("StrengthCode") and
                ' AssignmentParams("@param_StrengthCode") = 5.
                AssignmentParams.Item("@param_" & Replace(prop.ToString(), " ", "")) = PropertyTable.Item(prop)
            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites each value in PropertyTable with the current value of the property of the same
    ''' name, spaces removed; results go back under the caller's original key.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim TempTable As New Hashtable
        Try
            Dim tp As Type = Me.GetType
            Dim prop As String
            ' Keys are copied into TempTable first because assigning PropertyTable.Item while
            ' enumerating PropertyTable.Keys would invalidate that enumerator.
            For Each prop In PropertyTable.Keys
                TempTable.Add(prop, PropertyTable.Item(prop))
            Next
            For Each prop In TempTable.Keys
                ' Uses Me.GetType, so properties declared on a derived class are found too; the
                ' lookup is case-sensitive, so "strength" matches nothing.
                Dim pinfo As System.Reflection.PropertyInfo = tp.GetProperty(Replace(prop, " ", ""))
                If Not pinfo Is Nothing Then
                    ' Reads through the getter, so an entry fails with NoCurrentStrengthException
                    ' while IsAffected() is True.
                    PropertyTable.Item(prop) = pinfo.GetValue(Me, Nothing)
                Else
                    ' Thrown at the first unknown key; entries handled before it keep their new
                    ' values. The message names "Strength" as the type even for a derived
                    ' instance.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(prop, " ", "") & " in type Strength", Replace(prop, " ", ""), "Strength")
                End If
            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub
#End Region

End Class
