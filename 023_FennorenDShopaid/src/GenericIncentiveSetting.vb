' Holds one row of the "IncentiveSettings" table as four Double fields over GenericWrapper, using
' the same scheme as the other generic table classes here. SetFieldValuesToFieldMembers copies a
' reader row into the private fields without marking them changed. Each setter records its column
' in DirtyFields and its value in AssignmentParams, refusing a column already present in
' ExpressionParams. Every accessor throws NoCurrentIncentiveSettingException while IsAffected is
' True.
Imports System.Data
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericIncentiveSetting
	Inherits GenericWrapper

	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' The table name is plural while the class name is singular; this string, not the class
		' name, is what Table holds.
		Table = "IncentiveSettings"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "IncentiveSettings"
	End Sub

	Private m_FromValue As Double

	Private m_ToValue As Double

	Private m_IncentiveValue As Double

	Private m_IncentivePercentage As Double

	''' <summary>
	''' No relation is enforced between FromValue and ToValue; each accepts any Double, and each
	''' write is queued on its own.
	''' </summary>
	Public Property FromValue() As Double
		Get
			If Not IsAffected Then
				Return m_FromValue
			Else
				Throw New NoCurrentIncentiveSettingException
			End If
		End Get
		Set(ByVal Value As Double)
			' An existing "@param_FromValue" entry in ExpressionParams blocks the write; otherwise
			' the field, DirtyFields and AssignmentParams change together.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FromValue") Then
					Throw New ExpressionFoundException("FromValue")
				End If
				m_FromValue = Value
				DirtyFields("FromValue") = "FromValue"
				AssignmentParams("@param_FromValue") = Value
			Else
				Throw New NoCurrentIncentiveSettingException
			End If
		End Set
	End Property

	Public Property ToValue() As Double
		Get
			If Not IsAffected Then
				Return m_ToValue
			Else
				Throw New NoCurrentIncentiveSettingException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ToValue") Then
					Throw New ExpressionFoundException("ToValue")
				End If
				m_ToValue = Value
				DirtyFields("ToValue") = "ToValue"
				AssignmentParams("@param_ToValue") = Value
			Else
				Throw New NoCurrentIncentiveSettingException
			End If
		End Set
	End Property

	Public Property IncentiveValue() As Double
		Get
			If Not IsAffected Then
				Return m_IncentiveValue
			Else
				Throw New NoCurrentIncentiveSettingException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IncentiveValue") Then
					Throw New ExpressionFoundException("IncentiveValue")
				End If
				m_IncentiveValue = Value
				DirtyFields("IncentiveValue") = "IncentiveValue"
				AssignmentParams("@param_IncentiveValue") = Value
			Else
				Throw New NoCurrentIncentiveSettingException
			End If
		End Set
	End Property

	Public Property IncentivePercentage() As Double
		Get
			If Not IsAffected Then
				Return m_IncentivePercentage
			Else
				Throw New NoCurrentIncentiveSettingException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IncentivePercentage") Then
					Throw New ExpressionFoundException("IncentivePercentage")
				End If
				m_IncentivePercentage = Value
				DirtyFields("IncentivePercentage") = "IncentivePercentage"
				AssignmentParams("@param_IncentivePercentage") = Value
			Else
				Throw New NoCurrentIncentiveSettingException
			End If
		End Set
	End Property

	''' <summary>
	''' Columns are read by name and converted with CType, so a numeric column of another type, such
	''' as a decimal 12.5, is stored as the Double 12.5. A DBNull column leaves the field at its
	''' previous value, 0 on a fresh instance.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("FromValue")) Then
				m_FromValue = CType(Reader.GetValue(Reader.GetOrdinal("FromValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ToValue")) Then
				m_ToValue = CType(Reader.GetValue(Reader.GetOrdinal("ToValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IncentiveValue")) Then
				m_IncentiveValue = CType(Reader.GetValue(Reader.GetOrdinal("IncentiveValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IncentivePercentage")) Then
				m_IncentivePercentage = CType(Reader.GetValue(Reader.GetOrdinal("IncentivePercentage")), Double)
			End If
		Catch ex As IndexOutOfRangeException
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try
	End Sub

End Class
