' Holds one row of the PhysicalInventoryEntry table as typed fields and records each change in the
' inherited DirtyFields and AssignmentParams collections. Each property setter stores the value,
' marks the column as dirty and keeps the value under "@param_" plus the column name, but refuses
' a column already bound in ExpressionParams. Both getters and setters throw while IsAffected is
' true. SetFieldValuesToFieldMembers fills the fields from a data reader. SetProperties and
' GetProperties move values in and out by name through hashtables, and GetProperties finds
' properties by reflection, which is why System.Reflection is imported.
Imports System.Reflection

''' <summary>
''' Both constructors are Protected and the class is MustInherit, so instances exist only through
''' derived types; Serializable makes the m_ fields below part of the serialized state.
''' </summary>
<Serializable()> Public MustInherit Class GenericPhysicalInventoryEntry
    Inherits GenericWrapper

    ''' <summary>
    ''' Each field keeps its last loaded or assigned value; a NULL column on load leaves it at the
    ''' type default (0, Nothing or DateTime.MinValue) or at its earlier value.
    ''' </summary>
    Private m_ReferenceNo As Integer
    Private m_RackNo As String
    Private m_ProductCode As Integer
    Private m_ProductName As String
    Private m_MRP As Double
    Private m_BatchCode As Integer
    Private m_BatchDescription As String
    Private m_ExpiryDate As DateTime
    Private m_CountedStock As Double
    Private m_CountedTag As Byte

    ''' <summary>
    ''' Every property in this class follows the same pattern, differing only in column name and
    ''' type.
    ''' </summary>
    Public Property ReferenceNo() As Integer
        Get
            ' Reading is refused while IsAffected is true, so callers must check it before
            ' touching any property.
            If Not IsAffected Then
                Return m_ReferenceNo
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryEntryException
            Else
                ' The ExpressionParams check comes before the field write, so a rejected value
                ' leaves the field and both collections unchanged.
                If ExpressionParams.ContainsKey("@param_ReferenceNo") Then
                    Throw New ExpressionFoundException("ReferenceNo")
                End If
                m_ReferenceNo = Value
                ' The column name is both key and value, so setting the same property twice still
                ' leaves one DirtyFields entry.
                DirtyFields("ReferenceNo") = "ReferenceNo"
                ' The parameter name is "@param_" plus the exact column name, which is the form
                ' SetProperties also produces once spaces are removed.
                AssignmentParams("@param_ReferenceNo") = Value
            End If
        End Set
    End Property
    Public Property RackNo() As String
        Get
            If Not IsAffected Then
                Return m_RackNo
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryEntryException
            Else
                If ExpressionParams.ContainsKey("@param_RackNo") Then
                    Throw New ExpressionFoundException("RackNo")
                End If
                m_RackNo = Value
                DirtyFields("RackNo") = "RackNo"
                AssignmentParams("@param_RackNo") = Value
            End If
        End Set
    End Property
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryEntryException
            Else
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            End If
        End Set
    End Property

    Public Property ProductName() As String
        Get
            If Not IsAffected Then
                Return m_ProductName
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryEntryException
            Else
                If ExpressionParams.ContainsKey("@param_ProductName") Then
                    Throw New ExpressionFoundException("ProductName")
                End If
                m_ProductName = Value
                DirtyFields("ProductName") = "ProductName"
                AssignmentParams("@param_ProductName") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRP is held as Double, so values read from a decimal column are converted on load.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryEntryException
            Else
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                End If
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value
            End If
        End Set
    End Property

    Public Property BatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryEntryException
            Else
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                End If
                m_BatchCode = Value
                DirtyFields("BatchCode") = "BatchCode"
                AssignmentParams("@param_BatchCode") = Value
            End If
        End Set
    End Property

    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryEntryException
            Else
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                End If
                m_BatchDescription = Value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams("@param_BatchDescription") = Value
            End If
        End Set
    End Property

    Public Property ExpiryDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryEntryException
            Else
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                End If
                m_ExpiryDate = Value
                DirtyFields("ExpiryDate") = "ExpiryDate"
                AssignmentParams("@param_ExpiryDate") = Value
            End If
        End Set
    End Property

    Public Property CountedStock() As Double
        Get
            If Not IsAffected Then
                Return m_CountedStock
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryEntryException
            Else
                If ExpressionParams.ContainsKey("@param_CountedStock") Then
                    Throw New ExpressionFoundException("CountedStock")
                End If
                m_CountedStock = Value
                DirtyFields("CountedStock") = "CountedStock"
                AssignmentParams("@param_CountedStock") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' CountedTag is a Byte, so a loaded value outside 0 to 255 fails the conversion in
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property CountedTag() As Byte
        Get
            If Not IsAffected Then
                Return m_CountedTag
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryEntryException
            Else
                If ExpressionParams.ContainsKey("@param_CountedTag") Then
                    Throw New ExpressionFoundException("CountedTag")
                End If
                m_CountedTag = Value
                DirtyFields("CountedTag") = "CountedTag"
                AssignmentParams("@param_CountedTag") = Value
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so code running inside the base
        ' constructor does not yet see this table name.
        Me.Table = "PhysicalInventoryEntry"

    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are passed straight to the base constructor; as above, Table is
    ''' set only afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PhysicalInventoryEntry"
    End Sub

    ''' <summary>
    ''' Reader must already be positioned on a row. These writes go to the fields directly and skip
    ''' DirtyFields and AssignmentParams, so loading a row marks nothing as changed. Each GetValue
    ''' result is converted to the field type by late-bound conversion.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws if the reader lacks the column, so the query must return all ten
            ' columns.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNo")) Then
                m_ReferenceNo = Reader.GetValue(Reader.GetOrdinal("ReferenceNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackNo")) Then
                m_RackNo = Reader.GetValue(Reader.GetOrdinal("RackNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductName")) Then
                m_ProductName = Reader.GetValue(Reader.GetOrdinal("ProductName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CountedStock")) Then
                m_CountedStock = Reader.GetValue(Reader.GetOrdinal("CountedStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CountedTag")) Then
                m_CountedTag = Reader.GetValue(Reader.GetOrdinal("CountedTag"))
            End If

        Catch Ex As Exception
            Throw Ex
        End Try

    End Sub

    ''' <summary>
    ''' Only the two collections are touched here: the m_ fields keep their old values, and neither
    ''' IsAffected nor ExpressionParams is checked, so getters still return the previous values.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim Key As String

        Try
            For Each Key In PropertyTable.Keys
                ' DirtyFields keeps the key as given, spaces included, while the parameter name
                ' drops them: key "Counted Stock" gives DirtyFields("Counted Stock") and
                ' AssignmentParams("@param_CountedStock").
                DirtyFields(Key) = "" & Key & ""
                ' Values go in as they are in the table, with no type conversion, so a wrong type
                ' is not caught here.
                AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next


        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' PropertyTable comes in with the wanted names as keys and goes out with each key's value
    ''' filled from the matching property.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyInfoObj As PropertyInfo
        Dim KeyHash As New Hashtable
        Dim Key As String
        Dim InstType As Type

        Try
            InstType = Me.GetType

            ' Keys are first copied into KeyHash because writing PropertyTable(Key) while
            ' enumerating PropertyTable.Keys would make the Hashtable enumerator throw.
            For Each Key In PropertyTable.Keys
                KeyHash.Add(Key, PropertyTable(Key))

            Next
            For Each Key In KeyHash.Keys
                ' Spaces are removed and the lookup is case-sensitive, so "Rack No" finds RackNo
                ' but "rackno" does not. Me.GetType also finds properties that derived classes
                ' declare.
                PropertyInfoObj = InstType.GetProperty(Replace(Key, " ", ""))
                If Not (PropertyInfoObj Is Nothing) Then
                    ' GetValue runs the property getter, so a
                    ' NoCurrentPhysicalInventoryEntryException can come out of here when
                    ' IsAffected is true.
                    PropertyTable(Key) = PropertyInfoObj.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop, and keys already processed keep their new
                    ' values in PropertyTable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type PhysicalInventoryEntry", Replace(Key, " ", ""), "PhysicalInventoryEntry")
                End If
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

End Class
