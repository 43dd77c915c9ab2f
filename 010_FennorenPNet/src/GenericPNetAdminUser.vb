' Maps one row of the PNetAdminUsers table onto three members with the same guarded property
' pattern: accessors throw NoCurrentPNetAdminUserException while IsAffected is set, and setters
' refuse a field whose "p_" key is in ExpressionParams, otherwise recording it in DirtyFields and
' AssignmentParams. SetFieldValuesToFieldMembers fills the members from a data reader.
' SetProperties and GetProperties work on a Hashtable keyed by field name and strip spaces from a
' key before matching it, so "User Name" and "UserName" reach the same field.
Imports System
Imports System.Data
Imports System.Reflection

<Serializable()> _
Public MustInherit Class GenericPNetAdminUser
	Inherits GenericWrapper	

	#Region " Member Variables " ' Class Level Data Members	 

		''' <summary>
		''' These members are Private, so derived classes reach them only through the properties and
		''' their checks.
		''' </summary>
		Private m_UserName As System.String
		Private m_Password As System.String
		Private m_AuthorityLevel As System.Int32

	#End Region ' End of Member Variables 
        	
	#Region " Public Properties " ' Field Properties

		Public Property UserName() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_UserName
                Else
                    Throw New NoCurrentPNetAdminUserException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_UserName") Then
                    Me.m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("p_UserName") = Value
                Else
                    Throw New ExpressionFoundException("UserName")
                End If
                Else
                    Throw New NoCurrentPNetAdminUserException()
                End If
            End Set
        End Property
		Public Property Password() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_Password
                Else
                    Throw New NoCurrentPNetAdminUserException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_Password") Then
                    Me.m_Password = Value
                    DirtyFields("Password") = "Password"
                    AssignmentParams("p_Password") = Value
                Else
                    Throw New ExpressionFoundException("Password")
                End If
                Else
                    Throw New NoCurrentPNetAdminUserException()
                End If
            End Set
        End Property
		Public Property AuthorityLevel() As System.Int32
			Get
				If Not Me.IsAffected Then
                    Return Me.m_AuthorityLevel
                Else
                    Throw New NoCurrentPNetAdminUserException()
                End If
            End Get
            Set(ByVal Value As System.Int32)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_AuthorityLevel") Then
                    Me.m_AuthorityLevel = Value
                    DirtyFields("AuthorityLevel") = "AuthorityLevel"
                    AssignmentParams("p_AuthorityLevel") = Value
                Else
                    Throw New ExpressionFoundException("AuthorityLevel")
                End If
                Else
                    Throw New NoCurrentPNetAdminUserException()
                End If
            End Set
        End Property
	#End Region ' End of Field Properties
	
	#Region " Constructor " 

		Protected Sub New(ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction)
    		MyBase.New(Connection, Transaction)
			Me.Table = "PNetAdminUsers"
		End Sub 

		Protected Sub New(ByVal Condition As System.String, ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction, ByVal IsLockRequired As System.Boolean, ByVal LockType As DBRowLockType)
    		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
			Me.Table = "PNetAdminUsers"
		End Sub 

	#End Region ' End of Constructor 

	#Region " Friend Methods "
    
        ''' <summary>
        ''' Columns are read by name, and a DBNull leaves the member unchanged. Unlike the
        ''' ExecutiveLog loader, a failure here is rethrown without closing the reader, so the
        ''' caller still owns it.
        ''' </summary>
        Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)    		
			Try    				
				If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                    Me.m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Password")) Then
                    Me.m_Password = CType(Reader.GetValue(Reader.GetOrdinal("Password")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("AuthorityLevel")) Then
                    Me.m_AuthorityLevel = CType(Reader.GetValue(Reader.GetOrdinal("AuthorityLevel")), System.Int32)                
				End If
			Catch exp As System.Exception			
				Throw exp
			End Try
		End Sub
		
	#End Region ' End of Friend Methods

	#Region " Public Methods "

		''' <summary>
		''' Marks fields dirty in bulk without going through the properties, so neither the
		''' IsAffected check nor the ExpressionParams check runs, and the m_ members keep their old
		''' values. Each key is cast to String by the For Each.
		''' </summary>
		Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
			Dim Key As System.String
			Try
				For Each Key In PropertyTable.Keys
					DirtyFields(Key) = "" & Key & ""
					' DirtyFields keeps the key exactly as given, spaces included, while the
					' parameter name has them removed: key "Authority Level" with value 3 gives
					' DirtyFields("Authority Level") and AssignmentParams("p_AuthorityLevel") = 3.
					AssignmentParams("p_" & Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
				Next
			Catch exp As System.Exception
				Throw exp
			End Try
		End Sub

		''' <summary>
		''' Replaces the value of each entry in the given Hashtable with the current value of the
		''' property its key names.
		''' </summary>
		Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
			Dim Key As System.String
			Dim PropInfo As System.Reflection.PropertyInfo
			Dim ObjectType As System.Type
			' Keys are copied to a separate table first, because assigning to PropertyTable while
			' enumerating its own Keys would invalidate the enumerator.
			Dim KeyTable As New System.Collections.Hashtable
			Try
				ObjectType = Me.GetType()
				For Each Key In PropertyTable.Keys
					KeyTable.Add(Key, PropertyTable(Key))
				Next
				For Each Key In KeyTable.Keys
					' The lookup is case-sensitive, so "username" is not found. The value is read
					' through the getter, so the IsAffected check still applies, and its exception
					' arrives wrapped in TargetInvocationException.
					PropInfo = ObjectType.GetProperty(Replace(Key, " ", ""))
					If Not PropInfo Is Nothing Then
						PropertyTable(Key) = PropInfo.GetValue(Me, Nothing)
					Else
						' An unknown name stops the loop, and entries handled before it have
						' already been overwritten; because Hashtable order is unspecified, which
						' entries those are cannot be predicted.
						Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type PNetAdminUser", Replace(Key, " ", ""), "PNetAdminUser")
					End If
				Next
			Catch exp As System.Exception
				Throw exp
			End Try
		End Sub

	#End Region ' End of Public Methods

End Class
