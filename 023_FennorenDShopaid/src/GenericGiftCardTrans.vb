Imports System
Imports System.Data
<System.SerializableAttribute()> _
Public MustInherit Class GenericGiftCardTrans
   Inherits Fennoren.GenericWrapper

' Table fields
	Private m_ProductCode as Integer
	''' <summary>
	''' These are the backing members for the columns. SetFieldValuesToFieldMembers fills them from
	''' a reader and the setters overwrite them. A null column leaves the prior value, which starts
	''' as the type's default: 0, Nothing or Date.MinValue.
	''' </summary>
	Private m_BatchDescription as String
	Private m_Status as Integer
	Private m_GiftCardValue as Double
	''' <summary>
	''' The running totals are stored as Double like the other amounts, so CType converts whatever
	''' numeric type the column returns when it is read.
	''' </summary>
	Private m_TotalValueLoaded as Double
	Private m_TotalValueUsed as Double
	''' <summary>
	''' The GRN members (date, series, number and user name) map one-to-one to columns of the same
	''' names.
	''' </summary>
	Private m_GRNDate as Date
	Private m_GRNSeries as String
	Private m_GRNNumber as Integer
	Private m_GRNUserName as String
	''' <summary>
	''' Seven members describe the latest load. They are mirrored by the seven "LastUsed" members
	''' below, and each is read and written on its own.
	''' </summary>
	Private m_LastValueLoaded as Double
	Private m_LastLoadedBillDate as Date
	Private m_LastLoadedBillSeries as String
	Private m_LastLoadedBillNumber as Integer
	Private m_LastLoadedBillStoreCode as Integer
	Private m_LastLoadedBillUserName as String
	Private m_LastLoadedBillCustomerName as String
	''' <summary>
	''' These are the use-side counterparts of the LastLoaded members. They have the same types in
	''' the same order: Double, Date, String, Integer, Integer, String, String.
	''' </summary>
	Private m_LastValueUsed as Double
	Private m_LastUsedBillDate as Date
	Private m_LastUsedBillSeries as String
	Private m_LastUsedBillNumber as Integer
	Private m_LastUsedBillStoreCode as Integer
	Private m_LastUsedBillUserName as String
	Private m_LastUsedBillCustomerName as String

   ''' <summary>
   ''' Each property below follows this pattern, and ProductCode shows it in full. Only the member,
   ''' the DirtyFields key and the parameter name change from one property to the next.
   ''' </summary>
   Public Property ProductCode() As Integer
     Get
       ' The getter checks IsAffected first, so a read while the flag is true throws instead of
       ' returning m_ProductCode.
       If Not Me.IsAffected Then
   				Return m_ProductCode
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       ' The setter applies the same IsAffected guard before touching any state, so a rejected set
       ' leaves the member and both collections unchanged.
       If Not Me.IsAffected Then

				' A column already bound in ExpressionParams cannot also take a plain value. The
				' check uses the same "@param_" key that the assignment below writes, so both
				' collections share one naming scheme.
				If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
					Throw New ExpressionFoundException("ProductCode")
				Else
					' For example, ProductCode = 42 stores 42, writes "ProductCode" in DirtyFields
					' and writes 42 under "@param_ProductCode" in AssignmentParams. Setting it
					' again to 43 writes to those same keys.
					m_ProductCode = Value
           Me.DirtyFields("ProductCode") = "ProductCode"
           Me.AssignmentParams("@param_ProductCode") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' BatchDescription follows the same pattern as ProductCode. A Nothing value is stored and
   ''' passed into AssignmentParams as given, with no check.
   ''' </summary>
   Public Property BatchDescription() As String
     Get
       If Not Me.IsAffected Then
   				Return m_BatchDescription
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_BatchDescription") Then
					Throw New ExpressionFoundException("BatchDescription")
				Else
					m_BatchDescription = Value
           Me.DirtyFields("BatchDescription") = "BatchDescription"
           Me.AssignmentParams("@param_BatchDescription") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   Public Property Status() As Integer
     Get
       If Not Me.IsAffected Then
   				Return m_Status
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_Status") Then
					Throw New ExpressionFoundException("Status")
				Else
					m_Status = Value
           Me.DirtyFields("Status") = "Status"
           Me.AssignmentParams("@param_Status") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' The Double passes into AssignmentParams unchanged. There is no rounding, sign or range check
   ''' on the value.
   ''' </summary>
   Public Property GiftCardValue() As Double
     Get
       If Not Me.IsAffected Then
   				Return m_GiftCardValue
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_GiftCardValue") Then
					Throw New ExpressionFoundException("GiftCardValue")
				Else
					m_GiftCardValue = Value
           Me.DirtyFields("GiftCardValue") = "GiftCardValue"
           Me.AssignmentParams("@param_GiftCardValue") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' Setting this total does not touch TotalValueUsed or any LastLoaded member. Each column is
   ''' tracked on its own, so any link between them is kept by the caller.
   ''' </summary>
   Public Property TotalValueLoaded() As Double
     Get
       If Not Me.IsAffected Then
   				Return m_TotalValueLoaded
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_TotalValueLoaded") Then
					Throw New ExpressionFoundException("TotalValueLoaded")
				Else
					m_TotalValueLoaded = Value
           Me.DirtyFields("TotalValueLoaded") = "TotalValueLoaded"
           Me.AssignmentParams("@param_TotalValueLoaded") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' No code here compares this value with TotalValueLoaded. For example, a used total of 80
   ''' against a loaded total of 50 is accepted.
   ''' </summary>
   Public Property TotalValueUsed() As Double
     Get
       If Not Me.IsAffected Then
   				Return m_TotalValueUsed
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_TotalValueUsed") Then
					Throw New ExpressionFoundException("TotalValueUsed")
				Else
					m_TotalValueUsed = Value
           Me.DirtyFields("TotalValueUsed") = "TotalValueUsed"
           Me.AssignmentParams("@param_TotalValueUsed") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' GRNDate is a Date column. If the database value was null, the getter returns whatever the
   ''' member held before the row was read.
   ''' </summary>
   Public Property GRNDate() As Date
     Get
       If Not Me.IsAffected Then
   				Return m_GRNDate
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_GRNDate") Then
					Throw New ExpressionFoundException("GRNDate")
				Else
					m_GRNDate = Value
           Me.DirtyFields("GRNDate") = "GRNDate"
           Me.AssignmentParams("@param_GRNDate") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   Public Property GRNSeries() As String
     Get
       If Not Me.IsAffected Then
   				Return m_GRNSeries
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_GRNSeries") Then
					Throw New ExpressionFoundException("GRNSeries")
				Else
					m_GRNSeries = Value
           Me.DirtyFields("GRNSeries") = "GRNSeries"
           Me.AssignmentParams("@param_GRNSeries") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' GRNNumber is an integer column with the same guard, expression check and dirty tracking.
   ''' </summary>
   Public Property GRNNumber() As Integer
     Get
       If Not Me.IsAffected Then
   				Return m_GRNNumber
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_GRNNumber") Then
					Throw New ExpressionFoundException("GRNNumber")
				Else
					m_GRNNumber = Value
           Me.DirtyFields("GRNNumber") = "GRNNumber"
           Me.AssignmentParams("@param_GRNNumber") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' GRNUserName is a string column. A null column on load leaves Nothing, or an earlier value, in
   ''' place.
   ''' </summary>
   Public Property GRNUserName() As String
     Get
       If Not Me.IsAffected Then
   				Return m_GRNUserName
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_GRNUserName") Then
					Throw New ExpressionFoundException("GRNUserName")
				Else
					m_GRNUserName = Value
           Me.DirtyFields("GRNUserName") = "GRNUserName"
           Me.AssignmentParams("@param_GRNUserName") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' This holds the amount of the latest load as a Double. It is independent of TotalValueLoaded,
   ''' which is not adjusted when this changes.
   ''' </summary>
   Public Property LastValueLoaded() As Double
     Get
       If Not Me.IsAffected Then
   				Return m_LastValueLoaded
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastValueLoaded") Then
					Throw New ExpressionFoundException("LastValueLoaded")
				Else
					m_LastValueLoaded = Value
           Me.DirtyFields("LastValueLoaded") = "LastValueLoaded"
           Me.AssignmentParams("@param_LastValueLoaded") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' This is the date member of the LastLoaded group, and it follows the same pattern.
   ''' </summary>
   Public Property LastLoadedBillDate() As Date
     Get
       If Not Me.IsAffected Then
   				Return m_LastLoadedBillDate
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastLoadedBillDate") Then
					Throw New ExpressionFoundException("LastLoadedBillDate")
				Else
					m_LastLoadedBillDate = Value
           Me.DirtyFields("LastLoadedBillDate") = "LastLoadedBillDate"
           Me.AssignmentParams("@param_LastLoadedBillDate") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' LastLoadedBillSeries is a string column of the LastLoaded group.
   ''' </summary>
   Public Property LastLoadedBillSeries() As String
     Get
       If Not Me.IsAffected Then
   				Return m_LastLoadedBillSeries
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastLoadedBillSeries") Then
					Throw New ExpressionFoundException("LastLoadedBillSeries")
				Else
					m_LastLoadedBillSeries = Value
           Me.DirtyFields("LastLoadedBillSeries") = "LastLoadedBillSeries"
           Me.AssignmentParams("@param_LastLoadedBillSeries") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   Public Property LastLoadedBillNumber() As Integer
     Get
       If Not Me.IsAffected Then
   				Return m_LastLoadedBillNumber
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastLoadedBillNumber") Then
					Throw New ExpressionFoundException("LastLoadedBillNumber")
				Else
					m_LastLoadedBillNumber = Value
           Me.DirtyFields("LastLoadedBillNumber") = "LastLoadedBillNumber"
           Me.AssignmentParams("@param_LastLoadedBillNumber") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' LastLoadedBillStoreCode is an integer column. Its setter throws
   ''' ExpressionFoundException("LastLoadedBillStoreCode") when that column is already bound to an
   ''' expression.
   ''' </summary>
   Public Property LastLoadedBillStoreCode() As Integer
     Get
       If Not Me.IsAffected Then
   				Return m_LastLoadedBillStoreCode
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastLoadedBillStoreCode") Then
					Throw New ExpressionFoundException("LastLoadedBillStoreCode")
				Else
					m_LastLoadedBillStoreCode = Value
           Me.DirtyFields("LastLoadedBillStoreCode") = "LastLoadedBillStoreCode"
           Me.AssignmentParams("@param_LastLoadedBillStoreCode") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' LastLoadedBillUserName is a string column of the LastLoaded group.
   ''' </summary>
   Public Property LastLoadedBillUserName() As String
     Get
       If Not Me.IsAffected Then
   				Return m_LastLoadedBillUserName
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastLoadedBillUserName") Then
					Throw New ExpressionFoundException("LastLoadedBillUserName")
				Else
					m_LastLoadedBillUserName = Value
           Me.DirtyFields("LastLoadedBillUserName") = "LastLoadedBillUserName"
           Me.AssignmentParams("@param_LastLoadedBillUserName") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' LastLoadedBillCustomerName is the last member of the LastLoaded group, and it follows the
   ''' same pattern.
   ''' </summary>
   Public Property LastLoadedBillCustomerName() As String
     Get
       If Not Me.IsAffected Then
   				Return m_LastLoadedBillCustomerName
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastLoadedBillCustomerName") Then
					Throw New ExpressionFoundException("LastLoadedBillCustomerName")
				Else
					m_LastLoadedBillCustomerName = Value
           Me.DirtyFields("LastLoadedBillCustomerName") = "LastLoadedBillCustomerName"
           Me.AssignmentParams("@param_LastLoadedBillCustomerName") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' This holds the amount of the latest use as a Double. Setting it does not change
   ''' TotalValueUsed.
   ''' </summary>
   Public Property LastValueUsed() As Double
     Get
       If Not Me.IsAffected Then
   				Return m_LastValueUsed
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastValueUsed") Then
					Throw New ExpressionFoundException("LastValueUsed")
				Else
					m_LastValueUsed = Value
           Me.DirtyFields("LastValueUsed") = "LastValueUsed"
           Me.AssignmentParams("@param_LastValueUsed") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' This is the date member of the LastUsed group. A null column on load keeps the previous
   ''' value.
   ''' </summary>
   Public Property LastUsedBillDate() As Date
     Get
       If Not Me.IsAffected Then
   				Return m_LastUsedBillDate
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastUsedBillDate") Then
					Throw New ExpressionFoundException("LastUsedBillDate")
				Else
					m_LastUsedBillDate = Value
           Me.DirtyFields("LastUsedBillDate") = "LastUsedBillDate"
           Me.AssignmentParams("@param_LastUsedBillDate") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' LastUsedBillSeries is a string column of the LastUsed group.
   ''' </summary>
   Public Property LastUsedBillSeries() As String
     Get
       If Not Me.IsAffected Then
   				Return m_LastUsedBillSeries
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastUsedBillSeries") Then
					Throw New ExpressionFoundException("LastUsedBillSeries")
				Else
					m_LastUsedBillSeries = Value
           Me.DirtyFields("LastUsedBillSeries") = "LastUsedBillSeries"
           Me.AssignmentParams("@param_LastUsedBillSeries") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   Public Property LastUsedBillNumber() As Integer
     Get
       If Not Me.IsAffected Then
   				Return m_LastUsedBillNumber
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastUsedBillNumber") Then
					Throw New ExpressionFoundException("LastUsedBillNumber")
				Else
					m_LastUsedBillNumber = Value
           Me.DirtyFields("LastUsedBillNumber") = "LastUsedBillNumber"
           Me.AssignmentParams("@param_LastUsedBillNumber") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' LastUsedBillStoreCode is an integer column of the LastUsed group.
   ''' </summary>
   Public Property LastUsedBillStoreCode() As Integer
     Get
       If Not Me.IsAffected Then
   				Return m_LastUsedBillStoreCode
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastUsedBillStoreCode") Then
					Throw New ExpressionFoundException("LastUsedBillStoreCode")
				Else
					m_LastUsedBillStoreCode = Value
           Me.DirtyFields("LastUsedBillStoreCode") = "LastUsedBillStoreCode"
           Me.AssignmentParams("@param_LastUsedBillStoreCode") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' LastUsedBillUserName is a string column of the LastUsed group.
   ''' </summary>
   Public Property LastUsedBillUserName() As String
     Get
       If Not Me.IsAffected Then
   				Return m_LastUsedBillUserName
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastUsedBillUserName") Then
					Throw New ExpressionFoundException("LastUsedBillUserName")
				Else
					m_LastUsedBillUserName = Value
           Me.DirtyFields("LastUsedBillUserName") = "LastUsedBillUserName"
           Me.AssignmentParams("@param_LastUsedBillUserName") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property

   ''' <summary>
   ''' LastUsedBillCustomerName is the final column property. Its key "LastUsedBillCustomerName" is
   ''' also the last column that SetFieldValuesToFieldMembers reads.
   ''' </summary>
   Public Property LastUsedBillCustomerName() As String
     Get
       If Not Me.IsAffected Then
   				Return m_LastUsedBillCustomerName
   			Else
           Throw New NoCurrentGiftCardTransException
   			End If
     End Get
     Set
       If Not Me.IsAffected Then

				If Me.ExpressionParams.ContainsKey("@param_LastUsedBillCustomerName") Then
					Throw New ExpressionFoundException("LastUsedBillCustomerName")
				Else
					m_LastUsedBillCustomerName = Value
           Me.DirtyFields("LastUsedBillCustomerName") = "LastUsedBillCustomerName"
           Me.AssignmentParams("@param_LastUsedBillCustomerName") = Value
				End If

           Else
               Throw New NoCurrentGiftCardTransException
           End If
       End Set
   End Property


''' <summary>
''' This constructor takes no condition. Transaction defaults to Nothing, and both arguments are
''' handed to GenericWrapper as given.
''' </summary>
Protected Sub New(Byval Connection as IDbConnection, Optional Byval Transaction as IDbTransaction = Nothing)

		MyBase.New(Connection, Transaction)
   	' Table is assigned only after the base constructor returns. From then on, members such as the
   	' error message in SetFieldValuesToFieldMembers see "GiftCardTrans".
   	Me.Table = "GiftCardTrans"

End Sub

   ''' <summary>
   ''' This overload forwards a condition string and a lock flag, which defaults to False, to the
   ''' base constructor. Whatever they select or lock is handled there.
   ''' </summary>
   Protected Sub New(Byval Condition as String, Byval Connection as IDbConnection, Optional Byval Transaction as IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

       MyBase.New(Condition, Connection, Transaction, IsLockRequired)
   	' As in the other constructor, Table is set after MyBase.New, and both overloads use the same
   	' table name.
   	Me.Table = "GiftCardTrans"

   End Sub


''' <summary>
''' This copies the reader's current row into the backing members, one column at a time, by name. It
''' assigns members directly and bypasses the setters, so it neither marks fields dirty nor fills
''' AssignmentParams. On any failure it closes the reader before throwing.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(Byval Reader as IDataReader)

	' Columns are read in the order the fields are declared. If a later column fails, the members
	' already copied keep their new values and the rest keep their old ones.
	Try

		' A null column is skipped rather than converted, so the member keeps its current value.
		' GetOrdinal is called twice per column, once for the null check and once for the read.
		If  Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) then
			' CType converts the boxed value. A value that does not fit, such as a 64-bit number
			' too large for Integer, raises an exception that the general handler below catches.
			m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) then
			m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("Status")) then
			m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Integer)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("GiftCardValue")) then
			m_GiftCardValue = CType(Reader.GetValue(Reader.GetOrdinal("GiftCardValue")), Double)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("TotalValueLoaded")) then
			m_TotalValueLoaded = CType(Reader.GetValue(Reader.GetOrdinal("TotalValueLoaded")), Double)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("TotalValueUsed")) then
			m_TotalValueUsed = CType(Reader.GetValue(Reader.GetOrdinal("TotalValueUsed")), Double)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("GRNDate")) then
			m_GRNDate = CType(Reader.GetValue(Reader.GetOrdinal("GRNDate")), Date)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("GRNSeries")) then
			m_GRNSeries = CType(Reader.GetValue(Reader.GetOrdinal("GRNSeries")), String)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("GRNNumber")) then
			m_GRNNumber = CType(Reader.GetValue(Reader.GetOrdinal("GRNNumber")), Integer)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("GRNUserName")) then
			m_GRNUserName = CType(Reader.GetValue(Reader.GetOrdinal("GRNUserName")), String)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastValueLoaded")) then
			m_LastValueLoaded = CType(Reader.GetValue(Reader.GetOrdinal("LastValueLoaded")), Double)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastLoadedBillDate")) then
			m_LastLoadedBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastLoadedBillDate")), Date)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastLoadedBillSeries")) then
			m_LastLoadedBillSeries = CType(Reader.GetValue(Reader.GetOrdinal("LastLoadedBillSeries")), String)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastLoadedBillNumber")) then
			m_LastLoadedBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastLoadedBillNumber")), Integer)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastLoadedBillStoreCode")) then
			m_LastLoadedBillStoreCode = CType(Reader.GetValue(Reader.GetOrdinal("LastLoadedBillStoreCode")), Integer)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastLoadedBillUserName")) then
			m_LastLoadedBillUserName = CType(Reader.GetValue(Reader.GetOrdinal("LastLoadedBillUserName")), String)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastLoadedBillCustomerName")) then
			m_LastLoadedBillCustomerName = CType(Reader.GetValue(Reader.GetOrdinal("LastLoadedBillCustomerName")), String)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastValueUsed")) then
			m_LastValueUsed = CType(Reader.GetValue(Reader.GetOrdinal("LastValueUsed")), Double)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastUsedBillDate")) then
			m_LastUsedBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastUsedBillDate")), Date)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastUsedBillSeries")) then
			m_LastUsedBillSeries = CType(Reader.GetValue(Reader.GetOrdinal("LastUsedBillSeries")), String)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastUsedBillNumber")) then
			m_LastUsedBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastUsedBillNumber")), Integer)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastUsedBillStoreCode")) then
			m_LastUsedBillStoreCode = CType(Reader.GetValue(Reader.GetOrdinal("LastUsedBillStoreCode")), Integer)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastUsedBillUserName")) then
			m_LastUsedBillUserName = CType(Reader.GetValue(Reader.GetOrdinal("LastUsedBillUserName")), String)
		End If

		If  Not Reader.IsDBNull(Reader.GetOrdinal("LastUsedBillCustomerName")) then
			m_LastUsedBillCustomerName = CType(Reader.GetValue(Reader.GetOrdinal("LastUsedBillCustomerName")), String)
		End If


	Catch i as IndexOutOfRangeException

	    ' The reader is closed before throwing, so the caller gets it back closed whenever this
	    ' method fails.
	    Reader.Close()
		' GetOrdinal raises IndexOutOfRangeException when the result set has no column of that
		' name. This line rewraps it with the exception's message and the table name.
		Throw New ApplicationException("The Field " & i.Message & " does not exist in table " & Me.Table)

	Catch ex as Exception

		' Any other failure, such as a cast that cannot be done, also closes the reader and passes
		' the same exception object on to the caller.
		Reader.Close()
		Throw ex
	End Try

End Sub
End Class
