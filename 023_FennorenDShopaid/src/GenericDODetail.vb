' Holds one row of the DODetail table as typed fields and records changes for the GenericWrapper
' base to use. Each public property reads or writes one private field. Every getter and setter
' throws NoCurrentDoDetailException while IsAffected returns True. A successful set also records
' the column name in DirtyFields and the value in AssignmentParams under "@param_<Name>".
' SetFieldValuesToFieldMembers fills the fields from a data reader without marking anything dirty,
' and SetProperties and GetProperties move values in bulk through a Hashtable keyed by property
' name with spaces removed.
Option Explicit On 
Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports Fennoren
''' <summary>
''' The class is MustInherit and both constructors are Protected, so instances come only from
''' derived types, which pass a connection and an optional transaction through to GenericWrapper.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericDODetail
    Inherits GenericWrapper

#Region " Field Member variables "

	''' <summary>
	''' Backing fields, one per DODetail column of the same name. Each keeps its type's default
	''' (Nothing, 0 or the default DateTime) until a setter or SetFieldValuesToFieldMembers writes
	''' it.
	''' </summary>
	Private m_DODate As DateTime 
	Private m_DOTime As DateTime 
	Private m_DoNo As Int32 
	Private m_TransNo As String 
	Private m_DoSeries As String 
	Private m_ProductCode As Int32 
	Private m_OrgPoQty As Double 
	Private m_DoQty As Double 
	Private m_id As Int32 
	Private m_DoGroupid As Int32 
	Private m_UserName As String 
	Private m_Transactionvalidity As Int32 
	Private m_PendingDoQty As Double 

#End Region

#Region " Field Properites "

	''' <summary>
	''' Every property below follows this pattern. The getter throws while IsAffected is True. The
	''' setter throws on the same condition, and also throws ExpressionFoundException when
	''' ExpressionParams already has a key for this column, so such a column cannot also take a
	''' literal value here. Otherwise the setter stores the value, marks the column dirty and
	''' replaces any value assigned earlier to the same parameter.
	''' </summary>
	Public Property DODate() As DateTime 
		Get 
			If Not Me.IsAffected() Then 
				Return m_DODate 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As DateTime) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_DODate") = True Then Throw New ExpressionFoundException("DODate") 
				m_DODate = Value
  				DirtyFields("DODate") = "DODate" 
				' The parameter name is "@param_" plus the exact column name, matching the key
				' checked in ExpressionParams two lines up.
				AssignmentParams.Item("@param_DODate") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property DOTime() As DateTime 
		Get 
			If Not Me.IsAffected() Then 
				Return m_DOTime 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As DateTime) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_DOTime") = True Then Throw New ExpressionFoundException("DOTime") 
				m_DOTime = Value
  				DirtyFields("DOTime") = "DOTime" 
				AssignmentParams.Item("@param_DOTime") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property DoNo() As Int32 
		Get 
			If Not Me.IsAffected() Then 
				Return m_DoNo 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As Int32) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_DoNo") = True Then Throw New ExpressionFoundException("DoNo") 
				m_DoNo = Value
  				DirtyFields("DoNo") = "DoNo" 
				AssignmentParams.Item("@param_DoNo") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property TransNo() As String 
		Get 
			If Not Me.IsAffected() Then 
				Return m_TransNo 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As String) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_TransNo") = True Then Throw New ExpressionFoundException("TransNo") 
				m_TransNo = Value
  				DirtyFields("TransNo") = "TransNo" 
				AssignmentParams.Item("@param_TransNo") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property DoSeries() As String 
		Get 
			If Not Me.IsAffected() Then 
				Return m_DoSeries 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As String) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_DoSeries") = True Then Throw New ExpressionFoundException("DoSeries") 
				m_DoSeries = Value
  				DirtyFields("DoSeries") = "DoSeries" 
				AssignmentParams.Item("@param_DoSeries") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property ProductCode() As Int32 
		Get 
			If Not Me.IsAffected() Then 
				Return m_ProductCode 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As Int32) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_ProductCode") = True Then Throw New ExpressionFoundException("ProductCode") 
				m_ProductCode = Value
  				DirtyFields("ProductCode") = "ProductCode" 
				AssignmentParams.Item("@param_ProductCode") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property OrgPoQty() As Double 
		Get 
			If Not Me.IsAffected() Then 
				Return m_OrgPoQty 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As Double) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_OrgPoQty") = True Then Throw New ExpressionFoundException("OrgPoQty") 
				m_OrgPoQty = Value
  				DirtyFields("OrgPoQty") = "OrgPoQty" 
				AssignmentParams.Item("@param_OrgPoQty") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property DoQty() As Double 
		Get 
			If Not Me.IsAffected() Then 
				Return m_DoQty 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As Double) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_DoQty") = True Then Throw New ExpressionFoundException("DoQty") 
				m_DoQty = Value
  				DirtyFields("DoQty") = "DoQty" 
				AssignmentParams.Item("@param_DoQty") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property id() As Int32 
		Get 
			If Not Me.IsAffected() Then 
				Return m_id 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As Int32) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_id") = True Then Throw New ExpressionFoundException("id") 
				m_id = Value
  				DirtyFields("id") = "id" 
				AssignmentParams.Item("@param_id") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property DoGroupid() As Int32 
		Get 
			If Not Me.IsAffected() Then 
				Return m_DoGroupid 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As Int32) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_DoGroupid") = True Then Throw New ExpressionFoundException("DoGroupid") 
				m_DoGroupid = Value
  				DirtyFields("DoGroupid") = "DoGroupid" 
				AssignmentParams.Item("@param_DoGroupid") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property UserName() As String 
		Get 
			If Not Me.IsAffected() Then 
				Return m_UserName 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As String) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_UserName") = True Then Throw New ExpressionFoundException("UserName") 
				m_UserName = Value
  				DirtyFields("UserName") = "UserName" 
				AssignmentParams.Item("@param_UserName") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	Public Property Transactionvalidity() As Int32 
		Get 
			If Not Me.IsAffected() Then 
				Return m_Transactionvalidity 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As Int32) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_Transactionvalidity") = True Then Throw New ExpressionFoundException("Transactionvalidity") 
				m_Transactionvalidity = Value
  				DirtyFields("Transactionvalidity") = "Transactionvalidity" 
				AssignmentParams.Item("@param_Transactionvalidity") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


	''' <summary>
	''' PendingDoQty is stored as given; nothing here derives it from OrgPoQty or DoQty.
	''' </summary>
	Public Property PendingDoQty() As Double 
		Get 
			If Not Me.IsAffected() Then 
				Return m_PendingDoQty 
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Get 
		Set (ByVal Value As Double) 
			If Not Me.IsAffected Then 
				If ExpressionParams.ContainsKey("@param_PendingDoQty") = True Then Throw New ExpressionFoundException("PendingDoQty") 
				m_PendingDoQty = Value
  				DirtyFields("PendingDoQty") = "PendingDoQty" 
				AssignmentParams.Item("@param_PendingDoQty") = Value
			Else 
				Throw New NoCurrentDoDetailException 
			End If 
		End Set 
	End Property 


#End Region

#Region " Constructors "

	''' <summary>
	''' Table is assigned only after the base constructor returns, so anything the base constructor
	''' does runs before the table name is set.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "DODetail"
	End Sub

	''' <summary>
	''' Condition and IsLockRequired are passed unchanged to the base constructor; this class does
	''' not read them itself.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "DODetail"
	End Sub

#End Region

#Region " Methods "

	'II: protected methods
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' Writes straight to the fields and bypasses the setters, so loading a row checks neither
		' IsAffected nor ExpressionParams and adds nothing to DirtyFields or AssignmentParams.
		' GetOrdinal is called for every one of the thirteen columns, so the reader must expose
		' each name or an exception is raised, leaving the fields read before that column already
		' overwritten.
		Try 
			' A NULL column is skipped, so the field keeps whatever value it held before this call
			' rather than being reset.
			If Not Reader.IsDBNull(Reader.GetOrdinal("DODate")) Then 
				' CDate needs a date value or a string that converts to one. Any other value
				' raises an InvalidCastException.
				m_DODate = CDate(Reader.GetValue(Reader.GetOrdinal("DODate"))) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("DOTime")) Then 
				m_DOTime = CDate(Reader.GetValue(Reader.GetOrdinal("DOTime"))) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("DoNo")) Then 
				m_DoNo = CType(Reader.GetValue(Reader.GetOrdinal("DoNo")), Integer) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then 
				m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("DoSeries")) Then 
				m_DoSeries = CType(Reader.GetValue(Reader.GetOrdinal("DoSeries")), String) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then 
				m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrgPoQty")) Then 
				' CType converts any numeric column type to Double, so a decimal column value of
				' 12.50 arrives as 12.5.
				m_OrgPoQty = CType(Reader.GetValue(Reader.GetOrdinal("OrgPoQty")), Double) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("DoQty")) Then 
				m_DoQty = CType(Reader.GetValue(Reader.GetOrdinal("DoQty")), Double) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("id")) Then 
				m_id = CType(Reader.GetValue(Reader.GetOrdinal("id")), Integer) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("DoGroupid")) Then 
				m_DoGroupid = CType(Reader.GetValue(Reader.GetOrdinal("DoGroupid")), Integer) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then 
				m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then 
				m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer) 
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("PendingDoQty")) Then 
				m_PendingDoQty = CType(Reader.GetValue(Reader.GetOrdinal("PendingDoQty")), Double) 
			End If 
		Catch ex As Exception 
			Throw ex 
		End Try 
	End Sub 

#End Region

#Region " GetProperties and SetProperties "
	Public Sub SetProperties(ByVal PropertyTable As Hashtable) 
		Dim KeyDetail As String 
		Try 
			' Each key's value is stored as the Hashtable gives it, with no conversion to the
			' column's type.
			For Each KeyDetail In PropertyTable.Keys()
                DirtyFields(Replace(KeyDetail.ToString(), " ", "")) = "" & Replace(KeyDetail.ToString(), " ", "") & ""
                ' Spaces are removed from both the parameter name and the DirtyFields key. For
                ' example, the key "Do Qty" yields "@param_DoQty" and the DirtyFields entry "DoQty".
                AssignmentParams("@param_" + Replace(KeyDetail.ToString(), " ", "")) = PropertyTable.Item(KeyDetail)
                    Next
		Catch ex As Exception 
			Throw ex 
		End Try 
	End Sub 

	''' <summary>
	''' The caller supplies the keys to read, and this method fills in each value in place. For
	''' example, a table holding the key "Do Qty" comes back with that key mapped to the current
	''' DoQty value.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable) 
		Dim KeyDetail As String 
		Dim ObjectType As Type 
		Dim PropertyDetail As PropertyInfo 
		Dim WorkTable As New Hashtable()
		Try 
			ObjectType = Me.GetType 
			For Each KeyDetail In PropertyTable.Keys()
				' The keys are copied first because assigning to PropertyTable while enumerating
				' its own Keys would make the enumerator throw.
				WorkTable.Add(KeyDetail, PropertyTable.Item(KeyDetail))
			Next
			For Each KeyDetail In WorkTable.Keys()
				' The lookup is by public property name with spaces removed, and Type.GetProperty
				' matches case-sensitively, so "doqty" is not found while "Do Qty" resolves to
				' DoQty.
				PropertyDetail = ObjectType.GetProperty(Replace(KeyDetail, " ", "" ))
				If Not PropertyDetail Is Nothing Then 
					' The value comes through the property getter, so a NoCurrentDoDetailException
					' raised there reaches the caller wrapped by reflection rather than directly.
					PropertyTable.Item(KeyDetail) = PropertyDetail.GetValue(Me, Nothing)
				Else 
					' An unknown key stops the loop, and entries handled before it have already
					' been overwritten. Hashtable order is unspecified, so which entries those are
					' can vary.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(KeyDetail, " ", "") & " in type DODetail", Replace(KeyDetail, " ", ""), "DODetail") 
				End If 
			Next
		Catch ex As Exception 
			Throw ex 
		End Try 
	End Sub 

#End Region

End Class
