' Holds one row of the RecipeDetails table as typed members for subclasses of GenericWrapper.
' SetFieldValuesToFieldMembers fills the members from an open data reader. Each property setter
' stores the new value and also records it in two collections of the base class: under the field
' name in DirtyFields, and under an @param_ name in AssignmentParams. Every getter and setter
' throws NoCurrentRecipeDetailException while IsAffected is True, so the members can be used only
' while it is False.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.ShopaidExceptions


''' <summary>
''' MustInherit, so only a derived class can be created, and it does so through the protected
''' constructors below.
''' </summary>
<Serializable()>
Public MustInherit Class GenericRecipeDetail
	Inherits GenericWrapper 

#Region "Private Variables"
''' <summary>
''' Backing fields keep their type defaults (0, 0.0 or Nothing) until they are set or loaded, and a
''' NULL column leaves them unchanged.
''' </summary>
Private m_ID As Integer
Private m_RecipeCode As Integer
Private m_ProductCode As Integer
Private m_Quantity As Double
Private m_InputOrOutput As Integer
Private m_Remarks As String
#End Region

#Region "Public Properties"
Public Property ID() As Integer 
Get
 If Not(Me.IsAffected) Then
	Return Me.m_ID
 Else
Throw new NoCurrentRecipeDetailException
 End If
End Get
Set(ByVal Value As Integer)
If Not(Me.IsAffected) Then
If Me.ExpressionParams.ContainsKey("@param_ID") Then
	Throw new ExpressionFoundException("ID")
End If
Me.m_ID = Value
' DirtyFields uses the field name as both key and value, so setting the same property twice keeps
' a single entry, and the last value wins in AssignmentParams.
Me.DirtyFields.Item("ID") = "ID"
Me.AssignmentParams.Item("@param_ID") = Value
Else
Throw new NoCurrentRecipeDetailException
End If
End Set
End Property

Public Property RecipeCode() As Integer 
Get
 If Not(Me.IsAffected) Then
	Return Me.m_RecipeCode
 Else
Throw new NoCurrentRecipeDetailException
 End If
End Get
Set(ByVal Value As Integer)
If Not(Me.IsAffected) Then
If Me.ExpressionParams.ContainsKey("@param_RecipeCode") Then
	Throw new ExpressionFoundException("RecipeCode")
End If
Me.m_RecipeCode = Value
Me.DirtyFields.Item("RecipeCode") = "RecipeCode"
Me.AssignmentParams.Item("@param_RecipeCode") = Value
Else
Throw new NoCurrentRecipeDetailException
End If
End Set
End Property

Public Property ProductCode() As Integer 
Get
 If Not(Me.IsAffected) Then
	Return Me.m_ProductCode
 Else
Throw new NoCurrentRecipeDetailException
 End If
End Get
Set(ByVal Value As Integer)
If Not(Me.IsAffected) Then
If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
	Throw new ExpressionFoundException("ProductCode")
End If
Me.m_ProductCode = Value
Me.DirtyFields.Item("ProductCode") = "ProductCode"
Me.AssignmentParams.Item("@param_ProductCode") = Value
Else
Throw new NoCurrentRecipeDetailException
End If
End Set
End Property

Public Property Quantity() As Double 
Get
 If Not(Me.IsAffected) Then
	Return Me.m_Quantity
 Else
Throw new NoCurrentRecipeDetailException
 End If
End Get
Set(ByVal Value As Double)
If Not(Me.IsAffected) Then
If Me.ExpressionParams.ContainsKey("@param_Quantity") Then
	Throw new ExpressionFoundException("Quantity")
End If
Me.m_Quantity = Value
Me.DirtyFields.Item("Quantity") = "Quantity"
Me.AssignmentParams.Item("@param_Quantity") = Value
Else
Throw new NoCurrentRecipeDetailException
End If
End Set
End Property

Public Property InputOrOutput() As Integer 
Get
 If Not(Me.IsAffected) Then
	Return Me.m_InputOrOutput
 Else
Throw new NoCurrentRecipeDetailException
 End If
End Get
Set(ByVal Value As Integer)
If Not(Me.IsAffected) Then
If Me.ExpressionParams.ContainsKey("@param_InputOrOutput") Then
	Throw new ExpressionFoundException("InputOrOutput")
End If
Me.m_InputOrOutput = Value
Me.DirtyFields.Item("InputOrOutput") = "InputOrOutput"
Me.AssignmentParams.Item("@param_InputOrOutput") = Value
Else
Throw new NoCurrentRecipeDetailException
End If
End Set
End Property

Public Property Remarks() As String 
Get
 If Not(Me.IsAffected) Then
	Return Me.m_Remarks
 Else
Throw new NoCurrentRecipeDetailException
 End If
End Get
Set(ByVal Value As String)
If Not(Me.IsAffected) Then
If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
	Throw new ExpressionFoundException("Remarks")
End If
Me.m_Remarks = Value
Me.DirtyFields.Item("Remarks") = "Remarks"
Me.AssignmentParams.Item("@param_Remarks") = Value
Else
Throw new NoCurrentRecipeDetailException
End If
End Set
End Property
#End Region

#Region "Public Constructors"
''' <summary>
''' Both constructors set Table after the base constructor has run; Table is the name shown in the
''' missing-field message of SetFieldValuesToFieldMembers.
''' </summary>
Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
	MyBase.New(Connection, Transaction)
	Me.Table = "RecipeDetails"
End Sub

Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
	MyBase.New(Condition, Connection, Transaction, IsLockRequired)
	Me.Table = "RecipeDetails"
End Sub

#End Region
''' <summary>
''' Reads the reader's current row by column name. A column holding DBNull is skipped and leaves its
''' member at the previous value. GetOrdinal raises IndexOutOfRangeException for a column name the
''' reader lacks, and that case becomes an ApplicationException naming the field and Table. On any
''' failure the reader is closed before the exception leaves, so the caller cannot read further rows
''' from it.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
	Try
		If Not Reader.IsDbNull(Reader.GetOrdinal("ID")) Then Me.m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
		If Not Reader.IsDbNull(Reader.GetOrdinal("RecipeCode")) Then Me.m_RecipeCode = CType(Reader.GetValue(Reader.GetOrdinal("RecipeCode")), Integer)
		If Not Reader.IsDbNull(Reader.GetOrdinal("ProductCode")) Then Me.m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
		' CType converts other numeric column types, such as decimal, to Double; a value that
		' cannot convert falls into the general catch.
		If Not Reader.IsDbNull(Reader.GetOrdinal("Quantity")) Then Me.m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
		If Not Reader.IsDbNull(Reader.GetOrdinal("InputOrOutput")) Then Me.m_InputOrOutput = CType(Reader.GetValue(Reader.GetOrdinal("InputOrOutput")), Integer)
		If Not Reader.IsDbNull(Reader.GetOrdinal("Remarks")) Then Me.m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
	Catch ex As System.IndexOutOfRangeException
		Reader.Close()
		throw new ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
	Catch ex As System.Exception
		Reader.Close()
		throw ex
	End Try
End Sub
End Class
