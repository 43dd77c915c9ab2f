<Serializable()> Public MustInherit Class GenericCustomerMarginBasedScheme
    Inherits GenericWrapper

    Private m_CustomerCode As Integer
    Public Property CustomerCode() As Integer
        Get
            If Not Me.IsAffected Then Return m_CustomerCode Else Throw New NoCurrentCustomerMarginBasedSchemeException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' An existing "@param_CustomerCode" entry in ExpressionParams makes the setter
                ' throw before the field, DirtyFields or AssignmentParams are touched.
                If Me.ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw _
                               New ExpressionFoundException("CustomerCode")
                ' For example, assigning 42 stores it here, marks "CustomerCode" dirty and places
                ' 42 under "@param_CustomerCode". The other setters repeat this for their own
                ' columns.
                m_CustomerCode = Value
                DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams("@param_CustomerCode") = Value
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, like ToValue. Nothing in this class relates FromValue to ToValue.
    ''' </summary>
    Private m_FromValue As Double
    Public Property FromValue() As Double
        Get
            If Not Me.IsAffected Then Return m_FromValue Else Throw New NoCurrentCustomerMarginBasedSchemeException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FromValue") Then Throw _
                               New ExpressionFoundException("FromValue")
                m_FromValue = Value
                DirtyFields("FromValue") = "FromValue"
                AssignmentParams("@param_FromValue") = Value
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If
        End Set
    End Property

    Private m_ToValue As Double
    Public Property ToValue() As Double
        Get
            If Not Me.IsAffected Then Return m_ToValue Else Throw New NoCurrentCustomerMarginBasedSchemeException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ToValue") Then Throw _
                               New ExpressionFoundException("ToValue")
                m_ToValue = Value
                DirtyFields("ToValue") = "ToValue"
                AssignmentParams("@param_ToValue") = Value
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If
        End Set
    End Property

    Private m_Discount As Double
    Public Property Discount() As Double
        Get
            If Not Me.IsAffected Then Return m_Discount Else Throw New NoCurrentCustomerMarginBasedSchemeException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Discount") Then Throw _
                               New ExpressionFoundException("Discount")
                m_Discount = Value
                DirtyFields("Discount") = "Discount"
                AssignmentParams("@param_Discount") = Value
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If
        End Set
    End Property

    Private m_DivisionCode As String
    Public Property DivisionCode() As String
        Get
            If Not Me.IsAffected Then Return m_DivisionCode Else Throw New NoCurrentCustomerMarginBasedSchemeException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw _
                               New ExpressionFoundException("DivisionCode")
                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is plural here, and the missing-column message in
        ' SetFieldValuesToFieldMembers quotes it.
        Me.Table = "CustomerMarginBasedSchemes"
    End Sub
    Protected Sub New(ByVal Condition As String, _
    ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Condition, the transaction and the lock flag go to the base constructor unchanged, and
        ' Table is set only after it returns.
        Me.Table = "CustomerMarginBasedSchemes"
    End Sub
    ''' <summary>
    ''' Copies the current reader row into the fields without going through the setters, so
    ''' IsAffected and ExpressionParams are not checked. A DBNull column leaves its field as it was,
    ''' for example Discount stays 0.0 on a new object.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As _
                   IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then _
           m_CustomerCode = _
           CInt((Reader.GetValue(Reader.GetOrdinal("CustomerCode"))))
            ' CDbl accepts any numeric column type. A Decimal 2.75 becomes the Double 2.75, but
            ' Decimal values with more digits than a Double holds are rounded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromValue")) Then _
           m_FromValue = _
           CDbl((Reader.GetValue(Reader.GetOrdinal("FromValue"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToValue")) Then _
           m_ToValue = _
           CDbl((Reader.GetValue(Reader.GetOrdinal("ToValue"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discount")) Then _
           m_Discount = _
           CDbl((Reader.GetValue(Reader.GetOrdinal("Discount"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then _
           m_DivisionCode = _
           CStr((Reader.GetValue(Reader.GetOrdinal("DivisionCode"))))
        Catch E As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for an absent column. The reader is
            ' closed, and the error is rewrapped with the exception message in the field-name
            ' position.
            Reader.Close()
            Throw New ApplicationException("The Field " & E.Message & " does " &
      "not exist in table " & Me.Table)
        Catch E As Exception
            ' Other failures, such as a failed cast, also close the reader before they propagate.
            Reader.Close()
            Throw E
        End Try
    End Sub


End Class
