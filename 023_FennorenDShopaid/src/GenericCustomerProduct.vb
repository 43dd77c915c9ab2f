<Serializable()> Public MustInherit Class GenericCustomerProduct
    Inherits Fennoren.GenericWrapper

#Region "Data Member Declaration"
	''' <summary>
	''' Untouched date fields stay at DateTime.MinValue and numbers at 0, so a DBNull column and a
	''' never-set value look the same to callers.
	''' </summary>
	Dim m_Customercode As Int32
	Dim m_Productcode As Int32
	Dim m_Dosage As String
	Dim m_DosagePerDay As Double
	Dim m_LastPurchaseDate As DateTime
	Dim m_ExhastingDate As DateTime
	Dim m_LastPurchaseQty As Double
	Dim m_Inactive As Boolean
#End Region

#Region "Field Members"
	Public Property Customercode() As Int32
		Get
			' Reads are refused while IsAffected is True, so the value returned is always the one
			' last loaded or set otherwise.
			If Me.IsAffected Then Throw New NoCurrentCustomerProductException
			Return m_Customercode
		End Get
		Set(ByVal value As Int32)
			If Not Me.IsAffected Then
				' A column already present in ExpressionParams cannot take a plain value; the
				' check runs before the field is written.
				If ExpressionParams.ContainsKey("@param_Customercode") Then Throw New ExpressionFoundException("Customercode")
				m_Customercode = value
                ' DirtyFields and AssignmentParams entries share the column name, here
                ' "Customercode" and "@param_Customercode".
                DirtyFields("Customercode") = "Customercode"
				AssignmentParams.Item("@param_Customercode") = value
			Else
				Throw New NoCurrentCustomerProductException
			End If
		End Set
	End Property

	Public Property Productcode() As Int32
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerProductException
			Return m_Productcode
		End Get
		Set(ByVal value As Int32)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Productcode") Then Throw New ExpressionFoundException("Productcode")
				m_Productcode = value
                DirtyFields("Productcode") = "Productcode"
				AssignmentParams.Item("@param_Productcode") = value
			Else
				Throw New NoCurrentCustomerProductException
			End If
		End Set
	End Property

	Public Property Dosage() As String
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerProductException
			Return m_Dosage
		End Get
		Set(ByVal value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Dosage") Then Throw New ExpressionFoundException("Dosage")
				m_Dosage = value
                DirtyFields("Dosage") = "Dosage"
				AssignmentParams.Item("@param_Dosage") = value
			Else
				Throw New NoCurrentCustomerProductException
			End If
		End Set
	End Property

	Public Property DosagePerDay() As Double
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerProductException
			Return m_DosagePerDay
		End Get
		Set(ByVal value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_DosagePerDay") Then Throw New ExpressionFoundException("DosagePerDay")
				m_DosagePerDay = value
                DirtyFields("DosagePerDay") = "DosagePerDay"
				' Example: setting DosagePerDay to 2 stores 2 and adds "@param_DosagePerDay" = 2.
				' ExhastingDate is not recalculated here and keeps whatever was stored.
				AssignmentParams.Item("@param_DosagePerDay") = value
			Else
				Throw New NoCurrentCustomerProductException
			End If
		End Set
	End Property

	Public Property LastPurchaseDate() As DateTime
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerProductException
			Return m_LastPurchaseDate
		End Get
		Set(ByVal value As DateTime)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_LastPurchaseDate") Then Throw New ExpressionFoundException("LastPurchaseDate")
				m_LastPurchaseDate = value
                DirtyFields("LastPurchaseDate") = "LastPurchaseDate"
				AssignmentParams.Item("@param_LastPurchaseDate") = value
			Else
				Throw New NoCurrentCustomerProductException
			End If
		End Set
	End Property

	Public Property ExhastingDate() As DateTime
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerProductException
			Return m_ExhastingDate
		End Get
		Set(ByVal value As DateTime)
			If Not Me.IsAffected Then
				' The key uses the column name exactly as spelled, "@param_ExhastingDate",
				' matching DirtyFields and the column read in SetFieldValuesToFieldMembers.
				If ExpressionParams.ContainsKey("@param_ExhastingDate") Then Throw New ExpressionFoundException("ExhastingDate")
				m_ExhastingDate = value
                DirtyFields("ExhastingDate") = "ExhastingDate"
				AssignmentParams.Item("@param_ExhastingDate") = value
			Else
				Throw New NoCurrentCustomerProductException
			End If
		End Set
	End Property

	Public Property LastPurchaseQty() As Double
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerProductException
			Return m_LastPurchaseQty
		End Get
		Set(ByVal value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_LastPurchaseQty") Then Throw New ExpressionFoundException("LastPurchaseQty")
				m_LastPurchaseQty = value
                DirtyFields("LastPurchaseQty") = "LastPurchaseQty"
				AssignmentParams.Item("@param_LastPurchaseQty") = value
			Else
				Throw New NoCurrentCustomerProductException
			End If
		End Set
	End Property

	Public Property Inactive() As Boolean
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerProductException
			Return m_Inactive
		End Get
		Set(ByVal value As Boolean)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Inactive") Then Throw New ExpressionFoundException("Inactive")
				m_Inactive = value
                DirtyFields("Inactive") = "Inactive"
				AssignmentParams.Item("@param_Inactive") = value
			Else
				Throw New NoCurrentCustomerProductException
			End If
		End Set
	End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' The base constructor runs first; Table is set to CustomerProducts afterwards, as in the
    ''' conditional constructor below.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "CustomerProducts"
    End Sub

    ''' <summary>
    ''' Passes the condition, transaction and lock flag unchanged to the base constructor before
    ''' fixing the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CustomerProducts"
    End Sub
#End Region

    ''' <summary>
    ''' Reads each column by name, and a DBNull column leaves its field as it was. Because the
    ''' setters are bypassed, a loaded row starts with no dirty fields or assignment parameters.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
	            m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")), Int32)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
	            m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Int32)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Dosage")) Then
	            m_Dosage = CType(Reader.GetValue(Reader.GetOrdinal("Dosage")), String)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DosagePerDay")) Then
	            ' CType applies Visual Basic conversion, so a decimal value of 1.5 becomes the
	            ' Double 1.5; a value that cannot convert is caught by the general handler.
	            m_DosagePerDay = CType(Reader.GetValue(Reader.GetOrdinal("DosagePerDay")), Double)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastPurchaseDate")) Then
	            m_LastPurchaseDate = CType(Reader.GetValue(Reader.GetOrdinal("LastPurchaseDate")), DateTime)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExhastingDate")) Then
	            ' A DBNull exhausting date leaves m_ExhastingDate unchanged, which on a new object
	            ' is DateTime.MinValue.
	            m_ExhastingDate = CType(Reader.GetValue(Reader.GetOrdinal("ExhastingDate")), DateTime)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastPurchaseQty")) Then
	            m_LastPurchaseQty = CType(Reader.GetValue(Reader.GetOrdinal("LastPurchaseQty")), Double)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Inactive")) Then
	            m_Inactive = CType(Reader.GetValue(Reader.GetOrdinal("Inactive")), Boolean)
            End If
	    Catch ex As System.IndexOutOfRangeException
			' GetOrdinal failing on an unknown column lands here; the reader is closed and the
			' missing name is reported with the table name.
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Other failures also close the reader before the exception is thrown again, so
            ' callers must not read further from it.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
