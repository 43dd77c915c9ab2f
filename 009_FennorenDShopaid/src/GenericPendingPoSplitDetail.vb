Imports System.Data.SqlClient
Imports System.Timers
''' <summary>
''' Maps one PendingPoSplitDetail row. As in the header, reads and writes throw
''' NoCurrentPendingPoSplitDetailException while IsAffected is True.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericPendingPoSplitDetail : Inherits GenericWrapper

#Region "Field variable(s)"
	''' <summary>
	''' Represents the PONumber field value in the current PendingPoSplitDetail record
	''' </summary>
	Private m_PONumber As System.String
	''' <summary>
	''' Represents the PODate field value in the current PendingPoSplitDetail record
	''' </summary>
	Private m_PODate As System.DateTime
	''' <summary>
	''' Represents the ProductCOde field value in the current PendingPoSplitDetail record
	''' </summary>
	Private m_ProductCOde As System.Int32
	''' <summary>
	''' Represents the Levels field value in the current PendingPoSplitDetail record
	''' </summary>
	Private m_Levels As System.Int32
	''' <summary>
	''' Represents the ratio field value in the current PendingPoSplitDetail record
	''' </summary>
	Private m_ratio As System.Double
	''' <summary>
	''' Represents the POid field value in the current PendingPoSplitDetail record
	''' </summary>
	Private m_POid As System.Int32
	''' <summary>
	''' Represents the Qty field value in the current PendingPoSplitDetail record
	''' </summary>
	Private m_Qty As System.Double
	''' <summary>
	''' Represents the FreeQty field value in the current PendingPoSplitDetail record
	''' </summary>
	Private m_FreeQty As System.Double
#End Region

#Region "Property specifications"
	''' <summary>
	''' Gets or sets the PONumber field in the database table "PendingPoSplitDetail"
	''' </summary>
	Public Property PONumber() As System.String
		Get
			If Not Me.IsAffected Then
				Return Me.m_PONumber
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Get
		Set(ByVal Value As System.String)
			If Not Me.IsAffected Then
				' A set is refused when ExpressionParams already holds this column. The check runs
				' before the member is written, so the old value survives the exception.
				If Me.ExpressionParams.ContainsKey("@param_PONumber") Then
					Throw New ExpressionFoundException("PONumber")
				Else
					Me.m_PONumber = Value
					Me.DirtyFields("PONumber") = "PONumber"
                    ' The parameter name is "@param_" plus the column name. It has to match the
                    ' key tested above, or the expression guard no longer applies.
                    Me.AssignmentParams("@param_PONumber") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the PODate field in the database table "PendingPoSplitDetail"
	''' </summary>
	Public Property PODate() As System.DateTime
		Get
			If Not Me.IsAffected Then
				Return Me.m_PODate
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PODate") Then
					Throw New ExpressionFoundException("PODate")
				Else
					Me.m_PODate = Value
					Me.DirtyFields("PODate") = "PODate"
                    Me.AssignmentParams("@param_PODate") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the ProductCOde field in the database table "PendingPoSplitDetail"
	''' </summary>
	Public Property ProductCOde() As System.Int32
		Get
			If Not Me.IsAffected Then
				Return Me.m_ProductCOde
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Get
		Set(ByVal Value As System.Int32)
			If Not Me.IsAffected Then
				' The spelling "ProductCOde" is used as the reader column, the DirtyFields key and
				' the parameter name, so all three must change together.
				If Me.ExpressionParams.ContainsKey("@param_ProductCOde") Then
					Throw New ExpressionFoundException("ProductCOde")
				Else
					Me.m_ProductCOde = Value
					Me.DirtyFields("ProductCOde") = "ProductCOde"
                    Me.AssignmentParams("@param_ProductCOde") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the Levels field in the database table "PendingPoSplitDetail"
	''' </summary>
	Public Property Levels() As System.Int32
		Get
			If Not Me.IsAffected Then
				Return Me.m_Levels
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Get
		Set(ByVal Value As System.Int32)
			If Not Me.IsAffected Then
				' This class uses "Levels" where the header class uses "levels"; each class keeps
				' its own spelling throughout.
				If Me.ExpressionParams.ContainsKey("@param_Levels") Then
					Throw New ExpressionFoundException("Levels")
				Else
					Me.m_Levels = Value
					Me.DirtyFields("Levels") = "Levels"
                    Me.AssignmentParams("@param_Levels") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the ratio field in the database table "PendingPoSplitDetail"
	''' </summary>
	Public Property ratio() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_ratio
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ratio") Then
					Throw New ExpressionFoundException("ratio")
				Else
					Me.m_ratio = Value
					Me.DirtyFields("ratio") = "ratio"
                    Me.AssignmentParams("@param_ratio") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the POid field in the database table "PendingPoSplitDetail"
	''' </summary>
	Public Property POid() As System.Int32
		Get
			If Not Me.IsAffected Then
				Return Me.m_POid
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Get
		Set(ByVal Value As System.Int32)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_POid") Then
					Throw New ExpressionFoundException("POid")
				Else
					Me.m_POid = Value
					Me.DirtyFields("POid") = "POid"
                    Me.AssignmentParams("@param_POid") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the Qty field in the database table "PendingPoSplitDetail"
	''' </summary>
	Public Property Qty() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_Qty
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Qty") Then
					Throw New ExpressionFoundException("Qty")
				Else
					Me.m_Qty = Value
					Me.DirtyFields("Qty") = "Qty"
                    Me.AssignmentParams("@param_Qty") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the FreeQty field in the database table "PendingPoSplitDetail"
	''' </summary>
	Public Property FreeQty() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_FreeQty
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_FreeQty") Then
					Throw New ExpressionFoundException("FreeQty")
				Else
					' FreeQty is kept apart from Qty, and neither is added to the other here. A
					' line of 10 with 2 free holds Qty 10 and FreeQty 2.
					Me.m_FreeQty = Value
					Me.DirtyFields("FreeQty") = "FreeQty"
                    Me.AssignmentParams("@param_FreeQty") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitDetailException
			End If
		End Set
	End Property
#End Region

	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.new(Connection, Transaction)
		' Table is assigned after MyBase.New returns, so the base constructor runs first.
		Me.Table = "PendingPoSplitDetail"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.new(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "PendingPoSplitDetail"
	End Sub

	''' <summary>
	''' Loads the members directly, so the load itself leaves no dirty fields and no assignment
	''' parameters.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
				' Every name passed to GetOrdinal must be in the result, or it throws. A NULL
				' column is skipped, which on a fresh object leaves Nothing, 0 or
				' DateTime.MinValue.
				If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
					Me.m_PONumber = Reader.GetValue(Reader.GetOrdinal("PONumber"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
					Me.m_PODate = Reader.GetValue(Reader.GetOrdinal("PODate"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCOde")) Then
					Me.m_ProductCOde = Reader.GetValue(Reader.GetOrdinal("ProductCOde"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Levels")) Then
					Me.m_Levels = Reader.GetValue(Reader.GetOrdinal("Levels"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then
					Me.m_ratio = Reader.GetValue(Reader.GetOrdinal("ratio"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("POid")) Then
					' GetValue returns Object, which is converted at run time to the member's
					' type. A value that does not fit, such as 3000000000 for the Int32 POid,
					' raises OverflowException.
					Me.m_POid = Reader.GetValue(Reader.GetOrdinal("POid"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
					Me.m_Qty = Reader.GetValue(Reader.GetOrdinal("Qty"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
					Me.m_FreeQty = Reader.GetValue(Reader.GetOrdinal("FreeQty"))
				End If

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
