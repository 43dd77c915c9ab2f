' Maps rows of the "GiftCardTypes" table onto seven typed private fields, as an abstract base on
' top of GenericWrapper. SetFieldValuesToFieldMembers copies non-null reader columns into the
' fields, and the properties expose them. Each property getter refuses to work while IsAffected is
' true. Setters, and SetProperties, record changed columns in the inherited DirtyFields and
' AssignmentParams collections under "@param_<column>" keys. GetProperties goes the other way,
' filling a caller's Hashtable by reflection from the current property values.
Imports System.Data.SqlClient
Imports Fennoren
Imports System.Reflection

<Serializable()> _
  Public MustInherit Class GenericGiftCardType

    Inherits GenericWrapper

    ''' <summary>
    ''' Each column is found by name through GetOrdinal. A null column leaves its field untouched,
    ''' so on a fresh object it keeps the type default (0, Nothing, DateTime.MinValue or False). A
    ''' reader that signals a missing column with IndexOutOfRangeException gets that turned into an
    ''' ApplicationException naming the column text and the Table value.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            If Not Reader.IsDBNull(Reader.GetOrdinal("GCTypeCode")) Then
                m_GCTypeCode = CType(Reader.GetValue(Reader.GetOrdinal("GCTypeCode")), Integer)

            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("GCTypeName")) Then
                m_GCTypeName = CType(Reader.GetValue(Reader.GetOrdinal("GCTypeName")), String)

            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)

            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)

            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)

            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)

            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)

            End If

        Catch ie As System.IndexOutOfRangeException
            ' Both catch paths close the reader before throwing, so a failed load does not leave
            ' it open for the caller.
            Reader.Close()
            Throw New ApplicationException("The Field " & ie.Message & " does not exist in table " & Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each key is taken as a column name with spaces removed. Each value is stored exactly as
    ''' given, with no conversion to the property's type. An empty table changes nothing, and a
    ''' later key that collapses to the same name overwrites the earlier one.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim Key As String
        Try
            For Each Key In PropertyTable.Keys
                ' Unlike the property setters, this skips the IsAffected and ExpressionParams
                ' checks and leaves the m_ fields unchanged, so getters keep returning the
                ' loaded values. DirtyFields and the parameter name both drop the key's spaces,
                ' for example "GC Type Name" becomes DirtyFields("GCTypeName") and
                ' "@param_GCTypeName".
                Me.DirtyFields(Replace(Key.ToString(), " ", "")) = "" & Replace(Key.ToString(), " ", "") & ""
                AssignmentParams("@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's own Hashtable in place, replacing each key's value with the matching
    ''' property value. Keys keep their original spelling, so "GC Type Name" stays the key while its
    ''' value comes from GCTypeName.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim pi As PropertyInfo
        Dim ht As Hashtable
        Dim myType As Type
        Dim StrKey As String

        ht = New Hashtable

        Try

            myType = Me.GetType


            ' Copies the keys first because writing PropertyTable(StrKey) while enumerating
            ' PropertyTable.Keys would make the Hashtable enumerator throw
            ' InvalidOperationException.
            For Each StrKey In PropertyTable.Keys
                ht.Add(StrKey, PropertyTable(StrKey))
            Next


            'Iterate through the keys in the property table.
            For Each StrKey In ht.Keys
                'Get a reference to the property info.
                pi = myType.GetProperty(Replace(StrKey, " ", ""))
                ' GetProperty matches the name case-sensitively, so "gctypename" finds nothing and
                ' goes to the exception branch.
                If Not pi Is Nothing Then
                    ' A getter that throws NoCurrentGiftCardTypeException surfaces here wrapped in
                    ' a TargetInvocationException from reflection.
                    PropertyTable(StrKey) = pi.GetValue(Me, Nothing)
                Else
                    ' The first unknown key stops the loop, and keys handled before it have
                    ' already been overwritten. Hashtable key order is unspecified, so which
                    ' values were filled in is unpredictable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(StrKey.ToString(), " ", "") & " in type GiftCardType", Replace(StrKey.ToString(), " ", ""), "GiftCardType")
                End If

            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Property GCTypeCode() As Integer
        Get
            If Me.IsAffected Then Throw New NoCurrentGiftCardTypeException()
            Return Me.m_GCTypeCode
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                ' The expression check runs before any assignment, so a rejected set leaves the
                ' field, DirtyFields and AssignmentParams unchanged.
                If ExpressionParams.ContainsKey("@param_GCTypeCode") Then Throw New ExpressionFoundException("GCTypeCode")
                Me.m_GCTypeCode = Value
                Me.DirtyFields("GCTypeCode") = "GCTypeCode"
                AssignmentParams("@param_GCTypeCode") = Value
            Else
                Throw New NoCurrentGiftCardTypeException()
            End If
        End Set
    End Property

    Public Property GCTypeName() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentGiftCardTypeException()
            Return Me.m_GCTypeName
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_GCTypeName") Then Throw New ExpressionFoundException("GCTypeName")
                Me.m_GCTypeName = Value
                Me.DirtyFields("GCTypeName") = "GCTypeName"
                ' Assigning Nothing still marks the column dirty and stores Nothing as the
                ' parameter value.
                AssignmentParams("@param_GCTypeName") = Value
            Else
                Throw New NoCurrentGiftCardTypeException()
            End If
        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If Me.IsAffected Then Throw New NoCurrentGiftCardTypeException()
            Return Me.m_CreationDate
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                Me.m_CreationDate = Value
                Me.DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentGiftCardTypeException()
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentGiftCardTypeException()
            Return Me.m_CreatedbyUser
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                Me.m_CreatedbyUser = Value
                Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentGiftCardTypeException()
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Me.IsAffected Then Throw New NoCurrentGiftCardTypeException()
            Return Me.m_ModifiedDate
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                Me.m_ModifiedDate = Value
                Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentGiftCardTypeException()
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentGiftCardTypeException()
            Return Me.m_ModifiedbyUser
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                Me.m_ModifiedbyUser = Value
                Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentGiftCardTypeException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading or writing isActive follows the same rules. A null isActive column leaves the field
    ''' False on a fresh object.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Me.IsAffected Then Throw New NoCurrentGiftCardTypeException()
            Return Me.m_isActive
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
                Me.m_isActive = Value
                Me.DirtyFields("isActive") = "isActive"
                AssignmentParams("@param_isActive") = Value
            Else
                Throw New NoCurrentGiftCardTypeException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is set only after MyBase.New returns, and it is the name the loader's missing-column
    ''' message reports.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "GiftCardTypes"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass straight to the base constructor unchanged.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "GiftCardTypes"
    End Sub

    ''' <summary>
    ''' These fields are written only by the loader and the property setters. SetProperties never
    ''' touches them, so after it runs the getters still return the loaded values.
    ''' </summary>
    Private m_GCTypeCode As Integer

    Private m_GCTypeName As String

    ''' <summary>
    ''' A null CreationDate or ModifiedDate column leaves DateTime.MinValue here rather than any
    ''' marker of absence.
    ''' </summary>
    Private m_CreationDate As DateTime

    Private m_CreatedbyUser As String

    Private m_ModifiedDate As DateTime

    Private m_ModifiedbyUser As String

    Private m_isActive As Boolean


End Class
