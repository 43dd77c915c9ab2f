''' <summary>
''' Maps one row of the ExecutiveLog table onto six typed members and exposes them through guarded
''' properties. Every getter and setter first checks the inherited IsAffected flag and throws
''' NoCurrentExecutiveLogException when it is set. A setter also refuses a field whose "p_"-prefixed
''' key is already in ExpressionParams; otherwise it stores the value, records the field name in
''' DirtyFields and puts the same value in AssignmentParams under that "p_" key. Loading goes the
''' other way: SetFieldValuesToFieldMembers copies columns from a data reader straight into the
''' members, bypassing the properties and so leaving DirtyFields and AssignmentParams untouched.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericExecutiveLog
	Inherits GenericWrapper	

	#Region " Member Variables " ' Class Level Data Members	 

        ''' <summary>
        ''' Members are Protected, so derived classes can read and write them directly and skip the
        ''' IsAffected and ExpressionParams checks that the properties make.
        ''' </summary>
        Protected m_ID As System.Int32
		Protected m_DistributorCode As System.String
		Protected m_ExecutiveID As System.Int32
		Protected m_LogDate As System.DateTime
		''' <summary>
		''' LogDate and LogTime are kept as two separate DateTime members, each filled from its own
		''' column.
		''' </summary>
		Protected m_LogTime As System.DateTime
		Protected m_IPAddress As System.String

	#End Region ' End of Member Variables 
        	
	#Region " Public Properties " ' Field Properties

		Public Property ID() As System.Int32
			Get
				' The same IsAffected test guards every getter and setter in this class, so once
				' the flag is set even reading a field throws.
				If Not Me.IsAffected Then
                    Return Me.m_ID
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Get
            Set(ByVal Value As System.Int32)
                If Not Me.IsAffected Then
                ' An assignment is rejected when an expression is already registered for the same
                ' column, so a column never carries both a plain value and an expression; for
                ' example, once ExpressionParams holds "p_ID", setting ID throws
                ' ExpressionFoundException("ID").
                If Not ExpressionParams.ContainsKey("p_ID") Then
                    Me.m_ID = Value
                    ' The field name goes into DirtyFields as both key and value, and the raw
                    ' value goes into AssignmentParams under the "p_" name; setting ID to 7 twice
                    ' still leaves one entry in each, holding "ID" and 7.
                    DirtyFields("ID") = "ID"
                    AssignmentParams("p_ID") = Value
                Else
                    Throw New ExpressionFoundException("ID")
                End If
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Set
        End Property
		Public Property DistributorCode() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_DistributorCode
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_DistributorCode") Then
                    Me.m_DistributorCode = Value
                    DirtyFields("DistributorCode") = "DistributorCode"
                    AssignmentParams("p_DistributorCode") = Value
                Else
                    Throw New ExpressionFoundException("DistributorCode")
                End If
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Set
        End Property
		Public Property ExecutiveID() As System.Int32
			Get
				If Not Me.IsAffected Then
                    Return Me.m_ExecutiveID
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Get
            Set(ByVal Value As System.Int32)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_ExecutiveID") Then
                    Me.m_ExecutiveID = Value
                    DirtyFields("ExecutiveID") = "ExecutiveID"
                    AssignmentParams("p_ExecutiveID") = Value
                Else
                    Throw New ExpressionFoundException("ExecutiveID")
                End If
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Set
        End Property
		Public Property LogDate() As System.DateTime
			Get
				If Not Me.IsAffected Then
                    Return Me.m_LogDate
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Get
            Set(ByVal Value As System.DateTime)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_LogDate") Then
                    Me.m_LogDate = Value
                    DirtyFields("LogDate") = "LogDate"
                    AssignmentParams("p_LogDate") = Value
                Else
                    Throw New ExpressionFoundException("LogDate")
                End If
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Set
        End Property
		Public Property LogTime() As System.DateTime
			Get
				If Not Me.IsAffected Then
                    Return Me.m_LogTime
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Get
            Set(ByVal Value As System.DateTime)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_LogTime") Then
                    Me.m_LogTime = Value
                    DirtyFields("LogTime") = "LogTime"
                    AssignmentParams("p_LogTime") = Value
                Else
                    Throw New ExpressionFoundException("LogTime")
                End If
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Set
        End Property
		Public Property IPAddress() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_IPAddress
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_IPAddress") Then
                    Me.m_IPAddress = Value
                    DirtyFields("IPAddress") = "IPAddress"
                    AssignmentParams("p_IPAddress") = Value
                Else
                    Throw New ExpressionFoundException("IPAddress")
                End If
                Else
                    Throw New NoCurrentExecutiveLogException()
                End If
            End Set
        End Property
	#End Region ' End of Field Properties
	
	#Region " Constructor " 

		''' <summary>
		''' Both constructors pass their arguments unchanged to the base class and then name the
		''' table "ExecutiveLog"; the second also hands on a condition string and row-lock settings.
		''' </summary>
		Protected Sub New(ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction)
    		MyBase.New(Connection, Transaction)
			Me.Table = "ExecutiveLog"
		End Sub 

		Protected Sub New(ByVal Condition As System.String, ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction, ByVal IsLockRequired As System.Boolean, ByVal LockType As DBRowLockType)
    		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
			Me.Table = "ExecutiveLog"
		End Sub 

	#End Region ' End of Constructor 

	#Region " Friend Methods "
    
        ''' <summary>
        ''' Copies the reader's current row into the members by column name, so the reader must
        ''' already be positioned on a row and contain all six columns, or GetOrdinal throws. A
        ''' DBNull column is skipped and its member keeps what it held before, such as Nothing for a
        ''' string or zero for an Int32 on a fresh object. CType converts each value, so a column
        ''' whose value cannot convert throws InvalidCastException.
        ''' </summary>
        Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)    		
			Try    				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                    Me.m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), System.Int32)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("DistributorCode")) Then
                    Me.m_DistributorCode = CType(Reader.GetValue(Reader.GetOrdinal("DistributorCode")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("ExecutiveID")) Then
                    Me.m_ExecutiveID = CType(Reader.GetValue(Reader.GetOrdinal("ExecutiveID")), System.Int32)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("LogDate")) Then
                    Me.m_LogDate = CType(Reader.GetValue(Reader.GetOrdinal("LogDate")), System.DateTime)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("LogTime")) Then
                    Me.m_LogTime = CType(Reader.GetValue(Reader.GetOrdinal("LogTime")), System.DateTime)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("IPAddress")) Then
                    Me.m_IPAddress = CType(Reader.GetValue(Reader.GetOrdinal("IPAddress")), System.String)                
				End If
			Catch exp As System.Exception			
				'--
				'-- We need to close the Reader
				'--
				Reader.Close()
				' Any failure, including a missing column or a failed conversion, closes the
				' reader before the exception is passed on, so the caller cannot go on reading
				' rows from it.
				Throw exp
			End Try
		End Sub
		
	#End Region ' End of Friend Methods

End Class
