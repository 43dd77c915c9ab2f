Imports System
Imports System.Data
Imports System.Data.Common
Imports Fennoren

''' <summary>
   ''' Generic Class for the table PNetArea, which may have a corresponding wrapper object. If the table you are accessing is PNetArea, then consider instantiating the PNetArea class indirectly (using the Load or New methods defined in the specific class). 
   ''' For more help with generics, see <see cref="Generics" />. General help is at <see cref="GeneralHelp"/>. 
''' </summary>
''' <remarks>The Generic layer contains the field definitions and wrapper methods for Loading, Creating, Updating. For more details, <seealso cref="GenericWrapper"/></remarks>
''' <seealso cref="GenericWrapper"/>
<Serializable()> _
Public MustInherit Class GenericPNetArea
	Inherits GenericWrapper
#Region "Enterprise Library Block"

#Region "Contructors and Initializers"
	''' <summary>Initialize a fresh instance of PNetArea with the connection and transaction provided.</summary>
	''' <param name="Connection">The DbConnection to use for this object</param>
	''' <param name="Transaction">The DbTransaction to use for this object</param>
	''' <remarks>Use this constructor for multi user scenarios. 
	'''    The rest of the constructors/initializers automatically provide a connection and transaction.
	'''    </remarks>
	Protected Sub New(ByVal Connection As DbConnection, Optional ByVal Transaction As DbTransaction = Nothing)
		' Transaction defaults to Nothing here, unlike GenericPNetAdvtis, so callers may pass
		' only a connection.
		MyBase.New(Connection, Transaction)
		' Initialize table here
		Table = "PNetArea"
	End Sub

	''' <summary>Initialize an instance of PNetArea. This method is assumed to be called to load an existing record from the database. <seealso cref="GenericWrapper.GenericWrapper(String, DbConnection, Boolean, DBRowLockType)"></seealso></summary>
	''' <param name="Condition">The condition on the fields of PNetArea which are loaded</param>
	''' <param name="Connection">The DbConnection to use for this object</param>
	''' <param name="IsLockRequired">Whether a lock is exclusive or not</param>
	Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
		' Table is set after MyBase.New has returned, so the base constructor runs without
		' "PNetArea" already assigned.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
		Table = "PNetArea"
	End Sub
#End Region ' Contructors and Initializers

#Region "Setting the Properties of the object"
	''' <summary>This function when called sets the properties provided by retrieving the actual values from the database, which have been loaded from the database via the DBReader. It is useful when deriving another object from PNetArea.</summary>
	Protected Overloads Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' NULL columns are skipped, so on a fresh instance the field keeps its default: 0 for
		' the codes, Nothing for the user names, DateTime.MinValue for the dates and False for
		' IsInActive.
		Try
               ' Each GetOrdinal call requires the column in the reader. A result set missing any
               ' of these eight columns throws instead of skipping it.
               If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Int32)
               If Not Reader.IsDBNull(Reader.GetOrdinal("AreaName")) Then m_AreaName = CType(Reader.GetValue(Reader.GetOrdinal("AreaName")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Int32)
               If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), System.DateTime)
               If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), System.DateTime)
               If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then m_Createdbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
               ' A NULL IsInActive reads back as False, the same value as an explicit "active"
               ' row.
               If Not Reader.IsDBNull(Reader.GetOrdinal("IsInActive")) Then m_IsInActive = CType(Reader.GetValue(Reader.GetOrdinal("IsInActive")), Boolean)
		Catch e As Exception
			Throw e
		End Try
	End Sub

       ''' <summary>Sets the value to a field</summary>
       ''' <param name="PropertyTable">A hashtable with key as the field name, and value as the value to set to the field</param>
	''' <exception cref="PropertyNotFoundException" />
	''' <exception cref="ExpressionFoundException" />
	''' <exception cref="NoCurrentPNetAreaException" />
	Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
		' Each value goes through the property setter, which checks IsAffected and
		' ExpressionParams and updates the m_ field, DirtyFields and AssignmentParams.
		Try
			Dim CurrentType As Type = Me.GetType
			For Each Key As String In PropertyTable.Keys
				' Spaces are stripped from the key. For example, "Area Name" sets AreaName.
				Dim PropInfo As Reflection.PropertyInfo = CurrentType.GetProperty(Replace(Key, " ", ""))
				If PropInfo Is Nothing OrElse Not PropInfo.CanWrite Then
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type PNetArea", Replace(Key, " ", ""), "PNetArea")
				End If
				If Not PropInfo.PropertyType.IsInstanceOfType(PropertyTable.Item(Key)) Then
					' A value of another type, such as DBNull, is queued as given, after the
					' setter's checks.
					If IsAffected Then Throw New NoCurrentPNetAreaException
					If ExpressionParams.ContainsKey("p_" & PropInfo.Name) Then Throw New ExpressionFoundException(PropInfo.Name)
					DirtyFields.Item(PropInfo.Name) = PropInfo.Name
					AssignmentParams.Item("p_" & PropInfo.Name) = PropertyTable.Item(Key)
					Continue For
				End If
				Try
					PropInfo.SetValue(Me, PropertyTable.Item(Key), Nothing)
				Catch ex As Reflection.TargetInvocationException
					Throw ex.InnerException
				End Try
			Next
		Catch e As Exception
			Throw e
		End Try
	End Sub

       ''' <summary>Reports the value of a field</summary>
       ''' <param name="PropertyTable">A hashtable with key same as the field name, and the value which will be filled with the value of the field</param>
	''' <exception cref="PropertyNotFoundException" />
	''' <exception cref="NoCurrentPNetAreaException" />
	Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
		' A copy of the keys is iterated so that PropertyTable can be written inside the loop
		' without invalidating its own enumerator.
		Dim TempTable As Hashtable = New Hashtable
		Try
			' The runtime type is used, so properties added by a class derived from
			' GenericPNetArea are found as well.
			Dim CurrentType As Type = Me.GetType
			For Each Key As String In PropertyTable.Keys
				TempTable.Add(Key, PropertyTable.Item(Key))
			Next

			For Each Key As String In TempTable.Keys
                   ' The lookup is case-sensitive with spaces removed. "Area Code" matches
                   ' AreaCode, but "areacode" does not.
                   Dim PropInfo As Reflection.PropertyInfo = CurrentType.GetProperty(Replace(Key, " ", ""))
				If Not PropInfo Is Nothing Then
					' Reading through reflection still runs the getter's IsAffected check. A
					' failure there arrives wrapped in a TargetInvocationException.
					PropertyTable.Item(Key) = PropInfo.GetValue(Me, Nothing)
				Else
                       ' Values for keys processed before this one are already written back into
                       ' PropertyTable when the exception is thrown.
                       Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type PNetArea", Replace(Key, " ", ""), "PNetArea")
				End If
			Next
		Catch e As Exception
			Throw e
		End Try
	End Sub
#End Region ' Set/Get Properties

#End Region ' Enterprise Library Block

#Region "Field Members"
       ''' <summary>
       ''' These fields are Protected, so a derived class can assign them directly. That skips
       ''' DirtyFields and AssignmentParams, and such a change is not recorded as a field update.
       ''' </summary>
       Protected m_AreaCode As Int32
       Protected m_AreaName As String
       Protected m_CityCode As Int32
       Protected m_CreationDate As System.DateTime
       Protected m_ModifiedDate As System.DateTime
       Protected m_Createdbyuser As String
       Protected m_ModifiedByUser As String
       Protected m_IsInActive As Boolean
#End Region

#Region "Field Properties"

       ''' <summary>You can also access it directly using AreaCode</summary>
       ''' <exception cref="NoCurrentPNetAreaException" />
       Public Property AreaCode() As Int32
           Get
               ' Once IsAffected is True, both getter and setter throw NoCurrentPNetAreaException
               ' instead of using the field.
               If Not IsAffected Then
                   Return m_AreaCode
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Get
           Set(ByVal Value As Int32)
               If Not IsAffected Then
                   ' A field already set through an expression cannot also take a plain value.
                   ' The check runs before anything is changed.
                   If ExpressionParams.ContainsKey("p_AreaCode") Then
                       Throw New ExpressionFoundException("AreaCode")
                   End If
                   m_AreaCode = Value
                   ' DirtyFields is keyed and valued by the property name, while AssignmentParams
                   ' uses the "p_" prefix on the same name.
                   DirtyFields.Item("AreaCode") = "AreaCode"
                   AssignmentParams.Item("p_AreaCode") = Value
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using AreaName</summary>
       ''' <exception cref="NoCurrentPNetAreaException" />
       Public Property AreaName() As String
           Get
               If Not IsAffected Then
                   Return m_AreaName
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_AreaName") Then
                       Throw New ExpressionFoundException("AreaName")
                   End If
                   m_AreaName = Value
                   DirtyFields.Item("AreaName") = "AreaName"
                   AssignmentParams.Item("p_AreaName") = Value
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using CityCode</summary>
       ''' <exception cref="NoCurrentPNetAreaException" />
       Public Property CityCode() As Int32
           Get
               If Not IsAffected Then
                   Return m_CityCode
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Get
           Set(ByVal Value As Int32)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_CityCode") Then
                       Throw New ExpressionFoundException("CityCode")
                   End If
                   m_CityCode = Value
                   DirtyFields.Item("CityCode") = "CityCode"
                   AssignmentParams.Item("p_CityCode") = Value
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using CreationDate</summary>
       ''' <exception cref="NoCurrentPNetAreaException" />
       Public Property CreationDate() As System.DateTime
           Get
               If Not IsAffected Then
                   Return m_CreationDate
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Get
           Set(ByVal Value As System.DateTime)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_CreationDate") Then
                       Throw New ExpressionFoundException("CreationDate")
                   End If
                   m_CreationDate = Value
                   DirtyFields.Item("CreationDate") = "CreationDate"
                   AssignmentParams.Item("p_CreationDate") = Value
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using ModifiedDate</summary>
       ''' <exception cref="NoCurrentPNetAreaException" />
       Public Property ModifiedDate() As System.DateTime
           Get
               If Not IsAffected Then
                   Return m_ModifiedDate
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Get
           Set(ByVal Value As System.DateTime)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_ModifiedDate") Then
                       Throw New ExpressionFoundException("ModifiedDate")
                   End If
                   m_ModifiedDate = Value
                   DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                   AssignmentParams.Item("p_ModifiedDate") = Value
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using Createdbyuser</summary>
       ''' <exception cref="NoCurrentPNetAreaException" />
       Public Property Createdbyuser() As String
           Get
               If Not IsAffected Then
                   Return m_Createdbyuser
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_Createdbyuser") Then
                       Throw New ExpressionFoundException("Createdbyuser")
                   End If
                   m_Createdbyuser = Value
                   DirtyFields.Item("Createdbyuser") = "Createdbyuser"
                   AssignmentParams.Item("p_Createdbyuser") = Value
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using ModifiedByUser</summary>
       ''' <exception cref="NoCurrentPNetAreaException" />
       Public Property ModifiedByUser() As String
           Get
               If Not IsAffected Then
                   Return m_ModifiedByUser
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_ModifiedByUser") Then
                       Throw New ExpressionFoundException("ModifiedByUser")
                   End If
                   m_ModifiedByUser = Value
                   DirtyFields.Item("ModifiedByUser") = "ModifiedByUser"
                   AssignmentParams.Item("p_ModifiedByUser") = Value
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using IsInActive</summary>
       ''' <exception cref="NoCurrentPNetAreaException" />
       Public Property IsInActive() As Boolean
           Get
               If Not IsAffected Then
                   Return m_IsInActive
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_IsInActive") Then
                       Throw New ExpressionFoundException("IsInActive")
                   End If
                   m_IsInActive = Value
                   DirtyFields.Item("IsInActive") = "IsInActive"
                   AssignmentParams.Item("p_IsInActive") = Value
               Else
                   Throw New NoCurrentPNetAreaException
               End If
           End Set
       End Property

#End Region
   End Class
