' Maps one row of the ProductionCentres table onto seven typed fields: a code, a description,
' creation and modification dates, two user names and an active flag. Loading fills the fields
' from a data reader without marking them dirty. Setters update a field and record the change.
' SetProperties records changes from a Hashtable without touching the fields, and GetProperties
' reads current values back into a Hashtable by reflection. The class is MustInherit, so a derived
' type supplies the constructors, and the rest of the wrapper behaviour comes from GenericWrapper.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports Fennoren.ComponentModel
Imports Fennoren.DShopaid.ShopaidExceptions
<Serializable()>
Public MustInherit Class GenericProductionCentre
    Inherits GenericWrapper
    Private m_ProductionCentreCode As Integer
    Private m_ProductionCentreDescription As String
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_IsActive As Boolean
    Public Property ProductionCentreCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ProductionCentreCode
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductionCentreCode") Then
                    Throw New Fennoren.ExpressionFoundException("ProductionCentreCode")
                Else
                    m_ProductionCentreCode = Value
                    Me.DirtyFields("ProductionCentreCode") = "ProductionCentreCode"
                    Me.AssignmentParams("@param_ProductionCentreCode") = Value
                End If
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The description is a String, and no length or Nothing check is made before it is stored and
    ''' recorded.
    ''' </summary>
    Public Property ProductionCentreDescription() As String
        Get
            If Not Me.IsAffected Then
                Return m_ProductionCentreDescription
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductionCentreDescription") Then
                    Throw New Fennoren.ExpressionFoundException("ProductionCentreDescription")
                Else
                    m_ProductionCentreDescription = Value
                    Me.DirtyFields("ProductionCentreDescription") = "ProductionCentreDescription"
                    Me.AssignmentParams("@param_ProductionCentreDescription") = Value
                End If
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreationDate and ModifiedDate are ordinary settable columns here; nothing in this class
    ''' fills them automatically.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    Me.AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    Me.AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like the other setters, IsActive records its change even when the new value equals the
    ''' current one, so assigning the same value still marks the column dirty.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsActive
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New Fennoren.ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    Me.DirtyFields("IsActive") = "IsActive"
                    Me.AssignmentParams("@param_IsActive") = Value
                End If
            Else : Throw New NoCurrentProductionCentreException()
            End If
        End Set
    End Property
   
    ''' <summary>
    ''' Table is set to "ProductionCentres", which is plural unlike the class name, and only after
    ''' MyBase.New has returned. The same name appears in the missing-column message.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ProductionCentres"
    End Sub
    ''' <summary>
    ''' The condition, transaction and lock flag go to the base constructor unchanged.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProductionCentres"
    End Sub


    ''' <summary>
    ''' Looks up each of the seven columns by name and copies non-null values into the fields. A
    ''' DBNull column leaves its field as it was, for example Nothing for a description that was
    ''' never set. This step adds nothing to DirtyFields.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreCode")) Then
                m_ProductionCentreCode = Reader.GetValue(Reader.GetOrdinal("ProductionCentreCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreDescription")) Then
                m_ProductionCentreDescription = Reader.GetValue(Reader.GetOrdinal("ProductionCentreDescription"))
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
        Catch GenericException As IndexOutOfRangeException
            ' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
            ' closed and an ApplicationException is raised instead, built from that exception's
            ' message and the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " + GenericException.Message + " does not exist in table " + Table)
        Catch GenericException As Exception
            ' Any other error, including a failed conversion of a column value, closes the reader
            ' and is rethrown. On success the reader stays open.
            Reader.Close()
            Throw GenericException
        End Try
    End Sub


    ''' <summary>
    ''' Records each entry of the table as a pending change. It does not touch the fields or check
    ''' IsAffected and ExpressionParams, so the getters still return the old values, and a key that
    ''' is not a real column is recorded as given.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim Key As String
            For Each Key In PropertyTable.Keys
                Me.DirtyFields(Replace(Key.ToString(), " ", "")) = "" + Replace(Key.ToString(), " ", "") + ""
                ' The dirty entry and the parameter name both drop the key's spaces. For example,
                ' the key "Is Active" gives DirtyFields("IsActive") and "@param_IsActive".
                Me.AssignmentParams("@param_" + Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
            Next
        Catch GenericException As Exception
            ' Nothing is undone on failure, so entries written before the error stay in
            ' DirtyFields and AssignmentParams.
            Throw GenericException
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current property values back into the caller's table, matching each key, with
    ''' spaces removed, to a public property of the runtime type. For example, the key "Production
    ''' Centre Code" becomes ProductionCentreCode and receives m_ProductionCentreCode. The getter's
    ''' IsAffected guard still applies.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try

            Dim Key As String
            ' The loop runs over a copy because PropertyTable itself is assigned to inside the
            ' loop, which would invalidate an enumerator over its own keys.
            Dim NewHashtable As New Hashtable
            Dim ThisType As Type
            ThisType = Me.GetType()
            For Each Key In PropertyTable.Keys
                NewHashtable.Add(Key, PropertyTable(Key))
            Next
            For Each Key In NewHashtable.Keys
                ' The lookup is case-sensitive, so a key such as "isactive" is not found and
                ' raises PropertyNotFoundException.
                Dim PreviosWaybillJobOrder As PropertyInfo = ThisType.GetProperty(Replace(Key, " ", ""))
                If Not PreviosWaybillJobOrder Is Nothing Then
                    PropertyTable(Key) = PreviosWaybillJobOrder.GetValue(Me, Nothing)
                Else
                    ' The exception stops the loop; keys handled earlier keep their refreshed
                    ' values.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type ProductionCentre", Replace(Key, " ", ""), "ProductionCentre")
                End If
            Next
        Catch GenericException As Exception

            Throw GenericException
        End Try
    End Sub

  
End Class
