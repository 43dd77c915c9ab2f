' Represents one row of the ProductOrderAttributeValue table on top of a shared data-access base
' class, keeping a private copy of each column next to the base class's change tracking. Each
' property setter stores the value locally, records the column name in DirtyFields and puts the
' value in AssignmentParams under an "@param_" key. Every getter and setter refuses to work once
' the base IsAffected flag is true. SetFieldValuesToFieldMembers fills the private fields from a
' data reader without marking anything dirty, while SetProperties and GetProperties move values in
' and out by name through a Hashtable.
Imports System.Reflection
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericProductOrderAttributeValue
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Holds the value last loaded from a reader or assigned through the property; it keeps the
    ''' type's default (0 here) until one of those happens.
    ''' </summary>
    Private m_AttributeValueId As Int32
    Public Property AttributeValueId() As Int32
        Get
            ' The same guard opens every getter and setter: while IsAffected is true, reading or
            ' writing any column throws NoCurrentProductOrderAttributeValueException.
            If Not MyBase.IsAffected Then
                Return m_AttributeValueId
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not MyBase.IsAffected Then
                ' If an expression is already registered for this column, a plain value is
                ' refused, so one column never carries both an expression and a literal
                ' assignment.
                If Me.ExpressionParams.ContainsKey("@param_AttributeValueId") Then
                    Throw New Fennoren.ExpressionFoundException("AttributeValueId")
                End If
                ' The private field is written only after the expression check passes, so a
                ' rejected assignment leaves the object unchanged. DirtyFields uses the column
                ' name as both key and value, so setting the same property twice leaves one entry,
                ' and AssignmentParams keeps only the latest value.
                m_AttributeValueId = Value
                Me.DirtyFields("AttributeValueId") = "AttributeValueId"
                Me.AssignmentParams("@param_AttributeValueId") = Value
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Set
    End Property
    Private m_AttributeValueName As String
    Public Property AttributeValueName() As String
        Get
            If Not MyBase.IsAffected Then
                Return m_AttributeValueName
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AttributeValueName") Then
                    Throw New Fennoren.ExpressionFoundException("AttributeValueName")
                End If
                ' Nothing is accepted and stored as is, and it is also passed on unchanged to
                ' AssignmentParams.
                m_AttributeValueName = Value
                Me.DirtyFields("AttributeValueName") = "AttributeValueName"
                Me.AssignmentParams("@param_AttributeValueName") = Value
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Set
    End Property
    Private m_OrderAttributeId As Int32
    Public Property OrderAttributeId() As Int32
        Get
            If Not MyBase.IsAffected Then
                Return m_OrderAttributeId
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not MyBase.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OrderAttributeId") Then
                    Throw New Fennoren.ExpressionFoundException("OrderAttributeId")
                End If
                m_OrderAttributeId = Value
                Me.DirtyFields("OrderAttributeId") = "OrderAttributeId"
                Me.AssignmentParams("@param_OrderAttributeId") = Value
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays False until it is set or loaded from a non-NULL column.
    ''' </summary>
    Private m_IsActive As Boolean
    Public Property IsActive() As Boolean
        Get
            If Not MyBase.IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not MyBase.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New Fennoren.ExpressionFoundException("IsActive")
                End If
                m_IsActive = Value
                Me.DirtyFields("IsActive") = "IsActive"
                Me.AssignmentParams("@param_IsActive") = Value
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Keeps Date's default value when the column is NULL, because the loader skips NULL columns.
    ''' </summary>
    Private m_CreationDate As Date
    Public Property CreationDate() As Date
        Get
            If Not MyBase.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                Me.DirtyFields("CreationDate") = "CreationDate"
                Me.AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Set
    End Property
    Private m_CreatedbyUser As String
    Public Property CreatedbyUser() As String
        Get
            If Not MyBase.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                Me.AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Set
    End Property
    Private m_ModifiedDate As Date
    Public Property ModifiedDate() As Date
        Get
            If Not MyBase.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                Me.AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Set
    End Property
    Private m_ModifiedbyUser As String
    Public Property ModifiedbyUser() As String
        Get
            If Not MyBase.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                Me.AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentProductOrderAttributeValueException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Table is assigned only after the base constructor returns, so the name is not available
        ' to anything that constructor runs.
        MyBase.New(Connection, Transaction)
        MyBase.Table = "ProductOrderAttributeValue"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' The condition, transaction and lock flag are passed through unchanged. The table name is
        ' set afterwards, as in the other constructor.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.Table = "ProductOrderAttributeValue"

    End Sub

    ''' <summary>
    ''' Writes straight to the private fields, bypassing the setters, so loaded values are not
    ''' marked dirty and do not go into AssignmentParams. A NULL column is skipped and its field
    ''' keeps its previous value. Each GetValue result is converted implicitly to the field's type,
    ''' and a failed conversion is handled by the general catch below.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeValueId")) Then
                Me.m_AttributeValueId = Reader.GetValue(Reader.GetOrdinal("AttributeValueId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeValueName")) Then
                Me.m_AttributeValueName = Reader.GetValue(Reader.GetOrdinal("AttributeValueName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderAttributeId")) Then
                Me.m_OrderAttributeId = Reader.GetValue(Reader.GetOrdinal("OrderAttributeId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                Me.m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
        Catch Ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when the reader has no column of that
            ' name. The reader is closed before rethrowing, so a caller must not read from it
            ' afterwards.
            Reader.Close()
            ' The exception message goes in as the field part of the text, so the wording depends
            ' on what the data provider puts in that message.
            Throw New ApplicationException("The Field " + Ex.Message + " does not exist in table " + Me.Table)
        Catch Ex As Exception
            ' Any other failure, such as an invalid cast, also closes the reader before it is
            ' rethrown.
            Reader.Close()
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Each key must be a string, or the loop variable assignment fails. Keys are not checked
    ''' against real properties, and neither IsAffected nor ExpressionParams is consulted. The
    ''' private fields are not updated either, so after this call the getters still return the
    ''' earlier values.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropName As String
        Try
            For Each PropName In PropertyTable.Keys
                ' Concatenating with empty strings leaves the name unchanged, so key and value are
                ' the same space-free name, as in the setters.
                Me.DirtyFields(Replace(PropName.ToString, " ", "")) = String.Concat("", Replace(PropName.ToString, " ", ""), "")
                ' Spaces are removed from both the parameter key and the DirtyFields key. For "Is
                ' Active", DirtyFields gets "IsActive" and AssignmentParams gets "@param_IsActive".
                Me.AssignmentParams("@param_" + Replace(PropName.ToString, " ", "")) = PropertyTable(PropName)
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in values for the keys the caller supplies and ignores the existing values. Results
    ''' are written back under the caller's original key, so "Is Active" receives the value of the
    ''' IsActive property.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Dim PropName As String
        Dim PropValue As Object
        Dim PropInfo As PropertyInfo
        Dim ThisType As Type
        ' The keys are copied first because assigning to PropertyTable while enumerating its own
        ' Keys would invalidate the enumerator.
        Dim PropertyTableAtStart As New Hashtable
        Try
            ThisType = Me.GetType()
            For Each PropName In PropertyTable.Keys
                PropertyTableAtStart.Add(PropName, PropertyTable(PropName))
            Next

            For Each PropName In PropertyTableAtStart.Keys
                ' The lookup uses the runtime type, so public properties of a derived class are
                ' found too. Matching is case-sensitive, so "isactive" is not found.
                PropInfo = ThisType.GetProperty(Replace(PropName, " ", ""))
                If Not PropInfo Is Nothing Then
                    ' The value comes through the property getter, so when IsAffected is true the
                    ' guard exception surfaces wrapped in a TargetInvocationException.
                    PropertyTable(PropName) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop at that key, and entries handled before it
                    ' have already been overwritten in the caller's table.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " + Replace(PropName, " ", "") + " in type ProductOrderAttributeValue", Replace(PropName, " ", ""), "ProductOrderAttributeValue")
                End If
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


End Class
