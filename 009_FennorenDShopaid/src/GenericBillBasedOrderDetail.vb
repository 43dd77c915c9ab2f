' Holds one row of the BillBasedOrderDetail table, a customer and product pair with pending
' quantity and billing history, on top of GenericWrapper; being MustInherit, it is used only
' through a subclass. Every getter and setter first checks IsAffected and throws
' NoCurrentBillBasedOrderDetailException while it is True. Each setter stores the value, marks the
' column in DirtyFields and puts the value in AssignmentParams under its "@param_" key.
' SetFieldValuesToFieldMembers fills the same fields from a reader row without marking anything
' changed.
Imports System
Imports System.Data
Imports Fennoren

<Serializable()> Public MustInherit Class GenericBillBasedOrderDetail
    Inherits GenericWrapper

#Region "Properties"

    ''' <summary>
    ''' Backing fields keep their type defaults (0, Nothing, the zero Date) until a setter or a
    ''' non-NULL reader column writes them.
    ''' </summary>
    Private m_CustomerCode As Integer
    Private m_ProductCode As Integer
    Private m_PendingOrderQty As Double
    Private m_LastBilledDate As Date
    Private m_LastBilledUser As String
    Private m_BillCount As Integer

    ''' <summary>
    ''' The getter hands back the field only while IsAffected is False, so a read after the flag
    ''' turns True throws instead of returning the old value.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A key already in ExpressionParams blocks the plain assignment, and the exception
                ' carries the property name "CustomerCode", not the parameter key.
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    ' Both collections are written by key, so repeated sets do not pile up:
                    ' setting 42 then 43 leaves one DirtyFields entry and
                    ' AssignmentParams("@param_CustomerCode") = 43, matching m_CustomerCode.
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Set
    End Property

    Public Property PendingOrderQty() As Double
        Get
            If Not IsAffected Then
                Return m_PendingOrderQty
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingOrderQty") Then
                    Throw New ExpressionFoundException("PendingOrderQty")
                Else
                    m_PendingOrderQty = Value
                    DirtyFields("PendingOrderQty") = "PendingOrderQty"
                    AssignmentParams("@param_PendingOrderQty") = Value
                End If
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Set
    End Property

    Public Property LastBilledDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastBilledDate
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBilledDate") Then
                    Throw New ExpressionFoundException("LastBilledDate")
                Else
                    m_LastBilledDate = Value
                    DirtyFields("LastBilledDate") = "LastBilledDate"
                    AssignmentParams("@param_LastBilledDate") = Value
                End If
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Set
    End Property

    Public Property LastBilledUser() As String
        Get
            If Not IsAffected Then
                Return m_LastBilledUser
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBilledUser") Then
                    Throw New ExpressionFoundException("LastBilledUser")
                Else
                    m_LastBilledUser = Value
                    DirtyFields("LastBilledUser") = "LastBilledUser"
                    AssignmentParams("@param_LastBilledUser") = Value
                End If
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Set
    End Property

    Public Property BillCount() As Integer
        Get
            If Not IsAffected Then
                Return m_BillCount
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillCount") Then
                    Throw New ExpressionFoundException("BillCount")
                Else
                    m_BillCount = Value
                    DirtyFields("BillCount") = "BillCount"
                    AssignmentParams("@param_BillCount") = Value
                End If
            Else
                Throw New NoCurrentBillBasedOrderDetailException
            End If

        End Set
    End Property

#End Region
    REM Constructors to be used for new entries and for DAO entries

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after the base constructor has returned, and both constructors set the
        ' same name.
        Table = "BillBasedOrderDetail"
    End Sub


    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "BillBasedOrderDetail"
    End Sub

    ''' <summary>
    ''' Writes the fields directly, skipping the IsAffected check and leaving DirtyFields and
    ''' AssignmentParams untouched. Columns are found by name, so GetOrdinal throws if the row lacks
    ''' any of the six.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            ' The DBNull test comes first because CInt, CDbl and CDate throw on DBNull; a NULL
            ' column leaves the previous field value in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingOrderQty")) Then
                m_PendingOrderQty = CDbl(Reader.GetValue(Reader.GetOrdinal("PendingOrderQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBilledDate")) Then
                m_LastBilledDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastBilledDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBilledUser")) Then
                m_LastBilledUser = CStr(Reader.GetValue(Reader.GetOrdinal("LastBilledUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillCount")) Then
                ' If the column holds a fraction, CInt rounds half to even: 2.5 becomes 2 and 3.5
                ' becomes 4.
                m_BillCount = CInt(Reader.GetValue(Reader.GetOrdinal("BillCount")))
            End If

        Catch ex As Exception
            ' Any failure reaches the caller, and fields read before the failing column keep their
            ' new values.
            Throw ex
        End Try

    End Sub

End Class
