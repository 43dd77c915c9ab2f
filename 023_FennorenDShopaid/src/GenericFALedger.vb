' Maps one row of the FALedgers table onto a base class for ledger entities, using state inherited
' from GenericWrapper: DirtyFields, AssignmentParams, ExpressionParams, IsAffected and Table.
' SetFieldValuesToFieldMembers fills the private fields from an open data reader and marks nothing
' as changed. Each property setter, and SetProperties in bulk, records the column name in
' DirtyFields and its value in AssignmentParams under an @param_ key. Every property getter and
' setter throws NoCurrentFaLedgerException once IsAffected() returns True. GetProperties reads
' values back through those same getters by reflection.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Collections

''' <summary>
''' The attribute lets the runtime serialize instances. Binary serialization copies fields rather
''' than properties, so the m_ members below travel with the object even when IsAffected() would
''' block their getters.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericFALedger : Inherits GenericWrapper

	''' <summary>
	''' Each m_ field holds the column of the same name and is filled only by
	''' SetFieldValuesToFieldMembers or by the matching property setter. Until then it keeps the
	''' type's default: 0, False, Nothing, or DateTime's default value.
	''' </summary>
	Private m_ID As Integer
	''' <summary>
	''' Byte limits this to 0 through 255. On load, CType converts the column value, so a stored
	''' value outside that range raises an OverflowException, which the generic catch in
	''' SetFieldValuesToFieldMembers rethrows after closing the reader.
	''' </summary>
	Private m_LinkID As Byte
	Private m_LedgerId As String
	Private m_SubID As Byte
	Private m_LedgerName As String
	Private m_GroupId As Integer
	Private m_Hierarchy As String
	Private m_TPB As String
	''' <summary>
	''' Stored as Double like all the amount fields. This class never derives it from, or checks it
	''' against, the monthly totals or ClosingBalance.
	''' </summary>
	Private m_OpeningBalance As Double
	''' <summary>
	''' Twelve Cr/Db pairs follow, one pair per month, each loaded from and assigned to its own
	''' column. No code here adds them together, so each month is independent of the others.
	''' </summary>
	Private m_JanCr As Double
	Private m_JanDb As Double
	Private m_FebCr As Double
	Private m_FebDb As Double
	Private m_MarCr As Double
	Private m_MarDb As Double
	Private m_AprCr As Double
	Private m_AprDb As Double
	Private m_MayCr As Double
	Private m_MayDb As Double
	Private m_JunCr As Double
	Private m_JunDb As Double
	Private m_JulCr As Double
	Private m_JulDb As Double
	Private m_AugCr As Double
	Private m_AugDb As Double
	Private m_SepCr As Double
	Private m_SepDb As Double
	Private m_OctCr As Double
	Private m_OctDb As Double
	Private m_NovCr As Double
	Private m_NovDb As Double
	Private m_DecCr As Double
	Private m_DecDb As Double
	''' <summary>
	''' These yearly totals are separate columns, not computed values. For example, setting JanCr to
	''' 100 leaves YearlyCr exactly as it was loaded or last set.
	''' </summary>
	Private m_YearlyCr As Double
	Private m_YearlyDb As Double
	Private m_IsActive As Boolean
	Private m_CreatedByUser As String
	Private m_CreationDate As DateTime
	Private m_ModifiedByUser As String
	Private m_ModifiedDate As DateTime
	''' <summary>
	''' Loaded and assigned like any other column. Nothing in this class recalculates it when
	''' OpeningBalance or the monthly amounts change.
	''' </summary>
	Private m_ClosingBalance As Double
	''' <summary>
	''' The financial period bounds are plain DateTime columns. No code here enforces that
	''' FinancialStartDate comes before FinancialEndDate.
	''' </summary>
	Private m_FinancialStartDate As DateTime
	Private m_FinancialEndDate As DateTime

	''' <summary>
	''' The pattern for every property: the getter returns the cached field only while IsAffected()
	''' is False. The setter updates the field and queues the value for the next write to the
	''' database.
	''' </summary>
	Public Property ID() As Integer
		Get
			' The guard runs first, so after IsAffected() turns True even reading a value that was
			' loaded earlier throws instead of returning stale data.
			If (Not IsAffected()) Then Return Me.m_ID
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Integer)
			' Assignment is refused under the same condition as reading, so nothing can be queued
			' against a wrapper whose IsAffected() is True.
			If (Not IsAffected()) Then
				' A column already present in ExpressionParams under the same @param_ key cannot
				' also take a literal value. The check runs before any state changes, so a
				' rejected set leaves the field, DirtyFields and AssignmentParams untouched.
				If (Me.ExpressionParams.ContainsKey("@param_ID")) Then
					Throw New ExpressionFoundException("ID")
				End If
				' The field, the dirty marker and the parameter are written in that order. A later
				' getter call returns the new value even though the database row has not been
				' written yet.
				Me.m_ID = Value
				' The key and the value are both the column name, so DirtyFields works as a set.
				' Setting ID twice still leaves a single entry.
				Me.DirtyFields("ID") = "ID"
				' Later sets overwrite the same key, so only the last value assigned before a
				' write is sent as @param_ID.
				Me.AssignmentParams("@param_ID") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' Same guard and queueing pattern as ID. Only values 0 through 255 can be assigned, because
	''' the property type is Byte.
	''' </summary>
	Public Property LinkID() As Byte
		Get
			If (Not IsAffected()) Then Return Me.m_LinkID
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Byte)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_LinkID")) Then
					Throw New ExpressionFoundException("LinkID")
				End If
				Me.m_LinkID = Value
				Me.DirtyFields("LinkID") = "LinkID"
				Me.AssignmentParams("@param_LinkID") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' Holds a String, so Nothing can be assigned and is queued as Nothing in AssignmentParams.
	''' What that means for the stored column depends on how GenericWrapper builds its command.
	''' </summary>
	Public Property LedgerId() As String
		Get
			If (Not IsAffected()) Then Return Me.m_LedgerId
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_LedgerId")) Then
					Throw New ExpressionFoundException("LedgerId")
				End If
				Me.m_LedgerId = Value
				Me.DirtyFields("LedgerId") = "LedgerId"
				Me.AssignmentParams("@param_LedgerId") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' A second Byte column with the same 0 to 255 range as LinkID.
	''' </summary>
	Public Property SubID() As Byte
		Get
			If (Not IsAffected()) Then Return Me.m_SubID
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Byte)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_SubID")) Then
					Throw New ExpressionFoundException("SubID")
				End If
				Me.m_SubID = Value
				Me.DirtyFields("SubID") = "SubID"
				Me.AssignmentParams("@param_SubID") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' Same pattern. Any String is accepted, including an empty one; no length or format check is
	''' made here.
	''' </summary>
	Public Property LedgerName() As String
		Get
			If (Not IsAffected()) Then Return Me.m_LedgerName
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_LedgerName")) Then
					Throw New ExpressionFoundException("LedgerName")
				End If
				Me.m_LedgerName = Value
				Me.DirtyFields("LedgerName") = "LedgerName"
				Me.AssignmentParams("@param_LedgerName") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	Public Property GroupId() As Integer
		Get
			If (Not IsAffected()) Then Return Me.m_GroupId
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Integer)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_GroupId")) Then
					Throw New ExpressionFoundException("GroupId")
				End If
				Me.m_GroupId = Value
				Me.DirtyFields("GroupId") = "GroupId"
				Me.AssignmentParams("@param_GroupId") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' The text is stored and queued exactly as given; this class never parses or validates it.
	''' </summary>
	Public Property Hierarchy() As String
		Get
			If (Not IsAffected()) Then Return Me.m_Hierarchy
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_Hierarchy")) Then
					Throw New ExpressionFoundException("Hierarchy")
				End If
				Me.m_Hierarchy = Value
				Me.DirtyFields("Hierarchy") = "Hierarchy"
				Me.AssignmentParams("@param_Hierarchy") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' A String column, handled through the same guard, expression check and queueing steps as the
	''' others.
	''' </summary>
	Public Property TPB() As String
		Get
			If (Not IsAffected()) Then Return Me.m_TPB
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_TPB")) Then
					Throw New ExpressionFoundException("TPB")
				End If
				Me.m_TPB = Value
				Me.DirtyFields("TPB") = "TPB"
				Me.AssignmentParams("@param_TPB") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' Assigning a new opening amount marks only OpeningBalance as dirty. Dependent columns such as
	''' ClosingBalance are not touched.
	''' </summary>
	Public Property OpeningBalance() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_OpeningBalance
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_OpeningBalance")) Then
					Throw New ExpressionFoundException("OpeningBalance")
				End If
				Me.m_OpeningBalance = Value
				Me.DirtyFields("OpeningBalance") = "OpeningBalance"
				Me.AssignmentParams("@param_OpeningBalance") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' The first of the monthly credit and debit properties. Each one dirties only its own column,
	''' so updating one month leaves the other eleven out of the next assignment unless they are set
	''' too.
	''' </summary>
	Public Property JanCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_JanCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_JanCr")) Then
					Throw New ExpressionFoundException("JanCr")
				End If
				Me.m_JanCr = Value
				Me.DirtyFields("JanCr") = "JanCr"
				Me.AssignmentParams("@param_JanCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' The debit half of the January pair, with the same independent dirty tracking as JanCr.
	''' </summary>
	Public Property JanDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_JanDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_JanDb")) Then
					Throw New ExpressionFoundException("JanDb")
				End If
				Me.m_JanDb = Value
				Me.DirtyFields("JanDb") = "JanDb"
				Me.AssignmentParams("@param_JanDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' February credit, same pattern as the January pair.
	''' </summary>
	Public Property FebCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_FebCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_FebCr")) Then
					Throw New ExpressionFoundException("FebCr")
				End If
				Me.m_FebCr = Value
				Me.DirtyFields("FebCr") = "FebCr"
				Me.AssignmentParams("@param_FebCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' February debit.
	''' </summary>
	Public Property FebDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_FebDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_FebDb")) Then
					Throw New ExpressionFoundException("FebDb")
				End If
				Me.m_FebDb = Value
				Me.DirtyFields("FebDb") = "FebDb"
				Me.AssignmentParams("@param_FebDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' March credit.
	''' </summary>
	Public Property MarCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_MarCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_MarCr")) Then
					Throw New ExpressionFoundException("MarCr")
				End If
				Me.m_MarCr = Value
				Me.DirtyFields("MarCr") = "MarCr"
				Me.AssignmentParams("@param_MarCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' March debit.
	''' </summary>
	Public Property MarDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_MarDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_MarDb")) Then
					Throw New ExpressionFoundException("MarDb")
				End If
				Me.m_MarDb = Value
				Me.DirtyFields("MarDb") = "MarDb"
				Me.AssignmentParams("@param_MarDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' April credit.
	''' </summary>
	Public Property AprCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_AprCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_AprCr")) Then
					Throw New ExpressionFoundException("AprCr")
				End If
				Me.m_AprCr = Value
				Me.DirtyFields("AprCr") = "AprCr"
				Me.AssignmentParams("@param_AprCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' April debit.
	''' </summary>
	Public Property AprDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_AprDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_AprDb")) Then
					Throw New ExpressionFoundException("AprDb")
				End If
				Me.m_AprDb = Value
				Me.DirtyFields("AprDb") = "AprDb"
				Me.AssignmentParams("@param_AprDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' May credit.
	''' </summary>
	Public Property MayCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_MayCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_MayCr")) Then
					Throw New ExpressionFoundException("MayCr")
				End If
				Me.m_MayCr = Value
				Me.DirtyFields("MayCr") = "MayCr"
				Me.AssignmentParams("@param_MayCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' May debit.
	''' </summary>
	Public Property MayDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_MayDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_MayDb")) Then
					Throw New ExpressionFoundException("MayDb")
				End If
				Me.m_MayDb = Value
				Me.DirtyFields("MayDb") = "MayDb"
				Me.AssignmentParams("@param_MayDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' June credit.
	''' </summary>
	Public Property JunCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_JunCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_JunCr")) Then
					Throw New ExpressionFoundException("JunCr")
				End If
				Me.m_JunCr = Value
				Me.DirtyFields("JunCr") = "JunCr"
				Me.AssignmentParams("@param_JunCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' June debit.
	''' </summary>
	Public Property JunDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_JunDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_JunDb")) Then
					Throw New ExpressionFoundException("JunDb")
				End If
				Me.m_JunDb = Value
				Me.DirtyFields("JunDb") = "JunDb"
				Me.AssignmentParams("@param_JunDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' July credit.
	''' </summary>
	Public Property JulCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_JulCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_JulCr")) Then
					Throw New ExpressionFoundException("JulCr")
				End If
				Me.m_JulCr = Value
				Me.DirtyFields("JulCr") = "JulCr"
				Me.AssignmentParams("@param_JulCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' July debit.
	''' </summary>
	Public Property JulDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_JulDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_JulDb")) Then
					Throw New ExpressionFoundException("JulDb")
				End If
				Me.m_JulDb = Value
				Me.DirtyFields("JulDb") = "JulDb"
				Me.AssignmentParams("@param_JulDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' August credit.
	''' </summary>
	Public Property AugCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_AugCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_AugCr")) Then
					Throw New ExpressionFoundException("AugCr")
				End If
				Me.m_AugCr = Value
				Me.DirtyFields("AugCr") = "AugCr"
				Me.AssignmentParams("@param_AugCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' August debit.
	''' </summary>
	Public Property AugDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_AugDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_AugDb")) Then
					Throw New ExpressionFoundException("AugDb")
				End If
				Me.m_AugDb = Value
				Me.DirtyFields("AugDb") = "AugDb"
				Me.AssignmentParams("@param_AugDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' September credit.
	''' </summary>
	Public Property SepCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_SepCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_SepCr")) Then
					Throw New ExpressionFoundException("SepCr")
				End If
				Me.m_SepCr = Value
				Me.DirtyFields("SepCr") = "SepCr"
				Me.AssignmentParams("@param_SepCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' September debit.
	''' </summary>
	Public Property SepDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_SepDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_SepDb")) Then
					Throw New ExpressionFoundException("SepDb")
				End If
				Me.m_SepDb = Value
				Me.DirtyFields("SepDb") = "SepDb"
				Me.AssignmentParams("@param_SepDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' October credit.
	''' </summary>
	Public Property OctCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_OctCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_OctCr")) Then
					Throw New ExpressionFoundException("OctCr")
				End If
				Me.m_OctCr = Value
				Me.DirtyFields("OctCr") = "OctCr"
				Me.AssignmentParams("@param_OctCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' October debit.
	''' </summary>
	Public Property OctDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_OctDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_OctDb")) Then
					Throw New ExpressionFoundException("OctDb")
				End If
				Me.m_OctDb = Value
				Me.DirtyFields("OctDb") = "OctDb"
				Me.AssignmentParams("@param_OctDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' November credit.
	''' </summary>
	Public Property NovCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_NovCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_NovCr")) Then
					Throw New ExpressionFoundException("NovCr")
				End If
				Me.m_NovCr = Value
				Me.DirtyFields("NovCr") = "NovCr"
				Me.AssignmentParams("@param_NovCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' November debit.
	''' </summary>
	Public Property NovDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_NovDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_NovDb")) Then
					Throw New ExpressionFoundException("NovDb")
				End If
				Me.m_NovDb = Value
				Me.DirtyFields("NovDb") = "NovDb"
				Me.AssignmentParams("@param_NovDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' December credit.
	''' </summary>
	Public Property DecCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_DecCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_DecCr")) Then
					Throw New ExpressionFoundException("DecCr")
				End If
				Me.m_DecCr = Value
				Me.DirtyFields("DecCr") = "DecCr"
				Me.AssignmentParams("@param_DecCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' December debit, the last of the monthly pairs.
	''' </summary>
	Public Property DecDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_DecDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_DecDb")) Then
					Throw New ExpressionFoundException("DecDb")
				End If
				Me.m_DecDb = Value
				Me.DirtyFields("DecDb") = "DecDb"
				Me.AssignmentParams("@param_DecDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' Setting this does not check that it matches the sum of the twelve monthly credits; the value
	''' is queued as given.
	''' </summary>
	Public Property YearlyCr() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_YearlyCr
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_YearlyCr")) Then
					Throw New ExpressionFoundException("YearlyCr")
				End If
				Me.m_YearlyCr = Value
				Me.DirtyFields("YearlyCr") = "YearlyCr"
				Me.AssignmentParams("@param_YearlyCr") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' The yearly debit total, likewise stored without reference to the monthly debit columns.
	''' </summary>
	Public Property YearlyDb() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_YearlyDb
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_YearlyDb")) Then
					Throw New ExpressionFoundException("YearlyDb")
				End If
				Me.m_YearlyDb = Value
				Me.DirtyFields("YearlyDb") = "YearlyDb"
				Me.AssignmentParams("@param_YearlyDb") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' A Boolean flag. A NULL in the database leaves the field at False when the row is loaded.
	''' </summary>
	Public Property IsActive() As Boolean
		Get
			If (Not IsAffected()) Then Return Me.m_IsActive
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Boolean)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_IsActive")) Then
					Throw New ExpressionFoundException("IsActive")
				End If
				Me.m_IsActive = Value
				Me.DirtyFields("IsActive") = "IsActive"
				Me.AssignmentParams("@param_IsActive") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' These audit columns are never filled in automatically here. A caller must set them, or they
	''' stay at whatever was loaded.
	''' </summary>
	Public Property CreatedByUser() As String
		Get
			If (Not IsAffected()) Then Return Me.m_CreatedByUser
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_CreatedByUser")) Then
					Throw New ExpressionFoundException("CreatedByUser")
				End If
				Me.m_CreatedByUser = Value
				Me.DirtyFields("CreatedByUser") = "CreatedByUser"
				Me.AssignmentParams("@param_CreatedByUser") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' An unset or NULL-loaded value reads back as DateTime's default, not as Nothing, because
	''' DateTime is a value type.
	''' </summary>
	Public Property CreationDate() As DateTime
		Get
			If (Not IsAffected()) Then Return Me.m_CreationDate
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As DateTime)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_CreationDate")) Then
					Throw New ExpressionFoundException("CreationDate")
				End If
				Me.m_CreationDate = Value
				Me.DirtyFields("CreationDate") = "CreationDate"
				Me.AssignmentParams("@param_CreationDate") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' Like CreatedByUser, this is not stamped on change. Setting other properties does not update
	''' it.
	''' </summary>
	Public Property ModifiedByUser() As String
		Get
			If (Not IsAffected()) Then Return Me.m_ModifiedByUser
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_ModifiedByUser")) Then
					Throw New ExpressionFoundException("ModifiedByUser")
				End If
				Me.m_ModifiedByUser = Value
				Me.DirtyFields("ModifiedByUser") = "ModifiedByUser"
				Me.AssignmentParams("@param_ModifiedByUser") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' Not refreshed when other properties change. A caller must assign it explicitly for the new
	''' value to be queued.
	''' </summary>
	Public Property ModifiedDate() As DateTime
		Get
			If (Not IsAffected()) Then Return Me.m_ModifiedDate
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As DateTime)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
					Throw New ExpressionFoundException("ModifiedDate")
				End If
				Me.m_ModifiedDate = Value
				Me.DirtyFields("ModifiedDate") = "ModifiedDate"
				Me.AssignmentParams("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' A stored column, not a calculated one. Reading it returns the loaded or last-assigned value,
	''' even if the monthly amounts have changed since.
	''' </summary>
	Public Property ClosingBalance() As Double
		Get
			If (Not IsAffected()) Then Return Me.m_ClosingBalance
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_ClosingBalance")) Then
					Throw New ExpressionFoundException("ClosingBalance")
				End If
				Me.m_ClosingBalance = Value
				Me.DirtyFields("ClosingBalance") = "ClosingBalance"
				Me.AssignmentParams("@param_ClosingBalance") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' Same guard and queueing pattern as the other DateTime properties.
	''' </summary>
	Public Property FinancialStartDate() As DateTime
		Get
			If (Not IsAffected()) Then Return Me.m_FinancialStartDate
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As DateTime)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_FinancialStartDate")) Then
					Throw New ExpressionFoundException("FinancialStartDate")
				End If
				Me.m_FinancialStartDate = Value
				Me.DirtyFields("FinancialStartDate") = "FinancialStartDate"
				Me.AssignmentParams("@param_FinancialStartDate") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' The closing bound of the financial period, handled like FinancialStartDate.
	''' </summary>
	Public Property FinancialEndDate() As DateTime
		Get
			If (Not IsAffected()) Then Return Me.m_FinancialEndDate
			Throw New NoCurrentFaLedgerException()
		End Get
		Set(ByVal Value As DateTime)
			If (Not IsAffected()) Then
				If (Me.ExpressionParams.ContainsKey("@param_FinancialEndDate")) Then
					Throw New ExpressionFoundException("FinancialEndDate")
				End If
				Me.m_FinancialEndDate = Value
				Me.DirtyFields("FinancialEndDate") = "FinancialEndDate"
				Me.AssignmentParams("@param_FinancialEndDate") = Value
			Else
				Throw New NoCurrentFaLedgerException()
			End If
		End Set
	End Property

	''' <summary>
	''' The base constructor runs before Table is set, so any base logic that needs the table name
	''' during construction does not see FALedgers yet.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Fixes the table name used by the inherited persistence code and by the error message in
		' SetFieldValuesToFieldMembers.
		Me.Table = "FALedgers"
	End Sub

	''' <summary>
	''' Takes a Condition string and an IsLockRequired flag and passes both to the base constructor
	''' along with the connection and transaction.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' Set after MyBase.New returns, just as in the other constructor.
		Me.Table = "FALedgers"
	End Sub

	''' <summary>
	''' Each column is looked up by name, so column order in the query does not matter, but every
	''' column listed must be present. A NULL skips the assignment and leaves the field's previous
	''' value, so reusing an instance for another row can carry old values over. Fields are written
	''' directly, bypassing the setters, so loading neither dirties fields nor queues parameters.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' GetOrdinal is called twice per column, once for the NULL test and once for the read.
			' A missing column fails on the first call, before the field changes.
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ID"))) Then Me.m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), System.Int32)
			' CType converts the boxed database value to Byte. If the column comes back as a wider
			' integer, the conversion still succeeds while the value is between 0 and 255.
			If (Not Reader.IsDBNull(Reader.GetOrdinal("LinkID"))) Then Me.m_LinkID = CType(Reader.GetValue(Reader.GetOrdinal("LinkID")), System.Byte)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("LedgerId"))) Then Me.m_LedgerId = CType(Reader.GetValue(Reader.GetOrdinal("LedgerId")), System.String)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("SubID"))) Then Me.m_SubID = CType(Reader.GetValue(Reader.GetOrdinal("SubID")), System.Byte)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("LedgerName"))) Then Me.m_LedgerName = CType(Reader.GetValue(Reader.GetOrdinal("LedgerName")), System.String)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("GroupId"))) Then Me.m_GroupId = CType(Reader.GetValue(Reader.GetOrdinal("GroupId")), System.Int32)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Hierarchy"))) Then Me.m_Hierarchy = CType(Reader.GetValue(Reader.GetOrdinal("Hierarchy")), System.String)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("TPB"))) Then Me.m_TPB = CType(Reader.GetValue(Reader.GetOrdinal("TPB")), System.String)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("OpeningBalance"))) Then Me.m_OpeningBalance = CType(Reader.GetValue(Reader.GetOrdinal("OpeningBalance")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("JanCr"))) Then Me.m_JanCr = CType(Reader.GetValue(Reader.GetOrdinal("JanCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("JanDb"))) Then Me.m_JanDb = CType(Reader.GetValue(Reader.GetOrdinal("JanDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("FebCr"))) Then Me.m_FebCr = CType(Reader.GetValue(Reader.GetOrdinal("FebCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("FebDb"))) Then Me.m_FebDb = CType(Reader.GetValue(Reader.GetOrdinal("FebDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("MarCr"))) Then Me.m_MarCr = CType(Reader.GetValue(Reader.GetOrdinal("MarCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("MarDb"))) Then Me.m_MarDb = CType(Reader.GetValue(Reader.GetOrdinal("MarDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("AprCr"))) Then Me.m_AprCr = CType(Reader.GetValue(Reader.GetOrdinal("AprCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("AprDb"))) Then Me.m_AprDb = CType(Reader.GetValue(Reader.GetOrdinal("AprDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("MayCr"))) Then Me.m_MayCr = CType(Reader.GetValue(Reader.GetOrdinal("MayCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("MayDb"))) Then Me.m_MayDb = CType(Reader.GetValue(Reader.GetOrdinal("MayDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("JunCr"))) Then Me.m_JunCr = CType(Reader.GetValue(Reader.GetOrdinal("JunCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("JunDb"))) Then Me.m_JunDb = CType(Reader.GetValue(Reader.GetOrdinal("JunDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("JulCr"))) Then Me.m_JulCr = CType(Reader.GetValue(Reader.GetOrdinal("JulCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("JulDb"))) Then Me.m_JulDb = CType(Reader.GetValue(Reader.GetOrdinal("JulDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("AugCr"))) Then Me.m_AugCr = CType(Reader.GetValue(Reader.GetOrdinal("AugCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("AugDb"))) Then Me.m_AugDb = CType(Reader.GetValue(Reader.GetOrdinal("AugDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("SepCr"))) Then Me.m_SepCr = CType(Reader.GetValue(Reader.GetOrdinal("SepCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("SepDb"))) Then Me.m_SepDb = CType(Reader.GetValue(Reader.GetOrdinal("SepDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("OctCr"))) Then Me.m_OctCr = CType(Reader.GetValue(Reader.GetOrdinal("OctCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("OctDb"))) Then Me.m_OctDb = CType(Reader.GetValue(Reader.GetOrdinal("OctDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("NovCr"))) Then Me.m_NovCr = CType(Reader.GetValue(Reader.GetOrdinal("NovCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("NovDb"))) Then Me.m_NovDb = CType(Reader.GetValue(Reader.GetOrdinal("NovDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("DecCr"))) Then Me.m_DecCr = CType(Reader.GetValue(Reader.GetOrdinal("DecCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("DecDb"))) Then Me.m_DecDb = CType(Reader.GetValue(Reader.GetOrdinal("DecDb")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("YearlyCr"))) Then Me.m_YearlyCr = CType(Reader.GetValue(Reader.GetOrdinal("YearlyCr")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("YearlyDb"))) Then Me.m_YearlyDb = CType(Reader.GetValue(Reader.GetOrdinal("YearlyDb")), System.Double)
			' A bit column arrives as Boolean. A numeric column is also converted by CType, with
			' zero giving False and any other number giving True.
			If (Not Reader.IsDBNull(Reader.GetOrdinal("IsActive"))) Then Me.m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), System.Boolean)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser"))) Then Me.m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), System.String)
			' Date columns must yield a value that CType can turn into DateTime. Otherwise the
			' generic catch below closes the reader and rethrows.
			If (Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), System.DateTime)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser"))) Then Me.m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), System.String)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), System.DateTime)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ClosingBalance"))) Then Me.m_ClosingBalance = CType(Reader.GetValue(Reader.GetOrdinal("ClosingBalance")), System.Double)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("FinancialStartDate"))) Then Me.m_FinancialStartDate = CType(Reader.GetValue(Reader.GetOrdinal("FinancialStartDate")), System.DateTime)
			If (Not Reader.IsDBNull(Reader.GetOrdinal("FinancialEndDate"))) Then Me.m_FinancialEndDate = CType(Reader.GetValue(Reader.GetOrdinal("FinancialEndDate")), System.DateTime)
		Catch membererror As IndexOutOfRangeException
			' The reader is closed before the exception leaves, so the caller cannot keep reading
			' rows from it after a failed load.
			Reader.Close()
			' For a missing column, the IndexOutOfRangeException message from GetOrdinal is
			' wrapped with the table name into an ApplicationException, and the original exception
			' is not attached as an inner exception.
			Throw New ApplicationException("The Field " & membererror.Message & " does not exist in table " & Me.Table)
		Catch error_Renamed As Exception
			' Any other failure, such as an invalid cast or an overflow during conversion, also
			' closes the reader before it is passed on.
			Reader.Close()
			Throw error_Renamed
		End Try
	End Sub

	''' <summary>
	''' Queues a batch of column values by name without going through the typed setters. As a
	''' result, it skips the IsAffected() and ExpressionParams checks and leaves the m_ fields
	''' unchanged, so getters keep returning the old values until the row is reloaded.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim LocalFieldKey As String
		Try
			' The loop variable is a String, so each key must be a string; a key of another type
			' makes the loop fail with an invalid cast.
			For Each LocalFieldKey In PropertyTable.Keys

				' Because it writes through the indexer, a key that duplicates an earlier property
				' assignment overwrites that entry rather than adding a second one.
				Me.DirtyFields(Replace(LocalFieldKey.ToString, " ", "")) = "" & Replace(LocalFieldKey.ToString, " ", "") & ""
				' Spaces are stripped from both the parameter name and the DirtyFields key.
				' Example: key "Ledger Name" gives DirtyFields("LedgerName") and
				' AssignmentParams("@param_LedgerName"), the same entries a typed set of LedgerName
				' writes.
				Me.AssignmentParams("@param_" + Replace(LocalFieldKey.ToString, " ", "")) = PropertyTable.Item(LocalFieldKey)
			Next

			' Ends after every key has been queued. Entries processed before an exception stay in
			' DirtyFields and AssignmentParams, since nothing rolls them back.
			Return
		Catch error_Renamed As Exception
			' Any failure goes straight back to the caller, after some keys may already have been
			' queued.
			Throw error_Renamed
		End Try
	End Sub

	''' <summary>
	''' Fills the values of a caller-supplied Hashtable whose keys are property names, with spaces
	''' ignored. Only the values change; keys are neither added nor removed. Each value comes from
	''' the real property getter, so the IsAffected() rule applies here too.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim ReflectionPropInfo As Reflection.PropertyInfo
		Dim ObjType As Type
		' Setting a Hashtable item while enumerating that same table's keys invalidates the
		' enumerator. Iterating over a separate copy lets the original's values be replaced inside
		' the loop.
		Dim TempTable As New Hashtable
		Dim LocalFieldKey As String

		Try
			' GetType returns the runtime subclass, so properties defined by a derived class are
			' found as well as the ones declared here.
			ObjType = Me.GetType()

			For Each LocalFieldKey In PropertyTable.Keys
				TempTable.Add(LocalFieldKey, PropertyTable.Item(LocalFieldKey))
			Next

			For Each LocalFieldKey In TempTable.Keys
				' The lookup is case-sensitive, and spaces in the key are removed first. For
				' example, "Ledger Name" finds LedgerName, but "ledgername" finds nothing.
				ReflectionPropInfo = ObjType.GetProperty(Replace(LocalFieldKey, " ", ""))
				If (Not ReflectionPropInfo Is Nothing) Then
					' A getter that throws, for example NoCurrentFaLedgerException, reaches the
					' caller wrapped by reflection rather than as the original exception type.
					PropertyTable.Item(LocalFieldKey) = ReflectionPropInfo.GetValue(Me, Nothing)
				Else
					' Stops at the first unknown name. Keys handled before it in the Hashtable's
					' unspecified order already hold their new values, so the caller's table can
					' be left partly updated.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(LocalFieldKey, " ", "") & " in type FALedger", Replace(LocalFieldKey, " ", ""), "FALedger")
				End If
			Next
		Catch error_Renamed As Exception
			' Exceptions pass through unchanged in type, with no cleanup, so a partly filled table
			' is what the caller sees.
			Throw error_Renamed
		End Try
	End Sub

End Class
