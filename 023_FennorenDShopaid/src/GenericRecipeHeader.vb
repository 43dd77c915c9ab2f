' Holds one row of the RecipeHeader table as typed members for subclasses of GenericWrapper,
' following the same pattern as the detail class. SetFieldValuesToFieldMembers loads the members
' from a data reader, and each setter records its value in DirtyFields and AssignmentParams while
' IsAffected is False. Two further methods work by name instead of by property. SetProperties
' writes a Hashtable of values straight into DirtyFields and AssignmentParams, and GetProperties
' fills a caller's Hashtable by reading properties through reflection. Keys in both may contain
' spaces, which are removed to form the field or property name.
Imports System
Imports System.Data
Imports System.Collections
Imports System.Reflection
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.ShopaidExceptions


''' <summary>
''' MustInherit; derived classes are created through the protected constructors.
''' </summary>
<Serializable()>
Public MustInherit Class GenericRecipeHeader
   Inherits GenericWrapper

#Region "Private Variables"
   Private m_RecipeCode As Integer
   Private m_RecipeName As String
   Private m_BaseInputProduct As Integer
   Private m_BaseOutputProduct As Integer
   Private m_TimeForProduction As Integer
   Private m_Remarks As String
   ''' <summary>
   ''' The two Date members default to Date.MinValue and m_IsActive defaults to False when they are
   ''' neither set nor loaded.
   ''' </summary>
   Private m_CreationDate As Date
   Private m_CreatedbyUser As String
   Private m_ModifiedDate As Date
   Private m_ModifiedbyUser As String
   Private m_IsActive As Boolean
#End Region

#Region "Public Properties"
   Public Property RecipeCode() As Integer
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_RecipeCode
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As Integer)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_RecipeCode") Then
                   Throw New ExpressionFoundException("RecipeCode")
               End If
               Me.m_RecipeCode = Value
               ' These names match the column read in SetFieldValuesToFieldMembers and the names
               ' SetProperties builds from its keys. Setting RecipeCode here and passing the key
               ' "Recipe Code" to SetProperties write the same DirtyFields and AssignmentParams
               ' entries, and the later call wins.
               Me.DirtyFields.Item("RecipeCode") = "RecipeCode"
               Me.AssignmentParams.Item("@param_RecipeCode") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property

   Public Property RecipeName() As String
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_RecipeName
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As String)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_RecipeName") Then
                   Throw New ExpressionFoundException("RecipeName")
               End If
               Me.m_RecipeName = Value
               Me.DirtyFields.Item("RecipeName") = "RecipeName"
               Me.AssignmentParams.Item("@param_RecipeName") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property

   Public Property BaseInputProduct() As Integer
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_BaseInputProduct
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As Integer)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_BaseInputProduct") Then
                   Throw New ExpressionFoundException("BaseInputProduct")
               End If
               Me.m_BaseInputProduct = Value
               Me.DirtyFields.Item("BaseInputProduct") = "BaseInputProduct"
               Me.AssignmentParams.Item("@param_BaseInputProduct") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property

   Public Property BaseOutputProduct() As Integer
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_BaseOutputProduct
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As Integer)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_BaseOutputProduct") Then
                   Throw New ExpressionFoundException("BaseOutputProduct")
               End If
               Me.m_BaseOutputProduct = Value
               Me.DirtyFields.Item("BaseOutputProduct") = "BaseOutputProduct"
               Me.AssignmentParams.Item("@param_BaseOutputProduct") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property

   Public Property TimeForProduction() As Integer
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_TimeForProduction
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As Integer)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_TimeForProduction") Then
                   Throw New ExpressionFoundException("TimeForProduction")
               End If
               Me.m_TimeForProduction = Value
               Me.DirtyFields.Item("TimeForProduction") = "TimeForProduction"
               Me.AssignmentParams.Item("@param_TimeForProduction") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property

   Public Property Remarks() As String
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_Remarks
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As String)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
                   Throw New ExpressionFoundException("Remarks")
               End If
               Me.m_Remarks = Value
               Me.DirtyFields.Item("Remarks") = "Remarks"
               Me.AssignmentParams.Item("@param_Remarks") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property

   ''' <summary>
   ''' The creation and modification dates and users are not filled in automatically here; they
   ''' change only when set or loaded.
   ''' </summary>
   Public Property CreationDate() As Date
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_CreationDate
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As Date)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                   Throw New ExpressionFoundException("CreationDate")
               End If
               Me.m_CreationDate = Value
               Me.DirtyFields.Item("CreationDate") = "CreationDate"
               Me.AssignmentParams.Item("@param_CreationDate") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property

   Public Property CreatedbyUser() As String
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_CreatedbyUser
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As String)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                   Throw New ExpressionFoundException("CreatedbyUser")
               End If
               Me.m_CreatedbyUser = Value
               Me.DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
               Me.AssignmentParams.Item("@param_CreatedbyUser") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property

   Public Property ModifiedDate() As Date
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_ModifiedDate
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As Date)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                   Throw New ExpressionFoundException("ModifiedDate")
               End If
               Me.m_ModifiedDate = Value
               Me.DirtyFields.Item("ModifiedDate") = "ModifiedDate"
               Me.AssignmentParams.Item("@param_ModifiedDate") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property

   Public Property ModifiedbyUser() As String
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_ModifiedbyUser
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As String)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                   Throw New ExpressionFoundException("ModifiedbyUser")
               End If
               Me.m_ModifiedbyUser = Value
               Me.DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
               Me.AssignmentParams.Item("@param_ModifiedbyUser") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property

   Public Property IsActive() As Boolean
       Get
           If Not (Me.IsAffected) Then
               Return Me.m_IsActive
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Get
       Set(ByVal Value As Boolean)
           If Not (Me.IsAffected) Then
               If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
                   Throw New ExpressionFoundException("IsActive")
               End If
               Me.m_IsActive = Value
               Me.DirtyFields.Item("IsActive") = "IsActive"
               Me.AssignmentParams.Item("@param_IsActive") = Value
           Else
               Throw New NoCurrentRecipeHeaderException
           End If
       End Set
   End Property
#End Region

   ''' <summary>
   ''' Table is assigned after the base constructor and is the name used in the missing-field
   ''' message below.
   ''' </summary>
   Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
       MyBase.New(Connection, Transaction)
       Me.Table = "RecipeHeader"
   End Sub

   Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
       MyBase.New(Condition, Connection, Transaction, IsLockRequired)
       Me.Table = "RecipeHeader"
   End Sub

   ''' <summary>
   ''' Copies the reader's current row into the members by column name. A DBNull column leaves its
   ''' member unchanged, so a reused object keeps the older value there. A column the reader lacks
   ''' makes GetOrdinal throw IndexOutOfRangeException, which is rethrown as an ApplicationException
   ''' naming the field and Table. Every failure closes the reader first, which ends further reads
   ''' by the caller.
   ''' </summary>
   Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
       Try
           'Set values to field variables from Data.
           If Not Reader.IsDbNull(Reader.GetOrdinal("RecipeCode")) Then Me.m_RecipeCode = CType(Reader.GetValue(Reader.GetOrdinal("RecipeCode")), Integer)
           If Not Reader.IsDbNull(Reader.GetOrdinal("RecipeName")) Then Me.m_RecipeName = CType(Reader.GetValue(Reader.GetOrdinal("RecipeName")), String)
           If Not Reader.IsDbNull(Reader.GetOrdinal("BaseInputProduct")) Then Me.m_BaseInputProduct = CType(Reader.GetValue(Reader.GetOrdinal("BaseInputProduct")), Integer)
           If Not Reader.IsDbNull(Reader.GetOrdinal("BaseOutputProduct")) Then Me.m_BaseOutputProduct = CType(Reader.GetValue(Reader.GetOrdinal("BaseOutputProduct")), Integer)
           If Not Reader.IsDbNull(Reader.GetOrdinal("TimeForProduction")) Then Me.m_TimeForProduction = CType(Reader.GetValue(Reader.GetOrdinal("TimeForProduction")), Integer)
           If Not Reader.IsDbNull(Reader.GetOrdinal("Remarks")) Then Me.m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
           If Not Reader.IsDbNull(Reader.GetOrdinal("CreationDate")) Then Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
           If Not Reader.IsDbNull(Reader.GetOrdinal("CreatedbyUser")) Then Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
           If Not Reader.IsDbNull(Reader.GetOrdinal("ModifiedDate")) Then Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
           If Not Reader.IsDbNull(Reader.GetOrdinal("ModifiedbyUser")) Then Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
           ' CType to Boolean accepts a bit column, and a numeric column converts nonzero to True.
           If Not Reader.IsDbNull(Reader.GetOrdinal("IsActive")) Then Me.m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
       Catch ex As System.IndexOutOfRangeException
           Reader.Close()
           Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
       Catch ex As System.Exception
           Reader.Close()
           Throw ex
       End Try
   End Sub

   ''' <summary>
   ''' Records each Hashtable entry as a change without going through the property setters. Because
   ''' of that, it checks neither IsAffected nor ExpressionParams and leaves the m_ members
   ''' untouched, so the getters still return the loaded values after the call. Values are stored as
   ''' given, with no type check against the property. An empty table changes nothing.
   ''' </summary>
   Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
       Dim key As String
       Try
           ' A failure on one key leaves the entries already made for earlier keys in place;
           ' Hashtable enumeration order is not defined.
           For Each key In PropertyTable.Keys
               ' Spaces are removed from both the parameter name and the DirtyFields entry. The key
               ' "Recipe Name" gives the parameter "@param_RecipeName" and the DirtyFields entry
               ' "RecipeName". Every key must be a String, or the loop fails on the cast.
               DirtyFields.Item(Replace(key.ToString(), " ", "")) = "" & Replace(key.ToString(), " ", "") & ""
               AssignmentParams.Item("@param_" & Replace(key.ToString(), " ", "")) = PropertyTable(key)
           Next
       Catch e As Exception
           Throw e
       End Try
   End Sub

   ''' <summary>
   ''' Fills the caller's table in place and ignores the incoming values. Each key names a property
   ''' once spaces are removed, and its value is replaced by that property's current value. For
   ''' example, the keys "Recipe Name" and "IsActive" come back holding m_RecipeName and m_IsActive.
   ''' Lookup uses the runtime type of Me, so public properties added by a derived class are found
   ''' too, and the name match is case-sensitive.
   ''' </summary>
   Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
       Dim key As String
       Dim info As PropertyInfo
       Dim TargetType As Type
       Dim TargetHash As New Hashtable
       Try
           TargetType = Me.GetType
           ' Keys are copied to a second table first because writing to PropertyTable while
           ' enumerating its own Keys would make the enumerator throw InvalidOperationException.
           For Each key In PropertyTable.Keys
               TargetHash.Add(key, PropertyTable(key))
           Next
           For Each key In TargetHash.Keys
               info = TargetType.GetProperty(Replace(key, " ", ""))
               If Not (info Is Nothing) Then
                   ' A getter that throws, for instance while IsAffected is True, reaches the
                   ' caller wrapped in a TargetInvocationException by reflection.
                   PropertyTable(key) = info.GetValue(Me, Nothing)
               Else
                   ' An unknown name stops the loop with PropertyNotFoundException. Keys handled
                   ' before it already hold their new values, so the table may be left partly
                   ' filled.
                   Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type RecipeHeader", Replace(key, " ", ""), "RecipeHeader")
               End If
           Next
       Catch e As Exception
           Throw e
       End Try
   End Sub

End Class
