' Holds one row of the MSalesCreditDebitInfo table in typed private fields and tracks which of
' them a caller changes. Each getter returns its field while IsAffected is false and otherwise
' throws NoCurrentMSalesCreditDebitInfoException. Each setter makes the same check. It then
' refuses a column whose "@param_" key is already in ExpressionParams. Otherwise it stores the
' value, records the column name in DirtyFields and puts the value under the "@param_" key in
' AssignmentParams. Database rows come in through SetFieldValuesToFieldMembers, which writes the
' fields directly, so loaded values leave DirtyFields and AssignmentParams untouched. The class is
' MustInherit with Protected constructors, so only a derived class can create it.
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericMSalesCreditDebitInfo
	Inherits GenericWrapper
	''' <summary>
	''' These fields back the properties below. A field whose column was NULL or never loaded keeps
	''' its type default: 0 for the Integer fields, Nothing for the String fields and the minimum
	''' Date for the Date fields.
	''' </summary>
	Private m_BillNumber As Integer
	Private m_BillDate As Date
	Private m_BillSeries As String
	Private m_BNumber As String
	Private m_CreditDebitId As Integer
	Private m_TransactionType As String
	Private m_Amount As Double
	Private m_BillTime As Date
	Private m_TransactionValidity As Boolean
	''' <summary>
	''' Byte holds only 0 to 255, so a larger database value fails conversion when
	''' SetFieldValuesToFieldMembers loads it, and the setter accepts nothing outside that range.
	''' </summary>
	Private m_SeriesTransID As Byte
	Private m_ModificationCount As Integer

	Public Property BillNumber As Integer
		Get
			' Reads are blocked while IsAffected is true, so callers must expect
			' NoCurrentMSalesCreditDebitInfoException rather than a stale or default value.
			If IsAffected = False Then
				Return m_BillNumber
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As Integer)
			If IsAffected = False Then
				' A column already bound to an expression cannot also take a plain value, so the
				' setter throws ExpressionFoundException before any assignment, leaving the field
				' and both collections unchanged.
				If ExpressionParams.ContainsKey("@param_BillNumber") = True Then
					Throw New ExpressionFoundException("BillNumber")
				Else
					m_BillNumber = value
					' These two entries are what record a caller's change. Assigning m_BillNumber
					' alone, as the loader does, would leave no trace in DirtyFields or
					' AssignmentParams.
					DirtyFields.Item("BillNumber") = "BillNumber"
					' The key is the column name prefixed with "@param_", the same form that
					' ExpressionParams is checked for above, so the two must stay spelled alike.
					AssignmentParams.Item("@param_BillNumber") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property BillDate As Date
		Get
			If IsAffected = False Then
				Return m_BillDate
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BillDate") = True Then
					Throw New ExpressionFoundException("BillDate")
				Else
					m_BillDate = value
					DirtyFields.Item("BillDate") = "BillDate"
					AssignmentParams.Item("@param_BillDate") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property BillSeries As String
		Get
			If IsAffected = False Then
				Return m_BillSeries
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BillSeries") = True Then
					Throw New ExpressionFoundException("BillSeries")
				Else
					m_BillSeries = value
					DirtyFields.Item("BillSeries") = "BillSeries"
					AssignmentParams.Item("@param_BillSeries") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property BNumber As String
		Get
			If IsAffected = False Then
				Return m_BNumber
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BNumber") = True Then
					Throw New ExpressionFoundException("BNumber")
				Else
					m_BNumber = value
					DirtyFields.Item("BNumber") = "BNumber"
					AssignmentParams.Item("@param_BNumber") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property CreditDebitId As Integer
		Get
			If IsAffected = False Then
				Return m_CreditDebitId
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CreditDebitId") = True Then
					Throw New ExpressionFoundException("CreditDebitId")
				Else
					m_CreditDebitId = value
					DirtyFields.Item("CreditDebitId") = "CreditDebitId"
					AssignmentParams.Item("@param_CreditDebitId") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property TransactionType As String
		Get
			If IsAffected = False Then
				Return m_TransactionType
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransactionType") = True Then
					Throw New ExpressionFoundException("TransactionType")
				Else
					m_TransactionType = value
					DirtyFields.Item("TransactionType") = "TransactionType"
					AssignmentParams.Item("@param_TransactionType") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property Amount As Double
		Get
			If IsAffected = False Then
				Return m_Amount
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Amount") = True Then
					Throw New ExpressionFoundException("Amount")
				Else
					m_Amount = value
					DirtyFields.Item("Amount") = "Amount"
					AssignmentParams.Item("@param_Amount") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property BillTime As Date
		Get
			If IsAffected = False Then
				Return m_BillTime
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BillTime") = True Then
					Throw New ExpressionFoundException("BillTime")
				Else
					m_BillTime = value
					DirtyFields.Item("BillTime") = "BillTime"
					AssignmentParams.Item("@param_BillTime") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property TransactionValidity As Boolean
		Get
			If IsAffected = False Then
				Return m_TransactionValidity
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") = True Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					m_TransactionValidity = value
					DirtyFields.Item("TransactionValidity") = "TransactionValidity"
					AssignmentParams.Item("@param_TransactionValidity") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property SeriesTransID As Byte
		Get
			If IsAffected = False Then
				Return m_SeriesTransID
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As Byte)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SeriesTransID") = True Then
					Throw New ExpressionFoundException("SeriesTransID")
				Else
					m_SeriesTransID = value
					DirtyFields.Item("SeriesTransID") = "SeriesTransID"
					AssignmentParams.Item("@param_SeriesTransID") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property ModificationCount As Integer
		Get
			If IsAffected = False Then
				Return m_ModificationCount
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Get
		Set(value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModificationCount") = True Then
					Throw New ExpressionFoundException("ModificationCount")
				Else
					m_ModificationCount = value
					DirtyFields.Item("ModificationCount") = "ModificationCount"
					AssignmentParams.Item("@param_ModificationCount") = value
				End If
			Else
				Throw (New NoCurrentMSalesCreditDebitInfoException)
			End If

		End Set
	End Property
	''' <summary>
	''' MyBase.New runs first, so Table is not yet "MSalesCreditDebitInfo" while the base
	''' constructor executes. It is set only once that constructor returns.
	''' </summary>
	Protected Sub New (Connection As IDbConnection, Optional Transaction as IDbTransaction = Nothing)
		MyBase.New(Connection,Transaction)
		Table = "MSalesCreditDebitInfo"
	End Sub

	''' <summary>
	''' Passes the condition, transaction and lock flag unchanged to GenericWrapper; when they are
	''' omitted, the transaction is Nothing and the lock flag is False. This class adds only the
	''' table name.
	''' </summary>
	Protected Sub New (Condition As String,Connection As IDbConnection, Optional Transaction as IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False )
		MyBase.New(Condition,Connection,Transaction,IsLockRequired)
		Table = "MSalesCreditDebitInfo"
	End Sub
	''' <summary>
	''' Copies the reader's current row into the backing fields by column name, so column order in
	''' the query does not matter but every listed column must be present. A DBNull column is
	''' skipped, and its field keeps its previous value. For example, after one load where
	''' BillSeries is "A" and a second where it is NULL, m_BillSeries still holds "A". Overridable
	''' lets a derived class read more columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As System.Data.IDataReader)
		Try
			' GetOrdinal fails for a missing column name. When it does, earlier fields are already
			' filled and later ones are not.
			If Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) = False Then
				m_BillNumber = Reader.GetValue(Reader.GetOrdinal("BillNumber"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("BillDate")) = False Then
				m_BillDate = Reader.GetValue(Reader.GetOrdinal("BillDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("BillSeries")) = False Then
				m_BillSeries = Reader.GetValue(Reader.GetOrdinal("BillSeries"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("BNumber")) = False Then
				m_BNumber = Reader.GetValue(Reader.GetOrdinal("BNumber"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) = False Then
				m_CreditDebitId = Reader.GetValue(Reader.GetOrdinal("CreditDebitId"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("TransactionType")) = False Then
				m_TransactionType = Reader.GetValue(Reader.GetOrdinal("TransactionType"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("Amount")) = False Then
				m_Amount = Reader.GetValue(Reader.GetOrdinal("Amount"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("BillTime")) = False Then
				m_BillTime = Reader.GetValue(Reader.GetOrdinal("BillTime"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then
				m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then
				' GetValue returns Object and is converted on assignment, so a stored 300 raises
				' an overflow here and the remaining column is not read.
				m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) = False Then
				m_ModificationCount = Reader.GetValue(Reader.GetOrdinal("ModificationCount"))
			End If
		Catch Ex As Exception
			Throw Ex
		End Try
	End Sub
End Class
