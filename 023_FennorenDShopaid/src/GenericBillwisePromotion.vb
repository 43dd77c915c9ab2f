' Maps one row of the BillwisePromotion table onto typed private fields and exposes each column as
' a guarded property on top of GenericWrapper. Every getter and setter first checks the inherited
' IsAffected flag and throws NoCurrentBillwisePromotionException when it is set. A setter also
' refuses a column that already has an entry in ExpressionParams. Otherwise it stores the value,
' records the column in DirtyFields and records the value in AssignmentParams under "@param_" plus
' the column name. Constructors pass the connection details to the base class and then fix Table.
' SetFieldValuesToFieldMembers fills the fields from an open IDataReader, skipping database nulls.
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data
''' <summary>
''' Serializable lets the runtime serialize instances together with their private m_ fields; the
''' inherited state is included only if GenericWrapper is also serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class  GenericBillwisePromotion
		Inherits Fennoren.GenericWrapper
#region "Member Variables"
		''' <summary>
		''' Each m_ field backs the property of the same name and is written either by that
		''' property's setter or by SetFieldValuesToFieldMembers; until one of them runs, it holds
		''' its type's default (0, Nothing, False or the default Date).
		''' </summary>
		Private m_SchemeCode As Integer
		Private m_SchemeType As String
		Private m_CategoryorMfr As String
		Private m_Value As Double
		Private m_ProductCode As String
		Private m_Quantity As Integer
		''' <summary>
		''' The percentage is kept as text while ValueOff is a Double, so nothing here checks that
		''' it is numeric or in range.
		''' </summary>
		Private m_PercentageOff As String
		Private m_ValueOff As Double
		Private m_SchemeValidity As Integer
		Private m_FromDate As Date
		Private m_ToDate As Date
		Private m_SchemeMessage As String
		Private m_BundleProducts As String
		Private m_CreatedUser As String
		Private m_CreatedDate As Date
		Private m_ModifiedDate As Date
		Private m_ModifiedUser As String
		Private m_ImportedDate As Date
		Private m_IsImported As Boolean
		Private m_Filename As String
		Private m_isactive As Boolean
#End Region		
'*************************************************************************************
'* CLASS PROPERTIES
'************************************************************************************* 
#Region "Class Properties"
		''' <summary>
		''' Every property below follows this pattern, so a new column needs a field, a property
		''' with the same three bookkeeping writes, and a read step in SetFieldValuesToFieldMembers.
		''' </summary>
		Public Property SchemeCode() As Integer
			Get
				' Reads are allowed only while IsAffected is False; when it is True the getter
				' throws instead of returning the possibly stale field.
				If Not IsAffected Then
					Return m_SchemeCode
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Integer)
				If Not IsAffected Then
					' A column with an entry in ExpressionParams cannot also take a plain value,
					' so the setter throws ExpressionFoundException and leaves the field,
					' DirtyFields and AssignmentParams unchanged.
					If ExpressionParams.ContainsKey("@param_SchemeCode") Then
						Throw New Fennoren.ExpressionFoundException("SchemeCode")
					Else
						m_SchemeCode = Value
						' Key and value are both the column name, so assigning the property twice
						' overwrites one entry instead of adding a duplicate.
						DirtyFields("SchemeCode") = "SchemeCode"
						' The parameter name must match the "@param_" plus column-name key checked
						' above; with a different spelling the expression check and the assignment
						' would refer to different keys.
						AssignmentParams("@param_SchemeCode") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property SchemeType() As String
			Get
				If Not IsAffected Then
					Return m_SchemeType
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As String)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_SchemeType") Then
						Throw New Fennoren.ExpressionFoundException("SchemeType")
					Else
						m_SchemeType = Value
						DirtyFields("SchemeType") = "SchemeType"
						AssignmentParams("@param_SchemeType") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property CategoryorMfr() As String
			Get
				If Not IsAffected Then
					Return m_CategoryorMfr
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As String)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_CategoryorMfr") Then
						Throw New Fennoren.ExpressionFoundException("CategoryorMfr")
					Else
						m_CategoryorMfr = Value
						DirtyFields("CategoryorMfr") = "CategoryorMfr"
						AssignmentParams("@param_CategoryorMfr") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		''' <summary>
		''' Inside this setter the parameter named Value hides the property, so each use of Value
		''' there refers to the incoming argument, not the property.
		''' </summary>
		Public Property Value() As Double
			Get
				If Not IsAffected Then
					Return m_Value
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Double)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_Value") Then
						Throw New Fennoren.ExpressionFoundException("Value")
					Else
						' Because the parameter hides the property, this line stores the argument
						' and does not call the setter again.
						m_Value = Value
						DirtyFields("Value") = "Value"
						AssignmentParams("@param_Value") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property ProductCode() As String
			Get
				If Not IsAffected Then
					Return m_ProductCode
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As String)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_ProductCode") Then
						Throw New Fennoren.ExpressionFoundException("ProductCode")
					Else
						m_ProductCode = Value
						DirtyFields("ProductCode") = "ProductCode"
						AssignmentParams("@param_ProductCode") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		''' <summary>
		''' Quantity is an Integer, so a fractional amount cannot be stored;
		''' SetFieldValuesToFieldMembers rounds such a database value with CInt.
		''' </summary>
		Public Property Quantity() As Integer
			Get
				If Not IsAffected Then
					Return m_Quantity
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Integer)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_Quantity") Then
						Throw New Fennoren.ExpressionFoundException("Quantity")
					Else
						m_Quantity = Value
						DirtyFields("Quantity") = "Quantity"
						AssignmentParams("@param_Quantity") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property PercentageOff() As String
			Get
				If Not IsAffected Then
					Return m_PercentageOff
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As String)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_PercentageOff") Then
						Throw New Fennoren.ExpressionFoundException("PercentageOff")
					Else
						m_PercentageOff = Value
						DirtyFields("PercentageOff") = "PercentageOff"
						AssignmentParams("@param_PercentageOff") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property ValueOff() As Double
			Get
				If Not IsAffected Then
					Return m_ValueOff
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Double)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_ValueOff") Then
						Throw New Fennoren.ExpressionFoundException("ValueOff")
					Else
						m_ValueOff = Value
						DirtyFields("ValueOff") = "ValueOff"
						AssignmentParams("@param_ValueOff") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property SchemeValidity() As Integer
			Get
				If Not IsAffected Then
					Return m_SchemeValidity
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Integer)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_SchemeValidity") Then
						Throw New Fennoren.ExpressionFoundException("SchemeValidity")
					Else
						m_SchemeValidity = Value
						DirtyFields("SchemeValidity") = "SchemeValidity"
						AssignmentParams("@param_SchemeValidity") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		''' <summary>
		''' FromDate and ToDate are stored independently; neither setter compares them, so an order
		''' such as ToDate before FromDate is not rejected here.
		''' </summary>
		Public Property FromDate() As Date
			Get
				If Not IsAffected Then
					Return m_FromDate
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Date)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_FromDate") Then
						Throw New Fennoren.ExpressionFoundException("FromDate")
					Else
						m_FromDate = Value
						DirtyFields("FromDate") = "FromDate"
						AssignmentParams("@param_FromDate") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property ToDate() As Date
			Get
				If Not IsAffected Then
					Return m_ToDate
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Date)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_ToDate") Then
						Throw New Fennoren.ExpressionFoundException("ToDate")
					Else
						m_ToDate = Value
						DirtyFields("ToDate") = "ToDate"
						AssignmentParams("@param_ToDate") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property SchemeMessage() As String
			Get
				If Not IsAffected Then
					Return m_SchemeMessage
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As String)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_SchemeMessage") Then
						Throw New Fennoren.ExpressionFoundException("SchemeMessage")
					Else
						m_SchemeMessage = Value
						DirtyFields("SchemeMessage") = "SchemeMessage"
						AssignmentParams("@param_SchemeMessage") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property BundleProducts() As String
			Get
				If Not IsAffected Then
					Return m_BundleProducts
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As String)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_BundleProducts") Then
						Throw New Fennoren.ExpressionFoundException("BundleProducts")
					Else
						m_BundleProducts = Value
						DirtyFields("BundleProducts") = "BundleProducts"
						AssignmentParams("@param_BundleProducts") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property CreatedUser() As String
			Get
				If Not IsAffected Then
					Return m_CreatedUser
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As String)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_CreatedUser") Then
						Throw New Fennoren.ExpressionFoundException("CreatedUser")
					Else
						m_CreatedUser = Value
						DirtyFields("CreatedUser") = "CreatedUser"
						AssignmentParams("@param_CreatedUser") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property CreatedDate() As Date
			Get
				If Not IsAffected Then
					Return m_CreatedDate
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Date)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_CreatedDate") Then
						Throw New Fennoren.ExpressionFoundException("CreatedDate")
					Else
						m_CreatedDate = Value
						DirtyFields("CreatedDate") = "CreatedDate"
						AssignmentParams("@param_CreatedDate") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property ModifiedDate() As Date
			Get
				If Not IsAffected Then
					Return m_ModifiedDate
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Date)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
						Throw New Fennoren.ExpressionFoundException("ModifiedDate")
					Else
						m_ModifiedDate = Value
						DirtyFields("ModifiedDate") = "ModifiedDate"
						AssignmentParams("@param_ModifiedDate") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property ModifiedUser() As String
			Get
				If Not IsAffected Then
					Return m_ModifiedUser
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As String)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_ModifiedUser") Then
						Throw New Fennoren.ExpressionFoundException("ModifiedUser")
					Else
						m_ModifiedUser = Value
						DirtyFields("ModifiedUser") = "ModifiedUser"
						AssignmentParams("@param_ModifiedUser") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property ImportedDate() As Date
			Get
				If Not IsAffected Then
					Return m_ImportedDate
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Date)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_ImportedDate") Then
						Throw New Fennoren.ExpressionFoundException("ImportedDate")
					Else
						m_ImportedDate = Value
						DirtyFields("ImportedDate") = "ImportedDate"
						AssignmentParams("@param_ImportedDate") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property IsImported() As Boolean
			Get
				If Not IsAffected Then
					Return m_IsImported
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Boolean)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_IsImported") Then
						Throw New Fennoren.ExpressionFoundException("IsImported")
					Else
						m_IsImported = Value
						DirtyFields("IsImported") = "IsImported"
						AssignmentParams("@param_IsImported") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		Public Property Filename() As String
			Get
				If Not IsAffected Then
					Return m_Filename
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As String)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_Filename") Then
						Throw New Fennoren.ExpressionFoundException("Filename")
					Else
						m_Filename = Value
						DirtyFields("Filename") = "Filename"
						AssignmentParams("@param_Filename") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
		''' <summary>
		''' The lowercase name is used unchanged as the key in DirtyFields, AssignmentParams and
		''' ExpressionParams and as the reader column name, so these strings must stay in step with
		''' the property name.
		''' </summary>
		Public Property isactive() As Boolean
			Get
				If Not IsAffected Then
					Return m_isactive
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Get
			Set(ByVal Value As Boolean)
				If Not IsAffected Then
					If ExpressionParams.ContainsKey("@param_isactive") Then
						Throw New Fennoren.ExpressionFoundException("isactive")
					Else
						m_isactive = Value
						DirtyFields("isactive") = "isactive"
						AssignmentParams("@param_isactive") = Value
					End If
				Else
					Throw New NoCurrentBillwisePromotionException
				End If
			End Set
		End Property
#End Region
'*************************************************************************************
'* CONSTRUCTORS
'*************************************************************************************
#Region "Constructors"
		''' <summary>
		''' Table is assigned after the base constructor returns, so code inside the base
		''' constructor runs before Table holds "BillwisePromotion".
		''' </summary>
		Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
			MyBase.New(Connection, Transaction)
			Table = "BillwisePromotion"
		End Sub
		''' <summary>
		''' Condition and IsLockRequired are passed to the base constructor unchanged; as in the
		''' other constructor, Table is set only afterwards.
		''' </summary>
		Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
			MyBase.new(Condition, Connection, Transaction, IsLockRequired)
			Table = "BillwisePromotion"
		End Sub
#End Region
'*************************************************************************************
'* PROTECTED METHODS
'************************************************************************************* 
#Region "Protected Methods"
		''' <summary>
		''' Shadows hides any GenericWrapper member of the same name, so a call made through a
		''' GenericWrapper reference reaches the base version, not this one.
		''' </summary>
		Protected Overridable Shadows Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
			Try
				' Each column is located by name with GetOrdinal, so column order in the query
				' does not matter, but every listed column must be present.
				If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeCode")) Then _
					m_SchemeCode = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeCode")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeType")) Then _
					m_SchemeType = CStr(Reader.GetValue(Reader.GetOrdinal("SchemeType")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryorMfr")) Then _
					m_CategoryorMfr = CStr(Reader.GetValue(Reader.GetOrdinal("CategoryorMfr")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("Value")) Then _
					m_Value = CDbl(Reader.GetValue(Reader.GetOrdinal("Value")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then _
					m_ProductCode = CStr(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then _
					m_Quantity = CInt(Reader.GetValue(Reader.GetOrdinal("Quantity")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("PercentageOff")) Then _
					m_PercentageOff = CStr(Reader.GetValue(Reader.GetOrdinal("PercentageOff")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("ValueOff")) Then _
					m_ValueOff = CDbl(Reader.GetValue(Reader.GetOrdinal("ValueOff")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeValidity")) Then _
					m_SchemeValidity = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeValidity")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("FromDate")) Then _
					m_FromDate = CDate(Reader.GetValue(Reader.GetOrdinal("FromDate")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("ToDate")) Then _
					m_ToDate = CDate(Reader.GetValue(Reader.GetOrdinal("ToDate")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeMessage")) Then _
					m_SchemeMessage = CStr(Reader.GetValue(Reader.GetOrdinal("SchemeMessage")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("BundleProducts")) Then _
					m_BundleProducts = CStr(Reader.GetValue(Reader.GetOrdinal("BundleProducts")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then _
					m_CreatedUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedUser")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then _
					m_CreatedDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreatedDate")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then _
					m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then _
					m_ModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("ImportedDate")) Then _
					m_ImportedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ImportedDate")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then _
					m_IsImported = CBool(Reader.GetValue(Reader.GetOrdinal("IsImported")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("Filename")) Then _
					m_Filename = CStr(Reader.GetValue(Reader.GetOrdinal("Filename")))
				If Not Reader.IsDBNull(Reader.GetOrdinal("isactive")) Then _
					m_isactive = CBool(Reader.GetValue(Reader.GetOrdinal("isactive")))
			Catch e As System.IndexOutOfRangeException
				' The reader is closed before rethrowing, so a caller that catches the error does
				' not have to close it.
				Reader.Close()
				Throw New System.ApplicationException("The Field " & e.Message & " does not exist in table " & Table)
			Catch e As System.Exception
				' Any other failure, such as a conversion error in CInt, CDbl or CDate, also
				' closes the reader before the exception leaves this method.
				Reader.Close()
				Throw e
			End Try
		End Sub
#End Region
	End Class 
