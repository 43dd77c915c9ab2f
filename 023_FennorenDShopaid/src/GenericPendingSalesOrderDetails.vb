' Holds one row of the PendingSalesOrderDetails table as typed members. Every property getter and
' setter throws NoCurrentPendingSalesOrderDetailsException unless the base IsAffected flag is
' False. Setters reject a field already present in ExpressionParams, then store the value and
' record it in DirtyFields and AssignmentParams. SetFieldValuesToFieldMembers fills the members
' from a reader row, and both constructors set Table to "PendingSalesOrderDetails" after the base
' constructor returns.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

''' <summary>
''' MustInherit with Protected constructors, so an instance can come only from a derived class.
''' </summary>
<Serializable()> Public MustInherit Class GenericPendingSalesOrderDetails
    Inherits GenericWrapper

#Region " FIELD MEMBERS "
    ''' <summary>
    ''' One member per column; a null column on load leaves its member unchanged. OrderNo is a
    ''' String rather than a number, so it may be Nothing on a fresh object.
    ''' </summary>
    Private m_OrderNo As String
    Private m_OrderDate As System.DateTime
    Private m_ProductCode As Int32
    Private m_OrderQty As Double
    Private m_PendingOrderQty As Double
    Private m_ProcessedOrderQty As Double
#End Region

#Region " PROPERTIES "
    Public Property OrderNo() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_OrderNo
            End If
            Throw New NoCurrentPendingSalesOrderDetailsException
        End Get
        Set(ByVal Value As String)
            ' The value is stored only while IsAffected is False; otherwise the Else branch throws
            ' and OrderNo, DirtyFields and AssignmentParams are left as they were.
            If MyBase.IsAffected = False Then
                ' The key checked here must match the "@param_OrderNo" key written below, or the
                ' expression check and the recorded assignment drift apart.
                If MyBase.ExpressionParams.ContainsKey("@param_OrderNo") = True Then
                    Throw New ExpressionFoundException("OrderNo")
                End If
                m_OrderNo = Value
                DirtyFields.Item("OrderNo") = "OrderNo"
                AssignmentParams.Item("@param_OrderNo") = Value
            Else
                Throw New NoCurrentPendingSalesOrderDetailsException
            End If
        End Set
    End Property

    Public Property OrderDate() As System.DateTime
        Get
            If MyBase.IsAffected = False Then
                Return m_OrderDate
            End If
            Throw New NoCurrentPendingSalesOrderDetailsException
        End Get
        Set(ByVal Value As System.DateTime)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_OrderDate") = True Then
                    Throw New ExpressionFoundException("OrderDate")
                End If
                m_OrderDate = Value
                DirtyFields.Item("OrderDate") = "OrderDate"
                AssignmentParams.Item("@param_OrderDate") = Value
            Else
                Throw New NoCurrentPendingSalesOrderDetailsException
            End If
        End Set
    End Property

    Public Property ProductCode() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_ProductCode
            End If
            Throw New NoCurrentPendingSalesOrderDetailsException
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_ProductCode") = True Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields.Item("ProductCode") = "ProductCode"
                AssignmentParams.Item("@param_ProductCode") = Value
            Else
                Throw New NoCurrentPendingSalesOrderDetailsException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three quantities are independent Doubles. Example: changing OrderQty from 10 to 12
    ''' leaves PendingOrderQty and ProcessedOrderQty at whatever they held, and only "OrderQty" is
    ''' written to DirtyFields, so a caller who wants them consistent must set each one.
    ''' </summary>
    Public Property OrderQty() As Double
        Get
            If MyBase.IsAffected = False Then
                Return m_OrderQty
            End If
            Throw New NoCurrentPendingSalesOrderDetailsException
        End Get
        Set(ByVal Value As Double)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_OrderQty") = True Then
                    Throw New ExpressionFoundException("OrderQty")
                End If
                m_OrderQty = Value
                DirtyFields.Item("OrderQty") = "OrderQty"
                AssignmentParams.Item("@param_OrderQty") = Value
            Else
                Throw New NoCurrentPendingSalesOrderDetailsException
            End If
        End Set
    End Property

    Public Property PendingOrderQty() As Double
        Get
            If MyBase.IsAffected = False Then
                Return m_PendingOrderQty
            End If
            Throw New NoCurrentPendingSalesOrderDetailsException
        End Get
        Set(ByVal Value As Double)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_PendingOrderQty") = True Then
                    Throw New ExpressionFoundException("PendingOrderQty")
                End If
                m_PendingOrderQty = Value
                DirtyFields.Item("PendingOrderQty") = "PendingOrderQty"
                AssignmentParams.Item("@param_PendingOrderQty") = Value
            Else
                Throw New NoCurrentPendingSalesOrderDetailsException
            End If
        End Set
    End Property

    Public Property ProcessedOrderQty() As Double
        Get
            If MyBase.IsAffected = False Then
                Return m_ProcessedOrderQty
            End If
            Throw New NoCurrentPendingSalesOrderDetailsException
        End Get
        Set(ByVal Value As Double)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_ProcessedOrderQty") = True Then
                    Throw New ExpressionFoundException("ProcessedOrderQty")
                End If
                m_ProcessedOrderQty = Value
                DirtyFields.Item("ProcessedOrderQty") = "ProcessedOrderQty"
                AssignmentParams.Item("@param_ProcessedOrderQty") = Value
            Else
                Throw New NoCurrentPendingSalesOrderDetailsException
            End If
        End Set
    End Property


#End Region

#Region " CONSTRUCTORS "
    ''' <summary>
    ''' Used for a new record; Table is assigned only after the base constructor has run with the
    ''' connection and optional transaction.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' New operations
        MyBase.New(Connection, Transaction)
        ' Change the current table from the base class to the self one
        Table = "PendingSalesOrderDetails"
    End Sub

    ''' <summary>
    ''' Condition, connection, transaction and the lock flag, which defaults to False, go unchanged
    ''' to the base constructor before Table is set.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing, _
    Optional ByVal IsLockRequired As Boolean = False)
        ' Retrieve a record based on a condition
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Change the current table from the base class to the self one
        Table = "PendingSalesOrderDetails"
    End Sub
#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' Columns are located by name and assigned only when not DBNull, with the Object from GetValue
    ''' converted implicitly to each member's type. The reader is closed only when something fails,
    ''' so after success the caller still owns it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A column missing from the reader makes GetOrdinal raise IndexOutOfRangeException
            ' here, which the first Catch turns into an ApplicationException.
            If Reader.IsDBNull(Reader.GetOrdinal("OrderNo")) = False Then _
                m_OrderNo = Reader.GetValue(Reader.GetOrdinal("OrderNo"))
            If Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) = False Then _
                m_OrderDate = Reader.GetValue(Reader.GetOrdinal("OrderDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) = False Then _
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            If Reader.IsDBNull(Reader.GetOrdinal("OrderQty")) = False Then _
                m_OrderQty = Reader.GetValue(Reader.GetOrdinal("OrderQty"))
            If Reader.IsDBNull(Reader.GetOrdinal("PendingOrderQty")) = False Then _
                m_PendingOrderQty = Reader.GetValue(Reader.GetOrdinal("PendingOrderQty"))
            If Reader.IsDBNull(Reader.GetOrdinal("ProcessedOrderQty")) = False Then _
                m_ProcessedOrderQty = Reader.GetValue(Reader.GetOrdinal("ProcessedOrderQty"))
        Catch err As IndexOutOfRangeException
            ' Closing first means a failed load never leaves the reader open; the new message
            ' names the current Table value.
            Reader.Close()
            Throw New ApplicationException("The Field " & err.Message & " does not exist in table " & Table)
        Catch err As Exception
            ' Any other error, such as a failed type conversion, closes the reader the same way
            ' and is thrown on.
            Reader.Close()
            Throw err
        End Try
    End Sub
#End Region

End Class
