' Maps one row of the ProcessedCustomerOrderInfo table onto typed members for the GenericWrapper
' base. SetFieldValuesToFieldMembers loads non-null columns from a data reader straight into the
' backing fields. Each property setter updates its field, records the column in DirtyFields and
' stores the value in AssignmentParams under an "@param_" key. Every accessor throws
' NoCurrentProcessedCustomerOrderInfoException while IsAffected is True, and a setter throws
' ExpressionFoundException when ExpressionParams already holds that column's key.
Option Strict On
<System.Serializable()> _
Public MustInherit Class GenericProcessedCustomerOrderInfo
	Inherits GenericWrapper

#Region " Field Members "
	'This represents the entity "ProcessedCustomerOrderInfo".

	Private m_OrderNo As String
	''' <summary>
	''' Each field starts at its type default and changes only through its setter or a non-null
	''' column read; a null column is skipped, not cleared.
	''' </summary>
	Private m_OrderDate As Date
	Private m_ProductCode As Integer
	Private m_BatchCode As Integer
	''' <summary>
	''' Quanity is spelled this way in the field, the property, the DirtyFields key, the parameter
	''' key and the column name. All five must stay identical for loading and change tracking to
	''' line up.
	''' </summary>
	Private m_Quanity As Double
	Private m_AdjustmentMode As String
	Private m_ReferenceNumber As String
	Private m_ReferenceDate As Date
	Private m_UserName As String
	Private m_TransactionValidity As Integer

#End Region

#Region " Field Properties "
	''' <summary>
	''' Getter and setter share the IsAffected guard. The setter checks ExpressionParams first, so a
	''' rejected assignment changes neither the field nor either collection.
	''' </summary>
	Public Property OrderNo() As String
		Get
			If Not Me.IsAffected Then
				Return m_OrderNo
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If

		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_OrderNo") Then
					Throw New ExpressionFoundException("OrderNo")
				Else
					m_OrderNo = Value
					' These are keyed writes rather than Add calls, so setting OrderNo twice
					' reuses the same "OrderNo" and "@param_OrderNo" keys.
					Me.DirtyFields.Item("OrderNo") = "OrderNo"
					Me.AssignmentParams.Item("@param_OrderNo") = Value
				End If
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If
		End Set
	End Property
	Public Property OrderDate() As Date
		Get
			If Not Me.IsAffected Then
				Return m_OrderDate
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If

		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_OrderDate") Then
					Throw New ExpressionFoundException("OrderDate")
				Else
					m_OrderDate = Value
					Me.DirtyFields.Item("OrderDate") = "OrderDate"
					Me.AssignmentParams.Item("@param_OrderDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If
		End Set
	End Property
	Public Property ProductCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_ProductCode
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If

		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ProductCode") Then
					Throw New ExpressionFoundException("ProductCode")
				Else
					m_ProductCode = Value
					Me.DirtyFields.Item("ProductCode") = "ProductCode"
					Me.AssignmentParams.Item("@param_ProductCode") = Value
				End If
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If
		End Set
	End Property
	Public Property BatchCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_BatchCode
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If

		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchCode") Then
					Throw New ExpressionFoundException("BatchCode")
				Else
					m_BatchCode = Value
					Me.DirtyFields.Item("BatchCode") = "BatchCode"
					Me.AssignmentParams.Item("@param_BatchCode") = Value
				End If
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If
		End Set
	End Property
	''' <summary>
	''' Quantities are Double, so a fractional value such as 2.5 is stored as given; on load, CDbl
	''' converts whatever numeric type the reader returns.
	''' </summary>
	Public Property Quanity() As Double
		Get
			If Not Me.IsAffected Then
				Return m_Quanity
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If

		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Quanity") Then
					Throw New ExpressionFoundException("Quanity")
				Else
					m_Quanity = Value
					Me.DirtyFields.Item("Quanity") = "Quanity"
					Me.AssignmentParams.Item("@param_Quanity") = Value
				End If
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If
		End Set
	End Property
	Public Property AdjustmentMode() As String
		Get
			If Not Me.IsAffected Then
				Return m_AdjustmentMode
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If

		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then
					Throw New ExpressionFoundException("AdjustmentMode")
				Else
					m_AdjustmentMode = Value
					Me.DirtyFields.Item("AdjustmentMode") = "AdjustmentMode"
					Me.AssignmentParams.Item("@param_AdjustmentMode") = Value
				End If
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If
		End Set
	End Property
	Public Property ReferenceNumber() As String
		Get
			If Not Me.IsAffected Then
				Return m_ReferenceNumber
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If

		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
					Throw New ExpressionFoundException("ReferenceNumber")
				Else
					m_ReferenceNumber = Value
					Me.DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
					Me.AssignmentParams.Item("@param_ReferenceNumber") = Value
				End If
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If
		End Set
	End Property
	Public Property ReferenceDate() As Date
		Get
			If Not Me.IsAffected Then
				Return m_ReferenceDate
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If

		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
					Throw New ExpressionFoundException("ReferenceDate")
				Else
					m_ReferenceDate = Value
					Me.DirtyFields.Item("ReferenceDate") = "ReferenceDate"
					Me.AssignmentParams.Item("@param_ReferenceDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If
		End Set
	End Property
	Public Property UserName() As String
		Get
			If Not Me.IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If

		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_UserName") Then
					Throw New ExpressionFoundException("UserName")
				Else
					m_UserName = Value
					Me.DirtyFields.Item("UserName") = "UserName"
					Me.AssignmentParams.Item("@param_UserName") = Value
				End If
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer, not a Boolean, so any value is stored and passed on unchanged.
	''' </summary>
	Public Property TransactionValidity() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If

		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					m_TransactionValidity = Value
					Me.DirtyFields.Item("TransactionValidity") = "TransactionValidity"
					Me.AssignmentParams.Item("@param_TransactionValidity") = Value
				End If
			Else
				Throw New NoCurrentProcessedCustomerOrderInfoException
			End If
		End Set
	End Property
#End Region

#Region " Constructor "
	''' <summary>
	''' Table is assigned after MyBase.New returns, so code in the base constructor runs before
	''' Table holds "ProcessedCustomerOrderInfo".
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		'The below variable has to be assigned accordingly
		Table = "ProcessedCustomerOrderInfo"
	End Sub

	''' <summary>
	''' Condition and IsLockRequired are only forwarded to the base constructor; this class does
	''' nothing else with them.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, _
	Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		'The below variable has to be assigned accordingly
		Table = "ProcessedCustomerOrderInfo"
	End Sub
#End Region

#Region " Methods "


	''' <summary>
	''' Copies the reader's current row into the fields by column name without going through the
	''' setters, so the loaded values are not marked dirty. The reader must be on a row and expose
	''' every listed column, and Overridable lets a derived class replace the mapping.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
#If Debug Then
		MsgBox("Reading from dataReader to fields in project" & "Shopaid" & " class" & " ProcessedCustomerOrderInfo")
#End If
		Try

			' A null OrderNo leaves m_OrderNo unchanged, so on a fresh object it stays Nothing.
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNo")) Then
				m_OrderNo = CStr(Reader.GetValue(Reader.GetOrdinal("OrderNo")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
				m_OrderDate = CDate(Reader.GetValue(Reader.GetOrdinal("OrderDate")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				' CInt rounds half to even and overflows outside the Integer range. A stored 7.5
				' loads as 8, 8.5 also loads as 8, and 3000000000 throws OverflowException, which
				' the general Catch handles.
				m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
				m_BatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("BatchCode")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("Quanity")) Then
				m_Quanity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quanity")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) Then
				m_AdjustmentMode = CStr(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
				m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
				m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
				m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
				m_TransactionValidity = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
			End If
		Catch ex As IndexOutOfRangeException
			' The reader is closed before the exception propagates, so the caller cannot continue
			' with it after a failed load.
			Reader.Close()
			' An unknown column makes GetOrdinal throw IndexOutOfRangeException, which is reported
			' as an ApplicationException naming table ProcessedCustomerOrderInfo.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex As Exception
			' Cast and overflow errors from the conversions above take this path and are thrown
			' again after the reader is closed.
			Reader.Close()
			Throw ex
		End Try
	End Sub
#End Region

End Class
