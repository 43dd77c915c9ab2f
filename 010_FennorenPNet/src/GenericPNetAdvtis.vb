Imports System
Imports System.Data
Imports System.Data.Common
Imports Fennoren

''' <summary>
   ''' Generic Class for the table PNetAdvtis, which may have a corresponding wrapper object. If the table you are accessing is PNetAdvtis, then consider instantiating the PNetAdvtis class indirectly (using the Load or New methods defined in the specific class). 
   ''' For more help with generics, see <see cref="Generics" />. General help is at <see cref="GeneralHelp"/>. 
''' </summary>
''' <remarks>The Generic layer contains the field definitions and wrapper methods for Loading, Creating, Updating. For more details, <seealso cref="GenericWrapper"/></remarks>
''' <seealso cref="GenericWrapper"/>
<Serializable()> _
Public MustInherit Class GenericPNetAdvtis
	Inherits GenericWrapper
#Region "Enterprise Library Block"

#Region "Contructors and Initializers"
	''' <summary>Initialize a fresh instance of PNetAdvtis with the connection and transaction provided.</summary>
	''' <param name="Connection">The DbConnection to use for this object</param>
	''' <param name="Transaction">The DbTransaction to use for this object</param>
	''' <remarks>Use this constructor for multi user scenarios. 
	'''    The rest of the constructors/initializers automatically provide a connection and transaction.
	'''    </remarks>
	Protected Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
		' Table is assigned only after the base constructor has returned, so nothing run
		' inside MyBase.New sees "PNetAdvtis" here.
		MyBase.New(Connection, Transaction)
		' Initialize table here
		Table = "PNetAdvtis"
	End Sub

	''' <summary>Initialize an instance of PNetAdvtis. This method is assumed to be called to load an existing record from the database. <seealso cref="GenericWrapper.GenericWrapper(String, DbConnection, Boolean, DBRowLockType)"></seealso></summary>
	''' <param name="Condition">The condition on the fields of PNetAdvtis which are loaded</param>
	''' <param name="Connection">The DbConnection to use for this object</param>
	''' <param name="IsLockRequired">Whether a lock is exclusive or not</param>
	Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
		' As with the other constructor, Table is set after MyBase.New has finished, so the
		' base constructor runs before this table name is in place.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
		Table = "PNetAdvtis"
	End Sub
#End Region ' Contructors and Initializers

#Region "Setting the Properties of the object"
	''' <summary>This function when called sets the properties provided by retrieving the actual values from the database, which have been loaded from the database via the DBReader. It is useful when deriving another object from PNetAdvtis.</summary>
	Protected Overloads Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' A NULL column leaves its field untouched. On a fresh instance that means Nothing for
		' strings, 0 for Impressions and DateTime.MinValue for the dates, so a NULL cannot be
		' told apart from those defaults.
		Try
               ' GetOrdinal needs every listed column in the reader's result set, so a query that
               ' leaves out any of these seven columns fails here instead of skipping it.
               If Not Reader.IsDBNull(Reader.GetOrdinal("Category")) Then m_Category = CType(Reader.GetValue(Reader.GetOrdinal("Category")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("ImageUrl")) Then m_ImageUrl = CType(Reader.GetValue(Reader.GetOrdinal("ImageUrl")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateText")) Then m_AlternateText = CType(Reader.GetValue(Reader.GetOrdinal("AlternateText")), String)
               If Not Reader.IsDBNull(Reader.GetOrdinal("NavigateUrl")) Then m_NavigateUrl = CType(Reader.GetValue(Reader.GetOrdinal("NavigateUrl")), String)
               ' CType converts whatever numeric type the provider returns to Int32, so a value
               ' outside the Int32 range throws an OverflowException.
               If Not Reader.IsDBNull(Reader.GetOrdinal("Impressions")) Then m_Impressions = CType(Reader.GetValue(Reader.GetOrdinal("Impressions")), Int32)
               If Not Reader.IsDBNull(Reader.GetOrdinal("FromDate")) Then m_FromDate = CType(Reader.GetValue(Reader.GetOrdinal("FromDate")), System.DateTime)
               If Not Reader.IsDBNull(Reader.GetOrdinal("ToDate")) Then m_ToDate = CType(Reader.GetValue(Reader.GetOrdinal("ToDate")), System.DateTime)
		Catch e As Exception
			Throw e
		End Try
	End Sub

       ''' <summary>Sets the value to a field</summary>
       ''' <param name="PropertyTable">A hashtable with key as the field name, and value as the value to set to the field</param>
	''' <exception cref="PropertyNotFoundException" />
	''' <exception cref="ExpressionFoundException" />
	''' <exception cref="NoCurrentPNetAdvtisException" />
	Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
		' A value of the type of the property its key names goes through that property's setter,
		' so the m_ field, the IsAffected check and the ExpressionParams check match direct
		' assignment. Other entries are recorded in DirtyFields and AssignmentParams unless the
		' field is already set by an expression.
		Try
			Dim CurrentType As Type = Me.GetType
			For Each Key As String In PropertyTable.Keys
				Dim PropInfo As Reflection.PropertyInfo = CurrentType.GetProperty(Replace(Key, " ", ""))
				If Not PropInfo Is Nothing AndAlso PropInfo.CanWrite AndAlso PropInfo.PropertyType.IsInstanceOfType(PropertyTable.Item(Key)) Then
					PropInfo.SetValue(Me, PropertyTable.Item(Key), Nothing)
					Continue For
				End If
				If ExpressionParams.ContainsKey("p_" + Replace(Key.ToString, " ", "")) Then
					Throw New ExpressionFoundException(Replace(Key.ToString, " ", ""))
				End If
				' The DirtyFields key keeps the caller's spelling, spaces included. Keys are
				' not checked against real fields here.
				DirtyFields.Item(Key) = String.Concat("", Key, "")
				' The parameter name drops the spaces, so the key "Image Url" gives
				' DirtyFields("Image Url") but AssignmentParams("p_ImageUrl").
				AssignmentParams.Item("p_" + Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
			Next
		Catch e As Exception
			Throw e
		End Try
	End Sub

       ''' <summary>Reports the value of a field</summary>
       ''' <param name="PropertyTable">A hashtable with key same as the field name, and the value which will be filled with the value of the field</param>
	''' <exception cref="PropertyNotFoundException" />
	''' <exception cref="NoCurrentPNetAdvtisException" />
	Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
		' The keys are copied first because writing PropertyTable.Item while enumerating
		' PropertyTable.Keys would break that Hashtable's enumerator.
		Dim TempTable As Hashtable = New Hashtable
		Try
			' Me.GetType is the runtime type, so properties declared in a derived class can
			' also be read by name.
			Dim CurrentType As Type = Me.GetType
			For Each Key As String In PropertyTable.Keys
				TempTable.Add(Key, PropertyTable.Item(Key))
			Next

			For Each Key As String In TempTable.Keys
                   ' Spaces are removed before the lookup. Type.GetProperty is case-sensitive by
                   ' default, so "category" finds nothing and throws below.
                   Dim PropInfo As Reflection.PropertyInfo = CurrentType.GetProperty(Replace(Key, " ", ""))
				If Not PropInfo Is Nothing Then
					PropertyTable.Item(Key) = PropInfo.GetValue(Me, Nothing)
				Else
                       ' Keys handled before the missing one have already been overwritten in
                       ' PropertyTable when this throws. The table is left partly filled.
                       Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type PNetAdvtis", Replace(Key, " ", ""), "PNetAdvtis")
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
       ''' The fields are Private, so derived classes can change them only through the properties,
       ''' which always mark the field dirty.
       ''' </summary>
       Private m_Category As String
       Private m_ImageUrl As String
       Private m_AlternateText As String
       Private m_NavigateUrl As String
       Private m_Impressions As Int32
       Private m_FromDate As System.DateTime
       Private m_ToDate As System.DateTime
#End Region

#Region "Field Properties"

       ''' <summary>You can also access it directly using Category</summary>
       ''' <exception cref="NoCurrentPNetAdvtisException" />
       Public Property Category() As String
           Get
               ' Every getter and setter refuses to work once IsAffected is True, and throws
               ' NoCurrentPNetAdvtisException instead.
               If Not IsAffected Then
                   Return m_Category
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   ' This check comes before any assignment, so a field already bound to an
                   ' expression is left completely unchanged when the exception is thrown.
                   If ExpressionParams.ContainsKey("p_Category") Then
                       Throw New ExpressionFoundException("Category")
                   End If
                   m_Category = Value
                   ' The field is marked dirty on every set, even when the new value equals the
                   ' loaded one.
                   DirtyFields.Item("Category") = "Category"
                   AssignmentParams.Item("p_Category") = Value
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using ImageUrl</summary>
       ''' <exception cref="NoCurrentPNetAdvtisException" />
       Public Property ImageUrl() As String
           Get
               If Not IsAffected Then
                   Return m_ImageUrl
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_ImageUrl") Then
                       Throw New ExpressionFoundException("ImageUrl")
                   End If
                   m_ImageUrl = Value
                   DirtyFields.Item("ImageUrl") = "ImageUrl"
                   AssignmentParams.Item("p_ImageUrl") = Value
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using AlternateText</summary>
       ''' <exception cref="NoCurrentPNetAdvtisException" />
       Public Property AlternateText() As String
           Get
               If Not IsAffected Then
                   Return m_AlternateText
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_AlternateText") Then
                       Throw New ExpressionFoundException("AlternateText")
                   End If
                   m_AlternateText = Value
                   DirtyFields.Item("AlternateText") = "AlternateText"
                   AssignmentParams.Item("p_AlternateText") = Value
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using NavigateUrl</summary>
       ''' <exception cref="NoCurrentPNetAdvtisException" />
       Public Property NavigateUrl() As String
           Get
               If Not IsAffected Then
                   Return m_NavigateUrl
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_NavigateUrl") Then
                       Throw New ExpressionFoundException("NavigateUrl")
                   End If
                   m_NavigateUrl = Value
                   DirtyFields.Item("NavigateUrl") = "NavigateUrl"
                   AssignmentParams.Item("p_NavigateUrl") = Value
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using Impressions</summary>
       ''' <exception cref="NoCurrentPNetAdvtisException" />
       Public Property Impressions() As Int32
           Get
               If Not IsAffected Then
                   Return m_Impressions
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Get
           Set(ByVal Value As Int32)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_Impressions") Then
                       Throw New ExpressionFoundException("Impressions")
                   End If
                   m_Impressions = Value
                   DirtyFields.Item("Impressions") = "Impressions"
                   AssignmentParams.Item("p_Impressions") = Value
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using FromDate</summary>
       ''' <exception cref="NoCurrentPNetAdvtisException" />
       Public Property FromDate() As System.DateTime
           Get
               If Not IsAffected Then
                   Return m_FromDate
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Get
           Set(ByVal Value As System.DateTime)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_FromDate") Then
                       Throw New ExpressionFoundException("FromDate")
                   End If
                   m_FromDate = Value
                   DirtyFields.Item("FromDate") = "FromDate"
                   AssignmentParams.Item("p_FromDate") = Value
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Set
       End Property

       ''' <summary>You can also access it directly using ToDate</summary>
       ''' <exception cref="NoCurrentPNetAdvtisException" />
       Public Property ToDate() As System.DateTime
           Get
               If Not IsAffected Then
                   Return m_ToDate
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Get
           Set(ByVal Value As System.DateTime)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("p_ToDate") Then
                       Throw New ExpressionFoundException("ToDate")
                   End If
                   m_ToDate = Value
                   DirtyFields.Item("ToDate") = "ToDate"
                   AssignmentParams.Item("p_ToDate") = Value
               Else
                   Throw New NoCurrentPNetAdvtisException
               End If
           End Set
       End Property

#End Region
   End Class
