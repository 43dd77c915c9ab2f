' Maps one row of the SubCategory table onto twelve typed backing fields, on top of the shared
' GenericWrapper plumbing. Each property getter returns its field only while IsAffected is False,
' and each setter also records the change in the base's DirtyFields and AssignmentParams.
' SetFieldValuesToFieldMembers fills the fields from a data reader without marking anything dirty.
' SetProperties and GetProperties move values in bulk through a Hashtable whose keys are column
' names; spaces are stripped from each key to form the property and parameter names.
Imports System.Reflection

Imports Fennoren

#Region "Product"
''' <summary>
''' Declared MustInherit, so it is only used through a derived class; it is marked Serializable, so
''' all the fields below are part of its serialized state.
''' </summary>
<Serializable()> Public MustInherit Class GenericSubCategory
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields hold the last value loaded or set. A field that was never set and whose
    ''' column was DBNull keeps its type default: Nothing for strings, DateTime.MinValue for dates
    ''' and False for booleans.
    ''' </summary>
    Private m_SubCategoryCode As String
    Private m_Description As String
    Private m_ParentId As String
    Private m_CreationDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_ModifiedDate As DateTime
    Private m_IsActive As Boolean
    Private m_IsImported As Boolean
    Private m_FileName As String
    Private m_ImportedDate As DateTime
    Private m_OldCode As String

    ''' <summary>
    ''' Every property below follows this pattern: reading or writing while IsAffected is True
    ''' throws NoCurrentSubCategoryException, and the field is never touched in that case.
    ''' </summary>
    Public Property [SubCategoryCode]() As String
        Get
            If Not IsAffected Then
                Return m_SubCategoryCode
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The check runs before the field is assigned, so a column already bound to an
                ' expression parameter cannot also take a literal value; a rejected set leaves the
                ' field, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_SubCategoryCode") Then
                    Throw New ExpressionFoundException("SubCategoryCode")
                End If
                m_SubCategoryCode = Value
                ' The dirty-field key equals the column name and the parameter is "@param_" plus
                ' that name; setting the same property twice writes through Item again, so the
                ' pending value is replaced rather than added a second time.
                DirtyFields.Item("SubCategoryCode") = "SubCategoryCode"
                AssignmentParams.Item("@param_SubCategoryCode") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    Public Property [Description]() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                End If
                m_Description = Value
                DirtyFields.Item("Description") = "Description"
                AssignmentParams.Item("@param_Description") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    Public Property [ParentId]() As String
        Get
            If Not IsAffected Then
                Return m_ParentId
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParentId") Then
                    Throw New ExpressionFoundException("ParentId")
                End If
                m_ParentId = Value
                DirtyFields.Item("ParentId") = "ParentId"
                AssignmentParams.Item("@param_ParentId") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date properties follow the same pattern; the value is stored unchanged, so any time
    ''' component is kept.
    ''' </summary>
    Public Property [CreationDate]() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                DirtyFields.Item("CreationDate") = "CreationDate"
                AssignmentParams.Item("@param_CreationDate") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    Public Property [CreatedbyUser]() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    Public Property [ModifiedbyUser]() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    Public Property [ModifiedDate]() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean properties follow the same pattern; False is also what a new instance holds until a
    ''' row is read or the property is set.
    ''' </summary>
    Public Property [IsActive]() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                End If
                m_IsActive = Value
                DirtyFields.Item("IsActive") = "IsActive"
                AssignmentParams.Item("@param_IsActive") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    Public Property [IsImported]() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw New ExpressionFoundException("IsImported")
                End If
                m_IsImported = Value
                DirtyFields.Item("IsImported") = "IsImported"
                AssignmentParams.Item("@param_IsImported") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    Public Property [FileName]() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                End If
                m_FileName = Value
                DirtyFields.Item("FileName") = "FileName"
                AssignmentParams.Item("@param_FileName") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    Public Property [ImportedDate]() As DateTime
        Get
            If Not IsAffected Then
                Return m_ImportedDate
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ImportedDate") Then
                    Throw New ExpressionFoundException("ImportedDate")
                End If
                m_ImportedDate = Value
                DirtyFields.Item("ImportedDate") = "ImportedDate"
                AssignmentParams.Item("@param_ImportedDate") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property
    Public Property [OldCode]() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                End If
                m_OldCode = Value
                DirtyFields.Item("OldCode") = "OldCode"
                AssignmentParams.Item("@param_OldCode") = Value
            Else
                Throw New NoCurrentSubCategoryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so the table name is not yet set while the
    ''' base constructor is running.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "SubCategory"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged; this
    ''' class does nothing with them itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "SubCategory"
    End Sub

    ''' <summary>
    ''' Looks up each column by name with GetOrdinal and copies it only when it is not DBNull. A
    ''' null column therefore leaves the field at its previous value rather than resetting it.
    ''' Writing the fields directly bypasses the property setters, so loading a row marks nothing
    ''' dirty and adds no parameters.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubCategoryCode")) Then
                ' GetValue returns an Object that is converted implicitly to the field's type; the
                ' DBNull check above keeps DBNull from reaching a String, DateTime or Boolean
                ' conversion.
                m_SubCategoryCode = Reader.GetValue(Reader.GetOrdinal("SubCategoryCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParentId")) Then
                m_ParentId = Reader.GetValue(Reader.GetOrdinal("ParentId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then
                m_IsImported = Reader.GetValue(Reader.GetOrdinal("IsImported"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then
                m_FileName = Reader.GetValue(Reader.GetOrdinal("FileName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ImportedDate")) Then
                m_ImportedDate = Reader.GetValue(Reader.GetOrdinal("ImportedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            End If
        Catch ioor As System.IndexOutOfRangeException
            ' The reader is closed on both failure paths, so a caller must not expect to keep
            ' reading from it after this method throws.
            Reader.Close()
            Throw New ApplicationException("The Field " & ioor.Message & " does not exist in table " & Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Writes straight into DirtyFields and AssignmentParams without touching the backing fields.
    ''' It also skips the IsAffected and ExpressionParams checks the setters make, and the getters
    ''' keep returning the old values until a row is read again.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim key As String
            For Each key In PropertyTable.Keys()
                ' The dirty-field entry and the parameter name below both have the key's spaces
                ' removed, so "Old Code" gives DirtyFields "OldCode" and "@param_OldCode".
                DirtyFields.Item(Replace(key.ToString(), " ", "")) = Replace(key.ToString(), " ", "") & ""
                ' The Hashtable value is stored as given, with no conversion to the column's
                ' property type; an empty table leaves everything unchanged.
                AssignmentParams.Item("@param_" & Replace(key.ToString(), " ", "")) = PropertyTable.Item(key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's Hashtable in place: each key names a property and its value is
    ''' overwritten with the property's current value. For example, a key of "Created by User" reads
    ''' CreatedbyUser.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try
            Dim key As String
            Dim PropertyTableEntries As New Hashtable
            Dim classInstance As Type = Me.GetType
            Dim info As PropertyInfo

            ' Keys are first copied into a separate table because assigning through
            ' PropertyTable.Item, even for an existing key, changes the Hashtable and would break
            ' enumeration of its own Keys.
            For Each key In PropertyTable.Keys()
                PropertyTableEntries.Add(key, PropertyTable.Item(key))
            Next

            For Each key In PropertyTableEntries.Keys
                ' Reflection runs against the runtime type, so public properties declared in a
                ' derived class are found as well; the lookup is case-sensitive once spaces are
                ' removed.
                info = classInstance.GetProperty(Replace(key, " ", ""))

                If Not info Is Nothing Then
                    ' GetValue calls the property getter, so while IsAffected is True the
                    ' NoCurrentSubCategoryException arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable.Item(key) = info.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop. Entries processed before it keep their new
                    ' values and later ones keep the caller's originals, so the table can be left
                    ' partly updated.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " " & "in type" & " " & "SubCategory", Replace(key, " ", ""), "SubCategory")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
#End Region
