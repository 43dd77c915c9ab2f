
<Serializable()> _
  Public MustInherit Class GenericProductOrderAttributeMaster
    Inherits GenericWrapper


#Region " Properties "

    Private m_OrderAttributeId As Int32
    Private m_OrderAttributeName As String
    Private m_IsActive As Boolean
    Private m_CreationDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedDate As DateTime
    Private m_ModifiedbyUser As String


    ''' <summary>
    ''' Each of the seven properties reads and writes its own backing field and throws when
    ''' IsAffected is True; setters also refuse a column that already has an entry in
    ''' ExpressionParams.
    ''' </summary>
    Public Property OrderAttributeId() As Int32
        Get
            If Me.IsAffected = False Then
                Return m_OrderAttributeId
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                ' The check looks only at "@param_OrderAttributeId"; expressions queued for other
                ' columns do not block this setter.
                If Me.ExpressionParams.ContainsKey("@param_OrderAttributeId") Then
                    Throw New ExpressionFoundException("OrderAttributeId")
                End If
                Me.m_OrderAttributeId = Value
                Me.DirtyFields("OrderAttributeId") = "OrderAttributeId"
                ' The value queued here is what the base class later reads from AssignmentParams;
                ' the backing field is updated only so the getter reflects the change.
                Me.AssignmentParams("@param_OrderAttributeId") = Value
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Set
    End Property

    Public Property OrderAttributeName() As String
        Get
            If Me.IsAffected = False Then
                Return m_OrderAttributeName
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_OrderAttributeName") Then
                    Throw New ExpressionFoundException("OrderAttributeName")
                End If
                Me.m_OrderAttributeName = Value
                Me.DirtyFields("OrderAttributeName") = "OrderAttributeName"
                Me.AssignmentParams("@param_OrderAttributeName") = Value
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Boolean flag follows the same rules as the other properties; a False value is queued
    ''' like any other value and is not ignored.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                End If
                Me.m_IsActive = Value
                Me.DirtyFields("IsActive") = "IsActive"
                Me.AssignmentParams("@param_IsActive") = Value
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                Me.m_CreationDate = Value
                Me.DirtyFields("CreationDate") = "CreationDate"
                Me.AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                Me.m_CreatedbyUser = Value
                Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                Me.AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                Me.m_ModifiedDate = Value
                Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                Me.AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                Me.m_ModifiedbyUser = Value
                Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                Me.AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentProductOrderAttributeMasterException
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Table is assigned once the base constructor has finished, so the name is in place for
        ' the error message built in SetFieldValuesToFieldMembers.
        Me.Table = "ProductOrderAttributeMaster"

    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged;
    ''' Transaction defaults to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProductOrderAttributeMaster"

    End Sub

#End Region

#Region " SetFieldValuesToFieldMembers "

    ''' <summary>
    ''' Copies the reader's current row into the backing fields without marking anything dirty, so a
    ''' freshly loaded object has no pending assignments from the load itself.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderAttributeId")) Then
                m_OrderAttributeId = CType(Reader.GetValue(Reader.GetOrdinal("OrderAttributeId")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderAttributeName")) Then
                m_OrderAttributeName = CType(Reader.GetValue(Reader.GetOrdinal("OrderAttributeName")), String)
            End If
            ' CType applies Visual Basic conversion, so a numeric column would give True for any
            ' nonzero value and False for zero.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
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
        Catch e As System.IndexOutOfRangeException
            ' A column missing from the reader makes GetOrdinal throw IndexOutOfRangeException;
            ' the reader is closed and the error is reported together with Table.
            Reader.Close()
            Throw New ApplicationException("The Field " + e.Message + " does not exist in table " + Table)
        Catch e As Exception
            Reader.Close()
            Throw e
        End Try

    End Sub
#End Region


#Region " SetProperties "

    ''' <summary>
    ''' Queues a batch of column assignments from a Hashtable whose keys are column names, possibly
    ''' with spaces. It skips the IsAffected and ExpressionParams checks made by the typed setters,
    ''' and it does not touch the backing fields, so getters keep returning the loaded values.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim propertyKey As String

            ' An empty table does nothing; a key repeated after its spaces are removed overwrites
            ' the earlier entry in both dictionaries.
            For Each propertyKey In PropertyTable.Keys
                Me.DirtyFields(Replace(propertyKey.ToString, " ", "")) = "" + Replace(propertyKey.ToString, " ", "") + ""
                ' Spaces are stripped from both the parameter name and the DirtyFields key. For
                ' example, the key "Order Attribute Name" becomes "@param_OrderAttributeName" and
                ' DirtyFields gets "OrderAttributeName".
                Me.AssignmentParams("@param_" + Replace(propertyKey.ToString, " ", "")) = PropertyTable(propertyKey)
            Next

        Catch e As Exception
            Throw e
        End Try

    End Sub

#End Region

#Region " GetProperties "

    ''' <summary>
    ''' Fills the values of a caller-supplied Hashtable: each key names a property, and its entry is
    ''' replaced with that property's current value. The caller's entries are overwritten in place,
    ''' and the values passed in are ignored.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim processTable As New Hashtable
        Try
            Dim propertyKey As String
            Dim objProperty As Reflection.PropertyInfo

            Dim selfType As Type = Me.GetType
            ' The keys are first copied to processTable because writing to a Hashtable through its
            ' indexer while enumerating its Keys makes the enumerator throw
            ' InvalidOperationException.
            For Each propertyKey In PropertyTable.Keys
                processTable.Add(propertyKey, PropertyTable.Item(propertyKey))
            Next

            For Each propertyKey In processTable.Keys
                ' The lookup is by name on the runtime type, so properties declared in a derived
                ' class are found too. For example, the key "Is Active" resolves to IsActive and
                ' its entry receives the current Boolean.
                objProperty = selfType.GetProperty(Replace(propertyKey, " ", ""))
                If Not objProperty Is Nothing Then
                    ' The value is read through the property getter, so if IsAffected is True the
                    ' getter's exception leaves this method and ends the loop.
                    PropertyTable(propertyKey) = objProperty.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop at that key, and entries already processed
                    ' keep their new values. The exception carries the name without spaces and the
                    ' type name "ProductOrderAttributeMaster".
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(propertyKey, " ", "") + " in type ProductOrderAttributeMaster", Replace(propertyKey, " ", ""), "ProductOrderAttributeMaster")
                End If
            Next

        Catch e As Exception
            Throw e
        End Try
    End Sub

#End Region

End Class
