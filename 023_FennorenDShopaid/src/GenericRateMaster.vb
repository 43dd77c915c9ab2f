' Represents a RateMaster row as eleven typed fields behind properties that feed pending column
' writes to the Fennoren.GenericWrapper base. Rows arrive through SetFieldValuesToFieldMembers,
' which fills only the fields. Each property setter updates its field, adds the column to
' DirtyFields and stores the value in AssignmentParams under "@param_" plus the column name.
' SetProperties writes the two base tables straight from a Hashtable, and GetProperties reads
' property values back by reflection. Getters and setters throw NoCurrentRateMasterException while
' IsAffected is true.
Imports Fennoren

    
<Global.System.Serializable()> _
Public MustInherit Class GenericRateMaster : Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing values for the properties. DBNull columns and never-set properties leave them at 0,
    ''' Nothing, False or the default date. The same exact spellings key the reader, DirtyFields and
    ''' AssignmentParams, so the casing of names such as Productcode and Creationdate must match
    ''' throughout.
    ''' </summary>
    Private m_RateID as Integer	
    Private m_Productcode as Integer	
    Private m_Ratetype as Integer	
    Private m_RateDesc as String	
    Private m_Calcpercentage as Double	
    Private m_Creationdate as DateTime	
    Private m_Createdbyuser as String	
    Private m_Modifiedbyuser as String	
    Private m_Modifieddate as DateTime	
    Private m_isActive as Boolean	
    Private m_OrderId as Integer
      
	Public Property RateID() as Integer
		Get
			If Not MyBase.IsAffected Then
				Return m_RateID
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as Integer)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_RateID") Then
					Throw New Fennoren.ExpressionFoundException("RateID")
				End If
				' The field answers later reads on this object, DirtyFields names the column to
				' change and AssignmentParams holds its value. Setting RateID twice leaves one
				' dirty entry and the last value.
				m_RateID = value
				MyBase.DirtyFields.Item("RateID") = "RateID"
				MyBase.AssignmentParams("@param_RateID") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	Public Property Productcode() as Integer
		Get
			If Not MyBase.IsAffected Then
				Return m_Productcode
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as Integer)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Productcode") Then
					Throw New Fennoren.ExpressionFoundException("Productcode")
				End If
				m_Productcode = value
				MyBase.DirtyFields.Item("Productcode") = "Productcode"
				MyBase.AssignmentParams("@param_Productcode") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	Public Property Ratetype() as Integer
		Get
			If Not MyBase.IsAffected Then
				Return m_Ratetype
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as Integer)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Ratetype") Then
					Throw New Fennoren.ExpressionFoundException("Ratetype")
				End If
				m_Ratetype = value
				MyBase.DirtyFields.Item("Ratetype") = "Ratetype"
				MyBase.AssignmentParams("@param_Ratetype") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	Public Property RateDesc() as String
		Get
			If Not MyBase.IsAffected Then
				Return m_RateDesc
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_RateDesc") Then
					Throw New Fennoren.ExpressionFoundException("RateDesc")
				End If
				m_RateDesc = value
				MyBase.DirtyFields.Item("RateDesc") = "RateDesc"
				MyBase.AssignmentParams("@param_RateDesc") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	Public Property Calcpercentage() as Double
		Get
			If Not MyBase.IsAffected Then
				Return m_Calcpercentage
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as Double)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Calcpercentage") Then
					Throw New Fennoren.ExpressionFoundException("Calcpercentage")
				End If
				m_Calcpercentage = value
				MyBase.DirtyFields.Item("Calcpercentage") = "Calcpercentage"
				MyBase.AssignmentParams("@param_Calcpercentage") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	Public Property Creationdate() as DateTime
		Get
			If Not MyBase.IsAffected Then
				Return m_Creationdate
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as DateTime)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Creationdate") Then
					Throw New Fennoren.ExpressionFoundException("Creationdate")
				End If
				m_Creationdate = value
				MyBase.DirtyFields.Item("Creationdate") = "Creationdate"
				MyBase.AssignmentParams("@param_Creationdate") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	Public Property Createdbyuser() as String
		Get
			If Not MyBase.IsAffected Then
				Return m_Createdbyuser
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Createdbyuser") Then
					Throw New Fennoren.ExpressionFoundException("Createdbyuser")
				End If
				m_Createdbyuser = value
				MyBase.DirtyFields.Item("Createdbyuser") = "Createdbyuser"
				MyBase.AssignmentParams("@param_Createdbyuser") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	Public Property Modifiedbyuser() as String
		Get
			If Not MyBase.IsAffected Then
				Return m_Modifiedbyuser
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Modifiedbyuser") Then
					Throw New Fennoren.ExpressionFoundException("Modifiedbyuser")
				End If
				m_Modifiedbyuser = value
				MyBase.DirtyFields.Item("Modifiedbyuser") = "Modifiedbyuser"
				MyBase.AssignmentParams("@param_Modifiedbyuser") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	Public Property Modifieddate() as DateTime
		Get
			If Not MyBase.IsAffected Then
				Return m_Modifieddate
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as DateTime)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Modifieddate") Then
					Throw New Fennoren.ExpressionFoundException("Modifieddate")
				End If
				m_Modifieddate = value
				MyBase.DirtyFields.Item("Modifieddate") = "Modifieddate"
				MyBase.AssignmentParams("@param_Modifieddate") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	Public Property isActive() as Boolean
		Get
			If Not MyBase.IsAffected Then
				Return m_isActive
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as Boolean)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_isActive") Then
					Throw New Fennoren.ExpressionFoundException("isActive")
				End If
				m_isActive = value
				MyBase.DirtyFields.Item("isActive") = "isActive"
				MyBase.AssignmentParams("@param_isActive") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	Public Property OrderId() as Integer
		Get
			If Not MyBase.IsAffected Then
				Return m_OrderId
			Else
				Throw New NoCurrentRateMasterException()
			End If
		End Get
		Set(value as Integer)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_OrderId") Then
					Throw New Fennoren.ExpressionFoundException("OrderId")
				End If
				m_OrderId = value
				MyBase.DirtyFields.Item("OrderId") = "OrderId"
				MyBase.AssignmentParams("@param_OrderId") = value
			Else
				Throw New NoCurrentRateMasterException()
			End If	
		End Set
	End Property

    	''' <summary>
    	''' Table is assigned only after the base constructor has returned, so it holds RateMaster
    	''' for later calls, including the error text in SetFieldValuesToFieldMembers.
    	''' </summary>
    	Protected Sub New(ByVal Connection as System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        	MyBase.New(Connection, Transaction)
        	MyBase.Table = "RateMaster"
    	End Sub
    	''' <summary>
    	''' Condition, Transaction and IsLockRequired go to the base unchanged; this constructor
    	''' only names the table.
    	''' </summary>
    	Protected Sub New(ByVal Condition as String, ByVal Connection as System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing,Optional ByVal IsLockRequired As Boolean = False)
        	MyBase.New(Condition,Connection, Transaction, IsLockRequired)
        	MyBase.Table = "RateMaster"
    	End Sub 
	''' <summary>
	''' Reads the reader's current row into the fields without touching DirtyFields or
	''' AssignmentParams, so loading a row schedules no write. Columns are found by name, so their
	''' order in the query is free, but all eleven must be present.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader as IDataReader)
    		Try             
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("RateID"))) Then
            			m_RateID = CType(Reader.GetValue(Reader.GetOrdinal("RateID")),Integer)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("Productcode"))) Then
            			m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")),Integer)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("Ratetype"))) Then
            			m_Ratetype = CType(Reader.GetValue(Reader.GetOrdinal("Ratetype")),Integer)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("RateDesc"))) Then
            			m_RateDesc = CType(Reader.GetValue(Reader.GetOrdinal("RateDesc")),String)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("Calcpercentage"))) Then
            			' CType on an Object converts at run time, so a decimal or integer column
            			' becomes a Double here. For Integer targets such as RateID, a value out
            			' of range raises OverflowException, which the general catch handles.
            			m_Calcpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Calcpercentage")),Double)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("Creationdate"))) Then
            			m_Creationdate = CType(Reader.GetValue(Reader.GetOrdinal("Creationdate")),DateTime)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser"))) Then
            			m_Createdbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")),String)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("Modifiedbyuser"))) Then
            			m_Modifiedbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Modifiedbyuser")),String)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("Modifieddate"))) Then
            			m_Modifieddate = CType(Reader.GetValue(Reader.GetOrdinal("Modifieddate")),DateTime)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("isActive"))) Then
            			' A boxed number also converts to Boolean this way: 0 gives False, and any
            			' other value gives True.
            			m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")),Boolean)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("OrderId"))) Then
            			m_OrderId = CType(Reader.GetValue(Reader.GetOrdinal("OrderId")),Integer)
        		End If
        			Catch ex As IndexOutOfRangeException
            				Reader.Close()
            				Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & MyBase.Table)
        			Catch ex as Exception
            				Reader.Close()
            				Throw ex
        		End Try 
	End Sub
	
	Public Sub SetProperties(ByVal PropertyTable as System.Collections.Hashtable)
		Try
			Dim Key as String     
			For Each Key In PropertyTable.Keys
				' Key and value are the same column name, so a repeated key leaves a single entry
				' and the last value wins.
				MyBase.DirtyFields.Item(Replace(Key.ToString, " ", "" )) = "" & Replace(Key.ToString, " ", "" ) & ""
				MyBase.AssignmentParams.Item("@param_" & Replace(Key.ToString, " ", "" )) = PropertyTable.Item(Key)
			Next
		Catch ex as Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Replaces each key's value in PropertyTable with the public property named by that key
	''' without spaces, read through its getter. IsAffected therefore still applies, and values
	''' recorded only by SetProperties are not seen. Me.GetType() is the runtime derived type, so
	''' its added public properties are found too. The name match is case sensitive.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable as System.Collections.Hashtable)
		Try
            Dim Key as String
            ' A copy of the keys is enumerated because entries of PropertyTable are overwritten in
            ' the loop, and a Hashtable may not change while its own Keys are enumerated.
            Dim ht as Collections.Hashtable = new Hashtable
            Dim t as System.Type = Me.GetType()
			For Each Key In PropertyTable.Keys
                ht.Add(key,PropertyTable.Item(Key))
            Next
            For Each Key In ht.Keys
                Dim p as System.Reflection.PropertyInfo = t.GetProperty(Replace(Key," ",""))
                If p IsNot Nothing Then
                    PropertyTable.Item(Key) = p.GetValue(Me,Nothing)
                Else
                   ' Raised at the first unmatched key, after the keys handled before it already
                   ' hold property values.
                   Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & replace(key," ","") & " in type RateMaster",replace(key," ",""),"RateMaster")                    
                End If    
            Next
		Catch ex as Exception
            Throw ex
        End Try
	End Sub
	
End Class
