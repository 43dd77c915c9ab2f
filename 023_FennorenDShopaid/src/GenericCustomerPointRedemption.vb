<Serializable()> Public MustInherit Class GenericCustomerPointRedemption
    Inherits Fennoren.GenericWrapper

#Region "Data Member Declaration"
	''' <summary>
	''' Backing fields are written only by the setters and by SetFieldValuesToFieldMembers; until a
	''' non-null column is loaded or a value is set, each keeps its type default (0, Nothing or
	''' DateTime.MinValue).
	''' </summary>
	Dim m_CustomerCode As Int32
	Dim m_Customername As String
	Dim m_PointsAvailable As Double
	Dim m_PointsRedeemed As Double
	Dim m_ValuePerPoint As Double
	Dim m_ValueRedeemed As Double
	Dim m_AdjustmentType As Int32
	Dim m_ReferenceNumber As String
	Dim m_ReferenceDate As DateTime
	Dim m_ReferenceDateTime As String
	Dim m_Modifieduser As String
#End Region

#Region "Field Members"
	Public Property CustomerCode() As Int32
		Get
			' Reading is blocked while IsAffected is True, so callers must check that flag before
			' touching any property of this record.
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_CustomerCode
		End Get
		Set(ByVal value As Int32)
			' Order matters: the expression check runs before the field is written, so a rejected
			' assignment leaves the field, DirtyFields and AssignmentParams all unchanged.
			If Not Me.IsAffected Then
				' A column that already has an entry in ExpressionParams under the same "@param_"
				' key cannot also take a plain value; the exception names the column.
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
				m_CustomerCode = value
                ' The entry is keyed by the column name, so setting the same property again keeps
                ' a single entry for that key.
                DirtyFields("CustomerCode") = "CustomerCode"
				' The parameter key must be "@param_" followed by the exact column name; the other
				' setters in this class follow the same pattern.
				AssignmentParams.Item("@param_CustomerCode") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

	Public Property Customername() As String
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_Customername
		End Get
		Set(ByVal value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Customername") Then Throw New ExpressionFoundException("Customername")
				m_Customername = value
                DirtyFields("Customername") = "Customername"
				AssignmentParams.Item("@param_Customername") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

	Public Property PointsAvailable() As Double
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_PointsAvailable
		End Get
		Set(ByVal value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_PointsAvailable") Then Throw New ExpressionFoundException("PointsAvailable")
				m_PointsAvailable = value
                DirtyFields("PointsAvailable") = "PointsAvailable"
				AssignmentParams.Item("@param_PointsAvailable") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

	Public Property PointsRedeemed() As Double
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_PointsRedeemed
		End Get
		Set(ByVal value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_PointsRedeemed") Then Throw New ExpressionFoundException("PointsRedeemed")
				' Example: setting PointsRedeemed to 50 stores 50 here, puts "PointsRedeemed" in
				' DirtyFields and sets AssignmentParams("@param_PointsRedeemed") to 50;
				' PointsAvailable and ValueRedeemed are not touched.
				m_PointsRedeemed = value
                DirtyFields("PointsRedeemed") = "PointsRedeemed"
				AssignmentParams.Item("@param_PointsRedeemed") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

	Public Property ValuePerPoint() As Double
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_ValuePerPoint
		End Get
		Set(ByVal value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ValuePerPoint") Then Throw New ExpressionFoundException("ValuePerPoint")
				m_ValuePerPoint = value
                DirtyFields("ValuePerPoint") = "ValuePerPoint"
				AssignmentParams.Item("@param_ValuePerPoint") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

	Public Property ValueRedeemed() As Double
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_ValueRedeemed
		End Get
		Set(ByVal value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ValueRedeemed") Then Throw New ExpressionFoundException("ValueRedeemed")
				' The code does not keep ValueRedeemed in step with PointsRedeemed and
				' ValuePerPoint; each value is stored as given.
				m_ValueRedeemed = value
                DirtyFields("ValueRedeemed") = "ValueRedeemed"
				AssignmentParams.Item("@param_ValueRedeemed") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

	Public Property AdjustmentType() As Int32
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_AdjustmentType
		End Get
		Set(ByVal value As Int32)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_AdjustmentType") Then Throw New ExpressionFoundException("AdjustmentType")
				m_AdjustmentType = value
                DirtyFields("AdjustmentType") = "AdjustmentType"
				AssignmentParams.Item("@param_AdjustmentType") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

	Public Property ReferenceNumber() As String
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_ReferenceNumber
		End Get
		Set(ByVal value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then Throw New ExpressionFoundException("ReferenceNumber")
				m_ReferenceNumber = value
                DirtyFields("ReferenceNumber") = "ReferenceNumber"
				AssignmentParams.Item("@param_ReferenceNumber") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

	''' <summary>
	''' ReferenceDate is a DateTime column, and ReferenceDateTime is a separate string column;
	''' nothing here keeps the two consistent.
	''' </summary>
	Public Property ReferenceDate() As DateTime
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_ReferenceDate
		End Get
		Set(ByVal value As DateTime)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReferenceDate") Then Throw New ExpressionFoundException("ReferenceDate")
				m_ReferenceDate = value
                DirtyFields("ReferenceDate") = "ReferenceDate"
				AssignmentParams.Item("@param_ReferenceDate") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

	Public Property ReferenceDateTime() As String
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_ReferenceDateTime
		End Get
		Set(ByVal value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReferenceDateTime") Then Throw New ExpressionFoundException("ReferenceDateTime")
				m_ReferenceDateTime = value
                DirtyFields("ReferenceDateTime") = "ReferenceDateTime"
				AssignmentParams.Item("@param_ReferenceDateTime") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

	Public Property Modifieduser() As String
		Get
			If Me.IsAffected Then Throw New NoCurrentCustomerPointRedemptionException
			Return m_Modifieduser
		End Get
		Set(ByVal value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Modifieduser") Then Throw New ExpressionFoundException("Modifieduser")
				m_Modifieduser = value
                DirtyFields("Modifieduser") = "Modifieduser"
				AssignmentParams.Item("@param_Modifieduser") = value
			Else
				Throw New NoCurrentCustomerPointRedemptionException
			End If
		End Set
	End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' The base constructor runs first, and Table is set only after it returns, to the
    ''' CustomerPointRedemption table name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "CustomerPointRedemption"
    End Sub

    ''' <summary>
    ''' Passes the condition, transaction and lock flag unchanged to the base constructor, then
    ''' fixes Table to the same table name as the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CustomerPointRedemption"
    End Sub
#End Region

    ''' <summary>
    ''' Looks up each column by name. A column holding DBNull is skipped, so its field keeps its
    ''' earlier value or type default rather than being cleared.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
			' GetOrdinal raises IndexOutOfRangeException when the reader has no column of that
			' name, which lands in the first Catch below.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
	            ' CType applies Visual Basic conversion to the boxed value, so a numeric column of
	            ' another type is converted rather than rejected; a value that cannot convert
	            ' raises an exception caught by the general handler.
	            m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Int32)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Customername")) Then
	            m_Customername = CType(Reader.GetValue(Reader.GetOrdinal("Customername")), String)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PointsAvailable")) Then
	            ' Example: a decimal column value of 120.5 becomes the Double 120.5; a DBNull
	            ' leaves m_PointsAvailable at its previous value.
	            m_PointsAvailable = CType(Reader.GetValue(Reader.GetOrdinal("PointsAvailable")), Double)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PointsRedeemed")) Then
	            m_PointsRedeemed = CType(Reader.GetValue(Reader.GetOrdinal("PointsRedeemed")), Double)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ValuePerPoint")) Then
	            m_ValuePerPoint = CType(Reader.GetValue(Reader.GetOrdinal("ValuePerPoint")), Double)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ValueRedeemed")) Then
	            m_ValueRedeemed = CType(Reader.GetValue(Reader.GetOrdinal("ValueRedeemed")), Double)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentType")) Then
	            m_AdjustmentType = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentType")), Int32)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
	            m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
	            m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), DateTime)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDateTime")) Then
	            m_ReferenceDateTime = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDateTime")), String)
            End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Modifieduser")) Then
	            m_Modifieduser = CType(Reader.GetValue(Reader.GetOrdinal("Modifieduser")), String)
            End If
	    Catch ex As System.IndexOutOfRangeException
			' The reader is closed before the error propagates, so the caller gets back a closed
			' reader whenever this method fails.
			Reader.Close()
			' The missing column's name appears in the message together with the table name stored
			' in Table.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Any other failure, such as a failed conversion, also closes the reader before the
            ' same exception object is thrown again.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
