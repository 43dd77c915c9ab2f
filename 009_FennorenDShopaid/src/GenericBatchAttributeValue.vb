' Maps one row of the BatchAttributeValue table, including its own ID, an AttributeID column, a
' text value, an active flag and an order number, onto members of a GenericWrapper subclass. Rows
' are read into the private fields by SetFieldValuesToFieldMembers without marking anything
' changed. Property setters and SetProperties are what fill DirtyFields and AssignmentParams, the
' inherited tables that pair each changed column with a "@param_" value. GetProperties reflects
' over the same properties to report current values by name. NoCurrentBatchAttributeValueException
' is raised from every accessor whenever IsAffected is True.
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericBatchAttributeValue
    Inherits GenericWrapper

#Region "Fields"
    'generic Fields 
    Private m_ID As Integer

    Private m_AttributeID As Integer

    Private m_AttributeValue As String

    ''' <summary>
    ''' A NULL IsActive column is indistinguishable from False, because the loader skips NULLs and
    ''' the field defaults to False.
    ''' </summary>
    Private m_IsActive As Boolean

    Private m_AttributeOrder As Integer

    Private m_CreatedDate As Date

    Private m_CreatedUser As String

    Private m_ModifiedDate As Date

    Private m_ModifiedUser As String

#End Region

#Region "Properties"
    Public Property ID() As Integer
        Get
            ' The guard applies to reads as well as writes, so even inspecting a value needs
            ' IsAffected to be False.
            If Not IsAffected Then

                Return m_ID
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then

                ' If "@param_ID" already sits in ExpressionParams, the assignment is rejected
                ' before m_ID changes, so the member and both tables stay consistent.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                End If


                m_ID = Value
                DirtyFields("ID") = "ID"
                ' The parameter key must keep the "@param_" + column form, because SetProperties
                ' builds keys the same way and both write into one AssignmentParams table.
                AssignmentParams("@param_ID") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Set
    End Property

    Public Property AttributeID() As Integer
        Get
            If Not IsAffected Then

                Return m_AttributeID
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_AttributeID") Then
                    Throw New ExpressionFoundException("AttributeID")
                End If


                m_AttributeID = Value
                DirtyFields("AttributeID") = "AttributeID"
                AssignmentParams("@param_AttributeID") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Set
    End Property

    Public Property AttributeValue() As String
        Get
            If Not IsAffected Then

                Return m_AttributeValue
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_AttributeValue") Then
                    Throw New ExpressionFoundException("AttributeValue")
                End If


                m_AttributeValue = Value
                DirtyFields("AttributeValue") = "AttributeValue"
                AssignmentParams("@param_AttributeValue") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then

                Return m_IsActive
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                End If


                ' Assigning the same value again still marks IsActive dirty, because no comparison
                ' with the old value is made.
                m_IsActive = Value
                DirtyFields("IsActive") = "IsActive"
                AssignmentParams("@param_IsActive") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Set
    End Property

    Public Property AttributeOrder() As Integer
        Get
            If Not IsAffected Then

                Return m_AttributeOrder
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then

                If ExpressionParams.ContainsKey("@param_AttributeOrder") Then
                    Throw New ExpressionFoundException("AttributeOrder")
                End If


                ' AttributeOrder takes any Integer, including negatives and 0. No range check
                ' happens here.
                m_AttributeOrder = Value
                DirtyFields("AttributeOrder") = "AttributeOrder"
                AssignmentParams("@param_AttributeOrder") = Value
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Set
    End Property

    Public Property CreatedDate() As Date
        Get
            If Not IsAffected Then

                Return m_CreatedDate
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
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
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Set
    End Property

    Public Property CreatedUser() As String
        Get
            If Not IsAffected Then

                Return m_CreatedUser
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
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
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then

                Return m_ModifiedDate
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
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
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Set
    End Property

    Public Property ModifiedUser() As String
        Get
            If Not IsAffected Then

                Return m_ModifiedUser
            Else
                Throw New Fennoren.NoCurrentBatchAttributeValueException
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
                Throw New Fennoren.NoCurrentBatchAttributeValueException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    'constructors

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set after MyBase.New returns, so the base constructor runs before the table
        ' name is assigned.
        Me.Table = "BatchAttributeValue"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' The condition, transaction and lock flag pass through unchanged, and this class
        ' contributes only the table name.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "BatchAttributeValue"
    End Sub

#End Region

#Region "Member Functions"
    'member functions
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            ' Each column is looked up by name with GetOrdinal, which throws if the result set
            ' lacks it, so every one of these nine columns must be selected.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeID")) Then m_AttributeID = CType(Reader.GetValue(Reader.GetOrdinal("AttributeID")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeValue")) Then m_AttributeValue = CType(Reader.GetValue(Reader.GetOrdinal("AttributeValue")), String)

            ' CType converts whatever the provider returns to Boolean, so a numeric bit value such
            ' as 1 becomes True and 0 becomes False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)

            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeOrder")) Then m_AttributeOrder = CType(Reader.GetValue(Reader.GetOrdinal("AttributeOrder")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then m_CreatedDate = CType(Reader.GetValue(Reader.GetOrdinal("CreatedDate")), Date)

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then m_CreatedUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedUser")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then m_ModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")), String)


        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The key names are trusted as given: a key that matches no property still lands in
    ''' DirtyFields and AssignmentParams, and the private fields and ExpressionParams are not
    ''' consulted.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim PropertyName As String
            For Each PropertyEnumerator As Object In PropertyTable.Keys

                PropertyName = CType(PropertyEnumerator, String)
                ' The dirty entry keeps the key exactly as passed, spaces included, while the
                ' parameter name on the next line has them stripped.
                DirtyFields(PropertyName) = "" & PropertyName & ""
                ' For example, {"Attribute Order": 3} stores DirtyFields("Attribute Order") =
                ' "Attribute Order" and AssignmentParams("@param_AttributeOrder") = 3. A key that
                ' is not a String fails the earlier cast.
                AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next

        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the value under each incoming key with the matching property's current value, such
    ''' as {"Is Active": Nothing} becoming {"Is Active": m_IsActive}.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Dim PropertyName As String
        Dim MyPropertyInfo As System.Reflection.PropertyInfo
        Dim ObjectType As System.Type
        Dim tmpHashTable2 As Hashtable
        ' Holds a snapshot of the keys so that PropertyTable can be written during the second loop
        ' without breaking enumeration of its Keys collection.
        tmpHashTable2 = New Hashtable()
        Try
            ObjectType = Me.GetType()
            For Each PropertyEnumerator As Object In PropertyTable.Keys

                PropertyName = CType(PropertyEnumerator, String)
                tmpHashTable2.Add(PropertyName, PropertyTable(PropertyName))
            Next
            For Each PropertyEnumerator As Object In tmpHashTable2.Keys

                PropertyName = CType(PropertyEnumerator, String)

                ' Names are matched case-sensitively after spaces are removed, so "Attribute
                ' Value" finds AttributeValue but "attributevalue" does not.
                MyPropertyInfo = ObjectType.GetProperty((Replace(PropertyName, " ", "")))

                If Not MyPropertyInfo Is Nothing Then
                    ' The getter runs by reflection, so an IsAffected failure arrives wrapped in
                    ' TargetInvocationException rather than as the bare exception.
                    PropertyTable(PropertyName) = MyPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' Processing stops at the first unmatched key, and values written for earlier
                    ' keys stay in PropertyTable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type BatchAttributeValue", Replace(PropertyName, " ", ""), "BatchAttributeValue")
                End If
            Next
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
