' Maps one row of the ProcessedPOSplitDetail table onto typed fields and records edits for a later
' write. Each getter returns its private field unless IsAffected is True, in which case it throws
' NoCurrentProcessedPOSplitDetailException. Each setter applies the same guard and refuses a
' column that already has an entry under its "@param_" key in ExpressionParams. Otherwise it
' stores the value, flags the column in DirtyFields and places the value in AssignmentParams.
' SetFieldValuesToFieldMembers fills the fields straight from a data reader, bypassing the
' setters, and both constructors bind the instance to the table name.
Option Strict On
Option Explicit On

Imports Fennoren

<Serializable()> Public MustInherit Class GenericProcessedPOSplitDetail
	Inherits GenericWrapper

	Private m_PoNumber As String
	Public Property PoNumber() As String
		Get
			If Not IsAffected Then
				Return m_PoNumber
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				' A column already bound to an expression cannot also take a plain value. The
				' check runs before any state changes, so a refused assignment leaves the field,
				' DirtyFields and AssignmentParams as they were.
				If ExpressionParams.ContainsKey("@param_PoNumber") Then
					Throw New ExpressionFoundException("PoNumber")
				Else
					m_PoNumber = Value
					' DirtyFields uses the column name as both key and value, so setting the same
					' column twice writes the same entry again.
					DirtyFields.Item("PoNumber") = "PoNumber"
					AssignmentParams("@param_PoNumber") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Set
	End Property

	Private m_POdate As Date
	Public Property POdate() As Date
		Get
			If Not IsAffected Then
				Return m_POdate
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_POdate") Then
					Throw New ExpressionFoundException("POdate")
				Else
					m_POdate = Value
					DirtyFields.Item("POdate") = "POdate"
					AssignmentParams("@param_POdate") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Set
	End Property

	Private m_Productcode As Integer
	Public Property Productcode() As Integer
		Get
			If Not IsAffected Then
				Return m_Productcode
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Productcode") Then
					Throw New ExpressionFoundException("Productcode")
				Else
					m_Productcode = Value
					DirtyFields.Item("Productcode") = "Productcode"
					AssignmentParams("@param_Productcode") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Set
	End Property

	Private m_ratio As Double
	Public Property ratio() As Double
		Get
			If Not IsAffected Then
				Return m_ratio
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ratio") Then
					Throw New ExpressionFoundException("ratio")
				Else
					m_ratio = Value
					DirtyFields.Item("ratio") = "ratio"
					AssignmentParams("@param_ratio") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Set
	End Property

	Private m_POid As Integer
	Public Property POid() As Integer
		Get
			If Not IsAffected Then
				Return m_POid
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_POid") Then
					Throw New ExpressionFoundException("POid")
				Else
					m_POid = Value
					DirtyFields.Item("POid") = "POid"
					AssignmentParams("@param_POid") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Set
	End Property

	Private m_Qty As Double
	Public Property Qty() As Double
		Get
			If Not IsAffected Then
				Return m_Qty
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Qty") Then
					Throw New ExpressionFoundException("Qty")
				Else
					' For example, Qty = 2.5 leaves m_Qty at 2.5, DirtyFields("Qty") at "Qty" and
					' AssignmentParams("@param_Qty") at 2.5.
					m_Qty = Value
					DirtyFields.Item("Qty") = "Qty"
					AssignmentParams("@param_Qty") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Set
	End Property

	Private m_levels As Integer
	Public Property levels() As Integer
		Get
			If Not IsAffected Then
				Return m_levels
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_levels") Then
					Throw New ExpressionFoundException("levels")
				Else
					m_levels = Value
					DirtyFields.Item("levels") = "levels"
					AssignmentParams("@param_levels") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' FreeQty is held as String, unlike Qty. The reader therefore converts that column with CType
	''' to String, and the parameter value is text.
	''' </summary>
	Private m_FreeQty As String
	Public Property FreeQty() As String
		Get
			If Not IsAffected Then
				Return m_FreeQty
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeQty") Then
					Throw New ExpressionFoundException("FreeQty")
				Else
					m_FreeQty = Value
					DirtyFields.Item("FreeQty") = "FreeQty"
					AssignmentParams("@param_FreeQty") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Table is assigned only after the base constructor returns, so anything that constructor runs
	''' happens before Table holds this value.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "ProcessedPOSplitDetail"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "ProcessedPOSplitDetail"
	End Sub

	''' <summary>
	''' Copies each named column of the reader's current row into its field without going through
	''' the setters, so no column is marked dirty or queued in AssignmentParams. A DBNull column is
	''' skipped, and its field keeps its previous value, which is the type's default on a fresh
	''' instance. The reader is closed only when an exception occurs; on success it stays open for
	''' the caller.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
		If Not Reader.IsDBNull(Reader.GetOrdinal("PoNumber")) Then m_PoNumber = CType(Reader.GetValue(Reader.GetOrdinal("PoNumber")), String)
		If Not Reader.IsDBNull(Reader.GetOrdinal("POdate")) Then m_POdate = CType(Reader.GetValue(Reader.GetOrdinal("POdate")), Date)
		If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
		If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")), Double)
		If Not Reader.IsDBNull(Reader.GetOrdinal("POid")) Then m_POid = CType(Reader.GetValue(Reader.GetOrdinal("POid")), Integer)
		If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), Double)
		If Not Reader.IsDBNull(Reader.GetOrdinal("levels")) Then m_levels = CType(Reader.GetValue(Reader.GetOrdinal("levels")), Integer)
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), String)
	Catch ex As System.IndexOutOfRangeException
		' When the reader cannot find a column name, GetOrdinal throws IndexOutOfRangeException.
		' The reader is closed, and that exception becomes an ApplicationException that names the
		' table.
		Reader.Close()
		Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
	Catch ex As Exception
		' Any other failure, such as a value that CType cannot convert to the field's type, also
		' closes the reader before it is thrown again.
		Reader.Close()
		Throw ex
	End Try
	End Sub

End Class
