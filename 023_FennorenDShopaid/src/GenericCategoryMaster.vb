' Wraps the CategoryMaster table on top of Fennoren.GenericWrapper: both constructors hand the
' connection, optional transaction and, in one case, a condition and lock flag to the base, then
' set Table. Each column has a private backing field and a property; a setter stores the value,
' records the column in the inherited DirtyFields and stores the value in AssignmentParams under
' "@param_" plus the column name. SetFieldValuesToFieldMembers fills the backing fields from a
' reader row without touching those collections. SetProperties and GetProperties move values
' between a Hashtable and the object by key. The shared DeleteAll overloads run a DELETE on a
' command the caller supplies.
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.Shopaid.Globals
''' <summary>
''' The class is MustInherit and both constructors are Protected, so it is only ever built through a
''' derived type.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCategoryMaster
    Inherits Fennoren.GenericWrapper
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so any code run inside the base constructor
    ''' runs before Table holds "CategoryMaster".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "CategoryMaster"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired go straight to the base constructor; this class neither reads
    ''' nor checks them.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CategoryMaster"
    End Sub
    ''' <summary>
    ''' Removes every row of CategoryMaster and returns the count from ExecuteNonQuery. The caller's
    ''' command is reused: its Connection, CommandText and Transaction are overwritten, so earlier
    ''' settings on it are lost. When Trans is omitted, the command's Transaction is set to Nothing.
    ''' </summary>
    Public Overloads Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim Sql As String
        Try
            Sql = "DELETE FROM CategoryMaster"
            Cmd.Connection = Con
            Cmd.CommandText = Sql
            Cmd.Transaction = Trans
            Return Cmd.ExecuteNonQuery
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Condition is appended verbatim after WHERE, so Condition "IsActive = 0" yields "DELETE FROM
    ''' CategoryMaster WHERE IsActive = 0". The return value is the number of rows that matched and
    ''' were deleted.
    ''' </summary>
    Public Overloads Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim Sql As String
        Try
            Sql = "DELETE FROM CategoryMaster WHERE " & Condition
            Cmd.Connection = Con
            Cmd.CommandText = Sql
            Cmd.Transaction = Trans
            Return Cmd.ExecuteNonQuery
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Backing fields start at their type defaults (Nothing, 0, False, or Date.MinValue). Only a
    ''' setter or SetFieldValuesToFieldMembers changes them.
    ''' </summary>
    Private m_CategoryCode As String
    ''' <summary>
    ''' Every property in this class follows the same pattern. The getter returns the backing field
    ''' only while IsAffected is False and otherwise throws NoCurrentCategoryMasterException. The
    ''' setter checks IsAffected, then ExpressionParams, and only then writes. A rejected assignment
    ''' therefore leaves the field, DirtyFields and AssignmentParams all unchanged.
    ''' </summary>
    Public Property CategoryCode() As String
        Get
            If Not IsAffected Then
                Return m_CategoryCode
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The key checked here is the same "@param_CategoryCode" key the setter writes to
                ' AssignmentParams, so a column that already has an expression parameter cannot
                ' also receive a plain value.
                If Me.ExpressionParams.ContainsKey("@param_CategoryCode") Then
                    Throw New ExpressionFoundException("CategoryCode")
                End If
                m_CategoryCode = Value
                ' DirtyFields is keyed by the column name, so assigning the same property twice
                ' writes the same key again instead of adding a second name.
                Me.DirtyFields("CategoryCode") = "CategoryCode"
                ' Only the latest value assigned is kept under this parameter name.
                Me.AssignmentParams("@param_CategoryCode") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    Private m_Description As String
    Public Property Description() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                End If
                m_Description = Value
                Me.DirtyFields("Description") = "Description"
                Me.AssignmentParams("@param_Description") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date is a value type, so this field is never Nothing. If no setter runs and the reader
    ''' column is NULL, the getter returns Date.MinValue (01/01/0001).
    ''' </summary>
    Private m_CreationDate As Date
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                Me.DirtyFields("CreationDate") = "CreationDate"
                ' The Date value is stored in AssignmentParams as given; this setter does no range
                ' check.
                Me.AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    Private m_CreatedbyUser As String
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                Me.AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    Private m_ModifiedbyUser As String
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                Me.AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    Private m_ModifiedDate As Date
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                Me.AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean field that reads back as False until a setter or a non-NULL reader value sets it.
    ''' </summary>
    Private m_IsActive As Boolean
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                End If
                m_IsActive = Value
                Me.DirtyFields("IsActive") = "IsActive"
                Me.AssignmentParams("@param_IsActive") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Follows the same guard, dirty-marking and parameter steps as IsActive, under the IsImported
    ''' names.
    ''' </summary>
    Private m_IsImported As Boolean
    Public Property IsImported() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw New ExpressionFoundException("IsImported")
                End If
                m_IsImported = Value
                Me.DirtyFields("IsImported") = "IsImported"
                Me.AssignmentParams("@param_IsImported") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    Private m_FileName As String
    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                End If
                m_FileName = Value
                Me.DirtyFields("FileName") = "FileName"
                Me.AssignmentParams("@param_FileName") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    Private m_ImportedDate As Date
    Public Property ImportedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ImportedDate
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ImportedDate") Then
                    Throw New ExpressionFoundException("ImportedDate")
                End If
                m_ImportedDate = Value
                Me.DirtyFields("ImportedDate") = "ImportedDate"
                Me.AssignmentParams("@param_ImportedDate") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String field like CategoryCode, so it stays Nothing until it is assigned or read from a
    ''' non-NULL column.
    ''' </summary>
    Private m_OldCode As String
    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                End If
                m_OldCode = Value
                Me.DirtyFields("OldCode") = "OldCode"
                Me.AssignmentParams("@param_OldCode") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer field defaulting to 0, so a NULL MasterId column and an unset property both read as
    ''' 0.
    ''' </summary>
    Private m_MasterId As Integer
    Public Property MasterId() As Integer
        Get
            If Not IsAffected Then
                Return m_MasterId
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MasterId") Then
                    Throw New ExpressionFoundException("MasterId")
                End If
                m_MasterId = Value
                Me.DirtyFields("MasterId") = "MasterId"
                Me.AssignmentParams("@param_MasterId") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double field. Whatever numeric type the column holds is converted to Double when the row is
    ''' read.
    ''' </summary>
    Private m_CommissionPercentage As Double
    Public Property CommissionPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_CommissionPercentage
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CommissionPercentage") Then
                    Throw New ExpressionFoundException("CommissionPercentage")
                End If
                m_CommissionPercentage = Value
                Me.DirtyFields("CommissionPercentage") = "CommissionPercentage"
                Me.AssignmentParams("@param_CommissionPercentage") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer field with the same default-to-0 behaviour as MasterId.
    ''' </summary>
    Private m_Classification As Integer
    Public Property Classification() As Integer
        Get
            If Not IsAffected Then
                Return m_Classification
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Classification") Then
                    Throw New ExpressionFoundException("Classification")
                End If
                m_Classification = Value
                Me.DirtyFields("Classification") = "Classification"
                Me.AssignmentParams("@param_Classification") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    Private m_AllowBilling As Boolean
    Public Property AllowBilling() As Boolean
        Get
            If Not IsAffected Then
                Return m_AllowBilling
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AllowBilling") Then
                    Throw New ExpressionFoundException("AllowBilling")
                End If
                m_AllowBilling = Value
                Me.DirtyFields("AllowBilling") = "AllowBilling"
                Me.AssignmentParams("@param_AllowBilling") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer like MasterId, so it reads as 0 until set.
    ''' </summary>
    Private m_MaintainSingleQty As Integer
    Public Property MaintainSingleQty() As Integer
        Get
            If Not IsAffected Then
                Return m_MaintainSingleQty
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MaintainSingleQty") Then
                    Throw New ExpressionFoundException("MaintainSingleQty")
                End If
                m_MaintainSingleQty = Value
                Me.DirtyFields("MaintainSingleQty") = "MaintainSingleQty"
                Me.AssignmentParams("@param_MaintainSingleQty") = Value
            Else
                Throw New NoCurrentCategoryMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Copies the reader's current row into the backing fields directly, bypassing the setters. As
    ''' a result, it adds nothing to DirtyFields or AssignmentParams and ignores IsAffected. A NULL
    ''' column is skipped, so the field keeps its previous value: if Description was "Tools" from an
    ''' earlier row and this row's Description is NULL, m_Description stays "Tools". GetOrdinal
    ''' throws if a column is absent, leaving the fields before it already overwritten.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryCode")) Then
                ' GetValue returns Object, so each assignment relies on Visual Basic's implicit
                ' conversion to the field's type, which requires Option Strict Off.
                m_CategoryCode = Reader.GetValue(Reader.GetOrdinal("CategoryCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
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
                ' A bit column's value converts directly to the Boolean field.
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then
                m_MasterId = Reader.GetValue(Reader.GetOrdinal("MasterId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CommissionPercentage")) Then
                ' A decimal or float column value converts to Double here, for example 12.5
                ' becomes 12.5.
                m_CommissionPercentage = Reader.GetValue(Reader.GetOrdinal("CommissionPercentage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Classification")) Then
                m_Classification = Reader.GetValue(Reader.GetOrdinal("Classification"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowBilling")) Then
                m_AllowBilling = Reader.GetValue(Reader.GetOrdinal("AllowBilling"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaintainSingleQty")) Then
                ' This is the last column read. A conversion failure on any column propagates
                ' through the Catch below.
                m_MaintainSingleQty = Reader.GetValue(Reader.GetOrdinal("MaintainSingleQty"))
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Writes only to DirtyFields and AssignmentParams, never to the backing fields. After this
    ''' call the getters still return the old values. It also skips the IsAffected and
    ''' ExpressionParams checks that the property setters make.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim key As String
        Try
            For Each key In PropertyTable.Keys
                ' The dirty entry is the key with its spaces removed; the concatenation with empty
                ' strings changes nothing further.
                Me.DirtyFields(Replace(key.ToString, " ", "")) = "" & Replace(key.ToString, " ", "") & ""
                ' Spaces are removed from both the DirtyFields key and the parameter name, so key
                ' "Category Code" marks DirtyFields("CategoryCode") and sets
                ' AssignmentParams("@param_CategoryCode"). Keys are not checked against real
                ' property names.
                Me.AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)
            Next
        Catch ex As Exception
            ' Any failure while iterating, such as a key that cannot convert to String, is
            ' rethrown. Keys processed before the failure remain recorded.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the values of an existing table whose keys name properties, for example key "Category
    ''' Code" receives the value of CategoryCode. The keys are first copied into a separate
    ''' Hashtable because assigning to PropertyTable while enumerating its own Keys would invalidate
    ''' the enumerator and throw InvalidOperationException.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim key As String
        Dim objField As Reflection.PropertyInfo
        Dim objType As Type
        Dim Table As New Hashtable
        Try
            objType = Me.GetType
            For Each key In PropertyTable.Keys
                Table.Add(key, PropertyTable(key))
            Next
            For Each key In Table.Keys
                ' GetType returns the runtime type, so public properties declared in a derived
                ' class are found too. The name lookup is case-sensitive after spaces are removed.
                objField = objType.GetProperty(Replace(key, " ", ""))
                If Not objField Is Nothing Then
                    ' This calls the getter through reflection. If IsAffected is True, the
                    ' getter's NoCurrentCategoryMasterException arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(key) = objField.GetValue(Me, Nothing)
                Else
                    ' The first unknown name aborts the loop. Keys handled before it are already
                    ' updated in PropertyTable, and because Hashtable order is not fixed, which
                    ' keys those are cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type CategoryMaster", Replace(key, " ", ""), "CategoryMaster")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
