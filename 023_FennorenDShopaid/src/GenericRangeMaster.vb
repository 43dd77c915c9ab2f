' Maps a RangeMaster row's FromValue and ToValue columns onto two Double properties for the
' Fennoren.GenericWrapper base. SetFieldValuesToFieldMembers loads both from a reader without
' marking them dirty. Each setter updates its field, records the column in DirtyFields and stores
' its value under "@param_" in AssignmentParams. While IsAffected is true, every access throws
' NoCurrentRangeMasterException, and a setter throws ExpressionFoundException when that column
' already has an expression.
Imports Fennoren

   
<Global.System.Serializable()> _
Public MustInherit Class GenericRangeMaster : Inherits Fennoren.GenericWrapper

	Private m_FromValue as Double	
	Private m_ToValue as Double	
    
	Public Property FromValue() as Double
		Get
			If Not MyBase.IsAffected Then
				Return m_FromValue
			Else
				Throw New NoCurrentRangeMasterException()
			End If
		End Get
		Set(value as Double)
			If Not MyBase.IsAffected Then
				' The check comes before the field changes, so a rejected write leaves the field
				' and both tables untouched.
				If MyBase.ExpressionParams.ContainsKey("@param_FromValue") Then
					Throw New Fennoren.ExpressionFoundException("FromValue")
				End If
				m_FromValue = value
				MyBase.DirtyFields.Item("FromValue") = "FromValue"
				MyBase.AssignmentParams("@param_FromValue") = value
			Else
				Throw New NoCurrentRangeMasterException()
			End If	
		End Set
	End Property

    	Public Property ToValue() as Double
		Get
			If Not MyBase.IsAffected Then
				Return m_ToValue
			Else
				Throw New NoCurrentRangeMasterException()
			End If
		End Get
		Set(value as Double)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_ToValue") Then
					Throw New Fennoren.ExpressionFoundException("ToValue")
				End If
				m_ToValue = value
				MyBase.DirtyFields.Item("ToValue") = "ToValue"
				MyBase.AssignmentParams("@param_ToValue") = value
			Else
				Throw New NoCurrentRangeMasterException()
			End If	
		End Set
	End Property

    	Protected Sub New(ByVal Connection as System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        	MyBase.New(Connection, Transaction)
        	MyBase.Table = "RangeMaster"
    	End Sub
    	Protected Sub New(ByVal Condition as String, ByVal Connection as System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing,Optional ByVal IsLockRequired As Boolean = False)
        	MyBase.New(Condition,Connection, Transaction, IsLockRequired)
        	MyBase.Table = "RangeMaster"
    	End Sub 
	''' <summary>
	''' Both columns must exist in the reader. A DBNull column leaves its field at the earlier
	''' value, which is 0 on a fresh object. A missing name is reported with the table name set by
	''' the constructor, and the reader is closed on any failure.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader as IDataReader)
    		Try             
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("FromValue"))) Then
            			m_FromValue = CType(Reader.GetValue(Reader.GetOrdinal("FromValue")),Double)
        		End If
        		If(Not Reader.IsDBNull(Reader.GetOrdinal("ToValue"))) Then
            			m_ToValue = CType(Reader.GetValue(Reader.GetOrdinal("ToValue")),Double)
        		End If
        			Catch ex As IndexOutOfRangeException
            				Reader.Close()
            				Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & MyBase.Table)
        			Catch ex as Exception
            				Reader.Close()
            				Throw ex
        		End Try 
	End Sub
	
End Class
