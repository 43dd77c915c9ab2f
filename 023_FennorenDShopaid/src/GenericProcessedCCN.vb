' Maps one row of the ProcessedCCN table onto typed members for the GenericWrapper persistence
' base. Rows come in through SetFieldValuesToFieldMembers, which copies each non-null column from
' a data reader into its backing field. Property setters work the other way: each updates its
' field, records the column in DirtyFields, and stores the value in AssignmentParams under an
' "@param_" key for the base class. Every accessor first checks IsAffected and refuses to read or
' write while it is True, and a setter also refuses when ExpressionParams already holds that
' column's key. The shared DeleteAll overloads remove rows directly through a command the caller
' supplies.
Option Strict On
<System.Serializable()> _
Public MustInherit Class GenericProcessedCCN
	Inherits GenericWrapper

#Region " Field Members "
	'This represents the entity "ProcessedCCN".

	Private m_CCNDate As Date
	''' <summary>
	''' Kept as its own Date, apart from m_CCNDate. Like every backing field here it holds its type
	''' default (Nothing, 0 or the minimum Date) until a non-null column or a setter replaces it,
	''' because a null column is skipped rather than written.
	''' </summary>
	Private m_CCNTime As Date
	Private m_CCNSeries As String
	Private m_CCNNumber As Long
	Private m_TransNo As String
	Private m_UserName As String
	Private m_ValidityDate As Date
	Private m_CCNAmount As Double
	Private m_BilledBillSeries As String
	Private m_BilledBillDate As Date
	Private m_BilledBillNumber As Long
	Private m_BilledBnumber As String
	Private m_Billedby As String
	Private m_ReturnAmount As Double
	Private m_CustomerCode As Integer
	Private m_IsCCNRefund As Integer
	Private m_StoreCode As Integer
	Private m_RegionCode As Integer
	Private m_SentStatus As Integer

#End Region

#Region " Field Properties "
	''' <summary>
	''' Every property below follows one pattern. The getter returns the backing field, and the
	''' setter stores the value and registers which column changed and to what, so the base class
	''' can act on it.
	''' </summary>
	Public Property CCNDate() As Date
		Get
			' Reads are guarded as well as writes, so while IsAffected is True a caller gets
			' NoCurrentProcessedCCNException rather than whatever the field last held.
			If Not Me.IsAffected Then
				Return m_CCNDate
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				' A column already bound to an expression parameter cannot also take a literal
				' value. The check runs before any state changes, so a rejected set leaves the
				' field, DirtyFields and AssignmentParams as they were.
				If ExpressionParams.ContainsKey("@param_CCNDate") Then
					Throw New ExpressionFoundException("CCNDate")
				Else
					m_CCNDate = Value
					' Both collections are written through their keyed Item indexer rather than
					' Add, so a second set of CCNDate reuses the "CCNDate" and "@param_CCNDate"
					' keys instead of adding new ones.
					Me.DirtyFields.Item("CCNDate") = "CCNDate"
					' This key must match the "@param_CCNDate" key tested above; renaming one
					' without the other would let a literal value and an expression exist for the
					' same column.
					Me.AssignmentParams.Item("@param_CCNDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property CCNTime() As Date
		Get
			If Not Me.IsAffected Then
				Return m_CCNTime
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CCNTime") Then
					Throw New ExpressionFoundException("CCNTime")
				Else
					m_CCNTime = Value
					Me.DirtyFields.Item("CCNTime") = "CCNTime"
					Me.AssignmentParams.Item("@param_CCNTime") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property CCNSeries() As String
		Get
			If Not Me.IsAffected Then
				Return m_CCNSeries
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CCNSeries") Then
					Throw New ExpressionFoundException("CCNSeries")
				Else
					m_CCNSeries = Value
					Me.DirtyFields.Item("CCNSeries") = "CCNSeries"
					Me.AssignmentParams.Item("@param_CCNSeries") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as a Long, wider than the Integer codes further down, and loaded with CLng, so a
	''' fractional column value is rounded on load.
	''' </summary>
	Public Property CCNNumber() As Long
		Get
			If Not Me.IsAffected Then
				Return m_CCNNumber
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Long)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CCNNumber") Then
					Throw New ExpressionFoundException("CCNNumber")
				Else
					m_CCNNumber = Value
					Me.DirtyFields.Item("CCNNumber") = "CCNNumber"
					Me.AssignmentParams.Item("@param_CCNNumber") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property TransNo() As String
		Get
			If Not Me.IsAffected Then
				Return m_TransNo
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = Value
					Me.DirtyFields.Item("TransNo") = "TransNo"
					Me.AssignmentParams.Item("@param_TransNo") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property UserName() As String
		Get
			If Not Me.IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentProcessedCCNException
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
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property ValidityDate() As Date
		Get
			If Not Me.IsAffected Then
				Return m_ValidityDate
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ValidityDate") Then
					Throw New ExpressionFoundException("ValidityDate")
				Else
					m_ValidityDate = Value
					Me.DirtyFields.Item("ValidityDate") = "ValidityDate"
					Me.AssignmentParams.Item("@param_ValidityDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property CCNAmount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_CCNAmount
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CCNAmount") Then
					Throw New ExpressionFoundException("CCNAmount")
				Else
					m_CCNAmount = Value
					Me.DirtyFields.Item("CCNAmount") = "CCNAmount"
					Me.AssignmentParams.Item("@param_CCNAmount") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property BilledBillSeries() As String
		Get
			If Not Me.IsAffected Then
				Return m_BilledBillSeries
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_BilledBillSeries") Then
					Throw New ExpressionFoundException("BilledBillSeries")
				Else
					m_BilledBillSeries = Value
					Me.DirtyFields.Item("BilledBillSeries") = "BilledBillSeries"
					Me.AssignmentParams.Item("@param_BilledBillSeries") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property BilledBillDate() As Date
		Get
			If Not Me.IsAffected Then
				Return m_BilledBillDate
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_BilledBillDate") Then
					Throw New ExpressionFoundException("BilledBillDate")
				Else
					m_BilledBillDate = Value
					Me.DirtyFields.Item("BilledBillDate") = "BilledBillDate"
					Me.AssignmentParams.Item("@param_BilledBillDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property BilledBillNumber() As Long
		Get
			If Not Me.IsAffected Then
				Return m_BilledBillNumber
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Long)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_BilledBillNumber") Then
					Throw New ExpressionFoundException("BilledBillNumber")
				Else
					m_BilledBillNumber = Value
					Me.DirtyFields.Item("BilledBillNumber") = "BilledBillNumber"
					Me.AssignmentParams.Item("@param_BilledBillNumber") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property BilledBnumber() As String
		Get
			If Not Me.IsAffected Then
				Return m_BilledBnumber
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_BilledBnumber") Then
					Throw New ExpressionFoundException("BilledBnumber")
				Else
					m_BilledBnumber = Value
					Me.DirtyFields.Item("BilledBnumber") = "BilledBnumber"
					Me.AssignmentParams.Item("@param_BilledBnumber") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property Billedby() As String
		Get
			If Not Me.IsAffected Then
				Return m_Billedby
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Billedby") Then
					Throw New ExpressionFoundException("Billedby")
				Else
					m_Billedby = Value
					Me.DirtyFields.Item("Billedby") = "Billedby"
					Me.AssignmentParams.Item("@param_Billedby") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property ReturnAmount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_ReturnAmount
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReturnAmount") Then
					Throw New ExpressionFoundException("ReturnAmount")
				Else
					m_ReturnAmount = Value
					Me.DirtyFields.Item("ReturnAmount") = "ReturnAmount"
					Me.AssignmentParams.Item("@param_ReturnAmount") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property CustomerCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then
					Throw New ExpressionFoundException("CustomerCode")
				Else
					m_CustomerCode = Value
					Me.DirtyFields.Item("CustomerCode") = "CustomerCode"
					Me.AssignmentParams.Item("@param_CustomerCode") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer, not a Boolean, so any value is accepted and passed on unchanged; nothing here
	''' limits it to particular values.
	''' </summary>
	Public Property IsCCNRefund() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_IsCCNRefund
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsCCNRefund") Then
					Throw New ExpressionFoundException("IsCCNRefund")
				Else
					m_IsCCNRefund = Value
					Me.DirtyFields.Item("IsCCNRefund") = "IsCCNRefund"
					Me.AssignmentParams.Item("@param_IsCCNRefund") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property StoreCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_StoreCode
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_StoreCode") Then
					Throw New ExpressionFoundException("StoreCode")
				Else
					m_StoreCode = Value
					Me.DirtyFields.Item("StoreCode") = "StoreCode"
					Me.AssignmentParams.Item("@param_StoreCode") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property RegionCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_RegionCode
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_RegionCode") Then
					Throw New ExpressionFoundException("RegionCode")
				Else
					m_RegionCode = Value
					Me.DirtyFields.Item("RegionCode") = "RegionCode"
					Me.AssignmentParams.Item("@param_RegionCode") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
	Public Property SentStatus() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_SentStatus
			Else
				Throw New NoCurrentProcessedCCNException
			End If

		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_SentStatus") Then
					Throw New ExpressionFoundException("SentStatus")
				Else
					m_SentStatus = Value
					Me.DirtyFields.Item("SentStatus") = "SentStatus"
					Me.AssignmentParams.Item("@param_SentStatus") = Value
				End If
			Else
				Throw New NoCurrentProcessedCCNException
			End If
		End Set
	End Property
#End Region

#Region " Constructor "
	''' <summary>
	''' Binds the object to a connection and an optional transaction without a condition. Table is
	''' assigned only after MyBase.New returns, so any work the base constructor does runs before
	''' Table holds "ProcessedCCN".
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		'The below variable has to be assigned accordingly
		Table = "ProcessedCCN"
	End Sub

	''' <summary>
	''' Condition and IsLockRequired are only forwarded to the base constructor, and Table is set
	''' afterwards, as in the other constructor.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, _
	Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		'The below variable has to be assigned accordingly
		Table = "ProcessedCCN"
	End Sub
#End Region

#Region " Methods "


	''' <summary>
	''' Copies the reader's current row into the backing fields by column name, bypassing the
	''' setters so nothing is marked dirty or added to AssignmentParams. Reader must already be
	''' positioned on a row and expose every listed column. On any failure the reader is closed
	''' before the exception leaves, and Overridable lets a derived class replace the mapping.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
#If Debug Then
		' Compiled only when the Debug constant is defined, and then shows a modal box for every
		' row read.
		MsgBox("Reading from dataReader to fields in project" & "Shopaid" & " class" & " ProcessedCCN")
#End If
		Try

			' A null column is skipped, not cleared. On a reused object, a row with a null CCNDate
			' therefore keeps the previous row's date.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CCNDate")) Then
				m_CCNDate = CDate(Reader.GetValue(Reader.GetOrdinal("CCNDate")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("CCNTime")) Then
				m_CCNTime = CDate(Reader.GetValue(Reader.GetOrdinal("CCNTime")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("CCNSeries")) Then
				m_CCNSeries = CStr(Reader.GetValue(Reader.GetOrdinal("CCNSeries")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("CCNNumber")) Then
				' CLng rounds half to even, so a stored 41.5 loads as 42 and 42.5 also loads as
				' 42.
				m_CCNNumber = CLng(Reader.GetValue(Reader.GetOrdinal("CCNNumber")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
				m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ValidityDate")) Then
				m_ValidityDate = CDate(Reader.GetValue(Reader.GetOrdinal("ValidityDate")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("CCNAmount")) Then
				m_CCNAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("CCNAmount")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("BilledBillSeries")) Then
				m_BilledBillSeries = CStr(Reader.GetValue(Reader.GetOrdinal("BilledBillSeries")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("BilledBillDate")) Then
				m_BilledBillDate = CDate(Reader.GetValue(Reader.GetOrdinal("BilledBillDate")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("BilledBillNumber")) Then
				m_BilledBillNumber = CLng(Reader.GetValue(Reader.GetOrdinal("BilledBillNumber")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("BilledBnumber")) Then
				m_BilledBnumber = CStr(Reader.GetValue(Reader.GetOrdinal("BilledBnumber")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("Billedby")) Then
				m_Billedby = CStr(Reader.GetValue(Reader.GetOrdinal("Billedby")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAmount")) Then
				m_ReturnAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ReturnAmount")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
				' CInt throws OverflowException for a value outside the Integer range, such as
				' 3000000000. That lands in the general Catch below, which closes the reader.
				m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("IsCCNRefund")) Then
				m_IsCCNRefund = CInt(Reader.GetValue(Reader.GetOrdinal("IsCCNRefund")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then
				m_StoreCode = CInt(Reader.GetValue(Reader.GetOrdinal("StoreCode")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("RegionCode")) Then
				m_RegionCode = CInt(Reader.GetValue(Reader.GetOrdinal("RegionCode")))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("SentStatus")) Then
				m_SentStatus = CInt(Reader.GetValue(Reader.GetOrdinal("SentStatus")))
			End If
		Catch ex As IndexOutOfRangeException
			' The reader is closed here even though the caller opened it, so the caller cannot
			' keep reading after this method throws.
			Reader.Close()
			' GetOrdinal raises IndexOutOfRangeException for an unknown column name. Its message
			' is embedded in an ApplicationException that names the table.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex As Exception
			' Any other failure, such as a cast or overflow from the conversions above, also
			' closes the reader and is then thrown again.
			Reader.Close()
			Throw ex
		End Try
	End Sub
#End Region

#Region " Static Methods "
	''' <summary>
	''' Deletes every row of ProcessedCCN on the given connection and transaction and returns the
	''' affected-row count. Shared and Shadows mean it is called on the class and hides any
	''' same-named base member. Cmd is reconfigured in place and keeps this SQL afterwards.
	''' </summary>
	Public Shared Shadows Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, _
	Optional ByVal Trans As IDbTransaction = Nothing) As Integer
		Dim SQL As String

#If Debug Then
		MsgBox("Deleting all " & "Project = Shopaid" & "class = ProcessedCCN")
#End If
		Try

			SQL = "DELETE FROM ProcessedCCN"

			With Cmd

				.Connection = Con

				.CommandText = SQL

				.Transaction = Trans

				Return .ExecuteNonQuery

			End With

		Catch ex As Exception
			' Nothing is closed here, so the caller still owns Cmd and Con whether the delete
			' succeeds or fails.
			Throw ex
		Finally
		End Try
	End Function

	''' <summary>
	''' Works like the unconditional overload but limits the delete with Condition, which is
	''' concatenated verbatim after WHERE.
	''' </summary>
	Public Shared Shadows Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, _
	Optional ByVal Trans As IDbTransaction = Nothing) As Integer
		Dim SQL As String

#If Debug Then
		MsgBox("Deleting all " & "Project = Shopaid" & "class = ProcessedCCN")
#End If
		Try

			' For Condition = "StoreCode = 3 AND SentStatus = 0" the statement becomes "DELETE
			' FROM ProcessedCCN WHERE StoreCode = 3 AND SentStatus = 0".
			SQL = "DELETE FROM ProcessedCCN WHERE " & Condition

			With Cmd

				.Connection = Con

				.CommandText = SQL

				.Transaction = Trans

				' Returns the number of rows removed, which is 0 when Condition matches nothing.
				Return .ExecuteNonQuery

			End With

		Catch ex As Exception
			Throw ex
		Finally
		End Try
	End Function

#End Region
End Class
