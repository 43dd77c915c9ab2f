' Holds one RackMaster row as typed fields and turns property writes into pending column
' assignments for the Fennoren.GenericWrapper base. SetFieldValuesToFieldMembers fills the fields
' from an IDataReader row. Each setter then updates its field, records the column in DirtyFields
' and stores the value in AssignmentParams under "@param_" plus the column name. SetProperties
' records assignments from a Hashtable without touching the fields, and GetProperties reads values
' back by reflection over the public properties. Property access and SetProperties throw
' NoCurrentRackMasterException while the base reports IsAffected, and a write throws
' ExpressionFoundException when the base already holds an expression for that column.
Imports Fennoren

   
<Global.System.Serializable()> _
Public MustInherit Class GenericRackMaster : Inherits Fennoren.GenericWrapper

	''' <summary>
	''' Backing values for the properties below. Only the setters and SetFieldValuesToFieldMembers
	''' write them, so a column read as DBNull keeps the earlier value: 0, Nothing, False or the
	''' default date on a new object.
	''' </summary>
	Private m_RackCode as Integer	
	Private m_RackDescription as String	
	Private m_CreationDate as DateTime	
	Private m_CreatedByUser as String	
	Private m_ModifiedDate as DateTime	
	Private m_ModifiedByUser as String	
	Private m_isActive as Boolean	
	Private m_OldCode as String	
    
	''' <summary>
	''' All eight properties share this shape. The setter's three writes belong together: the field
	''' serves later reads on this object, while DirtyFields and AssignmentParams carry the change
	''' to the base.
	''' </summary>
	Public Property RackCode() as Integer
		Get
			If Not MyBase.IsAffected Then
				Return m_RackCode
			Else
				Throw New NoCurrentRackMasterException()
			End If
		End Get
		Set(value as Integer)
			If Not MyBase.IsAffected Then
				' A column already bound to an expression cannot also take a plain value, so the
				' write is rejected before the field or either table changes.
				If MyBase.ExpressionParams.ContainsKey("@param_RackCode") Then
					Throw New Fennoren.ExpressionFoundException("RackCode")
				End If
				m_RackCode = value
				' Key and value are both the column name, so setting RackCode twice leaves one
				' dirty entry, and the second value replaces the first in AssignmentParams.
				MyBase.DirtyFields.Item("RackCode") = "RackCode"
				MyBase.AssignmentParams("@param_RackCode") = value
			Else
				Throw New NoCurrentRackMasterException()
			End If	
		End Set
	End Property

    	Public Property RackDescription() as String
		Get
			If Not MyBase.IsAffected Then
				Return m_RackDescription
			Else
				Throw New NoCurrentRackMasterException()
			End If
		End Get
		Set(value as String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_RackDescription") Then
					Throw New Fennoren.ExpressionFoundException("RackDescription")
				End If
				m_RackDescription = value
				MyBase.DirtyFields.Item("RackDescription") = "RackDescription"
				MyBase.AssignmentParams("@param_RackDescription") = value
			Else
				Throw New NoCurrentRackMasterException()
			End If	
		End Set
	End Property

    	Public Property CreationDate() as DateTime
		Get
			If Not MyBase.IsAffected Then
				Return m_CreationDate
			Else
				Throw New NoCurrentRackMasterException()
			End If
		End Get
		Set(value as DateTime)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New Fennoren.ExpressionFoundException("CreationDate")
				End If
				m_CreationDate = value
				MyBase.DirtyFields.Item("CreationDate") = "CreationDate"
				MyBase.AssignmentParams("@param_CreationDate") = value
			Else
				Throw New NoCurrentRackMasterException()
			End If	
		End Set
	End Property

    	Public Property CreatedByUser() as String
		Get
			If Not MyBase.IsAffected Then
				Return m_CreatedByUser
			Else
				Throw New NoCurrentRackMasterException()
			End If
		End Get
		Set(value as String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_CreatedByUser") Then
					Throw New Fennoren.ExpressionFoundException("CreatedByUser")
				End If
				m_CreatedByUser = value
				MyBase.DirtyFields.Item("CreatedByUser") = "CreatedByUser"
				MyBase.AssignmentParams("@param_CreatedByUser") = value
			Else
				Throw New NoCurrentRackMasterException()
			End If	
		End Set
	End Property

    	Public Property ModifiedDate() as DateTime
		Get
			If Not MyBase.IsAffected Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentRackMasterException()
			End If
		End Get
		Set(value as DateTime)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New Fennoren.ExpressionFoundException("ModifiedDate")
				End If
				m_ModifiedDate = value
				MyBase.DirtyFields.Item("ModifiedDate") = "ModifiedDate"
				MyBase.AssignmentParams("@param_ModifiedDate") = value
			Else
				Throw New NoCurrentRackMasterException()
			End If	
		End Set
	End Property

    	Public Property ModifiedByUser() as String
		Get
			If Not MyBase.IsAffected Then
				Return m_ModifiedByUser
			Else
				Throw New NoCurrentRackMasterException()
			End If
		End Get
		Set(value as String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
					Throw New Fennoren.ExpressionFoundException("ModifiedByUser")
				End If
				m_ModifiedByUser = value
				MyBase.DirtyFields.Item("ModifiedByUser") = "ModifiedByUser"
				MyBase.AssignmentParams("@param_ModifiedByUser") = value
			Else
				Throw New NoCurrentRackMasterException()
			End If	
		End Set
	End Property

    	Public Property isActive() as Boolean
		Get
			If Not MyBase.IsAffected Then
				Return m_isActive
			Else
				Throw New NoCurrentRackMasterException()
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
				Throw New NoCurrentRackMasterException()
			End If	
		End Set
	End Property

    	Public Property OldCode() as String
		Get
			If Not MyBase.IsAffected Then
				Return m_OldCode
			Else
				Throw New NoCurrentRackMasterException()
			End If
		End Get
		Set(value as String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_OldCode") Then
					Throw New Fennoren.ExpressionFoundException("OldCode")
				End If
				m_OldCode = value
				MyBase.DirtyFields.Item("OldCode") = "OldCode"
				MyBase.AssignmentParams("@param_OldCode") = value
			Else
				Throw New NoCurrentRackMasterException()
			End If	
		End Set
	End Property

    	''' <summary>
    	''' Table is assigned only after the base constructor has returned, so it names RackMaster
    	''' for later calls, including the error text in SetFieldValuesToFieldMembers.
    	''' </summary>
    	Protected Sub New(ByVal Connection as System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        	MyBase.New(Connection, Transaction)
        	MyBase.Table = "RackMaster"
    	End Sub
    	Protected Sub New(ByVal Condition as String, ByVal Connection as System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing,Optional ByVal IsLockRequired As Boolean = False)
        	MyBase.New(Condition,Connection, Transaction, IsLockRequired)
        	MyBase.Table = "RackMaster"
    	End Sub 
	''' <summary>
	''' Copies the reader's current row into the fields only, without touching DirtyFields or
	''' AssignmentParams, so loading a row schedules no write. Columns are found by name, so their
	''' order in the query does not matter, but all eight names must be present.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader as IDataReader)
    		Try             
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("RackCode"))) Then
            			' CType on the boxed value converts at run time, so a numeric column of
            			' another width is accepted. A value outside the Integer range raises
            			' OverflowException, which the general handler below closes the reader for
            			' and rethrows.
            			m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")),Integer)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("RackDescription"))) Then
            			m_RackDescription = CType(Reader.GetValue(Reader.GetOrdinal("RackDescription")),String)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
            			m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")),DateTime)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser"))) Then
            			m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")),String)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
            			m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")),DateTime)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser"))) Then
            			m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")),String)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("isActive"))) Then
            			m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")),Boolean)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("OldCode"))) Then
            			m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")),String)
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
			If MyBase.IsAffected Then
				Throw New NoCurrentRackMasterException()
			End If
			For Each Key In PropertyTable.Keys
				' The check runs per key inside the loop, so if the third key hits an expression,
				' the first two are already recorded.
				If MyBase.ExpressionParams.ContainsKey("@param_" & Replace(Key.ToString, " ", "" )) Then
					Throw New Fennoren.ExpressionFoundException(Replace(Key.ToString, " ", "" ))
				End If
				MyBase.DirtyFields.Item(Replace(Key.ToString, " ", "" )) = "" & Replace(Key.ToString, " ", "" ) & ""
				MyBase.AssignmentParams.Item("@param_" & Replace(Key.ToString, " ", "" )) = PropertyTable.Item(Key)
			Next
		Catch ex as Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Overwrites each key's value with the public property whose name is the key without spaces,
	''' read through its getter, so IsAffected still applies. Me.GetType() is the derived runtime
	''' type, so its public properties are found too. The match is case sensitive: "rackcode" finds
	''' nothing.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable as System.Collections.Hashtable)
		Try
            Dim Key as String
            ' The keys are copied first because the loop below overwrites entries of
            ' PropertyTable, and a Hashtable cannot change while its own Keys are being
            ' enumerated.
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
                   ' Thrown at the first unmatched key, after the keys handled before it already
                   ' hold property values.
                   Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & replace(key," ","") & " in type RackMaster",replace(key," ",""),"RackMaster")                    
                End If    
            Next
		Catch ex as Exception
            Throw ex
        End Try
	End Sub
	
End Class
