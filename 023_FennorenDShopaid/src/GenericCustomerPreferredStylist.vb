''' <summary>
''' Maps one row of the CustomerPreferredStylists table, linking a customer code, a salesman code
''' and a preferred flag. The getters and setters follow the same pattern as the other wrappers:
''' access is refused while IsAffected is set, and a set records the change in DirtyFields and
''' AssignmentParams. SetFieldValuesToFieldMembers loads the fields from a reader without marking
''' anything dirty.
''' </summary>
<Serializable()> Public MustInherit Class GenericCustomerPreferredStylist
    Inherits Fennoren.GenericWrapper

#Region "Data Member Declaration"
	''' <summary>
	''' Until loaded or set, the codes are 0 and IsPreferred is False; a DBNull column leaves that
	''' default in place.
	''' </summary>
	Dim m_CustomerCode As Int32
	Dim m_SalesmanCode As Int32
	Dim m_IsPreferred As Boolean
#End Region

#Region "Field Members"
	Public Property CustomerCode() As Int32
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPreferredStylistException
			Return m_CustomerCode
		End Get
		Set(ByVal value As Int32)
			If Not Me.IsAffected Then
				' The check comes before the write, so a column with a pending expression keeps
				' its old value and no dirty mark.
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
				m_CustomerCode = value
                DirtyFields("CustomerCode") = "CustomerCode"
				AssignmentParams.Item("@param_CustomerCode") = value
			Else
				Throw New NoCurrentCustomerPreferredStylistException
			End If
		End Set
	End Property

	Public Property SalesmanCode() As Int32
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPreferredStylistException
			Return m_SalesmanCode
		End Get
		Set(ByVal value As Int32)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_SalesmanCode") Then Throw New ExpressionFoundException("SalesmanCode")
				m_SalesmanCode = value
                DirtyFields("SalesmanCode") = "SalesmanCode"
				' The "@param_SalesmanCode" key must match the column name exactly, as in the
				' other setters.
				AssignmentParams.Item("@param_SalesmanCode") = value
			Else
				Throw New NoCurrentCustomerPreferredStylistException
			End If
		End Set
	End Property

	Public Property IsPreferred() As Boolean
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPreferredStylistException
			Return m_IsPreferred
		End Get
		Set(ByVal value As Boolean)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsPreferred") Then Throw New ExpressionFoundException("IsPreferred")
				m_IsPreferred = value
                DirtyFields("IsPreferred") = "IsPreferred"
				AssignmentParams.Item("@param_IsPreferred") = value
			Else
				Throw New NoCurrentCustomerPreferredStylistException
			End If
		End Set
	End Property

#End Region

#Region "Constructors"
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has finished, with the same value in
        ' both constructors.
        Me.Table = "CustomerPreferredStylists"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CustomerPreferredStylists"
    End Sub
#End Region

    ''' <summary>
    ''' Writes the private fields directly, so loading a row does not touch DirtyFields or
    ''' AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
	            m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Int32)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesmanCode")) Then
	            m_SalesmanCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesmanCode")), Int32)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsPreferred")) Then
	            ' CType converts the boxed column value with Visual Basic rules, so a numeric 1 or
	            ' 0 becomes True or False.
	            m_IsPreferred = CType(Reader.GetValue(Reader.GetOrdinal("IsPreferred")), Boolean)
            End If
	    Catch ex As System.IndexOutOfRangeException
			' On a missing column the reader is closed and the column name is reported with the
			' table name.
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
