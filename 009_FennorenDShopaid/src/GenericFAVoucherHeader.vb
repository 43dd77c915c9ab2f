' Holds one row of the FAVoucherHeader table as typed fields and records which columns the caller
' changes. Every property getter and setter first checks the inherited IsAffected flag and throws
' NoCurrentFAVoucherHeaderException when it is True. Each setter also refuses a column that
' already has an entry in ExpressionParams; otherwise it stores the value, marks the column in
' DirtyFields and puts the value into AssignmentParams under "@param_" plus the column name.
' SetFieldValuesToFieldMembers writes the backing fields straight from a data reader, so loaded
' values are not marked dirty and get no assignment parameter. Both constructors hand the
' connection and optional transaction to GenericWrapper and then set Table to "FAVoucherHeader".
Imports System

''' <summary>Generic base class for FAVoucherHeader. Do not make changes here; instead override the properties and methods in FAVoucherHeader.</summary>
<Serializable()> _
Public MustInherit Class GenericFAVoucherHeader
	Inherits GenericWrapper
	#Region "Accessors"
			#Region "VoucherDate Accessor"
				''' <summary>
				''' Backing field for VoucherDate. It stays at the DateTime default until a setter
				''' or the reader fills it, and a NULL column leaves it unchanged.
				''' </summary>
				Private m_VoucherDate As DateTime
				Public Property VoucherDate() As DateTime
					Get
						' Reads are allowed only while IsAffected is False, so the getter throws
						' instead of returning a value whenever the flag is set.
						If Me.IsAffected = False Then
							Return m_VoucherDate
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As DateTime)
						If Me.IsAffected = False Then
							' A column already bound in ExpressionParams cannot also take a plain
							' value. The exception is raised before anything is written, so the
							' field, DirtyFields and AssignmentParams keep their earlier state.
							If Me.ExpressionParams.ContainsKey("@param_VoucherDate") Then
								Throw New ExpressionFoundException("VoucherDate")
							End If   
							' The field, dirty marker and parameter are updated together.
							' DirtyFields is keyed by the column name, so setting VoucherDate
							' twice leaves one entry, and the second value overwrites the first
							' under "@param_VoucherDate".
							Me.m_VoucherDate = Value
							Me.DirtyFields("VoucherDate") = "VoucherDate"
							Me.AssignmentParams("@param_VoucherDate") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "VoucherID Accessor"
				''' <summary>
				''' Integer backing field, 0 until set or loaded.
				''' </summary>
				Private m_VoucherID As Integer
				Public Property VoucherID() As Integer
					Get
						If Me.IsAffected = False Then
							Return m_VoucherID
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As Integer)
						If Me.IsAffected = False Then
							' Same rule as the other setters: a column bound in ExpressionParams
							' rejects plain assignment, and nothing else changes.
							If Me.ExpressionParams.ContainsKey("@param_VoucherID") Then
								Throw New ExpressionFoundException("VoucherID")
							End If   
							' No range check is made, so any Integer, including 0 or a negative,
							' is recorded as a change.
							Me.m_VoucherID = Value
							Me.DirtyFields("VoucherID") = "VoucherID"
							Me.AssignmentParams("@param_VoucherID") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "VoucherNumber Accessor"
				''' <summary>
				''' String backing field, Nothing until set or loaded.
				''' </summary>
				Private m_VoucherNumber As String
				Public Property VoucherNumber() As String
					Get
						If Me.IsAffected = False Then
							Return m_VoucherNumber
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As String)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_VoucherNumber") Then
								Throw New ExpressionFoundException("VoucherNumber")
							End If   
							' There is no null or length check. Assigning Nothing stores Nothing
							' and places Nothing in AssignmentParams just like any other value.
							Me.m_VoucherNumber = Value
							Me.DirtyFields("VoucherNumber") = "VoucherNumber"
							Me.AssignmentParams("@param_VoucherNumber") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "TransactionNumber Accessor"
				''' <summary>
				''' Integer backing field kept apart from VoucherID. Each has its own dirty entry
				''' and parameter.
				''' </summary>
				Private m_TransactionNumber As Integer
				Public Property TransactionNumber() As Integer
					Get
						If Me.IsAffected = False Then
							Return m_TransactionNumber
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As Integer)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_TransactionNumber") Then
								Throw New ExpressionFoundException("TransactionNumber")
							End If   
							Me.m_TransactionNumber = Value
							Me.DirtyFields("TransactionNumber") = "TransactionNumber"
							Me.AssignmentParams("@param_TransactionNumber") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "VoucherTime Accessor"
				''' <summary>
				''' VoucherTime is a separate DateTime from VoucherDate. Setting one does not mark
				''' or change the other.
				''' </summary>
				Private m_VoucherTime As DateTime
				Public Property VoucherTime() As DateTime
					Get
						If Me.IsAffected = False Then
							Return m_VoucherTime
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As DateTime)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_VoucherTime") Then
								Throw New ExpressionFoundException("VoucherTime")
							End If   
							Me.m_VoucherTime = Value
							Me.DirtyFields("VoucherTime") = "VoucherTime"
							Me.AssignmentParams("@param_VoucherTime") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "VoucherAmount Accessor"
				''' <summary>
				''' Double backing field. Values read from the reader are converted with CType, so a
				''' decimal column value such as 12.50 arrives here as 12.5.
				''' </summary>
				Private m_VoucherAmount As Double
				Public Property VoucherAmount() As Double
					Get
						If Me.IsAffected = False Then
							Return m_VoucherAmount
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As Double)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_VoucherAmount") Then
								Throw New ExpressionFoundException("VoucherAmount")
							End If   
							' No rounding is applied, so the Double is passed on exactly as
							' assigned.
							Me.m_VoucherAmount = Value
							Me.DirtyFields("VoucherAmount") = "VoucherAmount"
							Me.AssignmentParams("@param_VoucherAmount") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "CreatedUser Accessor"
				''' <summary>
				''' String backing field, Nothing until set or loaded.
				''' </summary>
				Private m_CreatedUser As String
				Public Property CreatedUser() As String
					Get
						If Me.IsAffected = False Then
							Return m_CreatedUser
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As String)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_CreatedUser") Then
								Throw New ExpressionFoundException("CreatedUser")
							End If   
							' The stored value and the "@param_CreatedUser" parameter always match
							' after a successful set, because both come from the same Value.
							Me.m_CreatedUser = Value
							Me.DirtyFields("CreatedUser") = "CreatedUser"
							Me.AssignmentParams("@param_CreatedUser") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "ModifiedDate Accessor"
				''' <summary>
				''' DateTime backing field, separate from ModifiedTime; the two are set and tracked
				''' independently.
				''' </summary>
				Private m_ModifiedDate As DateTime
				Public Property ModifiedDate() As DateTime
					Get
						If Me.IsAffected = False Then
							Return m_ModifiedDate
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As DateTime)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
								Throw New ExpressionFoundException("ModifiedDate")
							End If   
							' Nothing here fills ModifiedDate automatically; it changes only when
							' this setter or the reader writes it.
							Me.m_ModifiedDate = Value
							Me.DirtyFields("ModifiedDate") = "ModifiedDate"
							Me.AssignmentParams("@param_ModifiedDate") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "ModifiedTime Accessor"
				''' <summary>
				''' DateTime backing field, separate from ModifiedDate.
				''' </summary>
				Private m_ModifiedTime As DateTime
				Public Property ModifiedTime() As DateTime
					Get
						If Me.IsAffected = False Then
							Return m_ModifiedTime
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As DateTime)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_ModifiedTime") Then
								Throw New ExpressionFoundException("ModifiedTime")
							End If   
							Me.m_ModifiedTime = Value
							Me.DirtyFields("ModifiedTime") = "ModifiedTime"
							Me.AssignmentParams("@param_ModifiedTime") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "ModifiedUser Accessor"
				''' <summary>
				''' String backing field, Nothing until set or loaded.
				''' </summary>
				Private m_ModifiedUser As String
				Public Property ModifiedUser() As String
					Get
						If Me.IsAffected = False Then
							Return m_ModifiedUser
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As String)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_ModifiedUser") Then
								Throw New ExpressionFoundException("ModifiedUser")
							End If   
							Me.m_ModifiedUser = Value
							Me.DirtyFields("ModifiedUser") = "ModifiedUser"
							Me.AssignmentParams("@param_ModifiedUser") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "Narration Accessor"
				''' <summary>
				''' String backing field, Nothing until set or loaded. Its length is not limited
				''' here.
				''' </summary>
				Private m_Narration As String
				Public Property Narration() As String
					Get
						If Me.IsAffected = False Then
							Return m_Narration
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As String)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_Narration") Then
								Throw New ExpressionFoundException("Narration")
							End If   
							Me.m_Narration = Value
							Me.DirtyFields("Narration") = "Narration"
							Me.AssignmentParams("@param_Narration") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "DeletedDate Accessor"
				''' <summary>
				''' DateTime backing field. A NULL column leaves the DateTime default in place, so
				''' that default cannot be told apart from a stored NULL.
				''' </summary>
				Private m_DeletedDate As DateTime
				Public Property DeletedDate() As DateTime
					Get
						If Me.IsAffected = False Then
							Return m_DeletedDate
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As DateTime)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_DeletedDate") Then
								Throw New ExpressionFoundException("DeletedDate")
							End If   
							Me.m_DeletedDate = Value
							Me.DirtyFields("DeletedDate") = "DeletedDate"
							Me.AssignmentParams("@param_DeletedDate") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "DeletedTime Accessor"
				''' <summary>
				''' DateTime backing field, separate from DeletedDate.
				''' </summary>
				Private m_DeletedTime As DateTime
				Public Property DeletedTime() As DateTime
					Get
						If Me.IsAffected = False Then
							Return m_DeletedTime
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As DateTime)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_DeletedTime") Then
								Throw New ExpressionFoundException("DeletedTime")
							End If   
							Me.m_DeletedTime = Value
							Me.DirtyFields("DeletedTime") = "DeletedTime"
							Me.AssignmentParams("@param_DeletedTime") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "DeletedUser Accessor"
				''' <summary>
				''' String backing field, Nothing until set or loaded.
				''' </summary>
				Private m_DeletedUser As String
				Public Property DeletedUser() As String
					Get
						If Me.IsAffected = False Then
							Return m_DeletedUser
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As String)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_DeletedUser") Then
								Throw New ExpressionFoundException("DeletedUser")
							End If   
							Me.m_DeletedUser = Value
							Me.DirtyFields("DeletedUser") = "DeletedUser"
							Me.AssignmentParams("@param_DeletedUser") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
			#Region "TransactionValidity Accessor"
				''' <summary>
				''' Integer backing field, 0 until set or loaded. The setter accepts any Integer
				''' without validation.
				''' </summary>
				Private m_TransactionValidity As Integer
				Public Property TransactionValidity() As Integer
					Get
						If Me.IsAffected = False Then
							Return m_TransactionValidity
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Get
					Set(ByVal Value As Integer)
						If Me.IsAffected = False Then
							If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
								Throw New ExpressionFoundException("TransactionValidity")
							End If   
							' This is the last accessor with the shared pattern. A column added to
							' this class needs all three writes here plus a matching block in
							' SetFieldValuesToFieldMembers.
							Me.m_TransactionValidity = Value
							Me.DirtyFields("TransactionValidity") = "TransactionValidity"
							Me.AssignmentParams("@param_TransactionValidity") = Value
						Else
							Throw New NoCurrentFAVoucherHeaderException()
						End If
					End Set
				End Property

			#End Region
	#End Region

	''' <summary>
	''' Constructor without a condition. Table is assigned only after MyBase.New returns, since VB
	''' requires the base constructor call to come first.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "FAVoucherHeader"
	End Sub

	''' <summary>
	''' Constructor taking a condition. Condition and IsLockRequired, which defaults to False, are
	''' passed unchanged to the base constructor along with the optional transaction.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "FAVoucherHeader"
	End Sub

	''' <summary>Method to set dataReader values to fieldMembers</summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader as System.Data.IDataReader)
		' Columns are copied in a fixed order. If one fails, fields copied before it keep their
		' new values and the rest keep their old ones.
		Try

			#Region "Set VoucherDate Value"
			' Each column is looked up by name with GetOrdinal, so the reader must expose every
			' column listed here. A NULL column is skipped and does not clear the field.
			If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then
				' Writing the field directly bypasses the property setter. The IsAffected and
				' ExpressionParams checks are skipped, and DirtyFields and AssignmentParams stay
				' untouched.
				Me.m_VoucherDate = CType(Reader.GetValue(Reader.GetOrdinal("VoucherDate")), DateTime)
			End If
			#End Region
			#Region "Set VoucherID Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherID")) Then
				' CType must be able to convert the column value to Integer; a value it cannot
				' convert raises an exception that ends the copy at this column.
				Me.m_VoucherID = CType(Reader.GetValue(Reader.GetOrdinal("VoucherID")), Integer)
			End If
			#End Region
			#Region "Set VoucherNumber Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherNumber")) Then
				' CType to String converts non-string column values to text.
				Me.m_VoucherNumber = CType(Reader.GetValue(Reader.GetOrdinal("VoucherNumber")), String)
			End If
			#End Region
			#Region "Set TransactionNumber Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) Then
				' Converted to Integer like VoucherID. A value outside the Integer range raises an
				' overflow exception.
				Me.m_TransactionNumber = CType(Reader.GetValue(Reader.GetOrdinal("TransactionNumber")), Integer)
			End If
			#End Region
			#Region "Set VoucherTime Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherTime")) Then
				' Read separately from VoucherDate, so each field reflects only its own column.
				Me.m_VoucherTime = CType(Reader.GetValue(Reader.GetOrdinal("VoucherTime")), DateTime)
			End If
			#End Region
			#Region "Set VoucherAmount Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherAmount")) Then
				' CType accepts any numeric column type convertible to Double.
				Me.m_VoucherAmount = CType(Reader.GetValue(Reader.GetOrdinal("VoucherAmount")), Double)
			End If
			#End Region
			#Region "Set CreatedUser Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then
				Me.m_CreatedUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedUser")), String)
			End If
			#End Region
			#Region "Set ModifiedDate Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
				' A NULL ModifiedDate leaves whatever value the field held before this call.
				Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
			End If
			#End Region
			#Region "Set ModifiedTime Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedTime")) Then
				Me.m_ModifiedTime = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedTime")), DateTime)
			End If
			#End Region
			#Region "Set ModifiedUser Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then
				Me.m_ModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")), String)
			End If
			#End Region
			#Region "Set Narration Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("Narration")) Then
				' Narration is copied as text, with no trimming.
				Me.m_Narration = CType(Reader.GetValue(Reader.GetOrdinal("Narration")), String)
			End If
			#End Region
			#Region "Set DeletedDate Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedDate")) Then
				Me.m_DeletedDate = CType(Reader.GetValue(Reader.GetOrdinal("DeletedDate")), DateTime)
			End If
			#End Region
			#Region "Set DeletedTime Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedTime")) Then
				' A NULL DeletedTime likewise keeps the earlier field value.
				Me.m_DeletedTime = CType(Reader.GetValue(Reader.GetOrdinal("DeletedTime")), DateTime)
			End If
			#End Region
			#Region "Set DeletedUser Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedUser")) Then
				Me.m_DeletedUser = CType(Reader.GetValue(Reader.GetOrdinal("DeletedUser")), String)
			End If
			#End Region
			#Region "Set TransactionValidity Value"
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
				' Last column copied. After this point every non-NULL column has been written into
				' its backing field.
				Me.m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
			End If
			#End Region
		Catch ex As Exception
			' Any failure from the reader or a conversion is passed on to the caller. Fields
			' already copied are not rolled back.
			Throw ex
		End Try
	End Sub
End Class
