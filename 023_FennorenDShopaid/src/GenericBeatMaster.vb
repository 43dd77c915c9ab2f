Option Strict Off
''' <summary>
''' GenericBeatMaster.vb - This is an generic persistence class.
''' This class has been declared as MustInherit.You have to inherit
''' this class (e.g. Class BeatMaster ) and instantiate the inherited class.
''' </summary>

Imports System.Reflection
Imports Fennoren.DShopaid.ShopaidResources

''' <summary>
''' Base for a BeatMaster row. A property may be read or set only while IsAffected is False;
''' otherwise NoCurrentBeatMasterException is thrown. A set records the column in DirtyFields and
''' AssignmentParams, and that is what marks it for the update.
''' </summary>
<Serializable()> Public MustInherit Class GenericBeatMaster

	Inherits Fennoren.GenericWrapper
	
	
	Private m_BeatCode As Integer
	
	Private m_BeatName As String
	
	Private m_Abbreviation As String
	
	Private m_CreationDate As DateTime
	
	Private m_ModifiedDate As DateTime
	
	Private m_CreatedbyUser As String
	
	Private m_ModifiedbyUser As String
	
	Private m_isActive As Boolean
	
	Public Property BeatCode() As Integer 
		Get
			If Not IsAffected Then
				Return m_BeatCode
			Else
				 Throw New NoCurrentBeatMasterException()
			End If
		End Get
		Set(ByVal Value As Integer )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_BeatCode") Then
					' The check runs before anything changes, so a rejected set leaves the member,
					' DirtyFields and AssignmentParams as they were. A column can take an
					' expression or a plain value here, never both.
					Throw New ExpressionFoundException("BeatCode")
				End If 
				m_BeatCode = Value
				' Both tables are keyed by name, so setting BeatName to "A" and then "B" leaves
				' one entry, with "@param_BeatName" = "B".
				DirtyFields("BeatCode") = "BeatCode"
				AssignmentParams("@param_BeatCode") = Value
			Else
				Throw New NoCurrentBeatMasterException()
			End If
		End Set
	End Property
	
	Public Property BeatName() As String 
		Get
			If Not IsAffected Then
				Return m_BeatName
			Else
				 Throw New NoCurrentBeatMasterException()
			End If
		End Get
		Set(ByVal Value As String )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_BeatName") Then
					Throw New ExpressionFoundException("BeatName")
				End If 
				m_BeatName = Value
				DirtyFields("BeatName") = "BeatName"
				AssignmentParams("@param_BeatName") = Value
			Else
				Throw New NoCurrentBeatMasterException()
			End If
		End Set
	End Property
	
	Public Property Abbreviation() As String 
		Get
			If Not IsAffected Then
				Return m_Abbreviation
			Else
				 Throw New NoCurrentBeatMasterException()
			End If
		End Get
		Set(ByVal Value As String )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_Abbreviation") Then
					Throw New ExpressionFoundException("Abbreviation")
				End If 
				m_Abbreviation = Value
				DirtyFields("Abbreviation") = "Abbreviation"
				AssignmentParams("@param_Abbreviation") = Value
			Else
				Throw New NoCurrentBeatMasterException()
			End If
		End Set
	End Property
	
	Public Property CreationDate() As DateTime 
		Get
			If Not IsAffected Then
				Return m_CreationDate
			Else
				 Throw New NoCurrentBeatMasterException()
			End If
		End Get
		Set(ByVal Value As DateTime )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New ExpressionFoundException("CreationDate")
				End If 
				m_CreationDate = Value
				DirtyFields("CreationDate") = "CreationDate"
				AssignmentParams("@param_CreationDate") = Value
			Else
				Throw New NoCurrentBeatMasterException()
			End If
		End Set
	End Property
	
	Public Property ModifiedDate() As DateTime 
		Get
			If Not IsAffected Then
				Return m_ModifiedDate
			Else
				 Throw New NoCurrentBeatMasterException()
			End If
		End Get
		Set(ByVal Value As DateTime )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New ExpressionFoundException("ModifiedDate")
				End If 
				m_ModifiedDate = Value
				DirtyFields("ModifiedDate") = "ModifiedDate"
				AssignmentParams("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentBeatMasterException()
			End If
		End Set
	End Property
	
	Public Property CreatedbyUser() As String 
		Get
			If Not IsAffected Then
				Return m_CreatedbyUser
			Else
				 Throw New NoCurrentBeatMasterException()
			End If
		End Get
		Set(ByVal Value As String )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
					Throw New ExpressionFoundException("CreatedbyUser")
				End If 
				m_CreatedbyUser = Value
				DirtyFields("CreatedbyUser") = "CreatedbyUser"
				AssignmentParams("@param_CreatedbyUser") = Value
			Else
				Throw New NoCurrentBeatMasterException()
			End If
		End Set
	End Property
	
	Public Property ModifiedbyUser() As String 
		Get
			If Not IsAffected Then
				Return m_ModifiedbyUser
			Else
				 Throw New NoCurrentBeatMasterException()
			End If
		End Get
		Set(ByVal Value As String )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
					Throw New ExpressionFoundException("ModifiedbyUser")
				End If 
				m_ModifiedbyUser = Value
				DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
				AssignmentParams("@param_ModifiedbyUser") = Value
			Else
				Throw New NoCurrentBeatMasterException()
			End If
		End Set
	End Property
	
	Public Property isActive() As Boolean 
		Get
			If Not IsAffected Then
				Return m_isActive
			Else
				 Throw New NoCurrentBeatMasterException()
			End If
		End Get
		Set(ByVal Value As Boolean )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_isActive") Then
					Throw New ExpressionFoundException("isActive")
				End If 
				m_isActive = Value
				DirtyFields("isActive") = "isActive"
				AssignmentParams("@param_isActive") = Value
			Else
				Throw New NoCurrentBeatMasterException()
			End If
		End Set
	End Property
	
	
	''' <summary>
	'''Constructor when the connection object is known
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction  = Nothing  )
		MyBase.New(Connection,Transaction)
		Table = "BeatMaster"
	End Sub
	
	''' <summary>
	''' Constructor when the database connection is unknown, condition is applicable only
	''' to primary and unique key fields.
	''' </summary>
	Protected Sub New(ByVal Condition As String,ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction  = Nothing ,Optional ByVal IsLockRequired As Boolean = False )
		MyBase.New(Condition,Connection,Transaction,IsLockRequired)
		Table = "BeatMaster"
	End Sub
	
	''' <summary>
	''' Assigns values from a data Reader to field members. This method is used
	''' internally and need not be used in the client code
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
	
		Try
			' A DBNull column leaves the member as it was: 0, Nothing, DateTime.MinValue or False
			' on a new object. Members are written directly, so loading marks nothing dirty.
			If Not Reader.IsDBNull(Reader.GetOrdinal("BeatCode")) Then
				 m_BeatCode = CType(Reader.GetValue(Reader.GetOrdinal("BeatCode")),Integer)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("BeatName")) Then
				 m_BeatName = CType(Reader.GetValue(Reader.GetOrdinal("BeatName")),String)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
				 m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")),String)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
				 m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")),DateTime)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
				 m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")),DateTime)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
				 m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")),String)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
				 m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")),String)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
				 m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")),Boolean)
			End If
		Catch idx As System.IndexOutOfRangeException
			' GetOrdinal throws IndexOutOfRangeException for a column missing from the result. On
			' that and on any other failure the reader is closed before the error goes on.
			Reader.Close()
			Throw New System.ApplicationException("The Field " + idx.Message + " does not exist in table " + Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try	
	End Sub
	
	''' <summary>
	''' Assigns values from a Hashtable to field members. This method is used
	''' internally and need not be used in the client code
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim PropertyName As String
		Try
			' Only the tracking tables change here. The members keep their old values, so the
			' getters still return them, and no IsAffected or expression check runs. Spaces are
			' dropped from both the DirtyFields key and the parameter name: key "Beat Name" gives
			' DirtyFields("BeatName") and "@param_BeatName".
			For Each PropertyName In PropertyTable.Keys
				DirtyFields(Replace(PropertyName.ToString(), " ", "")) = ""+Replace(PropertyName.ToString(), " ", "")+""
				AssignmentParams("@param_" + Replace(PropertyName.ToString(), " ", "")) = PropertyTable.Item(PropertyName)
			Next
		Catch ex As Exception
			Throw ex
		End Try	
	End Sub
	
	''' <summary>
	''' Gets the properties of this object and returns a Hashtable of
	''' those properties. PropertyTable should contain a list of properties
	''' to retrieve.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim PropertyName As String
		Dim props As PropertyInfo
		Dim InstanceType As System.Type
		Dim htProperties As New Hashtable
		Try
			InstanceType = Me.GetType()
			' The keys are copied first because PropertyTable is written in the next loop.
			' Changing a Hashtable while enumerating its Keys makes the enumerator throw.
			For Each PropertyName In PropertyTable.Keys
				htProperties.Add(PropertyName, PropertyTable.Item(PropertyName))
			Next
			' Loop through the table passed to this function, using reflection get the value
			For Each PropertyName In htProperties.Keys
				' The lookup drops spaces and is case-sensitive. The value goes back under the
				' caller's key, so "Beat Name" is filled from BeatName.
				props = InstanceType.GetProperty(Replace(PropertyName, " ", ""))
				If Not props Is Nothing Then
					' The value is read through the getter, so this fails when IsAffected is True.
					PropertyTable(PropertyName) = props.GetValue(Me,Nothing)
				Else
					' Entries filled before an unknown name stay changed in PropertyTable.
					Throw New PropertyNotFoundException("Property Not Found : " + Replace(PropertyName, " ", "") + " in type BeatMaster", Replace(PropertyName, " ", ""), "BeatMaster")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	
End Class
