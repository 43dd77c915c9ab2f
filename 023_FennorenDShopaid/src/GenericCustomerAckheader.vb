' Maps one row of the CustomerAckheader table onto typed fields for subclasses of
' Fennoren.GenericWrapper, which supplies the connection, transaction and table name and the
' shared IsAffected, ExpressionParams, DirtyFields and AssignmentParams state. Data comes in
' through SetFieldValuesToFieldMembers, which copies reader columns straight into the private
' fields. Data goes out through the property setters, which record each assigned column under its
' name and under an "@param_" key for the base class to use. Every getter and setter first checks
' IsAffected and throws NoCurrentCustomerAckHeaderException when it is True, so reads and writes
' work only while IsAffected is False.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices

''' <summary>
''' Marked Serializable and MustInherit, so it is never created directly: a subclass must call one
''' of the Protected constructors, and each of them fixes Table to CustomerAckheader.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericCustomerAckheader
	Inherits Fennoren.GenericWrapper

#Region "Private Field Members"
	''' <summary>
	''' Backing fields, one per column read by SetFieldValuesToFieldMembers. They start at their
	''' type defaults (0, Nothing, Date.MinValue) and keep those values until a non-null column or a
	''' setter overwrites them.
	''' </summary>
	Private m_CustomerCode As Integer
	Private m_TransNo As String
	Private m_SeriesTransId As Integer
	Private m_SeriesName As String
	Private m_AckNumber As Integer
	Private m_AckDate As Date
	Private m_AckTime As Date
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
	''' These Byte fields hold only 0 to 255, a narrower range than the Integer fields above, which
	''' matters when the loader converts stored values into them.
	''' </summary>
	Private m_TransactionValidity As Byte
	Private m_RateMode As Byte
	Private m_LessPercentage As Double
	Private m_DiscAmt As Double
	Private m_OverallDisc As Double
	Private m_ReferenceNumber As String
	Private m_ReferenceDate As Date
	Private m_TerminalNumber As Integer
	Private m_CancellationDate As Date
	Private m_CancelledUser As String
	Private m_PrintCount As Integer
	Private m_SalesManCode As Integer
	Private m_Remarks As String
	''' <summary>
	''' Single rather than Double, so whatever the column holds is kept only to single precision
	''' once loaded or assigned.
	''' </summary>
	Private m_ROD As Single
#End Region

#Region "Property Declarations"
	''' <summary>
	''' Every property below follows this pattern. The getter returns the backing field and the
	''' setter writes it, both guarded by IsAffected. The setter also refuses a column already bound
	''' in ExpressionParams; otherwise it records the change in DirtyFields and AssignmentParams
	''' under keys built from the column name.
	''' </summary>
	Public Property CustomerCode() As Integer
		Get

			' Comparing to False means a True IsAffected blocks reading, even of values already
			' loaded into the field.
			If IsAffected = False Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Integer)
			' The same IsAffected guard as the getter. When it throws, the field and both tracking
			' collections are left unchanged.
			If IsAffected = False Then
				' A column carries either an expression or a plain value, never both. If an
				' "@param_CustomerCode" entry exists in ExpressionParams, the assignment is
				' refused before anything changes, leaving the field, DirtyFields and
				' AssignmentParams as they were.
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then
					Throw New ExpressionFoundException("CustomerCode")
				Else
					' No comparison with the old value is made, so assigning the value already
					' held still marks the column dirty and records a parameter.
					m_CustomerCode = Value
					' The entry is keyed by the column name, with the name as its value, so
					' repeated sets of one property write to the same key. The key text has to
					' match the column name exactly.
					DirtyFields("CustomerCode") = "CustomerCode"
					' The parameter key is "@param_" plus the column name, the same form the
					' setter checks in ExpressionParams. The value is stored as an Object, boxed
					' from Integer here.
					AssignmentParams("@param_CustomerCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	''' <summary>
	''' String properties accept Nothing or an empty string without any check; whatever is passed is
	''' stored and recorded as given.
	''' </summary>
	Public Property TransNo() As String
		Get

			If IsAffected = False Then
				Return m_TransNo
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = Value
					DirtyFields("TransNo") = "TransNo"
					AssignmentParams("@param_TransNo") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property SeriesTransId() As Integer
		Get

			If IsAffected = False Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
					Throw New ExpressionFoundException("SeriesTransId")
				Else
					m_SeriesTransId = Value
					DirtyFields("SeriesTransId") = "SeriesTransId"
					AssignmentParams("@param_SeriesTransId") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property SeriesName() As String
		Get

			If IsAffected = False Then
				Return m_SeriesName
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then
					Throw New ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = Value
					DirtyFields("SeriesName") = "SeriesName"
					AssignmentParams("@param_SeriesName") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property AckNumber() As Integer
		Get

			If IsAffected = False Then
				Return m_AckNumber
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_AckNumber") Then
					Throw New ExpressionFoundException("AckNumber")
				Else
					m_AckNumber = Value
					DirtyFields("AckNumber") = "AckNumber"
					AssignmentParams("@param_AckNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	''' <summary>
	''' AckDate and AckTime are both full Date values; nothing here strips the time from one or the
	''' date from the other.
	''' </summary>
	Public Property AckDate() As Date
		Get

			If IsAffected = False Then
				Return m_AckDate
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_AckDate") Then
					Throw New ExpressionFoundException("AckDate")
				Else
					m_AckDate = Value
					DirtyFields("AckDate") = "AckDate"
					AssignmentParams("@param_AckDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property AckTime() As Date
		Get

			If IsAffected = False Then
				Return m_AckTime
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_AckTime") Then
					Throw New ExpressionFoundException("AckTime")
				Else
					m_AckTime = Value
					DirtyFields("AckTime") = "AckTime"
					AssignmentParams("@param_AckTime") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	''' <summary>
	''' No relation among Quantity, AcceptedQty, RejectedQty and FreeQty is enforced; each is set
	''' and recorded on its own, so accepted plus rejected need not equal Quantity.
	''' </summary>
	Public Property Quantity() As Double
		Get

			If IsAffected = False Then
				Return m_Quantity
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Quantity") Then
					Throw New ExpressionFoundException("Quantity")
				Else
					m_Quantity = Value
					DirtyFields("Quantity") = "Quantity"
					AssignmentParams("@param_Quantity") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property AcceptedQty() As Double
		Get

			If IsAffected = False Then
				Return m_AcceptedQty
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_AcceptedQty") Then
					Throw New ExpressionFoundException("AcceptedQty")
				Else
					m_AcceptedQty = Value
					DirtyFields("AcceptedQty") = "AcceptedQty"
					AssignmentParams("@param_AcceptedQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property RejectedQty() As Double
		Get

			If IsAffected = False Then
				Return m_RejectedQty
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_RejectedQty") Then
					Throw New ExpressionFoundException("RejectedQty")
				Else
					m_RejectedQty = Value
					DirtyFields("RejectedQty") = "RejectedQty"
					AssignmentParams("@param_RejectedQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property FreeQty() As Double
		Get

			If IsAffected = False Then
				Return m_FreeQty
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FreeQty") Then
					Throw New ExpressionFoundException("FreeQty")
				Else
					m_FreeQty = Value
					DirtyFields("FreeQty") = "FreeQty"
					AssignmentParams("@param_FreeQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	''' <summary>
	''' GrossAmount, VatAmount and TotalAmount are likewise independent; TotalAmount is never
	''' computed from the other two in this class.
	''' </summary>
	Public Property GrossAmount() As Double
		Get

			If IsAffected = False Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_GrossAmount") Then
					Throw New ExpressionFoundException("GrossAmount")
				Else
					m_GrossAmount = Value
					DirtyFields("GrossAmount") = "GrossAmount"
					AssignmentParams("@param_GrossAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property VatAmount() As Double
		Get

			If IsAffected = False Then
				Return m_VatAmount
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_VatAmount") Then
					Throw New ExpressionFoundException("VatAmount")
				Else
					m_VatAmount = Value
					DirtyFields("VatAmount") = "VatAmount"
					AssignmentParams("@param_VatAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property TotalAmount() As Double
		Get

			If IsAffected = False Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TotalAmount") Then
					Throw New ExpressionFoundException("TotalAmount")
				Else
					m_TotalAmount = Value
					DirtyFields("TotalAmount") = "TotalAmount"
					AssignmentParams("@param_TotalAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property UserName() As String
		Get

			If IsAffected = False Then
				Return m_UserName
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_UserName") Then
					Throw New ExpressionFoundException("UserName")
				Else
					m_UserName = Value
					DirtyFields("UserName") = "UserName"
					AssignmentParams("@param_UserName") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property ApprovedBy() As String
		Get

			If IsAffected = False Then
				Return m_ApprovedBy
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ApprovedBy") Then
					Throw New ExpressionFoundException("ApprovedBy")
				Else
					m_ApprovedBy = Value
					DirtyFields("ApprovedBy") = "ApprovedBy"
					AssignmentParams("@param_ApprovedBy") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	''' <summary>
	''' The parameter is Byte, so a caller holding a wider integer must convert it first. Converting
	''' 256 to Byte overflows before this setter body is reached.
	''' </summary>
	Public Property TransactionValidity() As Byte
		Get

			If IsAffected = False Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Byte)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					m_TransactionValidity = Value
					DirtyFields("TransactionValidity") = "TransactionValidity"
					AssignmentParams("@param_TransactionValidity") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property RateMode() As Byte
		Get

			If IsAffected = False Then
				Return m_RateMode
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Byte)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_RateMode") Then
					Throw New ExpressionFoundException("RateMode")
				Else
					m_RateMode = Value
					DirtyFields("RateMode") = "RateMode"
					AssignmentParams("@param_RateMode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	''' <summary>
	''' No range check is made here: a value of 150 or -5 is stored and recorded like any other
	''' Double.
	''' </summary>
	Public Property LessPercentage() As Double
		Get

			If IsAffected = False Then
				Return m_LessPercentage
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_LessPercentage") Then
					Throw New ExpressionFoundException("LessPercentage")
				Else
					m_LessPercentage = Value
					DirtyFields("LessPercentage") = "LessPercentage"
					AssignmentParams("@param_LessPercentage") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property DiscAmt() As Double
		Get

			If IsAffected = False Then
				Return m_DiscAmt
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DiscAmt") Then
					Throw New ExpressionFoundException("DiscAmt")
				Else
					m_DiscAmt = Value
					DirtyFields("DiscAmt") = "DiscAmt"
					AssignmentParams("@param_DiscAmt") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property OverallDisc() As Double
		Get

			If IsAffected = False Then
				Return m_OverallDisc
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_OverallDisc") Then
					Throw New ExpressionFoundException("OverallDisc")
				Else
					m_OverallDisc = Value
					DirtyFields("OverallDisc") = "OverallDisc"
					AssignmentParams("@param_OverallDisc") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property ReferenceNumber() As String
		Get

			If IsAffected = False Then
				Return m_ReferenceNumber
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
					Throw New ExpressionFoundException("ReferenceNumber")
				Else
					m_ReferenceNumber = Value
					DirtyFields("ReferenceNumber") = "ReferenceNumber"
					AssignmentParams("@param_ReferenceNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property ReferenceDate() As Date
		Get

			If IsAffected = False Then
				Return m_ReferenceDate
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
					Throw New ExpressionFoundException("ReferenceDate")
				Else
					m_ReferenceDate = Value
					DirtyFields("ReferenceDate") = "ReferenceDate"
					AssignmentParams("@param_ReferenceDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property TerminalNumber() As Integer
		Get

			If IsAffected = False Then
				Return m_TerminalNumber
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
					Throw New ExpressionFoundException("TerminalNumber")
				Else
					m_TerminalNumber = Value
					DirtyFields("TerminalNumber") = "TerminalNumber"
					AssignmentParams("@param_TerminalNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	''' <summary>
	''' A Date cannot hold a database null. Assigning Nothing here gives Date.MinValue, which is
	''' then recorded as an ordinary value.
	''' </summary>
	Public Property CancellationDate() As Date
		Get

			If IsAffected = False Then
				Return m_CancellationDate
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CancellationDate") Then
					Throw New ExpressionFoundException("CancellationDate")
				Else
					m_CancellationDate = Value
					DirtyFields("CancellationDate") = "CancellationDate"
					AssignmentParams("@param_CancellationDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property CancelledUser() As String
		Get

			If IsAffected = False Then
				Return m_CancelledUser
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CancelledUser") Then
					Throw New ExpressionFoundException("CancelledUser")
				Else
					m_CancelledUser = Value
					DirtyFields("CancelledUser") = "CancelledUser"
					AssignmentParams("@param_CancelledUser") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	''' <summary>
	''' Incrementing takes a read and then a write, as in PrintCount = PrintCount + 1, and each half
	''' passes its own IsAffected check.
	''' </summary>
	Public Property PrintCount() As Integer
		Get

			If IsAffected = False Then
				Return m_PrintCount
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PrintCount") Then
					Throw New ExpressionFoundException("PrintCount")
				Else
					m_PrintCount = Value
					DirtyFields("PrintCount") = "PrintCount"
					AssignmentParams("@param_PrintCount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property SalesManCode() As Integer
		Get

			If IsAffected = False Then
				Return m_SalesManCode
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SalesManCode") Then
					Throw New ExpressionFoundException("SalesManCode")
				Else
					m_SalesManCode = Value
					DirtyFields("SalesManCode") = "SalesManCode"
					AssignmentParams("@param_SalesManCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	Public Property Remarks() As String
		Get

			If IsAffected = False Then
				Return m_Remarks
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Remarks") Then
					Throw New ExpressionFoundException("Remarks")
				Else
					m_Remarks = Value
					DirtyFields("Remarks") = "Remarks"
					AssignmentParams("@param_Remarks") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

	''' <summary>
	''' The value is recorded boxed as a Single, so the parameter carries single precision whatever
	''' type the column has.
	''' </summary>
	Public Property ROD() As Single
		Get

			If IsAffected = False Then
				Return m_ROD
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If

		End Get
		Set(ByVal Value As Single)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ROD") Then
					Throw New ExpressionFoundException("ROD")
				Else
					m_ROD = Value
					DirtyFields("ROD") = "ROD"
					AssignmentParams("@param_ROD") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException
			End If
		End Set

	End Property

#End Region

#Region "Constructors"

	''' <summary>
	''' The base constructor runs first with the connection and optional transaction. Table is
	''' assigned only after it returns, so the name is in place for whatever the wrapper does after
	''' construction.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "CustomerAckheader"
	End Sub

	''' <summary>
	''' Condition and IsLockRequired go to the base constructor unchanged, together with the
	''' connection and optional transaction. As in the other constructor, Table is set afterwards,
	''' so whatever the base constructor does with them runs before this table name is assigned.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "CustomerAckheader"
	End Sub

#End Region

#Region "Helper Methods"

	''' <summary>
	''' Copies one reader row into the backing fields by column name, skipping any column that is
	''' DBNull so the field keeps its prior value. It writes the fields directly rather than through
	''' the properties, so loading checks neither IsAffected nor ExpressionParams, and it adds
	''' nothing to DirtyFields or AssignmentParams. The reader must already be positioned on a row,
	''' since this method never calls Read. The method is Overridable so a subclass can read further
	''' columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try

			' GetOrdinal looks up the column by name, twice per column here. A name missing from
			' the result set raises IndexOutOfRangeException, which is handled below.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
				' CType from Object converts at run time, so a numeric column of another type
				' still loads. For example, a decimal 12 becomes Integer 12, and 2.5 becomes 2
				' under banker's rounding.
				m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
				m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then
				m_AckNumber = CType(Reader.GetValue(Reader.GetOrdinal("AckNumber")), Integer)
			End If
			' AckDate and AckTime come from separate columns into separate Date fields, and
			' nothing combines them.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then
				m_AckDate = CType(Reader.GetValue(Reader.GetOrdinal("AckDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckTime")) Then
				m_AckTime = CType(Reader.GetValue(Reader.GetOrdinal("AckTime")), Date)
			End If
			' A stored 12.5 converts to Double 12.5. A null leaves the previous Quantity untouched
			' rather than resetting it to 0.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
				m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then
				m_AcceptedQty = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then
				m_RejectedQty = CType(Reader.GetValue(Reader.GetOrdinal("RejectedQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
				m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
				m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
				m_VatAmount = CType(Reader.GetValue(Reader.GetOrdinal("VatAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
				m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
				m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then
				m_ApprovedBy = CType(Reader.GetValue(Reader.GetOrdinal("ApprovedBy")), String)
			End If
			' A stored value outside 0 to 255, such as 300, makes this conversion throw
			' OverflowException. The general handler below then closes the reader and rethrows.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
				m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Byte)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
				m_RateMode = CType(Reader.GetValue(Reader.GetOrdinal("RateMode")), Byte)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then
				m_LessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("LessPercentage")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
				m_DiscAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmt")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDisc")) Then
				m_OverallDisc = CType(Reader.GetValue(Reader.GetOrdinal("OverallDisc")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
				m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
				m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
				m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationDate")) Then
				m_CancellationDate = CType(Reader.GetValue(Reader.GetOrdinal("CancellationDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
				m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
				m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then
				m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Integer)
			End If
			' Remarks, like the other string columns, keeps its previous value on null, so an
			' object loaded a second time can still show text from the earlier row.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
				m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			End If
			' A Double column value narrows to Single here. For example, 0.1 becomes the nearest
			' Single, about 0.100000001.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) Then
				m_ROD = CType(Reader.GetValue(Reader.GetOrdinal("ROD")), Single)
			End If

		Catch iex As IndexOutOfRangeException
			' The reader is closed before the exception leaves, so a caller that catches it cannot
			' read further rows from the same reader.
			Reader.Close()
			' The caught exception's message is placed between the fixed texts, followed by the
			' Table value, which gives a message ending "does not exist in table
			' CustomerAckheader".
			Throw New ApplicationException("The Field " + iex.Message + " does not exist in table " + Me.Table)
		Catch ex As Exception
			' Any other failure, such as an overflow or an invalid cast inside a CType, also
			' closes the reader and then rethrows the same exception object.
			Reader.Close()
			Throw ex
		End Try
	End Sub

#End Region

End Class
