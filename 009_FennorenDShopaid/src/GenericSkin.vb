' Maps one row of the Skin table, with its SkinName and SkinID columns, onto a GenericWrapper
' subclass. Both properties follow one pattern: reads and writes throw NoCurrentSkinException when
' IsAffected is True. A write is refused while ExpressionParams holds that column's "@param_" key;
' otherwise it records the column in DirtyFields and the value in AssignmentParams.
Imports Fennoren

''' <summary>Provides a set of properties that can be used to manage a Skin.</summary>
<Serializable()> _
Public MustInherit Class GenericSkin
	Inherits GenericWrapper

	Private m_SkinName As String
	Private m_SkinID As Integer

	''' <summary>Gets or sets SkinName.</summary>
	Public Property SkinName() As String
		Get
			If IsAffected = False Then
				Return m_SkinName
			Else
				Throw New NoCurrentSkinException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SkinName") Then
					Throw New ExpressionFoundException("SkinName")
				Else
					m_SkinName = Value
					DirtyFields.Item("SkinName") = "SkinName"
					AssignmentParams.Item("@param_SkinName") = Value
				End If
			Else
				Throw New NoCurrentSkinException
			End If
		End Set
	End Property

	''' <summary>Gets or sets SkinID.</summary>
	Public Property SkinID() As Integer
		Get
			If IsAffected = False Then
				Return m_SkinID
			Else
				Throw New NoCurrentSkinException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SkinID") Then
					Throw New ExpressionFoundException("SkinID")
				Else
					m_SkinID = Value
					DirtyFields.Item("SkinID") = "SkinID"
					AssignmentParams.Item("@param_SkinID") = Value
				End If
			Else
				Throw New NoCurrentSkinException
			End If
		End Set
	End Property

	''' <summary>Creates a new GenericSkin instance.</summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "Skin"
	End Sub

	''' <summary>Opens a GenericSkin.</summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "Skin"
	End Sub

	''' <summary>
	''' Loads both members straight from the reader, skipping DBNull columns and bypassing the
	''' setters, so loaded values are not marked as changed and a NULL leaves the prior value in
	''' place.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("SkinName")) Then
				m_SkinName = Reader.GetValue(Reader.GetOrdinal("SkinName"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SkinID")) Then
				m_SkinID = Reader.GetValue(Reader.GetOrdinal("SkinID"))
			End If
		Catch ex As Exception
			' Rethrown as is; if SkinID fails to convert, SkinName stays loaded from this row.
			Throw ex
		End Try
	End Sub

End Class
