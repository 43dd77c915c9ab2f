' Maps one row of the NumberSeries table to typed members and records pending column changes for
' the base GenericWrapper class. A setter stores its value in the private member, adds the column
' name to DirtyFields and queues the value in AssignmentParams under "@param_" plus the column
' name. It refuses when ExpressionParams already holds that parameter.
' SetFieldValuesToFieldMembers fills the members from the current row of an open IDataReader
' without marking anything dirty. All getters and setters throw NoCurrentNumberSeriesException
' while IsAffected is True.
Imports System.Data
<Serializable()> _
	Public MustInherit Class GenericNumberSeries : Inherits Fennoren.GenericWrapper
	''' <summary>
	''' Table is assigned "NumberSeries" only after the base constructor has returned.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "NumberSeries"
	End Sub
	''' <summary>
	''' Condition and IsLockRequired are handed unchanged to the base constructor, which decides
	''' what they select or lock.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "NumberSeries"
	End Sub
	''' <summary>
	''' Holds 0 until set or loaded. A NULL SeriesID column on load leaves it unchanged.
	''' </summary>
	Private m_SeriesID As Integer
	Public Property SeriesID() As Integer
		Get
			' While IsAffected is True, every property of this class throws instead of returning
			' its member.
			If IsAffected = False Then
				Return m_SeriesID
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				' The expression check comes before the member changes, so a refused set leaves
				' SeriesID, DirtyFields and AssignmentParams as they were.
				If ExpressionParams.ContainsKey("@param_SeriesID") = True Then
					Throw New Fennoren.ExpressionFoundException("SeriesID")
				End If
				m_SeriesID = Value
				DirtyFields.Item("SeriesID") = "SeriesID"
				AssignmentParams.Item("@param_SeriesID") = Value
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Set
	End Property
	Private m_TransID As Integer
	Public Property TransID() As Integer
		Get
			If IsAffected = False Then
				Return m_TransID
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransID") = True Then
					Throw New Fennoren.ExpressionFoundException("TransID")
				End If
				m_TransID = Value
				DirtyFields.Item("TransID") = "TransID"
				AssignmentParams.Item("@param_TransID") = Value
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Set
	End Property
	Private m_SeriesName As String
	Public Property SeriesName() As String
		Get
			If IsAffected = False Then
				Return m_SeriesName
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SeriesName") = True Then
					Throw New Fennoren.ExpressionFoundException("SeriesName")
				End If
				m_SeriesName = Value
				DirtyFields.Item("SeriesName") = "SeriesName"
				AssignmentParams.Item("@param_SeriesName") = Value
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Set
	End Property
	Private m_SeriesDescription As String
	Public Property SeriesDescription() As String
		Get
			If IsAffected = False Then
				Return m_SeriesDescription
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SeriesDescription") = True Then
					Throw New Fennoren.ExpressionFoundException("SeriesDescription")
				End If
				m_SeriesDescription = Value
				DirtyFields.Item("SeriesDescription") = "SeriesDescription"
				AssignmentParams.Item("@param_SeriesDescription") = Value
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Set
	End Property
	Private m_IsActive As Boolean
	Public Property IsActive() As Boolean
		Get
			If IsAffected = False Then
				Return m_IsActive
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_IsActive") = True Then
					Throw New Fennoren.ExpressionFoundException("IsActive")
				End If
				m_IsActive = Value
				DirtyFields.Item("IsActive") = "IsActive"
				AssignmentParams.Item("@param_IsActive") = Value
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Set
	End Property
	''' <summary>
	''' No range is enforced here. Any Double, including negative values or values above 100, is
	''' stored and queued as given.
	''' </summary>
	Private m_DefaultDiscountPercentage As Double
	Public Property DefaultDiscountPercentage() As Double
		Get
			If IsAffected = False Then
				Return m_DefaultDiscountPercentage
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DefaultDiscountPercentage") = True Then
					Throw New Fennoren.ExpressionFoundException("DefaultDiscountPercentage")
				End If
				m_DefaultDiscountPercentage = Value
				DirtyFields.Item("DefaultDiscountPercentage") = "DefaultDiscountPercentage"
				AssignmentParams.Item("@param_DefaultDiscountPercentage") = Value
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Set
	End Property
	''' <summary>
	''' Nothing here compares MaximumDiscountPercentage with DefaultDiscountPercentage, so the
	''' default may exceed the maximum.
	''' </summary>
	Private m_MaximumDiscountPercentage As Double
	Public Property MaximumDiscountPercentage() As Double
		Get
			If IsAffected = False Then
				Return m_MaximumDiscountPercentage
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_MaximumDiscountPercentage") = True Then
					Throw New Fennoren.ExpressionFoundException("MaximumDiscountPercentage")
				End If
				m_MaximumDiscountPercentage = Value
				DirtyFields.Item("MaximumDiscountPercentage") = "MaximumDiscountPercentage"
				AssignmentParams.Item("@param_MaximumDiscountPercentage") = Value
			Else
				Throw New NoCurrentNumberSeriesException
			End If
		End Set
	End Property
	''' <summary>
	''' Copies the reader's current row into the members without recording them as changes. A NULL
	''' column is skipped, so its member keeps its earlier value: 0, Nothing or False on a fresh
	''' object.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' GetOrdinal throws IndexOutOfRangeException for a column the reader does not return,
			' and the first handler reports this as a missing field of Table.
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesID")) = False Then
				m_SeriesID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesID")), Integer)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("TransID")) = False Then
				m_TransID = CType(Reader.GetValue(Reader.GetOrdinal("TransID")), Integer)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
				m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesDescription")) = False Then
				m_SeriesDescription = CType(Reader.GetValue(Reader.GetOrdinal("SeriesDescription")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("IsActive")) = False Then
				' CType to Boolean accepts a bit column and also numeric values, where any
				' non-zero number gives True.
				m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("DefaultDiscountPercentage")) = False Then
				' CType to Double also converts numeric column types such as Decimal or Single. A
				' value that cannot convert raises InvalidCastException, which reaches the general
				' handler.
				m_DefaultDiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DefaultDiscountPercentage")), Double)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("MaximumDiscountPercentage")) = False Then
				m_MaximumDiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("MaximumDiscountPercentage")), Double)
			End If
		Catch Ex As IndexOutOfRangeException
			' The reader is closed before either exception leaves, so no further rows can be read
			' from it.
			Reader.Close()
			Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
		Catch E As Exception
			Reader.Close()
			Throw E
		End Try
	End Sub
End Class
