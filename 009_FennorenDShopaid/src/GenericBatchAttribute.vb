' Maps one row of the BatchAttribute table onto typed members of a GenericWrapper subclass.
' SetFieldValuesToFieldMembers copies reader columns straight into the private fields and does not
' mark them changed. The property setters update a field, record its name in DirtyFields and store
' its value in AssignmentParams under "@param_" plus the column name. SetProperties fills those
' two tables directly from a Hashtable, and GetProperties reads values back by reflection over the
' same properties. While the inherited IsAffected flag is True, every accessor throws
' NoCurrentBatchAttributeException.
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericBatchAttribute
    Inherits GenericWrapper

#Region "Fields"
    'generic Fields 
    Private m_AttributeID As Integer

    Private m_AttributeName As String

    Private m_CreatedDate As Date

    Private m_CreatedUser As String

    Private m_ModifiedDate As Date

    Private m_ModifiedUser As String

#End Region

#Region "Properties"
    ''' <summary>
    ''' All six properties follow this same pattern, so a change to one usually has to be made to
    ''' all of them.
    ''' </summary>
    Public Property AttributeID() As Integer
        Get
            ' Reading is refused too while IsAffected is True, so callers must check that flag
            ' before touching any property.
            If Not IsAffected Then

                Return m_AttributeID
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then

                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' literal value. The check runs before the field is written, so a rejected
                ' assignment leaves m_AttributeID unchanged.
                If ExpressionParams.ContainsKey("@param_AttributeID") Then
                    Throw New ExpressionFoundException("AttributeID")
                End If


                m_AttributeID = Value
                ' Key and value are both the column name, so setting the property twice still
                ' leaves a single dirty entry.
                DirtyFields("AttributeID") = "AttributeID"
                AssignmentParams("@param_AttributeID") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Set
    End Property

    Public Property AttributeName() As String
        Get
            If Not IsAffected Then

                Return m_AttributeName
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_AttributeName") Then
                    Throw New ExpressionFoundException("AttributeName")
                End If


                m_AttributeName = Value
                DirtyFields("AttributeName") = "AttributeName"
                AssignmentParams("@param_AttributeName") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Set
    End Property

    Public Property CreatedDate() As Date
        Get
            If Not IsAffected Then

                Return m_CreatedDate
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Get

        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_CreatedDate") Then
                    Throw New ExpressionFoundException("CreatedDate")
                End If


                m_CreatedDate = Value
                DirtyFields("CreatedDate") = "CreatedDate"
                AssignmentParams("@param_CreatedDate") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Set
    End Property

    Public Property CreatedUser() As String
        Get
            If Not IsAffected Then

                Return m_CreatedUser
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_CreatedUser") Then
                    Throw New ExpressionFoundException("CreatedUser")
                End If


                m_CreatedUser = Value
                DirtyFields("CreatedUser") = "CreatedUser"
                AssignmentParams("@param_CreatedUser") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then

                Return m_ModifiedDate
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Get

        Set(ByVal Value As Date)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If


                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Set
    End Property

    Public Property ModifiedUser() As String
        Get
            If Not IsAffected Then

                Return m_ModifiedUser
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_ModifiedUser") Then
                    Throw New ExpressionFoundException("ModifiedUser")
                End If


                m_ModifiedUser = Value
                DirtyFields("ModifiedUser") = "ModifiedUser"
                AssignmentParams("@param_ModifiedUser") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    'constructors

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so the base constructor runs before
        ' this name is in place.
        Me.Table = "BatchAttribute"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "BatchAttribute"
    End Sub

#End Region

#Region "Member Functions"
    'member functions
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            ' A NULL column is skipped rather than cleared, so the field keeps whatever it held
            ' before, such as a value from an earlier row. GetOrdinal throws if the column is
            ' absent from the result set.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeID")) Then m_AttributeID = CType(Reader.GetValue(Reader.GetOrdinal("AttributeID")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeName")) Then m_AttributeName = CType(Reader.GetValue(Reader.GetOrdinal("AttributeName")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then m_CreatedDate = CType(Reader.GetValue(Reader.GetOrdinal("CreatedDate")), Date)

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then m_CreatedUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedUser")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then m_ModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")), String)


        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the property setters, this checks neither IsAffected nor ExpressionParams and leaves
    ''' the private fields alone, so a getter still returns the old value after the call.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim PropertyName As String
            For Each PropertyEnumerator As Object In PropertyTable.Keys

                PropertyName = CType(PropertyEnumerator, String)
                DirtyFields(PropertyName) = "" & PropertyName & ""
                ' Spaces are removed only from the parameter name. A key "Attribute Name" with
                ' value "Colour" gives DirtyFields("Attribute Name") and
                ' AssignmentParams("@param_AttributeName") = "Colour".
                AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next

        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the value under each key of PropertyTable with the current value of the property
    ''' whose name is that key with spaces removed.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Dim PropertyName As String
        Dim MyPropertyInfo As System.Reflection.PropertyInfo
        Dim ObjectType As System.Type
        Dim tmpHashTable2 As Hashtable
        tmpHashTable2 = New Hashtable()
        Try
            ObjectType = Me.GetType()
            ' The keys are copied first because writing to PropertyTable while enumerating its own
            ' Keys would invalidate the enumerator.
            For Each PropertyEnumerator As Object In PropertyTable.Keys

                PropertyName = CType(PropertyEnumerator, String)
                tmpHashTable2.Add(PropertyName, PropertyTable(PropertyName))
            Next
            For Each PropertyEnumerator As Object In tmpHashTable2.Keys

                PropertyName = CType(PropertyEnumerator, String)

                ' GetProperty matches names case-sensitively, so "attributeid" is not found even
                ' though AttributeID exists.
                MyPropertyInfo = ObjectType.GetProperty((Replace(PropertyName, " ", "")))

                If Not MyPropertyInfo Is Nothing Then
                    ' The value comes through the getter. If IsAffected is True,
                    ' NoCurrentBatchAttributeException surfaces wrapped in a reflection
                    ' TargetInvocationException.
                    PropertyTable(PropertyName) = MyPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown key ends the loop, so keys handled earlier already hold
                    ' new values while the rest keep their old ones.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type BatchAttribute", Replace(PropertyName, " ", ""), "BatchAttribute")
                End If
            Next
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
