<Serializable()> Public MustInherit Class GenericManufacturerSupplierLink
Inherits GenericWrapper

    ''' <summary>
    ''' The backing fields hold the last value read or assigned. Until one of those happens they
    ''' keep the type default: Nothing, 0 or the zero Date.
    ''' </summary>
    Private m_ManufacturerCode As String
    Private m_SupplierCode As String
    Private m_Priority As Integer
    Private m_ModifiedUser As String
    Private m_ModifiedDate As Date

    Public Property [ManufacturerCode]() As String
        Get
            ' Reads are allowed only while IsAffected is False; otherwise the getter falls through
            ' to the throw below.
            If Not Me.IsAffected Then
                Return m_ManufacturerCode
            End If
            Throw New NoCurrentManufacturerSupplierLinkException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' A column already bound to an expression in ExpressionParams can't also take a
                ' plain value, so the setter throws ExpressionFoundException naming the column and
                ' leaves the field untouched.
                If Me.ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                End If
                m_ManufacturerCode = Value
                ' The field, the DirtyFields entry and the AssignmentParams entry change together.
                ' The DirtyFields key and value are both the column name, and the parameter name
                ' is "@param_" plus that same name, e.g. "@param_ManufacturerCode".
                MyBase.DirtyFields("ManufacturerCode") = "ManufacturerCode"
                MyBase.AssignmentParams.Item("@param_ManufacturerCode") = Value
            Else
                Throw New NoCurrentManufacturerSupplierLinkException
            End If
        End Set
    End Property
    Public Property [SupplierCode]() As String
        Get
            If Not Me.IsAffected Then
                Return m_SupplierCode
            End If
            Throw New NoCurrentManufacturerSupplierLinkException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                MyBase.DirtyFields("SupplierCode") = "SupplierCode"
                MyBase.AssignmentParams.Item("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentManufacturerSupplierLinkException
            End If
        End Set
    End Property
    Public Property [Priority]() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Priority
            End If
            Throw New NoCurrentManufacturerSupplierLinkException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' Priority has the same guard. An Integer such as 3 is stored both in m_Priority
                ' and under "@param_Priority".
                If Me.ExpressionParams.ContainsKey("@param_Priority") Then
                    Throw New ExpressionFoundException("Priority")
                End If
                m_Priority = Value
                MyBase.DirtyFields("Priority") = "Priority"
                MyBase.AssignmentParams.Item("@param_Priority") = Value
            Else
                Throw New NoCurrentManufacturerSupplierLinkException
            End If
        End Set
    End Property
    Public Property [ModifiedUser]() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedUser
            End If
            Throw New NoCurrentManufacturerSupplierLinkException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedUser") Then
                    Throw New ExpressionFoundException("ModifiedUser")
                End If
                m_ModifiedUser = Value
                MyBase.DirtyFields("ModifiedUser") = "ModifiedUser"
                MyBase.AssignmentParams.Item("@param_ModifiedUser") = Value
            Else
                Throw New NoCurrentManufacturerSupplierLinkException
            End If
        End Set
    End Property
    Public Property [ModifiedDate]() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            End If
            Throw New NoCurrentManufacturerSupplierLinkException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                ' ModifiedDate changes only when a caller assigns it here or a row is loaded;
                ' nothing in this class fills it automatically.
                m_ModifiedDate = Value
                MyBase.DirtyFields("ModifiedDate") = "ModifiedDate"
                MyBase.AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentManufacturerSupplierLinkException
            End If
        End Set
    End Property


#Region " Constructor Methods "
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set only after MyBase.New returns, so the base constructor itself runs before
        ' Table names ManufacturerSupplierLink.
        MyBase.Table = "ManufacturerSupplierLink"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go unchanged to the GenericWrapper constructor;
    ''' this class itself only names the table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "ManufacturerSupplierLink"
    End Sub
#End Region

#Region "GenericManufacturerSupplierLink Methods"
    ''' <summary>
    ''' Copies the reader's current row into the fields directly, so DirtyFields, AssignmentParams
    ''' and the IsAffected check are not involved. A NULL column is skipped and its field keeps its
    ''' previous value.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
                Me.m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                Me.m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Priority")) Then
                ' CType accepts any numeric column that converts to Integer, e.g. a Short 5
                ' becomes 5. A value outside Integer's range raises OverflowException.
                Me.m_Priority = CType(Reader.GetValue(Reader.GetOrdinal("Priority")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then
                Me.m_ModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
        Catch Excep As Exception
            ' A missing column makes GetOrdinal throw, and either that or a failed conversion
            ' reaches the caller from here. Fields assigned before the failure keep their new
            ' values.
            Throw Excep
        End Try
    End Sub
#End Region

End Class
