Imports Fennoren

''' <summary>
''' Base record for one row of the EporterSettings table. It follows the same pattern as the
''' employee record but has no SetProperties or GetProperties, so changes are queued only
''' through the property setters.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericEporterSetting : Inherits GenericWrapper

#Region " Field Members "

	''' <summary>
	''' Each member holds the value last loaded by SetFieldValuesToFieldMembers or last assigned
	''' through its property, and the getters return it without going back to the database.
	''' </summary>
	Private m_ID                          As Integer
	Private m_HOOutletCode                          As String
	Private m_FTPid                          As String
	Private m_SentFolder                          As String
	Private m_ReceivedFolder                          As String
	Private m_Lifetimeofsentcontent                          As Integer
	Private m_Lifetimeofreceivedcontent                          As Integer
	Private m_Bandwidthlimit                          As Integer

#End Region

#Region " Properties "

	Public Property ID() As Integer
		Get
			' Getters and setters throw NoCurrentEporterSettingException while
			' MyBase.IsAffected is True.
			If Not MyBase.IsAffected Then
				Return Me.m_ID
			Else
				' The getter throws instead of returning the stored member, so a read while
				' IsAffected is True never yields the old value.
				Throw New NoCurrentEporterSettingException()
			End If
		End Get
		Set(ByVal value As Integer)
			If Not MyBase.IsAffected Then
				' A field bound to an expression in ExpressionParams rejects a plain value
				' before any state changes.
				If MyBase.ExpressionParams.ContainsKey("@param_ID") Then
					' The exception carries the bare property name, while both dictionaries use
					' the key with the "@param_" prefix.
					Throw New ExpressionFoundException("ID")
				End If
				' The member is written only after the expression check has passed, so a rejected
				' assignment leaves the member, DirtyFields and AssignmentParams all unchanged.
				Me.m_ID = value
				' DirtyFields is keyed by the column name, so setting the same property twice
				' still leaves a single entry.
				MyBase.DirtyFields("ID") = "ID"
				' AssignmentParams is overwritten on each set, so only the latest value is queued;
				' setting ID to 3 and then 5 leaves "@param_ID" holding 5. This key must match the
				' one checked in ExpressionParams above.
				MyBase.AssignmentParams("@param_ID") = value
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Set
	End Property

	Public Property HOOutletCode() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_HOOutletCode
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_HOOutletCode") Then
					Throw New ExpressionFoundException("HOOutletCode")
				End If
				' No null or empty check is made, so Nothing or "" is stored and queued like any
				' other string; the same holds for FTPid, SentFolder and ReceivedFolder.
				Me.m_HOOutletCode = value
				MyBase.DirtyFields("HOOutletCode") = "HOOutletCode"
				MyBase.AssignmentParams("@param_HOOutletCode") = value
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Set
	End Property

	Public Property FTPid() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_FTPid
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_FTPid") Then
					Throw New ExpressionFoundException("FTPid")
				End If
				Me.m_FTPid = value
				MyBase.DirtyFields("FTPid") = "FTPid"
				MyBase.AssignmentParams("@param_FTPid") = value
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Set
	End Property

	Public Property SentFolder() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_SentFolder
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_SentFolder") Then
					Throw New ExpressionFoundException("SentFolder")
				End If
				Me.m_SentFolder = value
				MyBase.DirtyFields("SentFolder") = "SentFolder"
				MyBase.AssignmentParams("@param_SentFolder") = value
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Set
	End Property

	Public Property ReceivedFolder() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_ReceivedFolder
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_ReceivedFolder") Then
					Throw New ExpressionFoundException("ReceivedFolder")
				End If
				Me.m_ReceivedFolder = value
				MyBase.DirtyFields("ReceivedFolder") = "ReceivedFolder"
				MyBase.AssignmentParams("@param_ReceivedFolder") = value
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Set
	End Property

	''' <summary>
	''' The lifetimes and Bandwidthlimit are plain integers with no range check, so zero or
	''' negative values are stored and queued as given.
	''' </summary>
	Public Property Lifetimeofsentcontent() As Integer
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_Lifetimeofsentcontent
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Get
		Set(ByVal value As Integer)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Lifetimeofsentcontent") Then
					Throw New ExpressionFoundException("Lifetimeofsentcontent")
				End If
				Me.m_Lifetimeofsentcontent = value
				MyBase.DirtyFields("Lifetimeofsentcontent") = "Lifetimeofsentcontent"
				MyBase.AssignmentParams("@param_Lifetimeofsentcontent") = value
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Set
	End Property

	Public Property Lifetimeofreceivedcontent() As Integer
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_Lifetimeofreceivedcontent
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Get
		Set(ByVal value As Integer)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Lifetimeofreceivedcontent") Then
					Throw New ExpressionFoundException("Lifetimeofreceivedcontent")
				End If
				Me.m_Lifetimeofreceivedcontent = value
				MyBase.DirtyFields("Lifetimeofreceivedcontent") = "Lifetimeofreceivedcontent"
				MyBase.AssignmentParams("@param_Lifetimeofreceivedcontent") = value
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Set
	End Property

	Public Property Bandwidthlimit() As Integer
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_Bandwidthlimit
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Get
		Set(ByVal value As Integer)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Bandwidthlimit") Then
					Throw New ExpressionFoundException("Bandwidthlimit")
				End If
				Me.m_Bandwidthlimit = value
				MyBase.DirtyFields("Bandwidthlimit") = "Bandwidthlimit"
				MyBase.AssignmentParams("@param_Bandwidthlimit") = value
			Else
				Throw New NoCurrentEporterSettingException()
			End If
		End Set
	End Property

#End Region

	''' <summary>
	''' The table name is set after the base constructor has run. Its columns must include every
	''' name read in SetFieldValuesToFieldMembers.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "EporterSettings"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Condition, Transaction and IsLockRequired go to the base unchanged, and this overload
		' must set the same table name as the one above.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "EporterSettings"
	End Sub

	''' <summary>
	''' Loads one row without marking anything dirty. A missing column makes GetOrdinal throw, a
	''' NULL keeps the previous value, and CInt rounds fractions with ties to even, so 2.5
	''' becomes 2.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' Columns are read in a fixed order and each member is written as soon as its column is
		' read, so if a later column is missing or fails to convert, the earlier members already
		' hold the new row's values when the exception leaves.
		Try
			' GetOrdinal is called twice per column, once for the NULL test and once for the read,
			' and both calls must name the same column.
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("ID"))) ) Then
				Me.m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("HOOutletCode"))) ) Then
				' CStr converts values from non-string columns instead of failing, so a numeric 42
				' becomes "42".
				Me.m_HOOutletCode = CStr(Reader.GetValue(Reader.GetOrdinal("HOOutletCode")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("FTPid"))) ) Then
				Me.m_FTPid = CStr(Reader.GetValue(Reader.GetOrdinal("FTPid")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("SentFolder"))) ) Then
				Me.m_SentFolder = CStr(Reader.GetValue(Reader.GetOrdinal("SentFolder")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("ReceivedFolder"))) ) Then
				Me.m_ReceivedFolder = CStr(Reader.GetValue(Reader.GetOrdinal("ReceivedFolder")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("Lifetimeofsentcontent"))) ) Then
				' A value outside the Integer range makes CInt throw OverflowException, which
				' leaves through the Catch below like any other error.
				Me.m_Lifetimeofsentcontent = CInt(Reader.GetValue(Reader.GetOrdinal("Lifetimeofsentcontent")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("Lifetimeofreceivedcontent"))) ) Then
				Me.m_Lifetimeofreceivedcontent = CInt(Reader.GetValue(Reader.GetOrdinal("Lifetimeofreceivedcontent")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("Bandwidthlimit"))) ) Then
				Me.m_Bandwidthlimit = CInt(Reader.GetValue(Reader.GetOrdinal("Bandwidthlimit")))
			End If
		Catch ex As Exception
			' The Catch only passes the exception on to the caller; members already overwritten by
			' this call are not restored.
			Throw ex
		End Try
	End Sub

End Class
