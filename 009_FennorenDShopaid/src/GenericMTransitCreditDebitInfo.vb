' Represents one row of the MTransitCreditDebitInfo table through fifteen typed fields, each
' exposed by a property that guards both reading and writing. A getter returns its field only
' while IsAffected is false and otherwise throws NoCurrentMTransitCreditDebitInfoException. A
' setter makes the same check and throws ExpressionFoundException if the column's "@param_" key is
' already in ExpressionParams. Otherwise it stores the value and records it in DirtyFields and
' AssignmentParams. SetFieldValuesToFieldMembers fills the fields straight from a data reader
' without touching those collections, so loaded values are not reported as changes.
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericMTransitCreditDebitInfo
	Inherits GenericWrapper
	''' <summary>
	''' Backing fields start at their type defaults (0, False, Nothing, or the minimum Date). They
	''' keep those defaults until a setter or the loader assigns a value, so an unloaded object
	''' reports 0 for ID rather than failing.
	''' </summary>
	Private m_ID As Integer
	Private m_GrnNumber As Integer
	Private m_GrnDate As Date
	Private m_CreditDebitId As Integer
	Private m_Amount As Double
	Private m_TransDateTime As Date
	Private m_InvStatus As String
	Private m_ModifiedDate As Date
	Private m_ModifiedBy As String
	''' <summary>
	''' ModifyCount is stored exactly as given. Nothing in this class changes it when other fields
	''' are set.
	''' </summary>
	Private m_ModifyCount As Integer
	''' <summary>
	''' TempSaveTag and SeriesTransID are Byte and hold only 0 to 255, while DcSaveTag is Boolean. A
	''' column value that cannot convert to these types fails in the loader.
	''' </summary>
	Private m_TempSaveTag As Byte
	Private m_DcSaveTag As Boolean
	Private m_InvoiceSeries As String
	Private m_SeriesTransID As Byte
	Private m_TransNo As String

	''' <summary>
	''' ID has the same setter as every other property, so it can be assigned and marked dirty like
	''' any other column.
	''' </summary>
	Public Property ID As Integer
		Get
			' Every getter here throws instead of returning a value while IsAffected is true,
			' including fields that were loaded before it became true.
			If IsAffected = False Then
				Return m_ID
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As Integer)
			If IsAffected = False Then
				' The expression check comes before any assignment, so a rejected set leaves m_ID,
				' DirtyFields and AssignmentParams exactly as they were.
				If ExpressionParams.ContainsKey("@param_ID") = True Then
					Throw New ExpressionFoundException("ID")
				Else
					m_ID = value
					' DirtyFields gets the column name as both key and value, while
					' AssignmentParams gets the new value under the "@param_" key. A new property
					' must use the same column name here, in AssignmentParams and in the
					' ExpressionParams check.
					DirtyFields.Item("ID") = "ID"
					AssignmentParams.Item("@param_ID") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property GrnNumber As Integer
		Get
			If IsAffected = False Then
				Return m_GrnNumber
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_GrnNumber") = True Then
					Throw New ExpressionFoundException("GrnNumber")
				Else
					m_GrnNumber = value
					DirtyFields.Item("GrnNumber") = "GrnNumber"
					AssignmentParams.Item("@param_GrnNumber") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property GrnDate As Date
		Get
			If IsAffected = False Then
				Return m_GrnDate
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_GrnDate") = True Then
					Throw New ExpressionFoundException("GrnDate")
				Else
					m_GrnDate = value
					DirtyFields.Item("GrnDate") = "GrnDate"
					AssignmentParams.Item("@param_GrnDate") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property CreditDebitId As Integer
		Get
			If IsAffected = False Then
				Return m_CreditDebitId
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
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
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property Amount As Double
		Get
			If IsAffected = False Then
				Return m_Amount
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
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
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property TransDateTime As Date
		Get
			If IsAffected = False Then
				Return m_TransDateTime
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransDateTime") = True Then
					Throw New ExpressionFoundException("TransDateTime")
				Else
					m_TransDateTime = value
					DirtyFields.Item("TransDateTime") = "TransDateTime"
					AssignmentParams.Item("@param_TransDateTime") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property InvStatus As String
		Get
			If IsAffected = False Then
				Return m_InvStatus
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_InvStatus") = True Then
					Throw New ExpressionFoundException("InvStatus")
				Else
					m_InvStatus = value
					DirtyFields.Item("InvStatus") = "InvStatus"
					AssignmentParams.Item("@param_InvStatus") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property ModifiedDate As Date
		Get
			If IsAffected = False Then
				Return m_ModifiedDate
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") = True Then
					Throw New ExpressionFoundException("ModifiedDate")
				Else
					m_ModifiedDate = value
					DirtyFields.Item("ModifiedDate") = "ModifiedDate"
					AssignmentParams.Item("@param_ModifiedDate") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property ModifiedBy As String
		Get
			If IsAffected = False Then
				Return m_ModifiedBy
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifiedBy") = True Then
					Throw New ExpressionFoundException("ModifiedBy")
				Else
					m_ModifiedBy = value
					DirtyFields.Item("ModifiedBy") = "ModifiedBy"
					AssignmentParams.Item("@param_ModifiedBy") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property ModifyCount As Integer
		Get
			If IsAffected = False Then
				Return m_ModifyCount
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifyCount") = True Then
					Throw New ExpressionFoundException("ModifyCount")
				Else
					m_ModifyCount = value
					DirtyFields.Item("ModifyCount") = "ModifyCount"
					AssignmentParams.Item("@param_ModifyCount") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	''' <summary>
	''' The setter takes a Byte, so an out-of-range Integer is converted or rejected by the caller
	''' before this code runs; 0 to 255 is all that can be stored.
	''' </summary>
	Public Property TempSaveTag As Byte
		Get
			If IsAffected = False Then
				Return m_TempSaveTag
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As Byte)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TempSaveTag") = True Then
					Throw New ExpressionFoundException("TempSaveTag")
				Else
					m_TempSaveTag = value
					DirtyFields.Item("TempSaveTag") = "TempSaveTag"
					AssignmentParams.Item("@param_TempSaveTag") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property DcSaveTag As Boolean
		Get
			If IsAffected = False Then
				Return m_DcSaveTag
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DcSaveTag") = True Then
					Throw New ExpressionFoundException("DcSaveTag")
				Else
					m_DcSaveTag = value
					DirtyFields.Item("DcSaveTag") = "DcSaveTag"
					AssignmentParams.Item("@param_DcSaveTag") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property InvoiceSeries As String
		Get
			If IsAffected = False Then
				Return m_InvoiceSeries
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_InvoiceSeries") = True Then
					Throw New ExpressionFoundException("InvoiceSeries")
				Else
					m_InvoiceSeries = value
					DirtyFields.Item("InvoiceSeries") = "InvoiceSeries"
					AssignmentParams.Item("@param_InvoiceSeries") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property SeriesTransID As Byte
		Get
			If IsAffected = False Then
				Return m_SeriesTransID
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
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
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property

	Public Property TransNo As String
		Get
			If IsAffected = False Then
				Return m_TransNo
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Get
		Set(value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransNo") = True Then
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = value
					DirtyFields.Item("TransNo") = "TransNo"
					AssignmentParams.Item("@param_TransNo") = value
				End If
			Else
				Throw (New NoCurrentMTransitCreditDebitInfoException)
			End If

		End Set
	End Property
	''' <summary>
	''' Table is set after MyBase.New returns, so it is still unset while the base constructor runs.
	''' Both constructors assign the same name, so a derived object targets MTransitCreditDebitInfo
	''' whichever one it calls.
	''' </summary>
	Protected Sub New (Connection As IDbConnection, Optional Transaction as IDbTransaction = Nothing)
		MyBase.New(Connection,Transaction)
		Table = "MTransitCreditDebitInfo"
	End Sub

	''' <summary>
	''' Condition, transaction and lock flag go straight to GenericWrapper. When omitted, the
	''' transaction is Nothing and the lock flag is False.
	''' </summary>
	Protected Sub New (Condition As String,Connection As IDbConnection, Optional Transaction as IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False )
		MyBase.New(Condition,Connection,Transaction,IsLockRequired)
		Table = "MTransitCreditDebitInfo"
	End Sub
	''' <summary>
	''' Loads the reader's current row into the fields by column name, so column order is irrelevant
	''' but all fifteen names must exist in the result. It neither advances nor closes the reader,
	''' so the caller must position it on a row first. A NULL column leaves its field untouched: if
	''' InvStatus is NULL, m_InvStatus keeps what it held before the call, which is Nothing on a
	''' fresh object.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As System.Data.IDataReader)
		Try
			' Each column is looked up twice by name, once for the null test and once for the
			' value. A missing name makes GetOrdinal throw at that point, leaving earlier fields
			' filled and later ones unchanged.
			If Reader.IsDBNull(Reader.GetOrdinal("ID")) = False Then
				m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) = False Then
				m_GrnNumber = Reader.GetValue(Reader.GetOrdinal("GrnNumber"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) = False Then
				m_GrnDate = Reader.GetValue(Reader.GetOrdinal("GrnDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) = False Then
				m_CreditDebitId = Reader.GetValue(Reader.GetOrdinal("CreditDebitId"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("Amount")) = False Then
				m_Amount = Reader.GetValue(Reader.GetOrdinal("Amount"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("TransDateTime")) = False Then
				m_TransDateTime = Reader.GetValue(Reader.GetOrdinal("TransDateTime"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("InvStatus")) = False Then
				m_InvStatus = Reader.GetValue(Reader.GetOrdinal("InvStatus"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then
				m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) = False Then
				m_ModifiedBy = Reader.GetValue(Reader.GetOrdinal("ModifiedBy"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifyCount")) = False Then
				m_ModifyCount = Reader.GetValue(Reader.GetOrdinal("ModifyCount"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) = False Then
				' GetValue returns Object and the assignment converts it to Byte, so a stored 256
				' overflows here and TempSaveTag and every later column stay as they were.
				m_TempSaveTag = Reader.GetValue(Reader.GetOrdinal("TempSaveTag"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) = False Then
				' The stored value is converted to Boolean on assignment. A value that cannot be
				' converted throws and stops the load at this column.
				m_DcSaveTag = Reader.GetValue(Reader.GetOrdinal("DcSaveTag"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) = False Then
				m_InvoiceSeries = Reader.GetValue(Reader.GetOrdinal("InvoiceSeries"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then
				m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then
				m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
			End If
		Catch Ex As Exception
			Throw Ex
		End Try
	End Sub
End Class
