' Maps one row of the GraphSettings4Modules table onto typed fields for a derived class, on top of
' the GenericWrapper base. Each property getter and setter first checks the base IsAffected flag
' and throws NoCurrentGraphSettings4ModuleException when it is set. A setter stores the value and
' records the change in two base dictionaries, DirtyFields and AssignmentParams. A setter refuses
' a column that ExpressionParams already binds. SetFieldValuesToFieldMembers fills the same
' backing fields from a reader, writing them directly so a load never registers changes.
Imports Fennoren
Imports Fennoren.DALAttributes

''' <summary>
''' MustInherit with only protected constructors, so instances come from a derived class that
''' chooses which constructor, and therefore which base setup, to use.
''' </summary>
<Serializable()>  Public MustInherit Class GenericGraphSettings4Module
	Inherits Fennoren.DALAttributes.GenericWrapper

	#Region " Filed Variables "
	''' <summary>
	''' Backing field read by MenuId and filled by SetFieldValuesToFieldMembers; until a non-null
	''' value is loaded or set it holds the Integer default of 0.
	''' </summary>
	Private m_MenuId As Integer
	Public Property [MenuId]() As Integer
		Get
			' Once the base marks the instance as affected, even reads fail, so callers must check
			' IsAffected before touching any property.
			If Not IsAffected Then 
				Return m_MenuId
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				' A column cannot carry both an expression and a plain value; this check throws
				' before anything is changed, so the field and both dictionaries stay as they
				' were.
				If ExpressionParams.ContainsKey("@param_MenuId") Then 
					Throw New ExpressionFoundException("MenuId")
				End If
				m_MenuId = value
				' The dirty entry is keyed by the plain column name, while the value goes under
				' the "@param_" prefixed name. For example, MenuId = 7 gives DirtyFields("MenuId")
				' = "MenuId" and AssignmentParams("@param_MenuId") = 7, and setting it again just
				' overwrites both entries.
				DirtyFields("MenuId") = "MenuId"
				AssignmentParams("@param_MenuId") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Set
	End Property
	Private m_ChartType As Integer
	Public Property [ChartType]() As Integer
		Get
			If Not IsAffected Then 
				Return m_ChartType
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				' Same guard pattern as MenuId. Setting ChartType to 3 when "@param_ChartType" is
				' already in ExpressionParams throws ExpressionFoundException("ChartType") and
				' leaves m_ChartType unchanged.
				If ExpressionParams.ContainsKey("@param_ChartType") Then 
					Throw New ExpressionFoundException("ChartType")
				End If
				m_ChartType = value
				DirtyFields("ChartType") = "ChartType"
				AssignmentParams("@param_ChartType") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Set
	End Property
	Private m_LegendVisibility As Boolean
	Public Property [LegendVisibility]() As Boolean
		Get
			If Not IsAffected Then 
				Return m_LegendVisibility
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_LegendVisibility") Then 
					Throw New ExpressionFoundException("LegendVisibility")
				End If
				m_LegendVisibility = value
				DirtyFields("LegendVisibility") = "LegendVisibility"
				AssignmentParams("@param_LegendVisibility") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Set
	End Property
	Private m_ColorPalette As Integer
	Public Property [ColorPalette]() As Integer
		Get
			If Not IsAffected Then 
				Return m_ColorPalette
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_ColorPalette") Then 
					Throw New ExpressionFoundException("ColorPalette")
				End If
				m_ColorPalette = value
				DirtyFields("ColorPalette") = "ColorPalette"
				AssignmentParams("@param_ColorPalette") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Set
	End Property
	Private m_Showin3D As Boolean
	Public Property [Showin3D]() As Boolean
		Get
			If Not IsAffected Then 
				Return m_Showin3D
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_Showin3D") Then 
					Throw New ExpressionFoundException("Showin3D")
				End If
				m_Showin3D = value
				DirtyFields("Showin3D") = "Showin3D"
				AssignmentParams("@param_Showin3D") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Set
	End Property
	Private m_TitleDocking As Integer
	Public Property [TitleDocking]() As Integer
		Get
			If Not IsAffected Then 
				Return m_TitleDocking
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_TitleDocking") Then 
					Throw New ExpressionFoundException("TitleDocking")
				End If
				m_TitleDocking = value
				DirtyFields("TitleDocking") = "TitleDocking"
				AssignmentParams("@param_TitleDocking") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Set
	End Property
	Private m_LegendDocking As Integer
	Public Property [LegendDocking]() As Integer
		Get
			If Not IsAffected Then 
				Return m_LegendDocking
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_LegendDocking") Then 
					Throw New ExpressionFoundException("LegendDocking")
				End If
				m_LegendDocking = value
				DirtyFields("LegendDocking") = "LegendDocking"
				AssignmentParams("@param_LegendDocking") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Set
	End Property
	Private m_ToolBarDocking As Integer
	Public Property [ToolBarDocking]() As Integer
		Get
			If Not IsAffected Then 
				Return m_ToolBarDocking
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_ToolBarDocking") Then 
					Throw New ExpressionFoundException("ToolBarDocking")
				End If
				m_ToolBarDocking = value
				DirtyFields("ToolBarDocking") = "ToolBarDocking"
				AssignmentParams("@param_ToolBarDocking") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Set
	End Property
	''' <summary>
	''' The property, the dictionary keys and the reader column all use the spelling
	''' LastModifedDate, so renaming any one of them alone would break the match with the others.
	''' </summary>
	Private m_LastModifedDate As DateTime
	Public Property [LastModifedDate]() As DateTime
		Get
			If Not IsAffected Then 
				Return m_LastModifedDate
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_LastModifedDate") Then 
					Throw New ExpressionFoundException("LastModifedDate")
				End If
				m_LastModifedDate = value
				DirtyFields("LastModifedDate") = "LastModifedDate"
				AssignmentParams("@param_LastModifedDate") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Set
	End Property
	''' <summary>
	''' The only reference-typed field here, so it starts as Nothing, and assigning Nothing stores
	''' Nothing in AssignmentParams as well.
	''' </summary>
	Private m_LastModifiedUser As String
	Public Property [LastModifiedUser]() As String
		Get
			If Not IsAffected Then 
				Return m_LastModifiedUser
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then 
					Throw New ExpressionFoundException("LastModifiedUser")
				End If
				m_LastModifiedUser = value
				DirtyFields("LastModifiedUser") = "LastModifiedUser"
				AssignmentParams("@param_LastModifiedUser") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException()
			End If
		End Set
	End Property
	#End Region


	#Region " Constructors "
	''' <summary>
	''' Table is assigned only after MyBase.New returns, so the table name is not yet set while the
	''' base constructor is running.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "GraphSettings4Modules"
	End Sub

	''' <summary>
	''' Condition, transaction and the lock flag are handed unchanged to the base constructor; this
	''' class adds only the table name.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
							Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "GraphSettings4Modules"
	End Sub
	#End Region


	#Region " Overidable Methods "
	''' <summary>
	''' Each column is looked up by name with GetOrdinal, so the reader must expose every one of
	''' these ten columns, or the lookup throws and the fields after it keep their old values.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' A DBNull column is skipped rather than reset, so the field keeps whatever value it
			' held before the load, for example 0 for a fresh instance.
			If Not Reader.IsDBNull(Reader.GetOrdinal("MenuId")) Then
				m_MenuId = CType(Reader.GetValue(Reader.GetOrdinal("MenuId")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChartType")) Then
				m_ChartType = CType(Reader.GetValue(Reader.GetOrdinal("ChartType")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LegendVisibility")) Then
				m_LegendVisibility = CType(Reader.GetValue(Reader.GetOrdinal("LegendVisibility")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ColorPalette")) Then
				m_ColorPalette = CType(Reader.GetValue(Reader.GetOrdinal("ColorPalette")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Showin3D")) Then
				m_Showin3D = CType(Reader.GetValue(Reader.GetOrdinal("Showin3D")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TitleDocking")) Then
				m_TitleDocking = CType(Reader.GetValue(Reader.GetOrdinal("TitleDocking")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LegendDocking")) Then
				m_LegendDocking = CType(Reader.GetValue(Reader.GetOrdinal("LegendDocking")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ToolBarDocking")) Then
				m_ToolBarDocking = CType(Reader.GetValue(Reader.GetOrdinal("ToolBarDocking")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifedDate")) Then
				m_LastModifedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModifedDate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
				' CType on a String column needs no real conversion, but a non-string column type
				' here would make CType try to convert it and could throw.
				m_LastModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")), String)
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	#End Region

End Class
