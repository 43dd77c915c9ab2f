' Maps one row of the "Barcode" table onto an object built on GenericWrapper, keeping the row's
' seven columns in private fields. Values come in from a data reader through
' SetFieldValuesToFieldMembers. Values go out through the property setters or SetProperties, which
' put the column name in DirtyFields and the value in AssignmentParams under an "@param_" key;
' both collections are inherited from the base. Once IsAffected is true, every property getter and
' setter throws NoCurrentBarcodeException. GetProperties reads the current values back into a
' caller's hashtable by reflection.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' Being MustInherit, this class is only used through a derived class, which must call one of the
''' protected constructors.
''' </summary>
<Serializable()> Public MustInherit Class GenericBarcode
    Inherits GenericWrapper

#Region "Fields"
    ''' <summary>
    ''' These fields keep their type defaults (0, Nothing, DateTime.MinValue) until a non-null
    ''' column is read or a setter runs.
    ''' </summary>
    Private m_ID As Int32
    Private m_Barcode As String
    Private m_Productcode As Int32
    Private m_CreatedDate As DateTime
    Private m_CreatedUser As String
    Private m_ModifiedDate As DateTime
    Private m_ModifiedUser As String
#End Region

#Region "Properties"


    Public Property [ID]() As Int32
        Get
            ' Reading is refused once IsAffected is true, so callers must check it before touching
            ' any property.
            If IsAffected = False Then
                Return m_ID
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                ' A column already bound to an expression parameter cannot also take a plain
                ' value, so this setter throws instead of queuing a second assignment for the same
                ' column.
                If Me.ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                End If
                m_ID = Value
                ' Setting the same property twice overwrites both entries, so the column stays
                ' listed once and only the last value is kept under "@param_ID".
                Me.DirtyFields.Item("ID") = "ID"
                Me.AssignmentParams.Item("@param_ID") = Value
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property
    Public Property [Barcode]() As String
        Get
            If IsAffected = False Then
                Return m_Barcode
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Barcode") Then
                    Throw New ExpressionFoundException("Barcode")
                End If
                m_Barcode = Value
                Me.DirtyFields.Item("Barcode") = "Barcode"
                Me.AssignmentParams.Item("@param_Barcode") = Value
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property
    Public Property [Productcode]() As Int32
        Get
            If IsAffected = False Then
                Return m_Productcode
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                End If
                m_Productcode = Value
                Me.DirtyFields.Item("Productcode") = "Productcode"
                Me.AssignmentParams.Item("@param_Productcode") = Value
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property
    Public Property [CreatedDate]() As DateTime
        Get
            If IsAffected = False Then
                Return m_CreatedDate
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedDate") Then
                    Throw New ExpressionFoundException("CreatedDate")
                End If
                m_CreatedDate = Value
                Me.DirtyFields.Item("CreatedDate") = "CreatedDate"
                Me.AssignmentParams.Item("@param_CreatedDate") = Value
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property
    Public Property [CreatedUser]() As String
        Get
            If IsAffected = False Then
                Return m_CreatedUser
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedUser") Then
                    Throw New ExpressionFoundException("CreatedUser")
                End If
                m_CreatedUser = Value
                Me.DirtyFields.Item("CreatedUser") = "CreatedUser"
                Me.AssignmentParams.Item("@param_CreatedUser") = Value
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property
    Public Property [ModifiedDate]() As DateTime
        Get
            If IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                Me.DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                Me.AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property
    Public Property [ModifiedUser]() As String
        Get
            If IsAffected = False Then
                Return m_ModifiedUser
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedUser") Then
                    Throw New ExpressionFoundException("ModifiedUser")
                End If
                m_ModifiedUser = Value
                Me.DirtyFields.Item("ModifiedUser") = "ModifiedUser"
                Me.AssignmentParams.Item("@param_ModifiedUser") = Value
            Else
                Throw New NoCurrentBarcodeException
            End If
        End Set
    End Property

#End Region


#Region "Methods"
    ''' <param name="Connection">Database Connection</param>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns, and every instance of this
        ' class names the same table.
        Table = "Barcode"

    End Sub
    ''' <param name="Condition">Condition of the SQL statement</param>
    ''' <param name="Connection">Database Connection</param>
    ''' <param name="IsLockRequired">Lock required for update and delete</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition and lock flag go to the base unchanged; like the other constructor, this
        ' one then fixes Table to "Barcode".
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Barcode"

    End Sub

    ''' <param name="Reader">Data Reader with Result set Positioned at the row for retrieving values</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name through GetOrdinal, so the reader must include all
            ' seven columns or the lookup throws. A DBNull column leaves its field as it was, so a
            ' reused object keeps the earlier value for that column. CInt, CStr and CDate throw if
            ' a value cannot be converted.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Barcode")) Then m_Barcode = CStr(Reader.GetValue(Reader.GetOrdinal("Barcode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then m_Productcode = CInt(Reader.GetValue(Reader.GetOrdinal("Productcode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then m_CreatedDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreatedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then m_CreatedUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then m_ModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")))
        Catch e As Exception
            Throw e
        End Try
    End Sub

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim key As String

        Try
            ' Unlike the property setters, this loop does not update the m_ fields or check
            ' IsAffected or ExpressionParams, so values set here are queued without changing what
            ' the getters return.
            For Each key In PropertyTable.Keys
                Me.DirtyFields.Item(key) = "" & key & ""
                ' Spaces are stripped only from the parameter name. For example, the key "Created
                ' Date" is stored in DirtyFields as "Created Date" and its value under
                ' "@param_CreatedDate".
                Me.AssignmentParams.Item("@param_" & Replace(key.ToString, " ", "")) = PropertyTable.Item(key)
            Next
        Catch e As Exception
            Throw e
        End Try

    End Sub


    ''' <summary>
    ''' The caller's hashtable is filled in place: each key names a property, and its value is
    ''' replaced with the property's current value.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim key As String
        Dim CurrentType As Type
        Dim CurrentProperty As PropertyInfo
        ' The keys are copied first because assigning to PropertyTable while enumerating its own
        ' Keys would make the enumerator throw.
        Dim TempTable As Hashtable = New Hashtable


        Try
            CurrentType = Me.GetType
            For Each key In PropertyTable.Keys
                TempTable.Add(key, PropertyTable.Item(key))
            Next
            For Each key In TempTable.Keys
                ' Spaces are removed before lookup, so "Modified User" finds ModifiedUser. The
                ' lookup is case-sensitive and can also match public properties of the derived
                ' type.
                CurrentProperty = CurrentType.GetProperty(Replace(key, " ", ""))
                If Not CurrentProperty Is Nothing Then
                    ' The getter runs through reflection, so when IsAffected is true it throws
                    ' NoCurrentBarcodeException, wrapped by the reflection call.
                    PropertyTable.Item(key) = CurrentProperty.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop, and any entries already replaced in
                    ' PropertyTable stay replaced.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type Barcode", Replace(key, " ", ""), "Barcode")
                End If
            Next

        Catch e As Exception
            Throw e
        End Try

    End Sub


#End Region

End Class
