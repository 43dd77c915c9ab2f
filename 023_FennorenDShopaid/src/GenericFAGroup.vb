<Serializable()> Public MustInherit Class GenericFAGroup
	Inherits GenericWrapper
	''' <summary>
	''' Backing fields, one per column. Each is filled by SetFieldValuesToFieldMembers or by its
	''' property setter. SetProperties never changes them, so they can differ from the pending
	''' values in AssignmentParams.
	''' </summary>
	Private m_GroupId As Int32
	Private m_GroupName As String
	Private m_ParentId As Int32
	Private m_Hierarchy As String
	Private m_TPB As String
	Private m_PreDefined As Int32
	''' <summary>
	''' Twelve monthly Cr/Db pairs follow, with a Yearly pair at the end. Every one is a separate
	''' Double. No code here derives one from another, so setting a month leaves the yearly fields
	''' as they were.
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
	''' <summary>
	''' The July debit is spelled "JulDB" here, in its property, in its DirtyFields key, in its
	''' parameter name and in the column the loader reads. All five spellings must change together.
	''' </summary>
	Private m_JulDB As Double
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
	Private m_YearlyCr As Double
	Private m_YearlyDb As Double
	Private m_Levels As Int32
	Private m_IsActive As Boolean
	Private m_CreatedByUser As String
	''' <summary>
	''' DateTime fields stay at DateTime.MinValue when their column is NULL on load and no setter
	''' has run, because the loader skips NULL columns instead of assigning a value.
	''' </summary>
	Private m_CreationDate As DateTime
	Private m_ModifiedByUser As String
	Private m_ModifiedDate As DateTime
	Private m_VouchersDebit As String
	Private m_VouchersCredit As String
	Private m_BankCode As Int32
	Private m_FinancialStartDate As DateTime
	Private m_FinancialEndDate As DateTime
	''' <summary>
	''' Every property below repeats this pattern. The getter returns the backing field unless
	''' IsAffected is set. The setter checks IsAffected, then rejects a column that already has an
	''' expression parameter, and only then writes the field, DirtyFields and AssignmentParams.
	''' Because both checks come first, a rejected assignment leaves all three unchanged.
	''' </summary>
	Public Property GroupId As Int32
		Get
			' When IsAffected is true, the getter throws instead of returning a value that may no
			' longer describe a current row.
			If Not IsAffected Then
				Return m_GroupId
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Int32)
			If Not IsAffected Then
				' A column can carry either an expression or a plain value in the pending
				' statement, not both. If "@param_GroupId" is already in ExpressionParams,
				' assigning a value throws ExpressionFoundException("GroupId") and changes
				' nothing.
				If ExpressionParams.ContainsKey("@param_GroupId") Then
					Throw New ExpressionFoundException("GroupId")
				Else
					m_GroupId = value
					' DirtyFields is keyed and valued by the column name, so it works as a set.
					' Assigning GroupId twice leaves one entry, while AssignmentParams keeps only
					' the latest value.
					DirtyFields("GroupId") = "GroupId"
					AssignmentParams("@param_GroupId") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property GroupName As String
		Get
			If Not IsAffected Then
				Return m_GroupName
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GroupName") Then
					Throw New ExpressionFoundException("GroupName")
				Else
					' No length or Nothing check is made, so a Nothing name is stored and passed
					' on as the parameter value.
					m_GroupName = value
					DirtyFields("GroupName") = "GroupName"
					AssignmentParams("@param_GroupName") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' ParentId is a plain Int32. Nothing here checks that it refers to an existing GroupId or that
	''' it differs from this row's own GroupId.
	''' </summary>
	Public Property ParentId As Int32
		Get
			If Not IsAffected Then
				Return m_ParentId
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ParentId") Then
					Throw New ExpressionFoundException("ParentId")
				Else
					m_ParentId = value
					DirtyFields("ParentId") = "ParentId"
					AssignmentParams("@param_ParentId") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' Hierarchy is stored exactly as given. No code here keeps it consistent with ParentId or
	''' Levels.
	''' </summary>
	Public Property Hierarchy As String
		Get
			If Not IsAffected Then
				Return m_Hierarchy
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Hierarchy") Then
					Throw New ExpressionFoundException("Hierarchy")
				Else
					m_Hierarchy = value
					DirtyFields("Hierarchy") = "Hierarchy"
					AssignmentParams("@param_Hierarchy") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property TPB As String
		Get
			If Not IsAffected Then
				Return m_TPB
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TPB") Then
					Throw New ExpressionFoundException("TPB")
				Else
					m_TPB = value
					DirtyFields("TPB") = "TPB"
					AssignmentParams("@param_TPB") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' PreDefined is an Int32 with no range check, so any integer is accepted and queued.
	''' </summary>
	Public Property PreDefined As Int32
		Get
			If Not IsAffected Then
				Return m_PreDefined
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PreDefined") Then
					Throw New ExpressionFoundException("PreDefined")
				Else
					m_PreDefined = value
					DirtyFields("PreDefined") = "PreDefined"
					AssignmentParams("@param_PreDefined") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property JanCr As Double
		Get
			If Not IsAffected Then
				Return m_JanCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_JanCr") Then
					Throw New ExpressionFoundException("JanCr")
				Else
					m_JanCr = value
					DirtyFields("JanCr") = "JanCr"
					AssignmentParams("@param_JanCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property JanDb As Double
		Get
			If Not IsAffected Then
				Return m_JanDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_JanDb") Then
					Throw New ExpressionFoundException("JanDb")
				Else
					m_JanDb = value
					DirtyFields("JanDb") = "JanDb"
					AssignmentParams("@param_JanDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property FebCr As Double
		Get
			If Not IsAffected Then
				Return m_FebCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FebCr") Then
					Throw New ExpressionFoundException("FebCr")
				Else
					m_FebCr = value
					DirtyFields("FebCr") = "FebCr"
					AssignmentParams("@param_FebCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property FebDb As Double
		Get
			If Not IsAffected Then
				Return m_FebDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FebDb") Then
					Throw New ExpressionFoundException("FebDb")
				Else
					m_FebDb = value
					DirtyFields("FebDb") = "FebDb"
					AssignmentParams("@param_FebDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property MarCr As Double
		Get
			If Not IsAffected Then
				Return m_MarCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MarCr") Then
					Throw New ExpressionFoundException("MarCr")
				Else
					m_MarCr = value
					DirtyFields("MarCr") = "MarCr"
					AssignmentParams("@param_MarCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property MarDb As Double
		Get
			If Not IsAffected Then
				Return m_MarDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MarDb") Then
					Throw New ExpressionFoundException("MarDb")
				Else
					m_MarDb = value
					DirtyFields("MarDb") = "MarDb"
					AssignmentParams("@param_MarDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property AprCr As Double
		Get
			If Not IsAffected Then
				Return m_AprCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AprCr") Then
					Throw New ExpressionFoundException("AprCr")
				Else
					m_AprCr = value
					DirtyFields("AprCr") = "AprCr"
					AssignmentParams("@param_AprCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property AprDb As Double
		Get
			If Not IsAffected Then
				Return m_AprDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AprDb") Then
					Throw New ExpressionFoundException("AprDb")
				Else
					m_AprDb = value
					DirtyFields("AprDb") = "AprDb"
					AssignmentParams("@param_AprDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property MayCr As Double
		Get
			If Not IsAffected Then
				Return m_MayCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MayCr") Then
					Throw New ExpressionFoundException("MayCr")
				Else
					m_MayCr = value
					DirtyFields("MayCr") = "MayCr"
					AssignmentParams("@param_MayCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property MayDb As Double
		Get
			If Not IsAffected Then
				Return m_MayDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MayDb") Then
					Throw New ExpressionFoundException("MayDb")
				Else
					m_MayDb = value
					DirtyFields("MayDb") = "MayDb"
					AssignmentParams("@param_MayDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property JunCr As Double
		Get
			If Not IsAffected Then
				Return m_JunCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_JunCr") Then
					Throw New ExpressionFoundException("JunCr")
				Else
					m_JunCr = value
					DirtyFields("JunCr") = "JunCr"
					AssignmentParams("@param_JunCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property JunDb As Double
		Get
			If Not IsAffected Then
				Return m_JunDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_JunDb") Then
					Throw New ExpressionFoundException("JunDb")
				Else
					m_JunDb = value
					DirtyFields("JunDb") = "JunDb"
					AssignmentParams("@param_JunDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property JulCr As Double
		Get
			If Not IsAffected Then
				Return m_JulCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_JulCr") Then
					Throw New ExpressionFoundException("JulCr")
				Else
					m_JulCr = value
					DirtyFields("JulCr") = "JulCr"
					AssignmentParams("@param_JulCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' Unlike the other debit months, this property and its keys use the spelling "JulDB", and the
	''' ExpressionParams lookup uses the same spelling.
	''' </summary>
	Public Property JulDB As Double
		Get
			If Not IsAffected Then
				Return m_JulDB
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_JulDB") Then
					Throw New ExpressionFoundException("JulDB")
				Else
					m_JulDB = value
					DirtyFields("JulDB") = "JulDB"
					AssignmentParams("@param_JulDB") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property AugCr As Double
		Get
			If Not IsAffected Then
				Return m_AugCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AugCr") Then
					Throw New ExpressionFoundException("AugCr")
				Else
					m_AugCr = value
					DirtyFields("AugCr") = "AugCr"
					AssignmentParams("@param_AugCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property AugDb As Double
		Get
			If Not IsAffected Then
				Return m_AugDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AugDb") Then
					Throw New ExpressionFoundException("AugDb")
				Else
					m_AugDb = value
					DirtyFields("AugDb") = "AugDb"
					AssignmentParams("@param_AugDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property SepCr As Double
		Get
			If Not IsAffected Then
				Return m_SepCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SepCr") Then
					Throw New ExpressionFoundException("SepCr")
				Else
					m_SepCr = value
					DirtyFields("SepCr") = "SepCr"
					AssignmentParams("@param_SepCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property SepDb As Double
		Get
			If Not IsAffected Then
				Return m_SepDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SepDb") Then
					Throw New ExpressionFoundException("SepDb")
				Else
					m_SepDb = value
					DirtyFields("SepDb") = "SepDb"
					AssignmentParams("@param_SepDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property OctCr As Double
		Get
			If Not IsAffected Then
				Return m_OctCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OctCr") Then
					Throw New ExpressionFoundException("OctCr")
				Else
					m_OctCr = value
					DirtyFields("OctCr") = "OctCr"
					AssignmentParams("@param_OctCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property OctDb As Double
		Get
			If Not IsAffected Then
				Return m_OctDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OctDb") Then
					Throw New ExpressionFoundException("OctDb")
				Else
					m_OctDb = value
					DirtyFields("OctDb") = "OctDb"
					AssignmentParams("@param_OctDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property NovCr As Double
		Get
			If Not IsAffected Then
				Return m_NovCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_NovCr") Then
					Throw New ExpressionFoundException("NovCr")
				Else
					m_NovCr = value
					DirtyFields("NovCr") = "NovCr"
					AssignmentParams("@param_NovCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property NovDb As Double
		Get
			If Not IsAffected Then
				Return m_NovDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_NovDb") Then
					Throw New ExpressionFoundException("NovDb")
				Else
					m_NovDb = value
					DirtyFields("NovDb") = "NovDb"
					AssignmentParams("@param_NovDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property DecCr As Double
		Get
			If Not IsAffected Then
				Return m_DecCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DecCr") Then
					Throw New ExpressionFoundException("DecCr")
				Else
					m_DecCr = value
					DirtyFields("DecCr") = "DecCr"
					AssignmentParams("@param_DecCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property DecDb As Double
		Get
			If Not IsAffected Then
				Return m_DecDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DecDb") Then
					Throw New ExpressionFoundException("DecDb")
				Else
					m_DecDb = value
					DirtyFields("DecDb") = "DecDb"
					AssignmentParams("@param_DecDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' The yearly totals are set independently. Assigning JanCr and FebCr does not update YearlyCr;
	''' a caller that wants YearlyCr to be their sum must assign it explicitly.
	''' </summary>
	Public Property YearlyCr As Double
		Get
			If Not IsAffected Then
				Return m_YearlyCr
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_YearlyCr") Then
					Throw New ExpressionFoundException("YearlyCr")
				Else
					m_YearlyCr = value
					DirtyFields("YearlyCr") = "YearlyCr"
					AssignmentParams("@param_YearlyCr") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property YearlyDb As Double
		Get
			If Not IsAffected Then
				Return m_YearlyDb
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_YearlyDb") Then
					Throw New ExpressionFoundException("YearlyDb")
				Else
					m_YearlyDb = value
					DirtyFields("YearlyDb") = "YearlyDb"
					AssignmentParams("@param_YearlyDb") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' Levels accepts any Int32, including zero and negatives. Nothing here compares it with
	''' Hierarchy.
	''' </summary>
	Public Property Levels As Int32
		Get
			If Not IsAffected Then
				Return m_Levels
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Levels") Then
					Throw New ExpressionFoundException("Levels")
				Else
					m_Levels = value
					DirtyFields("Levels") = "Levels"
					AssignmentParams("@param_Levels") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' IsActive is a Boolean. On load, the loader converts the column value with CType, so a
	''' numeric 0 or 1 column also converts to False or True.
	''' </summary>
	Public Property IsActive As Boolean
		Get
			If Not IsAffected Then
				Return m_IsActive
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsActive") Then
					Throw New ExpressionFoundException("IsActive")
				Else
					m_IsActive = value
					DirtyFields("IsActive") = "IsActive"
					AssignmentParams("@param_IsActive") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' The audit fields are not filled in automatically. CreatedByUser, CreationDate,
	''' ModifiedByUser and ModifiedDate hold only what the loader or a caller assigns.
	''' </summary>
	Public Property CreatedByUser As String
		Get
			If Not IsAffected Then
				Return m_CreatedByUser
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
					Throw New ExpressionFoundException("CreatedByUser")
				Else
					m_CreatedByUser = value
					DirtyFields("CreatedByUser") = "CreatedByUser"
					AssignmentParams("@param_CreatedByUser") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' Setting CreationDate queues the DateTime exactly as given, with no conversion of its Kind.
	''' </summary>
	Public Property CreationDate As DateTime
		Get
			If Not IsAffected Then
				Return m_CreationDate
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New ExpressionFoundException("CreationDate")
				Else
					m_CreationDate = value
					DirtyFields("CreationDate") = "CreationDate"
					AssignmentParams("@param_CreationDate") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property ModifiedByUser As String
		Get
			If Not IsAffected Then
				Return m_ModifiedByUser
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
					Throw New ExpressionFoundException("ModifiedByUser")
				Else
					m_ModifiedByUser = value
					DirtyFields("ModifiedByUser") = "ModifiedByUser"
					AssignmentParams("@param_ModifiedByUser") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property ModifiedDate As DateTime
		Get
			If Not IsAffected Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New ExpressionFoundException("ModifiedDate")
				Else
					m_ModifiedDate = value
					DirtyFields("ModifiedDate") = "ModifiedDate"
					AssignmentParams("@param_ModifiedDate") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' VouchersDebit and VouchersCredit are free strings. No format is checked before they are
	''' stored and queued.
	''' </summary>
	Public Property VouchersDebit As String
		Get
			If Not IsAffected Then
				Return m_VouchersDebit
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_VouchersDebit") Then
					Throw New ExpressionFoundException("VouchersDebit")
				Else
					m_VouchersDebit = value
					DirtyFields("VouchersDebit") = "VouchersDebit"
					AssignmentParams("@param_VouchersDebit") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property VouchersCredit As String
		Get
			If Not IsAffected Then
				Return m_VouchersCredit
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_VouchersCredit") Then
					Throw New ExpressionFoundException("VouchersCredit")
				Else
					m_VouchersCredit = value
					DirtyFields("VouchersCredit") = "VouchersCredit"
					AssignmentParams("@param_VouchersCredit") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' BankCode is an Int32 that defaults to 0 when its column is NULL on load.
	''' </summary>
	Public Property BankCode As Int32
		Get
			If Not IsAffected Then
				Return m_BankCode
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BankCode") Then
					Throw New ExpressionFoundException("BankCode")
				Else
					m_BankCode = value
					DirtyFields("BankCode") = "BankCode"
					AssignmentParams("@param_BankCode") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' FinancialStartDate and FinancialEndDate are set independently. Nothing checks that the start
	''' date comes before the end date.
	''' </summary>
	Public Property FinancialStartDate As DateTime
		Get
			If Not IsAffected Then
				Return m_FinancialStartDate
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FinancialStartDate") Then
					Throw New ExpressionFoundException("FinancialStartDate")
				Else
					m_FinancialStartDate = value
					DirtyFields("FinancialStartDate") = "FinancialStartDate"
					AssignmentParams("@param_FinancialStartDate") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	Public Property FinancialEndDate As DateTime
		Get
			If Not IsAffected Then
				Return m_FinancialEndDate
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Get
		Set(value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FinancialEndDate") Then
					Throw New ExpressionFoundException("FinancialEndDate")
				Else
					m_FinancialEndDate = value
					DirtyFields("FinancialEndDate") = "FinancialEndDate"
					AssignmentParams("@param_FinancialEndDate") = value
				End If
			Else
				Throw New NoCurrentFAGroupException()
			End If
		End Set
	End Property
	''' <summary>
	''' Protected because the class is MustInherit, so a subclass must call one of these
	''' constructors. This one passes the connection and the optional transaction to the base class
	''' and then sets Table to "FAGroups".
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is assigned after MyBase.New returns. Later calls such as the error message in
		' SetFieldValuesToFieldMembers read this value.
		Table = "FAGroups"
	End Sub
	''' <summary>
	''' This overload also forwards a condition string and a lock flag to the base class. Table is
	''' again assigned after the base constructor has finished.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "FAGroups"
	End Sub
	''' <summary>
	''' Copies one reader row into the backing fields by column name. It writes the fields directly,
	''' so the load does not touch DirtyFields or AssignmentParams and does not run the IsAffected
	''' or ExpressionParams checks. It is Overridable, so a subclass can replace or extend the
	''' mapping.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' A NULL column is skipped, so the field keeps its previous value: 0, False, Nothing
			' or DateTime.MinValue on a new object, or the earlier value if the object is reused.
			' For example, a NULL ParentId on a fresh object leaves m_ParentId at 0.
			If Not Reader.IsDBNull(Reader.GetOrdinal("GroupId")) Then
				' CType performs a Visual Basic conversion, so a numeric column of another width
				' or type converts when the value fits. A value that cannot convert goes to the
				' general Catch below.
				m_GroupId = CType(Reader.GetValue(Reader.GetOrdinal("GroupId")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("GroupName")) Then
				m_GroupName = CType(Reader.GetValue(Reader.GetOrdinal("GroupName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ParentId")) Then
				m_ParentId = CType(Reader.GetValue(Reader.GetOrdinal("ParentId")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Hierarchy")) Then
				m_Hierarchy = CType(Reader.GetValue(Reader.GetOrdinal("Hierarchy")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TPB")) Then
				m_TPB = CType(Reader.GetValue(Reader.GetOrdinal("TPB")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PreDefined")) Then
				m_PreDefined = CType(Reader.GetValue(Reader.GetOrdinal("PreDefined")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("JanCr")) Then
				m_JanCr = CType(Reader.GetValue(Reader.GetOrdinal("JanCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("JanDb")) Then
				m_JanDb = CType(Reader.GetValue(Reader.GetOrdinal("JanDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FebCr")) Then
				m_FebCr = CType(Reader.GetValue(Reader.GetOrdinal("FebCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FebDb")) Then
				m_FebDb = CType(Reader.GetValue(Reader.GetOrdinal("FebDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MarCr")) Then
				m_MarCr = CType(Reader.GetValue(Reader.GetOrdinal("MarCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MarDb")) Then
				m_MarDb = CType(Reader.GetValue(Reader.GetOrdinal("MarDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AprCr")) Then
				m_AprCr = CType(Reader.GetValue(Reader.GetOrdinal("AprCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AprDb")) Then
				m_AprDb = CType(Reader.GetValue(Reader.GetOrdinal("AprDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MayCr")) Then
				m_MayCr = CType(Reader.GetValue(Reader.GetOrdinal("MayCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MayDb")) Then
				m_MayDb = CType(Reader.GetValue(Reader.GetOrdinal("MayDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("JunCr")) Then
				m_JunCr = CType(Reader.GetValue(Reader.GetOrdinal("JunCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("JunDb")) Then
				m_JunDb = CType(Reader.GetValue(Reader.GetOrdinal("JunDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("JulCr")) Then
				m_JulCr = CType(Reader.GetValue(Reader.GetOrdinal("JulCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("JulDB")) Then
				' The column is read as "JulDB", matching the field and property spelling.
				m_JulDB = CType(Reader.GetValue(Reader.GetOrdinal("JulDB")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AugCr")) Then
				m_AugCr = CType(Reader.GetValue(Reader.GetOrdinal("AugCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AugDb")) Then
				m_AugDb = CType(Reader.GetValue(Reader.GetOrdinal("AugDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SepCr")) Then
				m_SepCr = CType(Reader.GetValue(Reader.GetOrdinal("SepCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SepDb")) Then
				m_SepDb = CType(Reader.GetValue(Reader.GetOrdinal("SepDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OctCr")) Then
				m_OctCr = CType(Reader.GetValue(Reader.GetOrdinal("OctCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OctDb")) Then
				m_OctDb = CType(Reader.GetValue(Reader.GetOrdinal("OctDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("NovCr")) Then
				m_NovCr = CType(Reader.GetValue(Reader.GetOrdinal("NovCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("NovDb")) Then
				m_NovDb = CType(Reader.GetValue(Reader.GetOrdinal("NovDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DecCr")) Then
				m_DecCr = CType(Reader.GetValue(Reader.GetOrdinal("DecCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DecDb")) Then
				m_DecDb = CType(Reader.GetValue(Reader.GetOrdinal("DecDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("YearlyCr")) Then
				m_YearlyCr = CType(Reader.GetValue(Reader.GetOrdinal("YearlyCr")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("YearlyDb")) Then
				m_YearlyDb = CType(Reader.GetValue(Reader.GetOrdinal("YearlyDb")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Levels")) Then
				m_Levels = CType(Reader.GetValue(Reader.GetOrdinal("Levels")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
				m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
				m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
				m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
				m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
				m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VouchersDebit")) Then
				m_VouchersDebit = CType(Reader.GetValue(Reader.GetOrdinal("VouchersDebit")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VouchersCredit")) Then
				m_VouchersCredit = CType(Reader.GetValue(Reader.GetOrdinal("VouchersCredit")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then
				m_BankCode = CType(Reader.GetValue(Reader.GetOrdinal("BankCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FinancialStartDate")) Then
				m_FinancialStartDate = CType(Reader.GetValue(Reader.GetOrdinal("FinancialStartDate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FinancialEndDate")) Then
				m_FinancialEndDate = CType(Reader.GetValue(Reader.GetOrdinal("FinancialEndDate")), DateTime)
			End If
		Catch ex As IndexOutOfRangeException
			' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
			' closed before the new exception is thrown, so the caller receives a closed reader.
			Reader.Close()
			' The message combines the reader's own exception text with the Table value set by the
			' constructor. The original exception is not attached as an inner exception.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex1 As Exception
			' Any other failure, such as an invalid cast, also closes the reader before it
			' propagates.
			Reader.Close()
			Throw ex1
		End Try
	End Sub
	''' <summary>
	''' Queues values for columns named by the keys of PropertyTable, with spaces stripped from each
	''' key. Unlike the setters it runs neither check, so it also works when IsAffected is true and
	''' can overwrite a column that has an expression parameter. Values are stored without type
	''' checks.
	''' </summary>
	Public Sub SetProperties(PropertyTable As Hashtable)
		Try
			' Keys are enumerated in Hashtable order. If "Jan Cr" and "JanCr" are both present,
			' they map to the same column name and whichever comes last in that order wins.
			For Each FieldName As String In PropertyTable.Keys
				' Both DirtyFields and AssignmentParams are written inside the loop. If an
				' exception stops the loop partway through, the keys already processed stay
				' queued.
				DirtyFields(Replace(FieldName.ToString, " ", "")) = "" & Replace(FieldName.ToString, " ", "") & ""
				' Writes the parameter directly instead of going through the property setters.
				' The m_ fields are not updated, so getters keep returning the loaded values,
				' and neither the IsAffected check nor the ExpressionParams check runs. Spaces
				' are removed from both the parameter name and the DirtyFields key: "Group Name"
				' becomes "@param_GroupName" and DirtyFields stores "GroupName".
				AssignmentParams("@param_" & Replace(FieldName.ToString, " ", "")) = PropertyTable(FieldName)
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Replaces each value in PropertyTable with the current value of the property whose name is
	''' the key with spaces removed. The caller's original keys are kept. For example, the key
	''' "Group Name" resolves to GroupName, and the table entry "Group Name" receives m_GroupName.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		' The keys are first copied into a second Hashtable. Assigning into PropertyTable while
		' enumerating its own Keys collection would make the enumerator throw
		' InvalidOperationException.
		Dim PropValues As New Hashtable
		Dim Prop As System.Reflection.PropertyInfo
		Dim ObjType As Type
		Try
			' The runtime type is used, so public properties declared by a subclass are found as
			' well as those declared here.
			ObjType = Me.[GetType]()
			For Each FieldName As String In PropertyTable.Keys
				PropValues.Add(FieldName, PropertyTable(FieldName))
			Next
			For Each FieldName As String In PropValues.Keys
				' GetProperty matches the name case-sensitively by default, so "groupid" does not
				' resolve to GroupId and leads to the exception below.
				Prop = ObjType.GetProperty(Replace(FieldName, " ", ""))
				If Prop IsNot Nothing Then
					' The value comes from the property getter. If IsAffected is true, the
					' getter's NoCurrentFAGroupException reaches the caller wrapped by reflection
					' in a TargetInvocationException.
					PropertyTable(FieldName) = Prop.GetValue(Me, Nothing)
				Else
					' An unknown name stops the loop. Entries handled before it already hold their
					' new values, and the ones after it keep the caller's originals.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(FieldName, " ", "") & " in type FAGroup", Replace(FieldName, " ", ""), "FAGroup")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
End Class
