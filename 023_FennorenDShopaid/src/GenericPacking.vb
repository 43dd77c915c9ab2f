' Maps one row of the Packing table onto typed members for a GenericWrapper subclass. Every getter
' and setter is guarded by the inherited IsAffected flag. Setters refuse a column already keyed in
' ExpressionParams before they update the member, DirtyFields and AssignmentParams.
' SetFieldValuesToFieldMembers loads a reader row straight into the members. SetProperties and
' GetProperties add a name-driven path: Hashtable keys, with spaces removed, are matched by
' reflection to the public properties, so several columns can be written or read at once without
' naming each property in code.
Imports System
Imports System.Data
Imports System.Reflection
Imports Fennoren.DShopaidExceptions
<System.Serializable()> _
Public MustInherit Class GenericPacking : Inherits GenericWrapper

    ''' <summary>
    ''' A DB null during loading leaves a member unchanged, so on a fresh instance it stays at 0,
    ''' Nothing, False or Date.MinValue.
    ''' </summary>
    Private m_PackingCode As Integer
    Private m_PackingName As String
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_OldCode As Integer

    ''' <summary>
    ''' Each setter tests IsAffected and then ExpressionParams before changing anything, so a thrown
    ''' exception leaves the member, DirtyFields and AssignmentParams unchanged.
    ''' </summary>
    Public Property PackingCode() As Integer
        Get
            If Not IsAffected Then
                Return m_PackingCode
            Else
                Throw New NoCurrentPackingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_PackingCode") Then
                    m_PackingCode = Value
                    DirtyFields("PackingCode") = "PackingCode"
                    AssignmentParams("@param_PackingCode") = Value
                Else
                    Throw New ExpressionFoundException("PackingCode")
                End If
            Else
                Throw New NoCurrentPackingException
            End If
        End Set
    End Property

    Public Property PackingName() As String
        Get
            If Not IsAffected Then
                Return m_PackingName
            Else
                Throw New NoCurrentPackingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_PackingName") Then
                    m_PackingName = Value
                    DirtyFields("PackingName") = "PackingName"
                    AssignmentParams("@param_PackingName") = Value
                Else
                    Throw New ExpressionFoundException("PackingName")
                End If
            Else
                Throw New NoCurrentPackingException
            End If
        End Set
    End Property

    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentPackingException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_CreationDate") Then
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                Else
                    Throw New ExpressionFoundException("CreationDate")
                End If
            Else
                Throw New NoCurrentPackingException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentPackingException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                Else
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
            Else
                Throw New NoCurrentPackingException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentPackingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                Else
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
            Else
                Throw New NoCurrentPackingException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentPackingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                Else
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
            Else
                Throw New NoCurrentPackingException
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentPackingException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_isActive") Then
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                Else
                    Throw New ExpressionFoundException("isActive")
                End If
            Else
                Throw New NoCurrentPackingException
            End If
        End Set
    End Property

    Public Property OldCode() As Integer
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentPackingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_OldCode") Then
                    m_OldCode = Value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams("@param_OldCode") = Value
                Else
                    Throw New ExpressionFoundException("OldCode")
                End If
            Else
                Throw New NoCurrentPackingException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is set after the base constructor returns. From then on it names "Packing", the table
    ''' used in the missing-column error.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Table = "Packing"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Table = "Packing"
    End Sub

    ''' <summary>
    ''' Writes the private members directly, so loading skips the IsAffected and ExpressionParams
    ''' checks and adds nothing to DirtyFields or AssignmentParams. The reader must already be on a
    ''' row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetValue returns Object, and it is converted at run time to each member's type. A
            ' non-null isActive value must convert to Boolean, for example numeric 1 becomes True
            ' and 0 becomes False. A PackingCode or OldCode value outside Integer range throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackingCode")) Then m_PackingCode = Reader.GetValue(Reader.GetOrdinal("PackingCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackingName")) Then m_PackingName = Reader.GetValue(Reader.GetOrdinal("PackingName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
        Catch e As System.IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + e.Message + " does not exist in table " + Table)
        Catch e As Exception
            Reader.Close()
            Throw (e)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a batch of column values keyed by name. IsAffected is checked once, before any key.
    ''' Each key has its spaces stripped, so "Packing Name" becomes "PackingName", and that form is
    ''' used for the ExpressionParams test, the reflection lookup and both collections. Keys are
    ''' handled in Hashtable order with no rollback, so an exception on one key leaves the earlier
    ''' keys applied. Every key must be a String, because the loop variable is typed String.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim Field As String
        Dim PropertyToSet As PropertyInfo
        Try
            If IsAffected Then
                Throw New NoCurrentPackingException
            End If
            For Each Field In PropertyTable.Keys
                ' This test runs before the reflection lookup, so a key present in
                ' ExpressionParams is rejected even when it names no property.
                If ExpressionParams.ContainsKey("@param_" + Replace(Field.ToString, " ", "")) Then
                    Throw New ExpressionFoundException(Replace(Field.ToString, " ", ""))
                End If
                ' A value of the property's type goes through its setter, which also updates the
                ' member; any other value is only queued.
                PropertyToSet = Me.GetType.GetProperty(Replace(Field.ToString, " ", ""))
                ' GetProperty matches case-sensitively against public properties, including those
                ' a derived type declares. For example, {"PackingCode": 7} passes IsInstanceOfType
                ' and runs the Integer setter. {"PackingCode": "7"} or a Nothing value fails that
                ' test, so "@param_PackingCode" is stored while m_PackingCode and its getter keep
                ' the old value. A key that matches no property, or only a read-only one, is
                ' stored the same way.
                If Not PropertyToSet Is Nothing AndAlso PropertyToSet.CanWrite AndAlso PropertyToSet.PropertyType.IsInstanceOfType(PropertyTable.Item(Field)) Then
                    PropertyToSet.SetValue(Me, PropertyTable.Item(Field), Nothing)
                Else
                    ' String.Concat with empty strings yields the stripped name itself, so this
                    ' entry matches what the setters write.
                    DirtyFields(Replace(Field.ToString, " ", "")) = String.Concat("", Replace(Field.ToString, " ", ""), "")
                    AssignmentParams("@param_" + Replace(Field.ToString, " ", "")) = PropertyTable.Item(Field)
                End If
            Next
        Catch e As Exception
            Throw (e)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's Hashtable in place. Each key, with spaces stripped, names a public
    ''' property, and that property's current value replaces the entry under the original key; for
    ''' example, "Packing Name" receives PackingName. The getters still throw
    ''' NoCurrentPackingException while IsAffected is True.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Field As String
        Dim PropertyValueReturned As PropertyInfo
        Dim CurrentType As Type
        ' Keys are copied into Tbl first because assigning PropertyTable.Item while enumerating
        ' PropertyTable.Keys modifies the table, which makes the Hashtable enumerator throw
        ' InvalidOperationException.
        Dim Tbl As New Hashtable
        Try
            CurrentType = Me.GetType
            For Each Field In PropertyTable.Keys
                Tbl.Add(Field, PropertyTable.Item(Field))
            Next
            For Each Field In Tbl.Keys
                PropertyValueReturned = CurrentType.GetProperty(Replace(Field, " ", ""))
                If Not PropertyValueReturned Is Nothing Then
                    PropertyTable.Item(Field) = PropertyValueReturned.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop with PropertyNotFoundException, and entries
                    ' handled before it already hold property values. The type named in the
                    ' message is always the fixed text "Packing", even when Me is a derived type.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(Field, " ", "") + " in type Packing", Replace(Field, " ", ""), "Packing")
                End If
            Next
        Catch e As Exception
            Throw (e)
        End Try
    End Sub

End Class
