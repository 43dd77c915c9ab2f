' Maps one row of the MCustomerAckHeader table onto typed fields and exposes each column as a
' property that also records pending changes. A reader positioned on a row is passed to
' SetFieldValuesToFieldMembers, which copies each of the thirty known columns that is not null
' into its backing field; the properties then read those fields. Each setter stores the new value,
' marks the column in DirtyFields and puts the value into AssignmentParams under an '@param_' key,
' and all three collections belong to the GenericWrapper base. Getters and setters both refuse to
' work while IsAffected is True. A setter also refuses when ExpressionParams already holds that
' column's key.
Option Strict On
Imports System.Data
Imports System.Data.SqlClient

Imports System.Resources
Imports Fennoren.DataObjects
Imports Fennoren.Constants

''' <summary>
''' Only derived classes can be created, because the class is MustInherit and both constructors are
''' Protected.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMCustomerAckHeader
Inherits GenericWrapper

#Region "Constructors"

	''' <summary>
	''' Binds the wrapper to a connection and an optional transaction, with no selection condition.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' This is assigned after MyBase.New because a Visual Basic constructor must call the base
		' constructor as its first statement. The base constructor therefore runs before Table is
		' set here.
		MyBase.Table = "MCustomerAckHeader"
	End Sub

	''' <summary>
	''' Forwards the condition string, the connection, the optional transaction and the lock flag
	''' (False unless given) to GenericWrapper unchanged. It then fixes the table name in the same
	''' way as the other constructor.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "MCustomerAckHeader"
	End Sub

#End Region

#Region "Private Methods"

	' The following procedure automatically sets the field members with the values from the database.
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' Expects Reader to be positioned on a row already. Each column is found by name through
		' GetOrdinal, so a result set that lacks any one of these columns makes GetOrdinal throw.
		' The fields read before that point keep their new values and the rest stay unchanged.
		Try
			' A null column skips the assignment, so the field keeps what it held before. On a
			' fresh object that is its type default (0, Nothing or DateTime.MinValue); if the same
			' instance is filled twice, it is the earlier row's value.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
				' CInt converts whatever type the provider returns. A fractional value rounds to
				' the nearest integer with ties going to the even number, so 2.5 becomes 2 and 3.5
				' becomes 4. A value beyond the Integer range throws OverflowException.
				m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				' GetValue returns Object, so Option Strict On needs the explicit CStr here. A
				' string column comes through as the same text.
				m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
				m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then
				m_AckNumber = CInt(Reader.GetValue(Reader.GetOrdinal("AckNumber")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then
				' AckDate and AckTime are read separately and both are converted with CDate. Each
				' field therefore holds a full DateTime value.
				m_AckDate = CDate(Reader.GetValue(Reader.GetOrdinal("AckDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckTime")) Then
				m_AckTime = CDate(Reader.GetValue(Reader.GetOrdinal("AckTime")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
				' CDbl widens a decimal or integer column into Double. An exact decimal amount
				' becomes the nearest Double, so 0.1 is held only approximately.
				m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then
				m_AcceptedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then
				m_RejectedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("RejectedQty")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
				m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
				m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
				m_VatAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("VatAmount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
				m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
				m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then
				m_ApprovedBy = CStr(Reader.GetValue(Reader.GetOrdinal("ApprovedBy")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
				' CByte accepts only 0 to 255, so a stored 300 raises OverflowException. A
				' fractional value is rounded the same way as with CInt.
				m_TransactionValidity = CByte(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
				' RateMode goes through the same CByte conversion and range limit as
				' TransactionValidity.
				m_RateMode = CByte(Reader.GetValue(Reader.GetOrdinal("RateMode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then
				m_LessPercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("LessPercentage")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
				m_DiscAmt = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscAmt")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDisc")) Then
				m_OverallDisc = CDbl(Reader.GetValue(Reader.GetOrdinal("OverallDisc")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
				m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
				' ReferenceDate is converted the same way as the acknowledgement dates. It stays
				' at its previous value when the column is null.
				m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
				m_TerminalNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationDate")) Then
				m_CancellationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CancellationDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
				m_CancelledUser = CStr(Reader.GetValue(Reader.GetOrdinal("CancelledUser")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
				m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then
				m_SalesManCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesManCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RId")) Then
				' RId is read like any other column, with no special handling as a key.
				m_RId = CInt(Reader.GetValue(Reader.GetOrdinal("RId")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) Then
				' SaveTag is the last column read. An exception from any earlier column stops the
				' sequence before this point.
				m_SaveTag = CInt(Reader.GetValue(Reader.GetOrdinal("SaveTag")))
			End If
		Catch ex As Exception
			' Rethrows the same exception object to the caller. Nothing is logged or undone, so
			' fields assigned before the failure keep their new values.
			Throw ex
		End Try
	End Sub

#End Region

#Region "Properties"

	''' <summary>
	''' Backing fields hold the last loaded or assigned value of each column. Outside the loader
	''' they are reached only through the properties below, which guard them with IsAffected.
	''' </summary>
	Private m_CustomerCode As Integer
	Private m_TransNo As String
	Private m_SeriesTransId As Integer
	Private m_SeriesName As String
	Private m_AckNumber As Integer
	''' <summary>
	''' DateTime fields start at DateTime.MinValue. A getter returns that value for a column that
	''' was null when a fresh instance was loaded.
	''' </summary>
	Private m_AckDate As DateTime
	Private m_AckTime As DateTime
	Private m_Quantity As Double
	Private m_AcceptedQty As Double
	Private m_RejectedQty As Double
	Private m_FreeQty As Double
	Private m_GrossAmount As Double
	Private m_VatAmount As Double
	Private m_TotalAmount As Double
	Private m_UserName As String
	Private m_ApprovedBy As String
	''' <summary>
	''' These Byte fields match the CByte reads above, so they can only ever hold 0 to 255.
	''' </summary>
	Private m_TransactionValidity As Byte
	Private m_RateMode As Byte
	Private m_LessPercentage As Double
	Private m_DiscAmt As Double
	Private m_OverallDisc As Double
	Private m_ReferenceNumber As String
	Private m_ReferenceDate As DateTime
	Private m_TerminalNumber As Integer
	Private m_CancellationDate As DateTime
	Private m_CancelledUser As String
	Private m_PrintCount As Integer
	Private m_SalesManCode As Integer
	Private m_RId As Integer
	Private m_SaveTag As Integer

	''' <summary>
	''' The getter returns the cached field only while IsAffected is False and otherwise throws
	''' NoCurrentMCustomerAckHeaderException. Callers that may meet that state should test
	''' IsAffected before reading. Each property in this class follows the same rule.
	''' </summary>
	Public Property CustomerCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				' A column already bound in ExpressionParams cannot also take a plain value. The
				' check runs before any state changes, so a rejected set leaves the field,
				' DirtyFields and AssignmentParams untouched.
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
				m_CustomerCode = Value
				' DirtyFields uses the column name as both key and value. Setting the same
				' property twice therefore keeps a single entry, and AssignmentParams keeps only
				' the latest value.
				DirtyFields("CustomerCode") = "CustomerCode"
				' This '@param_' key must match the one tested against ExpressionParams above.
				' Renaming a column means changing the field, both string keys and the DirtyFields
				' entry together.
				AssignmentParams("@param_CustomerCode") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' Strings are stored as given, including Nothing. Nothing goes into AssignmentParams
	''' unchanged.
	''' </summary>
	Public Property TransNo() As String
		Get
			If Not Me.IsAffected Then
				Return m_TransNo
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
				m_TransNo = Value
				DirtyFields("TransNo") = "TransNo"
				AssignmentParams("@param_TransNo") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property SeriesTransId() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
				m_SeriesTransId = Value
				' The new value is not compared with the current one. Assigning the value already
				' loaded still marks the column dirty and adds its parameter.
				DirtyFields("SeriesTransId") = "SeriesTransId"
				AssignmentParams("@param_SeriesTransId") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property SeriesName() As String
		Get
			If Not Me.IsAffected Then
				Return m_SeriesName
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
				m_SeriesName = Value
				DirtyFields("SeriesName") = "SeriesName"
				AssignmentParams("@param_SeriesName") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property AckNumber() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_AckNumber
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_AckNumber") Then Throw New ExpressionFoundException("AckNumber")
				m_AckNumber = Value
				DirtyFields("AckNumber") = "AckNumber"
				AssignmentParams("@param_AckNumber") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' Setting AckDate does not touch AckTime. Each of the two is marked dirty on its own.
	''' </summary>
	Public Property AckDate() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_AckDate
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_AckDate") Then Throw New ExpressionFoundException("AckDate")
				m_AckDate = Value
				DirtyFields("AckDate") = "AckDate"
				AssignmentParams("@param_AckDate") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property AckTime() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_AckTime
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_AckTime") Then Throw New ExpressionFoundException("AckTime")
				m_AckTime = Value
				DirtyFields("AckTime") = "AckTime"
				AssignmentParams("@param_AckTime") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' The Quantity setter accepts any Double, including negative values and NaN, because no range
	''' check is made here.
	''' </summary>
	Public Property Quantity() As Double
		Get
			If Not Me.IsAffected Then
				Return m_Quantity
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Quantity") Then Throw New ExpressionFoundException("Quantity")
				m_Quantity = Value
				DirtyFields("Quantity") = "Quantity"
				AssignmentParams("@param_Quantity") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' AcceptedQty is not derived from Quantity or RejectedQty in this class. Each of them is set
	''' and tracked independently.
	''' </summary>
	Public Property AcceptedQty() As Double
		Get
			If Not Me.IsAffected Then
				Return m_AcceptedQty
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_AcceptedQty") Then Throw New ExpressionFoundException("AcceptedQty")
				m_AcceptedQty = Value
				DirtyFields("AcceptedQty") = "AcceptedQty"
				AssignmentParams("@param_AcceptedQty") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property RejectedQty() As Double
		Get
			If Not Me.IsAffected Then
				Return m_RejectedQty
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_RejectedQty") Then Throw New ExpressionFoundException("RejectedQty")
				m_RejectedQty = Value
				DirtyFields("RejectedQty") = "RejectedQty"
				AssignmentParams("@param_RejectedQty") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property FreeQty() As Double
		Get
			If Not Me.IsAffected Then
				Return m_FreeQty
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeQty") Then Throw New ExpressionFoundException("FreeQty")
				m_FreeQty = Value
				DirtyFields("FreeQty") = "FreeQty"
				AssignmentParams("@param_FreeQty") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property GrossAmount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_GrossAmount") Then Throw New ExpressionFoundException("GrossAmount")
				m_GrossAmount = Value
				DirtyFields("GrossAmount") = "GrossAmount"
				AssignmentParams("@param_GrossAmount") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property VatAmount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_VatAmount
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_VatAmount") Then Throw New ExpressionFoundException("VatAmount")
				m_VatAmount = Value
				DirtyFields("VatAmount") = "VatAmount"
				AssignmentParams("@param_VatAmount") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' TotalAmount is stored as given. Nothing in this class recomputes it from GrossAmount,
	''' VatAmount or the discount fields.
	''' </summary>
	Public Property TotalAmount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalAmount") Then Throw New ExpressionFoundException("TotalAmount")
				m_TotalAmount = Value
				DirtyFields("TotalAmount") = "TotalAmount"
				AssignmentParams("@param_TotalAmount") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' UserName and ApprovedBy are plain strings that are tracked independently. Setting one never
	''' changes the other.
	''' </summary>
	Public Property UserName() As String
		Get
			If Not Me.IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
				m_UserName = Value
				DirtyFields("UserName") = "UserName"
				AssignmentParams("@param_UserName") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property ApprovedBy() As String
		Get
			If Not Me.IsAffected Then
				Return m_ApprovedBy
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ApprovedBy") Then Throw New ExpressionFoundException("ApprovedBy")
				m_ApprovedBy = Value
				DirtyFields("ApprovedBy") = "ApprovedBy"
				AssignmentParams("@param_ApprovedBy") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' The property is Byte-typed, so under Option Strict On a caller holding an Integer must
	''' convert it explicitly. A value above 255 fails in that conversion before this setter runs.
	''' </summary>
	Public Property TransactionValidity() As Byte
		Get
			If Not Me.IsAffected Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
				m_TransactionValidity = Value
				DirtyFields("TransactionValidity") = "TransactionValidity"
				AssignmentParams("@param_TransactionValidity") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property RateMode() As Byte
		Get
			If Not Me.IsAffected Then
				Return m_RateMode
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_RateMode") Then Throw New ExpressionFoundException("RateMode")
				m_RateMode = Value
				DirtyFields("RateMode") = "RateMode"
				AssignmentParams("@param_RateMode") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' LessPercentage is stored as given. This class applies no percentage to any amount.
	''' </summary>
	Public Property LessPercentage() As Double
		Get
			If Not Me.IsAffected Then
				Return m_LessPercentage
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_LessPercentage") Then Throw New ExpressionFoundException("LessPercentage")
				m_LessPercentage = Value
				DirtyFields("LessPercentage") = "LessPercentage"
				AssignmentParams("@param_LessPercentage") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property DiscAmt() As Double
		Get
			If Not Me.IsAffected Then
				Return m_DiscAmt
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_DiscAmt") Then Throw New ExpressionFoundException("DiscAmt")
				m_DiscAmt = Value
				DirtyFields("DiscAmt") = "DiscAmt"
				AssignmentParams("@param_DiscAmt") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' OverallDisc and DiscAmt are separate columns with separate dirty entries. Changing one does
	''' not adjust the other.
	''' </summary>
	Public Property OverallDisc() As Double
		Get
			If Not Me.IsAffected Then
				Return m_OverallDisc
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_OverallDisc") Then Throw New ExpressionFoundException("OverallDisc")
				m_OverallDisc = Value
				DirtyFields("OverallDisc") = "OverallDisc"
				AssignmentParams("@param_OverallDisc") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property ReferenceNumber() As String
		Get
			If Not Me.IsAffected Then
				Return m_ReferenceNumber
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then Throw New ExpressionFoundException("ReferenceNumber")
				m_ReferenceNumber = Value
				DirtyFields("ReferenceNumber") = "ReferenceNumber"
				AssignmentParams("@param_ReferenceNumber") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property ReferenceDate() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_ReferenceDate
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReferenceDate") Then Throw New ExpressionFoundException("ReferenceDate")
				m_ReferenceDate = Value
				DirtyFields("ReferenceDate") = "ReferenceDate"
				AssignmentParams("@param_ReferenceDate") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property TerminalNumber() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_TerminalNumber
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
				m_TerminalNumber = Value
				DirtyFields("TerminalNumber") = "TerminalNumber"
				AssignmentParams("@param_TerminalNumber") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' The property is a non-nullable DateTime. On a fresh instance whose CancellationDate column
	''' was null, it reports DateTime.MinValue.
	''' </summary>
	Public Property CancellationDate() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_CancellationDate
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancellationDate") Then Throw New ExpressionFoundException("CancellationDate")
				m_CancellationDate = Value
				DirtyFields("CancellationDate") = "CancellationDate"
				AssignmentParams("@param_CancellationDate") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property CancelledUser() As String
		Get
			If Not Me.IsAffected Then
				Return m_CancelledUser
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancelledUser") Then Throw New ExpressionFoundException("CancelledUser")
				m_CancelledUser = Value
				DirtyFields("CancelledUser") = "CancelledUser"
				AssignmentParams("@param_CancelledUser") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' PrintCount is not incremented by this class. A caller that read 2 must assign PrintCount + 1
	''' to store 3, and that assignment marks the column dirty.
	''' </summary>
	Public Property PrintCount() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_PrintCount
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New ExpressionFoundException("PrintCount")
				m_PrintCount = Value
				DirtyFields("PrintCount") = "PrintCount"
				AssignmentParams("@param_PrintCount") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property SalesManCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_SalesManCode
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_SalesManCode") Then Throw New ExpressionFoundException("SalesManCode")
				m_SalesManCode = Value
				DirtyFields("SalesManCode") = "SalesManCode"
				AssignmentParams("@param_SalesManCode") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	Public Property RId() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_RId
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_RId") Then Throw New ExpressionFoundException("RId")
				m_RId = Value
				DirtyFields("RId") = "RId"
				AssignmentParams("@param_RId") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

	''' <summary>
	''' SaveTag's setter follows the same order of steps as the rest. It checks IsAffected, then
	''' ExpressionParams, and only then updates the field and both collections.
	''' </summary>
	Public Property SaveTag() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_SaveTag
			Else
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_SaveTag") Then Throw New ExpressionFoundException("SaveTag")
				m_SaveTag = Value
				DirtyFields("SaveTag") = "SaveTag"
				AssignmentParams("@param_SaveTag") = Value
			Else
				' Throw an exception saying that there is no entry to set
				Throw New NoCurrentMCustomerAckHeaderException()
			End If
		End Set
	End Property

#End Region

End Class
