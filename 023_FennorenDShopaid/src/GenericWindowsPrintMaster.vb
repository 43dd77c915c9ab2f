' Defines an abstract, serializable record type whose sixteen properties mirror the columns of the
' "WindowsPrintMaster" table, on top of GenericWrapper. Values enter the backing fields in two
' ways: the property setters, which also log each change in the inherited DirtyFields and
' AssignmentParams collections, and SetFieldValuesToFieldMembers, which copies a data-reader row
' straight into the fields without logging anything. Both getters and setters refuse to work once
' the inherited IsAffected flag is true. Each constructor must name the table after the base
' constructor has run.
Option Strict On
Option Explicit On
Imports Fennoren.DShopaid.Exceptions
Imports Fennoren

''' <summary>
''' Declared MustInherit, so only a derived class can be created; the constructors below are
''' Protected for the same reason. Serializable applies to the fields declared here, and the base
''' type must also be serializable for an instance to be serialized.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericWindowsPrintMaster
	Inherits GenericWrapper

		''' <summary>
		''' One backing field per table column, with the same name after the "m_" prefix. Each field
		''' is written only by its property setter or by SetFieldValuesToFieldMembers.
		''' </summary>
		Private m_DocumentID As Integer
		Private m_SeriesTransID As Integer
		Private m_StoredProcedure As String
		Private m_Sections As String
		''' <summary>
		''' Byte rather than Boolean, so this field holds any value from 0 to 255 exactly as read or
		''' assigned; the same applies to m_IsHavingDiscount.
		''' </summary>
		Private m_IsHavingFree As Byte
		Private m_FreeCols As String
		Private m_IsHavingDiscount As Byte
		Private m_DiscountCols As String
		Private m_QuantityCols As String
		Private m_ProductNameCols As String
		Private m_ResultTableNames As String
		Private m_InputParameters As String
		Private m_DefaultParameterValues As String
		Private m_BeginningSortCols As String
		Private m_TrailingSortCols As String
		Private m_PrintCountTable As String

	Public Property DocumentID() As Integer
		Get
			' When IsAffected is true the property is unreadable and throws
			' NoCurrentWindowsPrintMasterException instead of returning the stale field value.
			If Not Me.IsAffected Then
				Return m_DocumentID
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As Integer)
			If Not Me.IsAffected Then
				' Order matters: the IsAffected check runs first, then the ExpressionParams check,
				' and only after both pass is anything written. A rejected assignment therefore
				' leaves the field, DirtyFields and AssignmentParams unchanged. An existing
				' "@param_DocumentID" entry in ExpressionParams blocks any plain value for this
				' column.
				If ExpressionParams.ContainsKey("@param_DocumentID") Then
					Throw New ExpressionFoundException("DocumentID")
				End If
				m_DocumentID = Value
				' The key and the value are both the property name. Setting the same property
				' again overwrites the same entry, so repeated assignments never add duplicates.
				DirtyFields("DocumentID") = "DocumentID"
				' Worked example: setting DocumentID = 5 on a fresh instance leaves m_DocumentID =
				' 5, DirtyFields("DocumentID") = "DocumentID" and
				' AssignmentParams("@param_DocumentID") = 5 (boxed as Object). Setting it to 7
				' afterwards replaces only those same three values.
				AssignmentParams("@param_DocumentID") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property SeriesTransID() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_SeriesTransID
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
					Throw New ExpressionFoundException("SeriesTransID")
				End If
				m_SeriesTransID = Value
				DirtyFields("SeriesTransID") = "SeriesTransID"
				AssignmentParams("@param_SeriesTransID") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property StoredProcedure() As String
		Get
			If Not Me.IsAffected Then
				Return m_StoredProcedure
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_StoredProcedure") Then
					Throw New ExpressionFoundException("StoredProcedure")
				End If
				m_StoredProcedure = Value
				DirtyFields("StoredProcedure") = "StoredProcedure"
				AssignmentParams("@param_StoredProcedure") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property Sections() As String
		Get
			If Not Me.IsAffected Then
				Return m_Sections
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Sections") Then
					Throw New ExpressionFoundException("Sections")
				End If
				m_Sections = Value
				DirtyFields("Sections") = "Sections"
				AssignmentParams("@param_Sections") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	''' <summary>
	''' Because the setter takes a Byte, callers passing an Integer must convert it first under
	''' Option Strict, and values outside 0–255 fail at that conversion rather than here.
	''' </summary>
	Public Property IsHavingFree() As Byte
		Get
			If Not Me.IsAffected Then
				Return m_IsHavingFree
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As Byte)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsHavingFree") Then
					Throw New ExpressionFoundException("IsHavingFree")
				End If
				m_IsHavingFree = Value
				DirtyFields("IsHavingFree") = "IsHavingFree"
				AssignmentParams("@param_IsHavingFree") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property FreeCols() As String
		Get
			If Not Me.IsAffected Then
				Return m_FreeCols
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeCols") Then
					Throw New ExpressionFoundException("FreeCols")
				End If
				m_FreeCols = Value
				DirtyFields("FreeCols") = "FreeCols"
				AssignmentParams("@param_FreeCols") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property IsHavingDiscount() As Byte
		Get
			If Not Me.IsAffected Then
				Return m_IsHavingDiscount
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As Byte)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsHavingDiscount") Then
					Throw New ExpressionFoundException("IsHavingDiscount")
				End If
				m_IsHavingDiscount = Value
				DirtyFields("IsHavingDiscount") = "IsHavingDiscount"
				AssignmentParams("@param_IsHavingDiscount") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property DiscountCols() As String
		Get
			If Not Me.IsAffected Then
				Return m_DiscountCols
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_DiscountCols") Then
					Throw New ExpressionFoundException("DiscountCols")
				End If
				m_DiscountCols = Value
				DirtyFields("DiscountCols") = "DiscountCols"
				AssignmentParams("@param_DiscountCols") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property QuantityCols() As String
		Get
			If Not Me.IsAffected Then
				Return m_QuantityCols
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_QuantityCols") Then
					Throw New ExpressionFoundException("QuantityCols")
				End If
				m_QuantityCols = Value
				DirtyFields("QuantityCols") = "QuantityCols"
				AssignmentParams("@param_QuantityCols") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	''' <summary>
	''' Same guarded pattern. The string is stored as given, including Nothing or an empty string;
	''' no trimming or validation takes place.
	''' </summary>
	Public Property ProductNameCols() As String
		Get
			If Not Me.IsAffected Then
				Return m_ProductNameCols
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ProductNameCols") Then
					Throw New ExpressionFoundException("ProductNameCols")
				End If
				m_ProductNameCols = Value
				DirtyFields("ProductNameCols") = "ProductNameCols"
				AssignmentParams("@param_ProductNameCols") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property ResultTableNames() As String
		Get
			If Not Me.IsAffected Then
				Return m_ResultTableNames
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ResultTableNames") Then
					Throw New ExpressionFoundException("ResultTableNames")
				End If
				m_ResultTableNames = Value
				DirtyFields("ResultTableNames") = "ResultTableNames"
				AssignmentParams("@param_ResultTableNames") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property InputParameters() As String
		Get
			If Not Me.IsAffected Then
				Return m_InputParameters
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_InputParameters") Then
					Throw New ExpressionFoundException("InputParameters")
				End If
				m_InputParameters = Value
				DirtyFields("InputParameters") = "InputParameters"
				AssignmentParams("@param_InputParameters") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property DefaultParameterValues() As String
		Get
			If Not Me.IsAffected Then
				Return m_DefaultParameterValues
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_DefaultParameterValues") Then
					Throw New ExpressionFoundException("DefaultParameterValues")
				End If
				m_DefaultParameterValues = Value
				DirtyFields("DefaultParameterValues") = "DefaultParameterValues"
				AssignmentParams("@param_DefaultParameterValues") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property BeginningSortCols() As String
		Get
			If Not Me.IsAffected Then
				Return m_BeginningSortCols
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_BeginningSortCols") Then
					Throw New ExpressionFoundException("BeginningSortCols")
				End If
				m_BeginningSortCols = Value
				DirtyFields("BeginningSortCols") = "BeginningSortCols"
				AssignmentParams("@param_BeginningSortCols") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property TrailingSortCols() As String
		Get
			If Not Me.IsAffected Then
				Return m_TrailingSortCols
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_TrailingSortCols") Then
					Throw New ExpressionFoundException("TrailingSortCols")
				End If
				m_TrailingSortCols = Value
				DirtyFields("TrailingSortCols") = "TrailingSortCols"
				AssignmentParams("@param_TrailingSortCols") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	Public Property PrintCountTable() As String
		Get
			If Not Me.IsAffected Then
				Return m_PrintCountTable
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Get
		Set(Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_PrintCountTable") Then
					Throw New ExpressionFoundException("PrintCountTable")
				End If
				m_PrintCountTable = Value
				DirtyFields("PrintCountTable") = "PrintCountTable"
				AssignmentParams("@param_PrintCountTable") = Value
			Else
				Throw New NoCurrentWindowsPrintMasterException
			End If
		End Set
	End Property

	''' <summary>
	''' Builds an instance from a connection and an optional transaction only, with no row
	''' condition. Table is assigned after MyBase.New, so the base constructor itself runs before
	''' Table holds "WindowsPrintMaster".
	''' </summary>
	Protected Sub New (ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "WindowsPrintMaster"
	End Sub
	''' <summary>
	''' Variant that also passes a row Condition string and a lock flag, which defaults to False,
	''' through to GenericWrapper. The table name is again set only after the base call returns.
	''' </summary>
	Protected Sub New (ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "WindowsPrintMaster"
	End Sub

	''' <summary>
	''' Copies one row from an already-positioned reader into the backing fields. It writes the m_
	''' fields directly, so it neither checks IsAffected nor touches DirtyFields or
	''' AssignmentParams. Loaded values therefore do not count as changes. Derived classes may
	''' override it.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(Reader as IDataReader)
		Try
			' GetOrdinal is looked up by column name, so the reader's result set must contain
			' every one of these sixteen columns or the lookup throws. A column order that differs
			' from the declaration order is fine.
			If Not Reader.IsDBNull(Reader.GetOrdinal("DocumentID")) Then
				' A NULL column is skipped, not cleared, so the field keeps whatever it held
				' before. That is 0 or Nothing on a fresh instance, or the previous row's value if
				' the method is called twice.
				m_DocumentID = CType(Reader.GetValue(Reader.GetOrdinal("DocumentID")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
				m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("StoredProcedure")) Then
				' A non-string value is converted with VB's string conversion rules, for example
				' the number 12 becomes "12", rather than being rejected.
				m_StoredProcedure = CType(Reader.GetValue(Reader.GetOrdinal("StoredProcedure")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Sections")) Then
				m_Sections = CType(Reader.GetValue(Reader.GetOrdinal("Sections")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsHavingFree")) Then
				' CType on the boxed value converts at run time. A stored 1 of any integral type
				' becomes Byte 1, while a value such as 300 or -1 throws OverflowException and
				' stops the load midway, leaving the earlier fields already assigned.
				m_IsHavingFree = CType(Reader.GetValue(Reader.GetOrdinal("IsHavingFree")), Byte)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeCols")) Then
				m_FreeCols = CType(Reader.GetValue(Reader.GetOrdinal("FreeCols")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsHavingDiscount")) Then
				m_IsHavingDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsHavingDiscount")), Byte)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountCols")) Then
				m_DiscountCols = CType(Reader.GetValue(Reader.GetOrdinal("DiscountCols")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("QuantityCols")) Then
				m_QuantityCols = CType(Reader.GetValue(Reader.GetOrdinal("QuantityCols")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductNameCols")) Then
				m_ProductNameCols = CType(Reader.GetValue(Reader.GetOrdinal("ProductNameCols")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ResultTableNames")) Then
				m_ResultTableNames = CType(Reader.GetValue(Reader.GetOrdinal("ResultTableNames")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("InputParameters")) Then
				m_InputParameters = CType(Reader.GetValue(Reader.GetOrdinal("InputParameters")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultParameterValues")) Then
				m_DefaultParameterValues = CType(Reader.GetValue(Reader.GetOrdinal("DefaultParameterValues")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BeginningSortCols")) Then
				m_BeginningSortCols = CType(Reader.GetValue(Reader.GetOrdinal("BeginningSortCols")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TrailingSortCols")) Then
				m_TrailingSortCols = CType(Reader.GetValue(Reader.GetOrdinal("TrailingSortCols")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCountTable")) Then
				m_PrintCountTable = CType(Reader.GetValue(Reader.GetOrdinal("PrintCountTable")), String)
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub


End Class
