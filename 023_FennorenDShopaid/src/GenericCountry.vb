' Maps one row of the Country table onto typed properties on top of GenericWrapper, whose
' IsAffected, ExpressionParams, DirtyFields, AssignmentParams and Table members it reads and
' fills. Rows come in through SetFieldValuesToFieldMembers, which writes the backing fields
' straight from an IDataReader without marking anything dirty. Changes go out through the property
' setters or SetProperties, and both record the column in DirtyFields and its value in
' AssignmentParams under an "@param_" key. GetProperties reads values back through the getters by
' reflection, so it fails the same way they do.
Imports System.Reflection
Imports Fennoren


''' <summary>
''' Being MustInherit with Protected constructors, it is only ever created through a derived type,
''' and GetProperties reflects over that derived type, so properties added there can be read too.
''' </summary>
<Serializable()> Public MustInherit Class GenericCountry
	 Inherits GenericWrapper
	Private m_CountryCode as Integer
	Public Property CountryCode() As Integer
		Get
			If Not Me.IsAffected Then
				return m_CountryCode
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CountryCode") Then
					' The check runs before anything is written, so a refused set leaves the
					' field, DirtyFields and AssignmentParams as they were.
					Throw (New ExpressionFoundException("CountryCode"))
				Else
					Me.m_CountryCode = Value
					DirtyFields("CountryCode")="CountryCode"
					AssignmentParams("@param_CountryCode") = Value
				End If
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Set
	End Property
	Private m_CountryName as String
	Public Property CountryName() As String
		Get
			If Not Me.IsAffected Then
				return m_CountryName
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CountryName") Then
					Throw (New ExpressionFoundException("CountryName"))
				Else
					Me.m_CountryName = Value
					DirtyFields("CountryName")="CountryName"
					AssignmentParams("@param_CountryName") = Value
				End If
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Set
	End Property
	Private m_Abbreviation as String
	Public Property Abbreviation() As String
		Get
			If Not Me.IsAffected Then
				return m_Abbreviation
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
					Throw (New ExpressionFoundException("Abbreviation"))
				Else
					Me.m_Abbreviation = Value
					DirtyFields("Abbreviation")="Abbreviation"
					AssignmentParams("@param_Abbreviation") = Value
				End If
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Set
	End Property
	Private m_CreationDate as Date
	Public Property CreationDate() As Date
		Get
			If Not Me.IsAffected Then
				return m_CreationDate
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw (New ExpressionFoundException("CreationDate"))
				Else
					Me.m_CreationDate = Value
					DirtyFields("CreationDate")="CreationDate"
					AssignmentParams("@param_CreationDate") = Value
				End If
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Set
	End Property
	Private m_ModifiedDate as Date
	Public Property ModifiedDate() As Date
		Get
			If Not Me.IsAffected Then
				return m_ModifiedDate
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw (New ExpressionFoundException("ModifiedDate"))
				Else
					Me.m_ModifiedDate = Value
					DirtyFields("ModifiedDate")="ModifiedDate"
					AssignmentParams("@param_ModifiedDate") = Value
				End If
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Set
	End Property
	Private m_CreatedbyUser as String
	Public Property CreatedbyUser() As String
		Get
			If Not Me.IsAffected Then
				return m_CreatedbyUser
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
					Throw (New ExpressionFoundException("CreatedbyUser"))
				Else
					Me.m_CreatedbyUser = Value
					DirtyFields("CreatedbyUser")="CreatedbyUser"
					AssignmentParams("@param_CreatedbyUser") = Value
				End If
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Set
	End Property
	Private m_ModifiedbyUser as String
	Public Property ModifiedbyUser() As String
		Get
			If Not Me.IsAffected Then
				return m_ModifiedbyUser
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
					Throw (New ExpressionFoundException("ModifiedbyUser"))
				Else
					Me.m_ModifiedbyUser = Value
					DirtyFields("ModifiedbyUser")="ModifiedbyUser"
					AssignmentParams("@param_ModifiedbyUser") = Value
				End If
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Set
	End Property
	Private m_isActive as Boolean
	Public Property isActive() As Boolean
		Get
			If Not Me.IsAffected Then
				return m_isActive
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_isActive") Then
					Throw (New ExpressionFoundException("isActive"))
				Else
					Me.m_isActive = Value
					DirtyFields("isActive")="isActive"
					AssignmentParams("@param_isActive") = Value
				End If
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Set
	End Property
	Private m_OldCode as String
	Public Property OldCode() As String
		Get
			If Not Me.IsAffected Then
				return m_OldCode
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
					Throw (New ExpressionFoundException("OldCode"))
				Else
					Me.m_OldCode = Value
					DirtyFields("OldCode")="OldCode"
					AssignmentParams("@param_OldCode") = Value
				End If
			Else
				Throw (New NoCurrentCountryException)
			End If
		End Set
	End Property

	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		Mybase.new(Connection, Transaction)
		' Table is assigned only after MyBase.New has returned, so it holds "Country" once this
		' constructor finishes.
		Table="Country"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired as Boolean = false)
		Mybase.New(Condition, Connection, Transaction, IsLockRequired)
		Table="Country"
	End Sub


		''' <summary>
		''' Copies one row into the backing fields by column name, bypassing the setters, so
		''' IsAffected and ExpressionParams are not checked and nothing is marked dirty. A DBNull
		''' column is skipped and its field keeps its earlier value; on a fresh object that is 0,
		''' Nothing, Date.MinValue or False. GetValue returns Object and is converted implicitly to
		''' the field type, so text in CountryCode raises InvalidCastException.
		''' </summary>
		Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
			Try
				' A column missing from the result set makes GetOrdinal throw, and that exception
				' passes through the Catch below unchanged, with the reader left as it was.
				if NOT Reader.IsDBNull(Reader.GetOrdinal("CountryCode")) then
				m_CountryCode = Reader.GetValue(Reader.GetOrdinal("CountryCode"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("CountryName")) then
				m_CountryName = Reader.GetValue(Reader.GetOrdinal("CountryName"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) then
				m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) then
				m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) then
				m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) then
				m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) then
				m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("isActive")) then
				m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("OldCode")) then
				m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
				end if
			Catch ex As Exception
				throw(ex)
			End Try
		End Sub

    Public Sub SetProperties(ByVal PropertyTable as Hashtable)
        try
	    Dim Key as String
            for each key in propertytable.Keys
				DirtyFields(Replace(key.ToString," ","",1,-1,CompareMethod.Binary))=string.concat("",Replace(key.ToString," ","",1,-1,CompareMethod.Binary),"")
                AssignmentParams("@param_" & Replace(key.ToString," ","",1,-1,CompareMethod.Binary)) = PropertyTable(key)
            next
        catch ex as Exception
            throw(ex)
        end try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place. Each key is stripped of spaces and looked up
    ''' case-sensitively as a public property of the runtime type, and the getter's value is stored
    ''' back under the original key, so {"Country Name": Nothing} becomes {"Country Name":
    ''' CountryName}.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable as Hashtable)
        Dim key as String
        Dim selfpropertyTable as new Hashtable
	    dim pinfo as PropertyInfo
	    dim objinfo as System.Type
        try
            objinfo = Me.GetType
            ' The entries are copied first because assigning into PropertyTable while enumerating
            ' its own Keys would invalidate that enumerator.
            for each key in propertytable.Keys
                selfpropertyTable.Add(key,PropertyTable(key))
            next
            for each key in selfpropertyTable.Keys
                pinfo = objinfo.GetProperty(Replace(key," ","",1,-1,CompareMethod.Binary))
                if not pinfo Is Nothing then
                    PropertyTable(key)=pinfo.GetValue(me,nothing)
                else
                    ' Keys are handled one at a time, so entries processed before an unknown name
                    ' already hold their new values when this exception leaves.
                    throw New PropertyNotFoundException("Property Not Found : " & Replace(key," ","",1,-1,CompareMethod.Binary) & " in type Country", Replace(key," ","",1,-1,CompareMethod.Binary), "Country" )
                end if
            next
        catch ex as Exception
            throw(ex)
        end try
    End Sub

End Class
