' Holds one row of the GraphSettings4Modules table as typed fields for a derived class built on
' GenericWrapper. SetFieldValuesToFieldMembers fills the fields from the current row of an
' IDataReader without marking anything dirty, while writes go through the property setters. Each
' setter rejects a column already bound in ExpressionParams, keeps the new value locally, marks
' the column in DirtyFields and stores the value under "@param_" plus the column name in
' AssignmentParams, so every change is recorded in both base-class collections. Getters and
' setters share one guard: while IsAffected is true, every property throws
' NoCurrentGraphSettings4ModuleException.
Imports System.Data.SqlClient

<Serializable()> _
Public MustInherit Class GenericGraphSettings4Module
    Inherits GenericWrapper

#Region "Instance Members"

	''' <summary>
	''' Backing value for MenuId; it changes either through the setter or through a row load, and
	''' only the setter marks it dirty.
	''' </summary>
	Private m_MenuId As Int32


	Public Property MenuId() As Int32
		Get
			' Reads are blocked while IsAffected is true, the same guard every property in this
			' class uses.
			If IsAffected Then Throw New NoCurrentGraphSettings4ModuleException
			Return m_MenuId
		End Get
		Set(ByVal Value As Int32)
			If Not IsAffected Then
                ' A column that already has an entry in ExpressionParams cannot also take a
                ' literal value; the check runs before anything changes, so a rejected set leaves
                ' the field, DirtyFields and AssignmentParams untouched.
                If ExpressionParams.ContainsKey("@param_MenuId") Then Throw New Fennoren.ExpressionFoundException("MenuId")
				m_MenuId = Value
				' Key and value are both the column name, so setting the same column twice still
				' leaves a single entry.
				DirtyFields("MenuId") = "MenuId"
				'should contain the right parameter
				AssignmentParams.Item("@param_MenuId") = value
			Else
				' Writes are refused under the same IsAffected condition that blocks reads.
				Throw New NoCurrentGraphSettings4ModuleException
			End If
		End Set
	End Property


	Private m_ChartType As Int32


	''' <summary>
	''' ChartType, ColorPalette and the three docking properties are plain Int32 values; no range is
	''' checked, so any integer is stored and passed on as its parameter.
	''' </summary>
	Public Property ChartType() As Int32
		Get
			If IsAffected Then Throw New NoCurrentGraphSettings4ModuleException
			Return m_ChartType
		End Get
		Set(ByVal Value As Int32)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChartType") Then Throw New Fennoren.ExpressionFoundException("ChartType")
				m_ChartType = Value
				DirtyFields("ChartType") = "ChartType"
				'should contain the right parameter
				AssignmentParams.Item("@param_ChartType") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException
			End If
		End Set
	End Property


	Private m_LegendVisibility As Boolean


	Public Property LegendVisibility() As Boolean
		Get
			If IsAffected Then Throw New NoCurrentGraphSettings4ModuleException
			Return m_LegendVisibility
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LegendVisibility") Then Throw New Fennoren.ExpressionFoundException("LegendVisibility")
				m_LegendVisibility = Value
				DirtyFields("LegendVisibility") = "LegendVisibility"
				'should contain the right parameter
				AssignmentParams.Item("@param_LegendVisibility") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException
			End If
		End Set
	End Property


	Private m_ColorPalette As Int32


	Public Property ColorPalette() As Int32
		Get
			If IsAffected Then Throw New NoCurrentGraphSettings4ModuleException
			Return m_ColorPalette
		End Get
		Set(ByVal Value As Int32)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ColorPalette") Then Throw New Fennoren.ExpressionFoundException("ColorPalette")
				m_ColorPalette = Value
				DirtyFields("ColorPalette") = "ColorPalette"
				'should contain the right parameter
				AssignmentParams.Item("@param_ColorPalette") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException
			End If
		End Set
	End Property


	Private m_Showin3D As Boolean


	Public Property Showin3D() As Boolean
		Get
			If IsAffected Then Throw New NoCurrentGraphSettings4ModuleException
			Return m_Showin3D
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Showin3D") Then Throw New Fennoren.ExpressionFoundException("Showin3D")
				m_Showin3D = Value
				DirtyFields("Showin3D") = "Showin3D"
				'should contain the right parameter
				AssignmentParams.Item("@param_Showin3D") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException
			End If
		End Set
	End Property


	Private m_TitleDocking As Int32


	Public Property TitleDocking() As Int32
		Get
			If IsAffected Then Throw New NoCurrentGraphSettings4ModuleException
			Return m_TitleDocking
		End Get
		Set(ByVal Value As Int32)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TitleDocking") Then Throw New Fennoren.ExpressionFoundException("TitleDocking")
				m_TitleDocking = Value
				DirtyFields("TitleDocking") = "TitleDocking"
				'should contain the right parameter
				AssignmentParams.Item("@param_TitleDocking") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException
			End If
		End Set
	End Property


	Private m_LegendDocking As Int32


	Public Property LegendDocking() As Int32
		Get
			If IsAffected Then Throw New NoCurrentGraphSettings4ModuleException
			Return m_LegendDocking
		End Get
		Set(ByVal Value As Int32)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LegendDocking") Then Throw New Fennoren.ExpressionFoundException("LegendDocking")
				m_LegendDocking = Value
				DirtyFields("LegendDocking") = "LegendDocking"
				'should contain the right parameter
				AssignmentParams.Item("@param_LegendDocking") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException
			End If
		End Set
	End Property


	Private m_ToolBarDocking As Int32


	Public Property ToolBarDocking() As Int32
		Get
			If IsAffected Then Throw New NoCurrentGraphSettings4ModuleException
			Return m_ToolBarDocking
		End Get
		Set(ByVal Value As Int32)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ToolBarDocking") Then Throw New Fennoren.ExpressionFoundException("ToolBarDocking")
				m_ToolBarDocking = Value
				DirtyFields("ToolBarDocking") = "ToolBarDocking"
				'should contain the right parameter
				AssignmentParams.Item("@param_ToolBarDocking") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException
			End If
		End Set
	End Property


	Private m_LastModifedDate As Date


	''' <summary>
	''' The column is spelled LastModifedDate, and the property, DirtyFields key, parameter name and
	''' reader column all use that same spelling, so renaming one means renaming all four.
	''' </summary>
	Public Property LastModifedDate() As Date
		Get
			If IsAffected Then Throw New NoCurrentGraphSettings4ModuleException
			Return m_LastModifedDate
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifedDate") Then Throw New Fennoren.ExpressionFoundException("LastModifedDate")
				m_LastModifedDate = Value
				DirtyFields("LastModifedDate") = "LastModifedDate"
				'should contain the right parameter
				AssignmentParams.Item("@param_LastModifedDate") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException
			End If
		End Set
	End Property


	''' <summary>
	''' Stays Nothing until it is set or loaded from a non-null column.
	''' </summary>
	Private m_LastModifiedUser As String


	Public Property LastModifiedUser() As String
		Get
			If IsAffected Then Throw New NoCurrentGraphSettings4ModuleException
			Return m_LastModifiedUser
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then Throw New Fennoren.ExpressionFoundException("LastModifiedUser")
				m_LastModifiedUser = Value
				DirtyFields("LastModifiedUser") = "LastModifiedUser"
				'should contain the right parameter
				AssignmentParams.Item("@param_LastModifiedUser") = value
			Else
				Throw New NoCurrentGraphSettings4ModuleException
			End If
		End Set
	End Property

#End Region

	''' <summary>
	''' Builds an empty wrapper bound to the connection and optional transaction, then names the
	''' table GraphSettings4Modules for the base class.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "GraphSettings4Modules"

	End Sub


	''' <summary>
	''' Passes the condition and lock flag to the base constructor; Table is assigned by this class
	''' only after that constructor has returned.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "GraphSettings4Modules"
	End Sub

	''' <summary>
	''' Copies the reader's current row into the backing fields, bypassing the setters so nothing is
	''' marked dirty and no parameter is added. A NULL column leaves that field as it was, for
	''' example a NULL ChartType keeps the previous value, or 0 on a new object. GetValue returns
	''' Object, and each assignment relies on implicit conversion to the field's type.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' GetOrdinal raises IndexOutOfRangeException for a column the row lacks; with
			' SqlDataReader the message is the column name, which is why the handler places
			' ex.Message after "The Field".
			If Not Reader.IsDBNull(Reader.GetOrdinal("MenuId")) Then
				m_MenuId = Reader.GetValue(Reader.GetOrdinal("MenuId"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ChartType")) Then
				m_ChartType = Reader.GetValue(Reader.GetOrdinal("ChartType"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("LegendVisibility")) Then
				m_LegendVisibility = Reader.GetValue(Reader.GetOrdinal("LegendVisibility"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ColorPalette")) Then
				m_ColorPalette = Reader.GetValue(Reader.GetOrdinal("ColorPalette"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("Showin3D")) Then
				m_Showin3D = Reader.GetValue(Reader.GetOrdinal("Showin3D"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("TitleDocking")) Then
				m_TitleDocking = Reader.GetValue(Reader.GetOrdinal("TitleDocking"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("LegendDocking")) Then
				m_LegendDocking = Reader.GetValue(Reader.GetOrdinal("LegendDocking"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ToolBarDocking")) Then
				m_ToolBarDocking = Reader.GetValue(Reader.GetOrdinal("ToolBarDocking"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifedDate")) Then
				m_LastModifedDate = Reader.GetValue(Reader.GetOrdinal("LastModifedDate"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
				m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
			End If

		Catch ex As IndexOutOfRangeException
			' The reader is closed on both failure paths, so a caller cannot read further rows
			' after an error here.
			Reader.Close()
			' Columns copied before the failure stay in the fields; a missing ToolBarDocking
			' column, for example, leaves MenuId through LegendDocking already loaded.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try
	End Sub

End Class
