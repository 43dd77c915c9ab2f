' Holds one SysOrgData row as a serializable abstract base, with a private field, a guarded
' property and a reader step for each of its eight columns. Rows come in through
' SetFieldValuesToFieldMembers, which fills the fields directly. The property setters are the path
' for changes: each writes its field and registers the column in the inherited DirtyFields and
' AssignmentParams collections. Getters and setters throw NoCurrentsysOrgDataException whenever
' the inherited IsAffected flag is True. A setter throws ExpressionFoundException when
' ExpressionParams already holds the column's "@param_" key.
Imports System
Imports Fennoren
Imports System.Data

''' <summary>
''' GenericSysOrgData is a representation of a record in the table SysOrgData. 
''' </summary>
<Serializable()> _
	Public MustInherit Class GenericSysOrgData

#Region "Private Variables"
	Inherits GenericWrapper
	''' <summary>
	''' Fields start at their type defaults (0, Nothing or DateTime.MinValue) and keep their last
	''' value when the matching column is NULL.
	''' </summary>
	Private m_OrgCode As System.Int32
	Private m_DB As System.String
	''' <summary>
	''' The three DateTime fields cannot hold NULL. A NULL FromPeriod, ToPeriod or VersionDate on a
	''' fresh instance therefore reads back as DateTime.MinValue, which looks the same as a stored
	''' value of that date.
	''' </summary>
	Private m_FromPeriod As System.DateTime
	Private m_ToPeriod As System.DateTime
	Private m_VersionNo As System.Int32
	Private m_VersionDate As System.DateTime
	Private m_LastModifiedUser As System.String
	Private m_LastModifiedDate As System.DateTime
#End Region

#Region "Public Properties"
	''' <summary>
	''' The getter returns the field only while IsAffected is False. While it is True, both getter
	''' and setter throw, so callers cannot read or change any column in that state.
	''' </summary>
	Public Property OrgCode() As System.Int32
		Get
			If Not IsAffected Then
				Return m_OrgCode
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Get
		Set(ByVal dataValue As System.Int32)
			If Not isAffected Then
				' ExpressionParams and AssignmentParams share the key "@param_" plus the column
				' name, so a column already bound to an expression cannot also take a plain value.
				If (ExpressionParams.ContainsKey("@param_OrgCode")) Then
					Throw New ExpressionFoundException("OrgCode")
				Else
					m_OrgCode = dataValue
					' Only this setter path records the column in DirtyFields and its value in
					' AssignmentParams, and it does so after the field is set. The reader routine
					' updates fields without making either record.
					DirtyFields.Item("OrgCode") = "OrgCode"
					AssignmentParams.Item("@param_OrgCode") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Set
	End Property
	Public Property DB() As System.String
		Get
			If Not IsAffected Then
				Return m_DB
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_DB")) Then
					Throw New ExpressionFoundException("DB")
				Else
					m_DB = dataValue
					DirtyFields.Item("DB") = "DB"
					AssignmentParams.Item("@param_DB") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Set
	End Property
	Public Property FromPeriod() As System.DateTime
		Get
			If Not IsAffected Then
				Return m_FromPeriod
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Get
		Set(ByVal dataValue As System.DateTime)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_FromPeriod")) Then
					Throw New ExpressionFoundException("FromPeriod")
				Else
					m_FromPeriod = dataValue
					DirtyFields.Item("FromPeriod") = "FromPeriod"
					AssignmentParams.Item("@param_FromPeriod") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Set
	End Property
	Public Property ToPeriod() As System.DateTime
		Get
			If Not IsAffected Then
				Return m_ToPeriod
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Get
		Set(ByVal dataValue As System.DateTime)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_ToPeriod")) Then
					Throw New ExpressionFoundException("ToPeriod")
				Else
					m_ToPeriod = dataValue
					DirtyFields.Item("ToPeriod") = "ToPeriod"
					AssignmentParams.Item("@param_ToPeriod") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Set
	End Property
	Public Property VersionNo() As System.Int32
		Get
			If Not IsAffected Then
				Return m_VersionNo
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Get
		Set(ByVal dataValue As System.Int32)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_VersionNo")) Then
					Throw New ExpressionFoundException("VersionNo")
				Else
					m_VersionNo = dataValue
					DirtyFields.Item("VersionNo") = "VersionNo"
					AssignmentParams.Item("@param_VersionNo") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Set
	End Property
	Public Property VersionDate() As System.DateTime
		Get
			If Not IsAffected Then
				Return m_VersionDate
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Get
		Set(ByVal dataValue As System.DateTime)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_VersionDate")) Then
					Throw New ExpressionFoundException("VersionDate")
				Else
					m_VersionDate = dataValue
					DirtyFields.Item("VersionDate") = "VersionDate"
					AssignmentParams.Item("@param_VersionDate") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Set
	End Property
	Public Property LastModifiedUser() As System.String
		Get
			If Not IsAffected Then
				Return m_LastModifiedUser
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_LastModifiedUser")) Then
					Throw New ExpressionFoundException("LastModifiedUser")
				Else
					m_LastModifiedUser = dataValue
					DirtyFields.Item("LastModifiedUser") = "LastModifiedUser"
					AssignmentParams.Item("@param_LastModifiedUser") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Set
	End Property
	Public Property LastModifiedDate() As System.DateTime
		Get
			If Not IsAffected Then
				Return m_LastModifiedDate
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Get
		Set(ByVal dataValue As System.DateTime)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_LastModifiedDate")) Then
					Throw New ExpressionFoundException("LastModifiedDate")
				Else
					m_LastModifiedDate = dataValue
					DirtyFields.Item("LastModifiedDate") = "LastModifiedDate"
					AssignmentParams.Item("@param_LastModifiedDate") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgDataException()
			End If
		End Set
	End Property

#End Region

#Region "Constructor"
	''' <summary>
	''' Both constructors pass their arguments straight to GenericWrapper and then set Table to
	''' "SysOrgData". They are Protected because only derived classes can be created.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "SysOrgData"
	End Sub
	''' <summary>
	''' Condition and IsLockRequired, which defaults to False, are only forwarded; this class does
	''' not read them.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "SysOrgData"
	End Sub

#End Region


#Region "Set the Field Values to the Field Members - not meant for public access"
	''' <summary>
	''' Reads the current row of Reader into the fields by column name, so all eight columns must
	''' exist in the result set, though they may come in any order. CType on each Object value goes
	''' through the Visual Basic runtime conversion. A DateTime column returned as a parsable string
	''' is therefore converted, while an unparsable one raises InvalidCastException.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode")) Then
				m_OrgCode = CType(Reader.GetValue(Reader.GetOrdinal("OrgCode")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DB")) Then
				m_DB = CType(Reader.GetValue(Reader.GetOrdinal("DB")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FromPeriod")) Then
				m_FromPeriod = CType(Reader.GetValue(Reader.GetOrdinal("FromPeriod")), System.DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ToPeriod")) Then
				m_ToPeriod = CType(Reader.GetValue(Reader.GetOrdinal("ToPeriod")), System.DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VersionNo")) Then
				m_VersionNo = CType(Reader.GetValue(Reader.GetOrdinal("VersionNo")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VersionDate")) Then
				m_VersionDate = CType(Reader.GetValue(Reader.GetOrdinal("VersionDate")), System.DateTime)
			End If
			' LastModifiedUser and LastModifiedDate are only loaded here; nothing in this class
			' fills them when another property changes.
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
				m_LastModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then
				m_LastModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")), System.DateTime)
			End If
		Catch ex As System.Exception
			' Exceptions, including those from GetOrdinal or a conversion, pass back to the
			' caller, and the fields read before the failure are already overwritten.
			Throw (ex)
		End Try
	End Sub

#End Region

End Class
