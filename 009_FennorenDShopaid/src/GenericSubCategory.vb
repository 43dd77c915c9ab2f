Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' Base record for the SubCategory table. Current values live in the m_ members, and every
''' change made through a property is also recorded in DirtyFields and AssignmentParams. Being
''' MustInherit, it is only used through a derived class.
''' </summary>
<System.Serializable()> Public MustInherit Class GenericSubCategory
	Inherits GenericWrapper

       ''' <summary>
       ''' On a new object these hold the type defaults: Nothing for text, False for flags and 1
       ''' January 0001 for dates. They keep those values until a setter or
       ''' SetFieldValuesToFieldMembers assigns them, and a null database column never overwrites
       ''' them.
       ''' </summary>
       Private m_SubCategoryCode As String
	Private m_Description As String
	Private m_ParentId As String
	Private m_CreationDate As Date
	Private m_CreatedbyUser As String
	Private m_ModifiedbyUser As String
	Private m_ModifiedDate As Date
	Private m_IsActive As Boolean
	Private m_IsImported As Boolean
	Private m_FileName As String
	Private m_ImportedDate As Date
	Private m_OldCode As String
	''' <summary>
	''' Every property below follows the same rule. While IsAffected is true, both get and set
	''' throw NoCurrentSubCategoryException, and a rejected set changes nothing. Otherwise a set
	''' updates the member field, DirtyFields and AssignmentParams together.
	''' </summary>
	Public Property [SubCategoryCode]() As String
		Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_SubCategoryCode
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
		End Get
		Set(ByVal Value As String)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                  'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_SubCategoryCode") Then
                       ' This check comes before any state is changed, so a rejected assignment
                       ' leaves the member field, DirtyFields and AssignmentParams untouched.
                       ' "@param_SubCategoryCode" is also the name the setter writes into
                       ' AssignmentParams below. Through this setter a column can have an
                       ' expression parameter or an assignment parameter, but not both.
                       Throw New ExpressionFoundException("SubCategoryCode")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_SubCategoryCode = Value
                   ' Records the column as changed. Value and key are both the property name, and
                   ' the same name prefixed with "@param_" is used for the assignment parameter
                   ' below, which is also the name SetProperties builds.
                   DirtyFields.Item("SubCategoryCode") = "SubCategoryCode"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_SubCategoryCode") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       Public Property Description() As String
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_Description
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As String)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                  'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_Description") Then
                       Throw New ExpressionFoundException("Description")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_Description = Value
                   DirtyFields.Item("Description") = "Description"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_Description") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       Public Property ParentId() As String
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_ParentId
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As String)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_ParentId") Then
                       Throw New ExpressionFoundException("ParentId")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_ParentId = Value
                   DirtyFields.Item("ParentId") = "ParentId"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_ParentId") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       ''' <summary>
       ''' Dates follow the same rules as the text properties. The value is stored unchanged as the
       ''' assignment parameter, with no range check, so 1 January 0001 passes through as well.
       ''' </summary>
       Public Property CreationDate() As Date
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_CreationDate
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As Date)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_CreationDate") Then
                       Throw New ExpressionFoundException("CreationDate")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_CreationDate = Value
                   DirtyFields.Item("CreationDate") = "CreationDate"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_CreationDate") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       Public Property CreatedbyUser() As String
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_CreatedbyUser
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As String)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                       Throw New ExpressionFoundException("CreatedbyUser")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_CreatedbyUser = Value
                   DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_CreatedbyUser") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       Public Property ModifiedbyUser() As String
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_ModifiedbyUser
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As String)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                       Throw New ExpressionFoundException("ModifiedbyUser")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_ModifiedbyUser = Value
                   DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_ModifiedbyUser") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       Public Property ModifiedDate() As Date
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_ModifiedDate
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As Date)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                       Throw New ExpressionFoundException("ModifiedDate")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_ModifiedDate = Value
                   DirtyFields.Item("ModifiedDate") = "ModifiedDate"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_ModifiedDate") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       ''' <summary>
       ''' Flags are stored in AssignmentParams as Boolean values, not as text or numbers.
       ''' </summary>
       Public Property IsActive() As Boolean
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_IsActive
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As Boolean)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_IsActive") Then
                       Throw New ExpressionFoundException("IsActive")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_IsActive = Value
                   DirtyFields.Item("IsActive") = "IsActive"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_IsActive") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       Public Property IsImported() As Boolean
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_IsImported
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As Boolean)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_IsImported") Then
                       Throw New ExpressionFoundException("IsImported")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_IsImported = Value
                   DirtyFields.Item("IsImported") = "IsImported"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_IsImported") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       Public Property FileName() As String
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_FileName
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As String)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_FileName") Then
                       Throw New ExpressionFoundException("FileName")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_FileName = Value
                   DirtyFields.Item("FileName") = "FileName"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_FileName") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       Public Property ImportedDate() As Date
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_ImportedDate
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As Date)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_ImportedDate") Then
                       Throw New ExpressionFoundException("ImportedDate")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_ImportedDate = Value
                   DirtyFields.Item("ImportedDate") = "ImportedDate"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_ImportedDate") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       Public Property OldCode() As String
           Get
               'Bug #:182 Date:08-12-2010 Change: Wrong message and Replace NoCurrentRecordException with new NoCurrentSubCategoryException
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   Return m_OldCode
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:182 Date:08-12-2010 End
               'Bug #:217 Date:22-12-2010 End
           End Get
           Set(ByVal Value As String)
               'Bug #:217 Date:22-12-2010 If IsAffected True don't access the Members
               If Not IsAffected Then
                   'Bug #:217 Date:22-12-2010 End
                   'Bug #:164 Date:08-12-2010 Change: Throw an exception if the given expression's corresponding AssignmentParam already exists.
                   If ExpressionParams.ContainsKey("@param_OldCode") Then
                       Throw New ExpressionFoundException("OldCode")
                   End If
                   'Bug #:164 Date:08-12-2010 End
                   m_OldCode = Value
                   DirtyFields.Item("OldCode") = "OldCode"

                   'Bug #:164 Date:08-12-2010 Change: Fill as an assignment parameter with the proper value
                   AssignmentParams.Item("@param_OldCode") = Value
                   'Bug #:164 Date:08-12-2010 End
                   'Bug #:217 Date:22-12-2010
               Else
                   Throw New NoCurrentSubCategoryException()
               End If
               'Bug #:217 Date:22-12-2010 End
           End Set
       End Property

       'Bug #:157 Date:05-12-2010 Change: To Take Connection Object instead of DatabaseConnect to Perform Action.
       Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
           'Bug #:104 Date:26-11-2010 Remove Un-necessary Code
           MyBase.New(Connection, Transaction)
           ' Table names the database table this record maps to. VB requires the base constructor
           ' call to be the first statement, so Table is set only after MyBase.New has returned.
           Table = "SubCategory"
           'Bug #:104 Date:26-11-2010 End
       End Sub
       'Bug #:157 Date:05-12-2010 End
       'Bug #:157 Date:05-12-2010 Change: To Take Connection Object instead of DatabaseConnect to Perform Action.
       Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           ' The condition, transaction and lock flag are handed straight to the base
           ' constructor; nothing here checks or changes them.
           MyBase.New(Condition, Connection, Transaction, IsLockRequired)
           Table = "SubCategory"
       End Sub
       'Bug #:157 Date:05-12-2010 End

       'Bug #:214 Date:21-12-2010 Change:Must Be Overridden,Protected and inside the class itself in a lean, nice and understandable way.
       Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
           'Bug #:214 Date:21-12-2010 End

           Try


               'Bug #:214 Date:21-12-2010 Change: Use GetOrdinal() of IDataReader class to get the data from database.
               If Not Reader.IsDBNull(Reader.GetOrdinal("SubCategoryCode")) Then
                   ' Copies one row from the reader into the member fields, reading each column
                   ' by name. Every column must be present in the result, because GetOrdinal
                   ' throws for a missing name. A null column is skipped, so that member keeps
                   ' whatever it held before. Nothing is written to DirtyFields or
                   ' AssignmentParams, so loaded values are not marked as changed, and the
                   ' IsAffected check is not applied here.
                   m_SubCategoryCode = CType(Reader.GetValue(Reader.GetOrdinal("SubCategoryCode")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                   m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("ParentId")) Then
                   m_ParentId = CType(Reader.GetValue(Reader.GetOrdinal("ParentId")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                   ' CType to Date throws InvalidCastException if the column holds a value that
                   ' cannot convert, for example text that is not a date.
                   m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                   m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                   m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                   m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                   ' A flag column may also arrive as a number; CType turns 0 into False and any
                   ' other number into True.
                   m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then
                   m_IsImported = CType(Reader.GetValue(Reader.GetOrdinal("IsImported")), Boolean)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then
                   m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("ImportedDate")) Then
                   m_ImportedDate = CType(Reader.GetValue(Reader.GetOrdinal("ImportedDate")), Date)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                   m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
               End If
               'Bug #:214 Date:21-12-2010 End

           Catch e As Exception
               ' Rethrows whatever the reader or a conversion raised. Member assignments already
               ' made are not undone, so a failure partway leaves earlier columns loaded and
               ' later ones unchanged.
               Throw e
           End Try
       End Sub

       ''' <summary>
       ''' Marks each key in the table as changed and stores its value as an assignment parameter.
       ''' Unlike the property setters, this makes no IsAffected or ExpressionParams check and
       ''' leaves the m_ member fields untouched. The getters keep returning the earlier values,
       ''' and values are stored as given, with no type conversion.
       ''' </summary>
       Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
           Try
               Dim Key As String
               ' Only the keys are read and PropertyTable itself is not changed, so enumerating
               ' its Keys directly is allowed here.
               For Each Key In PropertyTable.Keys
                   ' The dirty-field entry keeps the key exactly as given, spaces included, while
                   ' the parameter name below has them stripped. For example, the key "Old Code"
                   ' marks "Old Code" as dirty and sets "@param_OldCode". Concatenating with ""
                   ' leaves the key text as it is.
                   DirtyFields.Item(Key) = "" & Key & ""
                   'Bug #:600077 Date:17-04-2009 Change:: To Take the value even if having white-space.
                   AssignmentParams.Item("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
                   'Bug #:600077 Date:17-04-2009 End
               Next
           Catch e As Exception
               ' A failure partway leaves the keys handled before it already recorded in
               ' DirtyFields and AssignmentParams.
               Throw e
           End Try
       End Sub

       ''' <summary>
       ''' Fills the caller's table in place. Each key names a property of this object, and its
       ''' value is replaced by that property's current value. An empty table comes back unchanged.
       ''' </summary>
       Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
           Try
               Dim Key As String
               Dim Ctype1 As System.Type
               Dim ValueProperty As System.Reflection.PropertyInfo
               Dim RequiredPropertiesTable As Hashtable = New Hashtable

               ' A Nothing table fails with NullReferenceException as soon as its Keys are read,
               ' here and in SetProperties.
               Ctype1 = Me.GetType
               ' Keys are copied into a separate table first because a Hashtable cannot be
               ' changed while its Keys collection is being enumerated. Writing
               ' PropertyTable.Item(Key) inside a loop over PropertyTable.Keys would throw
               ' InvalidOperationException.
               For Each Key In PropertyTable.Keys
                   RequiredPropertiesTable.Add(Key, PropertyTable.Item(Key))
               Next

               For Each Key In RequiredPropertiesTable.Keys
                   ' Spaces are removed from the key before the lookup, so the key "Modified
                   ' Date" finds the ModifiedDate property. The original key, spaces included, is
                   ' still the one whose value gets replaced. The lookup is case-sensitive, so
                   ' "modifieddate" finds nothing.
                   ValueProperty = Ctype1.GetProperty(Replace(Key, " ", ""))


                   If Not ValueProperty Is Nothing Then
                       ' Values are read through the public getters. This throws
                       ' NoCurrentSubCategoryException while IsAffected is true, the same as
                       ' reading the property directly.
                       PropertyTable.Item(Key) = ValueProperty.GetValue(Me, Nothing)
                   Else
                       ' An unknown key stops the loop with this exception, but keys handled
                       ' before it have already been overwritten in the caller's table. The table
                       ' can therefore come back partly filled. Hashtable enumeration order is
                       ' not fixed, so which keys were filled cannot be predicted.
                       Throw New Fennoren.DShopaid.PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type SubCategory", Replace(Key, " ", ""), "SubCategory")
                   End If
               Next
           Catch e As Exception
               Throw e
           End Try
       End Sub

   End Class
