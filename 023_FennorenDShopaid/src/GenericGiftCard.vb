' Wraps one row of the GiftCards table as a serializable object whose ten typed properties are
' backed by private m_ fields. Values come in from a data reader through
' SetFieldValuesToFieldMembers. Each property setter records a change by putting the field name in
' DirtyFields and the value in AssignmentParams under "@param_" plus the property name.
' SetProperties fills those same two collections straight from a Hashtable, and GetProperties
' reads property values back into one by reflection. Every getter and setter throws
' NoCurrentGiftCardException while IsAffected is True.
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions

<Serializable()> _
Public MustInherit Class GenericGiftCard
    Inherits Fennoren.GenericWrapper
#Region "Class Member Declarations"
    ''' <summary>
    ''' The backing fields keep their earlier or default values whenever the matching column is
    ''' NULL, because SetFieldValuesToFieldMembers skips NULL columns instead of clearing them.
    ''' </summary>
    Private m_GCCode As Integer
    Private m_GCName, m_CreatedbyUser, m_ModifiedbyUser As String
    Private m_GCTypeCode As Integer
    Private m_DefaultGCValue As Double
    Private m_CreationDate, m_ModifiedDate As Date
    Private m_ReferenceProductCode As Integer
    Private m_isActive As Boolean

#End Region
    Public Property GCCode() As Integer
        Get
            If Not IsAffected Then
                Return m_GCCode
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GCCode") Then
                    Throw New ExpressionFoundException("GCCode")
                Else
                    m_GCCode = Value
                    ' DirtyFields and AssignmentParams are keyed by name, so setting GCCode twice
                    ' writes the same keys again, and the parameter carries the latest value.
                    DirtyFields.Item("GCCode") = "GCCode"
                    AssignmentParams("@param_GCCode") = Value
                End If
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Set
    End Property
    Public Property GCName() As String
        Get
            If Not IsAffected Then
                Return m_GCName
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GCName") Then
                    Throw New ExpressionFoundException("GCName")
                Else
                    m_GCName = Value
                    DirtyFields.Item("GCName") = "GCName"
                    AssignmentParams("@param_GCName") = Value
                End If
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Set
    End Property
    Public Property GCTypeCode() As Integer
        Get
            If Not IsAffected Then
                Return m_GCTypeCode
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GCTypeCode") Then
                    Throw New ExpressionFoundException("GCTypeCode")
                Else
                    m_GCTypeCode = Value
                    DirtyFields.Item("GCTypeCode") = "GCTypeCode"
                    AssignmentParams("@param_GCTypeCode") = Value
                End If
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Set
    End Property
    Public Property DefaultGCValue() As Double
        Get
            If Not IsAffected Then
                Return m_DefaultGCValue
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultGCValue") Then
                    Throw New ExpressionFoundException("DefaultGCValue")
                Else
                    m_DefaultGCValue = Value
                    DirtyFields.Item("DefaultGCValue") = "DefaultGCValue"
                    AssignmentParams("@param_DefaultGCValue") = Value
                End If
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Date field that was never loaded or set holds Date's default value (midnight, 1 January of
    ''' year 1), not Nothing.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Set
    End Property
    Public Property ReferenceProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ReferenceProductCode
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceProductCode") Then
                    Throw New ExpressionFoundException("ReferenceProductCode")
                Else
                    m_ReferenceProductCode = Value
                    DirtyFields.Item("ReferenceProductCode") = "ReferenceProductCode"
                    AssignmentParams("@param_ReferenceProductCode") = Value
                End If
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetProperties finds properties by exact, case-sensitive name, so a caller's key must be
    ''' spelled "isActive" with a lower-case i.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields.Item("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentGiftCardException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Sets Table only after the base constructor has run, so Table holds "GiftCards" from then on,
    ''' and the error message in SetFieldValuesToFieldMembers uses it.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.Table = "GiftCards"
    End Sub

    ''' <summary>
    ''' Passes the row Condition and the lock flag to the base constructor, then fixes Table to
    ''' "GiftCards" just like the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "GiftCards"

    End Sub

    ''' <summary>
    ''' Copies the current row of an already positioned reader into the m_ fields. It does not touch
    ''' DirtyFields or AssignmentParams, so loaded values are not marked as changes. The reader is
    ''' left open on success and closed on any failure.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' set the current field values to the corresponding field members

            If Not Reader.IsDBNull(Reader.GetOrdinal("GCCode")) Then
                ' GetValue returns an Object that is converted implicitly to the field's type. A
                ' value that cannot be converted throws here and reaches the general catch below.
                m_GCCode = Reader.GetValue(Reader.GetOrdinal("GCCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GCName")) Then
                m_GCName = Reader.GetValue(Reader.GetOrdinal("GCName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GCTypeCode")) Then
                m_GCTypeCode = Reader.GetValue(Reader.GetOrdinal("GCTypeCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultGCValue")) Then
                m_DefaultGCValue = Reader.GetValue(Reader.GetOrdinal("DefaultGCValue"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceProductCode")) Then
                m_ReferenceProductCode = Reader.GetValue(Reader.GetOrdinal("ReferenceProductCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If

        Catch ex1 As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when the reader has no column of that
            ' name. The reader is closed before the error is rethrown with the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex1.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error, also closes the reader before the
            ' exception is rethrown.
            Reader.Close()
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Records each table entry as a pending assignment without going through the property setters.
    ''' It skips the IsAffected and ExpressionParams checks, leaves the m_ fields unchanged, and
    ''' does not check that the key names a real property.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim key As String
            For Each key In PropertyTable.Keys
                ' The DirtyFields entry and the parameter name both drop the key's spaces. For
                ' example, "GC Name" is marked as "GCName" and bound to "@param_GCName".
                Me.DirtyFields.Item(Replace(key.ToString, " ", "")) = Replace(key.ToString, " ", "") & ""
                ' The table's value is bound exactly as given, with no conversion to the
                ' property's type.
                AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable.Item(key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Fills the values of the caller's table in place, reading each property whose name equals the
    ''' key with its spaces removed. For example, the key "Default GC Value" receives the value of
    ''' DefaultGCValue. The keys themselves are kept as given.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try
            Dim key As String
            Dim propertyInfo As System.Reflection.PropertyInfo
            Dim ObjectType As System.Type
            ' The keys are copied into a separate table first, because writing to PropertyTable
            ' while enumerating its own Keys would make the Hashtable enumerator throw
            ' InvalidOperationException.
            Dim hash As New Hashtable
            ObjectType = Me.GetType
            For Each key In PropertyTable.Keys
                hash.Add(key, PropertyTable.Item(key))
            Next
            For Each key In hash.Keys
                ' The lookup uses the runtime type, so properties declared on a derived class are
                ' found as well as the ten declared here.
                propertyInfo = ObjectType.GetProperty(Replace(key, " ", ""))
                If Not propertyInfo Is Nothing Then
                    ' If the getter throws, for example NoCurrentGiftCardException while
                    ' IsAffected is True, reflection raises it wrapped in a
                    ' TargetInvocationException.
                    PropertyTable.Item(key) = propertyInfo.GetValue(Me, Nothing)
                Else
                    ' The first key with no matching property stops the loop. Entries handled
                    ' before it have already been overwritten, and later ones are left unchanged.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type GiftCard", Replace(key, " ", ""), "GiftCard")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
