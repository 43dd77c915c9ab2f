''' <summary>
''' Maps a row of the WsConversionDetail table onto a file type, a conversion date and a user name.
''' Both protected constructors hand the connection, the optional transaction and, in the second, a
''' condition and lock flag to GenericWrapper before setting Table. SetFieldValuesToFieldMembers
''' fills the private fields from a reader. The properties read those fields, or when set, record
''' the column in DirtyFields and the value in AssignmentParams. Every accessor throws
''' NoCurrentWsConversionDetailException while IsAffected is True.
''' </summary>
<Serializable()>
Public MustInherit Class GenericWsConversionDetail
    Inherits GenericWrapper

    Private m_Filetype As String
    Private m_ConversionDate As Date
    Private m_UserName As String

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "WsConversionDetail"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "WsConversionDetail"
    End Sub

''' <summary>
''' A column that is DBNull in the row is skipped, so its field keeps its earlier value. On a new
''' instance that value is Nothing for both strings.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Filetype"))) Then
				m_Filetype = CStr(Reader.GetValue(Reader.GetOrdinal("Filetype")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ConversionDate"))) Then
				' CDate accepts a Date or a string it can parse. Any other value throws
				' InvalidCastException, which the second Catch handles by closing the reader and
				' rethrowing.
				m_ConversionDate = CDate(Reader.GetValue(Reader.GetOrdinal("ConversionDate")))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("UserName"))) Then
				m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
			End If

		Catch ioEx As System.IndexOutOfRangeException
			' The reader is closed before the ApplicationException is raised, so the caller gets a
			' closed reader back along with the missing-field message.
			Reader.Close()
			Throw New System.ApplicationException("The Field " & ioEx.Message & " does not exist in table " & Me.Table)
		Catch Ex As System.Exception
			Reader.Close()
			Throw Ex
		End Try
End Sub

Public Property Filetype() As String
    Get
	If(IsAffected = false) Then
Return m_Filetype
        Else
	Throw New NoCurrentWsConversionDetailException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_Filetype")) Then
  	  Throw New ExpressionFoundException("Filetype")
	Else
	m_Filetype = Value
	DirtyFields("Filetype")= "Filetype"
	AssignmentParams("@param_Filetype")= Value
	End If
	Else
	Throw New NoCurrentWsConversionDetailException()
	End If
	End Set
End Property
''' <summary>
''' A ConversionDate that has never been read or set returns the default Date value (Date.MinValue),
''' not Nothing.
''' </summary>
Public Property ConversionDate() As Date
    Get
	If(IsAffected = false) Then
Return m_ConversionDate
        Else
	Throw New NoCurrentWsConversionDetailException()
	End If
End Get
Set(ByVal Value As Date)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_ConversionDate")) Then
  	  Throw New ExpressionFoundException("ConversionDate")
	Else
	m_ConversionDate = Value
	DirtyFields("ConversionDate")= "ConversionDate"
	AssignmentParams("@param_ConversionDate")= Value
	End If
	Else
	Throw New NoCurrentWsConversionDetailException()
	End If
	End Set
End Property
Public Property UserName() As String
    Get
	If(IsAffected = false) Then
Return m_UserName
        Else
	Throw New NoCurrentWsConversionDetailException()
	End If
End Get
Set(ByVal Value As String)
	If(IsAffected = False) Then
	If (ExpressionParams.ContainsKey("@param_UserName")) Then
  	  Throw New ExpressionFoundException("UserName")
	Else
	m_UserName = Value
	DirtyFields("UserName")= "UserName"
	AssignmentParams("@param_UserName")= Value
	End If
	Else
	Throw New NoCurrentWsConversionDetailException()
	End If
	End Set
End Property
End Class
