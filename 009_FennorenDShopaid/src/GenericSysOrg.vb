' Holds one SysOrg row as a serializable abstract base. Each of the eight columns has a private
' field, a guarded property and a step in SetFieldValuesToFieldMembers. Values loaded from an
' IDataReader go straight into the fields without being recorded as changes. Each property setter
' updates its field and also records the column in the inherited DirtyFields and AssignmentParams
' collections. Every getter and setter throws NoCurrentsysOrgException while the inherited
' IsAffected flag is True, and a setter also refuses a column that ExpressionParams already holds
' under its "@param_" key.
Imports System
Imports Fennoren
Imports System.Data

''' <summary>
''' GenericSysOrg is a representation of a record in the table SysOrg. 
''' </summary>
<Serializable()> _
	Public MustInherit Class GenericSysOrg

#Region "Private Variables"
	Inherits GenericWrapper
	''' <summary>
	''' Each field keeps its type default (0 or Nothing) until a reader or a setter fills it, and a
	''' NULL column leaves it unchanged.
	''' </summary>
	Private m_OrgCode As System.Int32
	Private m_OrgAbbr As System.String
	Private m_OrgAddrs As System.String
	Private m_LicName As System.String
	Private m_LicAddrs As System.String
	Private m_LicNo As System.String
	''' <summary>
	''' Mode and MainCompany are Byte. CType on the Object from GetValue uses the Visual Basic
	''' runtime conversion, so a column of another numeric type is converted, but a value outside 0
	''' to 255 raises OverflowException.
	''' </summary>
	Private m_Mode As System.Byte
	Private m_MainCompany As System.Byte
#End Region

#Region "Public Properties"
	Public Property OrgCode() As System.Int32
		Get
			If Not IsAffected Then
				Return m_OrgCode
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Get
		Set(ByVal dataValue As System.Int32)
			If Not isAffected Then
				' The key checked here is the same one this setter writes into AssignmentParams,
				' so a column cannot get a plain value once ExpressionParams has an entry for it.
				' The exception carries the column name.
				If (ExpressionParams.ContainsKey("@param_OrgCode")) Then
					Throw New ExpressionFoundException("OrgCode")
				Else
					m_OrgCode = dataValue
					' The column name serves as both the DirtyFields key and its value, and the
					' parameter key is "@param_" plus that name. SetFieldValuesToFieldMembers
					' reads the column by the same name, so renaming a column means changing every
					' one of these spellings.
					DirtyFields.Item("OrgCode") = "OrgCode"
					AssignmentParams.Item("@param_OrgCode") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Set
	End Property
	Public Property OrgAbbr() As System.String
		Get
			If Not IsAffected Then
				Return m_OrgAbbr
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_OrgAbbr")) Then
					Throw New ExpressionFoundException("OrgAbbr")
				Else
					m_OrgAbbr = dataValue
					DirtyFields.Item("OrgAbbr") = "OrgAbbr"
					AssignmentParams.Item("@param_OrgAbbr") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Set
	End Property
	Public Property OrgAddrs() As System.String
		Get
			If Not IsAffected Then
				Return m_OrgAddrs
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_OrgAddrs")) Then
					Throw New ExpressionFoundException("OrgAddrs")
				Else
					m_OrgAddrs = dataValue
					DirtyFields.Item("OrgAddrs") = "OrgAddrs"
					AssignmentParams.Item("@param_OrgAddrs") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Set
	End Property
	Public Property LicName() As System.String
		Get
			If Not IsAffected Then
				Return m_LicName
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_LicName")) Then
					Throw New ExpressionFoundException("LicName")
				Else
					m_LicName = dataValue
					DirtyFields.Item("LicName") = "LicName"
					AssignmentParams.Item("@param_LicName") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Set
	End Property
	Public Property LicAddrs() As System.String
		Get
			If Not IsAffected Then
				Return m_LicAddrs
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_LicAddrs")) Then
					Throw New ExpressionFoundException("LicAddrs")
				Else
					m_LicAddrs = dataValue
					DirtyFields.Item("LicAddrs") = "LicAddrs"
					AssignmentParams.Item("@param_LicAddrs") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Set
	End Property
	Public Property LicNo() As System.String
		Get
			If Not IsAffected Then
				Return m_LicNo
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_LicNo")) Then
					Throw New ExpressionFoundException("LicNo")
				Else
					m_LicNo = dataValue
					DirtyFields.Item("LicNo") = "LicNo"
					AssignmentParams.Item("@param_LicNo") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Set
	End Property
	Public Property Mode() As System.Byte
		Get
			If Not IsAffected Then
				Return m_Mode
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Get
		Set(ByVal dataValue As System.Byte)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_Mode")) Then
					Throw New ExpressionFoundException("Mode")
				Else
					m_Mode = dataValue
					DirtyFields.Item("Mode") = "Mode"
					AssignmentParams.Item("@param_Mode") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Set
	End Property
	Public Property MainCompany() As System.Byte
		Get
			If Not IsAffected Then
				Return m_MainCompany
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Get
		Set(ByVal dataValue As System.Byte)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_MainCompany")) Then
					Throw New ExpressionFoundException("MainCompany")
				Else
					m_MainCompany = dataValue
					DirtyFields.Item("MainCompany") = "MainCompany"
					AssignmentParams.Item("@param_MainCompany") = dataValue
				End If
			Else
				Throw New NoCurrentsysOrgException()
			End If
		End Set
	End Property

#End Region

#Region "Constructor"
	''' <summary>
	''' Constructors are Protected because the class is MustInherit. Each forwards its arguments to
	''' GenericWrapper unchanged and then sets Table to "SysOrg" for every derived instance.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "SysOrg"
	End Sub
	''' <summary>
	''' This overload also forwards a Condition string and IsLockRequired, which defaults to False;
	''' GenericWrapper decides how they are used.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "SysOrg"
	End Sub

#End Region


#Region "Set the Field Values to the Field Members - not meant for public access"
	''' <summary>
	''' Copies the reader's current row into the fields by column name, so column order does not
	''' matter, but all eight names must be present because GetOrdinal throws for a missing one. A
	''' NULL column is skipped, so on a fresh instance a NULL OrgCode stays 0. DirtyFields and
	''' AssignmentParams are not touched, so loaded values do not count as changes.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode")) Then
				m_OrgCode = CType(Reader.GetValue(Reader.GetOrdinal("OrgCode")), System.Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrgAbbr")) Then
				m_OrgAbbr = CType(Reader.GetValue(Reader.GetOrdinal("OrgAbbr")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddrs")) Then
				m_OrgAddrs = CType(Reader.GetValue(Reader.GetOrdinal("OrgAddrs")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LicName")) Then
				m_LicName = CType(Reader.GetValue(Reader.GetOrdinal("LicName")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LicAddrs")) Then
				m_LicAddrs = CType(Reader.GetValue(Reader.GetOrdinal("LicAddrs")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LicNo")) Then
				m_LicNo = CType(Reader.GetValue(Reader.GetOrdinal("LicNo")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then
				m_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Mode")), System.Byte)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MainCompany")) Then
				m_MainCompany = CType(Reader.GetValue(Reader.GetOrdinal("MainCompany")), System.Byte)
			End If
		Catch ex As System.Exception
			' Any failure, such as a conversion error, goes back to the caller, and fields
			' assigned before the failing column keep their new values.
			Throw (ex)
		End Try
	End Sub

#End Region

End Class
