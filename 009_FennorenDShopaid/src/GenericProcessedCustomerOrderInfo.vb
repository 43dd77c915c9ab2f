' Holds one row of the ProcessedCustomerOrderInfo table as typed fields and records which columns
' a caller has changed, building on GenericWrapper. Values arrive in two ways.
' SetFieldValuesToFieldMembers fills the fields from a data reader without marking anything
' changed. The property setters store a value, add the column name to DirtyFields and put the
' value into AssignmentParams under "@param_" plus the column name. Every getter and setter first
' checks IsAffected and throws NoCurrentProcessedCustomerOrderInfoException when it is True.
' Because the class is MustInherit with only protected constructors, a subclass must create the
' instances.
Imports System.Data.OleDb

<Serializable()> _
Public MustInherit Class GenericProcessedCustomerOrderInfo
    Inherits GenericWrapper

#Region "Member Fields"

    ''' <summary>
    ''' Backing fields for the ten columns; each holds the value last read from a reader or last
    ''' assigned through its property, and a NULL column leaves the type's default or the earlier
    ''' value in place.
    ''' </summary>
    Private m_OrderNo As [String]
    Private m_OrderDate As DateTime
    Private m_ProductCode As [Int32]
    Private m_BatchCode As [Int32]
    Private m_Quanity As [Double]
    Private m_AdjustmentMode As [String]
    Private m_ReferenceNumber As [String]
    Private m_ReferenceDate As DateTime
    Private m_UserName As [String]
    Private m_TransactionValidity As [Int32]
#End Region

#Region "Field Properties"

    ''' <summary>
    ''' Every property follows one pattern: reads and writes succeed only while IsAffected is False.
    ''' A write records the column in DirtyFields and its value in AssignmentParams; both are keyed
    ''' by name, so setting OrderNo twice leaves one DirtyFields entry and only the second value in
    ''' AssignmentParams.
    ''' </summary>
    Public Property OrderNo() As String

        Get
            If Not Me.IsAffected Then
                Return Me.m_OrderNo
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Get

        Set(ByVal value As String)
            If Not Me.IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value. The check runs before anything is stored, so a rejected set leaves
                ' the field, DirtyFields and AssignmentParams unchanged.
                If Me.ExpressionParams.ContainsKey("@param_OrderNo") Then
                    Throw New ExpressionFoundException("OrderNo")
                End If
                Me.m_OrderNo = value
                Me.DirtyFields("OrderNo") = "OrderNo"
                Me.AssignmentParams("@param_OrderNo") = value
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Set
    End Property

    Public Property OrderDate() As DateTime

        Get
            ' A DateTime read from a NULL column and never assigned returns the type's default
            ' value, which the getter cannot tell apart from a stored value.
            If Not Me.IsAffected Then
                Return Me.m_OrderDate
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Get

        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OrderDate") Then
                    Throw New ExpressionFoundException("OrderDate")
                End If
                Me.m_OrderDate = value
                Me.DirtyFields("OrderDate") = "OrderDate"
                Me.AssignmentParams("@param_OrderDate") = value
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Set
    End Property

    Public Property ProductCode() As [Int32]

        Get
            If Not Me.IsAffected Then
                Return Me.m_ProductCode
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Get

        Set(ByVal value As [Int32])
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                Me.m_ProductCode = value
                Me.DirtyFields("ProductCode") = "ProductCode"
                Me.AssignmentParams("@param_ProductCode") = value
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Set
    End Property

    Public Property BatchCode() As [Int32]

        Get
            If Not Me.IsAffected Then
                Return Me.m_BatchCode
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Get

        Set(ByVal value As [Int32])
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                End If
                Me.m_BatchCode = value
                Me.DirtyFields("BatchCode") = "BatchCode"
                Me.AssignmentParams("@param_BatchCode") = value
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Set
    End Property

    Public Property Quanity() As [Double]

        Get
            If Not Me.IsAffected Then
                Return Me.m_Quanity
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Get

        Set(ByVal value As [Double])
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Quanity") Then
                    Throw New ExpressionFoundException("Quanity")
                End If
                Me.m_Quanity = value
                Me.DirtyFields("Quanity") = "Quanity"
                Me.AssignmentParams("@param_Quanity") = value
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AdjustmentMode is stored as whatever string is passed; the setter does no validation, and
    ''' Nothing is accepted and recorded in AssignmentParams like any other value.
    ''' </summary>
    Public Property AdjustmentMode() As [String]

        Get
            If Not Me.IsAffected Then
                Return Me.m_AdjustmentMode
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Get

        Set(ByVal value As [String])
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustmentMode") Then
                    Throw New ExpressionFoundException("AdjustmentMode")
                End If
                Me.m_AdjustmentMode = value
                Me.DirtyFields("AdjustmentMode") = "AdjustmentMode"
                Me.AssignmentParams("@param_AdjustmentMode") = value
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Set
    End Property

    Public Property ReferenceNumber() As [String]

        Get
            If Not Me.IsAffected Then
                Return Me.m_ReferenceNumber
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Get

        Set(ByVal value As [String])
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                End If
                Me.m_ReferenceNumber = value
                Me.DirtyFields("ReferenceNumber") = "ReferenceNumber"
                Me.AssignmentParams("@param_ReferenceNumber") = value
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Set
    End Property

    Public Property ReferenceDate() As DateTime

        Get
            If Not Me.IsAffected Then
                Return Me.m_ReferenceDate
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Get

        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                End If
                Me.m_ReferenceDate = value
                Me.DirtyFields("ReferenceDate") = "ReferenceDate"
                Me.AssignmentParams("@param_ReferenceDate") = value
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Set
    End Property

    Public Property UserName() As [String]

        Get
            If Not Me.IsAffected Then
                Return Me.m_UserName
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Get

        Set(ByVal value As [String])
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                Me.m_UserName = value
                Me.DirtyFields("UserName") = "UserName"
                Me.AssignmentParams("@param_UserName") = value
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Set
    End Property

    Public Property TransactionValidity() As [Int32]

        Get
            If Not Me.IsAffected Then
                Return Me.m_TransactionValidity
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Get

        Set(ByVal value As [Int32])
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                Me.m_TransactionValidity = value
                Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                Me.AssignmentParams("@param_TransactionValidity") = value
            Else
                Throw New NoCurrentProcessedCustomerOrderInfoException()
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Passes the connection and optional transaction to GenericWrapper, then names the table;
    ''' Table is assigned only after MyBase.New has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ProcessedCustomerOrderInfo"
    End Sub

    ''' <summary>
    ''' Forwards the Condition string and the IsLockRequired flag unchanged to the base constructor,
    ''' along with the connection and transaction; how they are used is decided in GenericWrapper.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProcessedCustomerOrderInfo"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the backing fields by column name. It writes the fields
    ''' directly, so unlike the setters it checks neither IsAffected nor ExpressionParams and
    ''' touches neither DirtyFields nor AssignmentParams. The reader must already be positioned on a
    ''' row. GetOrdinal throws if a column is absent, CType throws if a value cannot convert, and
    ''' the Catch passes the exception on to the caller. It is Overridable so a subclass can read
    ''' further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped rather than assigned, so the field keeps what it held
            ' before: the type default on a fresh object, or the value from an earlier row if the
            ' same instance is filled again.
            If Reader.IsDBNull(Reader.GetOrdinal("OrderNo")) = False Then
                Me.m_OrderNo = CType(Reader.GetValue(Reader.GetOrdinal("OrderNo")), System.String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) = False Then
                Me.m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), System.DateTime)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) = False Then
                Me.m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), System.Int32)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) = False Then
                Me.m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), System.Int32)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Quanity")) = False Then
                ' CType from Object to Double goes through the language's runtime conversion, so a
                ' numeric column of another type, such as an integer 4, arrives as 4.0.
                Me.m_Quanity = CType(Reader.GetValue(Reader.GetOrdinal("Quanity")), System.Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) = False Then
                Me.m_AdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")), System.String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) = False Then
                Me.m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), System.String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) = False Then
                Me.m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), System.DateTime)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then
                Me.m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), System.String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then
                ' The column is looked up by name twice per block, once for IsDBNull and once for
                ' GetValue; both calls must use the same name or a NULL check would guard the
                ' wrong column.
                Me.m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), System.Int32)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
