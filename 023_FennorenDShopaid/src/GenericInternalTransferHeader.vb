' Maps one row of the InternalTransferHeader table to typed fields and records edits so they can
' be written back later. Every getter and setter first checks the inherited IsAffected flag and
' throws NoCurrentInternalTransferHeaderException when it is set. A successful setter changes
' three things together: the private field, the DirtyFields entry named after the property, and
' the AssignmentParams entry keyed "@param_" plus that name. SetFieldValuesToFieldMembers fills
' the same fields straight from an IDataReader, bypassing the setters, so loading a row leaves
' both tracking collections untouched. The two protected constructors forward to GenericWrapper
' and then set Table, which leaves derived classes to supply the concrete type.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
''' <summary>
''' The class is MustInherit, so instances exist only through derived classes that call one of the
''' protected constructors below. The Serializable attribute lets the private m_ fields holding the
''' row values travel with a serialized instance.
''' </summary>
<Serializable()>Public MustInherit Class GenericInternalTransferHeader
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' The backing field is read by the getter and written in two places only: the setter, which
    ''' also records the change, and SetFieldValuesToFieldMembers, which does not. Until one of them
    ''' runs, it holds the Integer default of 0.
    ''' </summary>
    Private m_CustomerCode As Integer
    Public Property CustomerCode() As Integer
        Get
            ' When IsAffected is True the cached value is not returned and the exception is thrown
            ' instead. Every property in the class repeats this same check in both its getter and
            ' its setter.
            If Not Me.IsAffected Then
                Return m_CustomerCode
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' This check runs only after the IsAffected check has passed. A key already
                ' present in ExpressionParams means an expression has been attached to this
                ' column, so a plain value is refused. ExpressionFoundException receives the bare
                ' property name, and no field or collection changes.
                If Me.ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw (New ExpressionFoundException("CustomerCode"))
                Else
                    ' For example, CustomerCode = 42 stores 42 in m_CustomerCode, writes
                    ' "CustomerCode" into DirtyFields, and puts 42 under "@param_CustomerCode" in
                    ' AssignmentParams. The key text must be exactly "@param_" plus the property
                    ' name, because the ExpressionParams check above uses the same string to
                    ' detect a clash.
                    m_CustomerCode = value
                    ' DirtyFields and AssignmentParams are both written through Item with the
                    ' column name as the key. Setting the same property twice therefore targets
                    ' the same entries, and the later value is the one stored.
                    Me.DirtyFields.Item("CustomerCode") = "CustomerCode"
                    Me.AssignmentParams.Item("@param_CustomerCode") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' This String field stays Nothing until it is set or loaded. The setter accepts Nothing or an
    ''' empty string exactly as given and does no trimming or length check before recording it.
    ''' </summary>
    Private m_CustomerName As String
    Public Property CustomerName() As String
        Get
            If Not Me.IsAffected Then
                Return m_CustomerName
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CustomerName") Then
                    Throw (New ExpressionFoundException("CustomerName"))
                Else
                    m_CustomerName = value
                    Me.DirtyFields.Item("CustomerName") = "CustomerName"
                    Me.AssignmentParams.Item("@param_CustomerName") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' BNumber is loaded from its own "BNumber" column as a String. It is independent of the
    ''' Integer BillNumber property, and setting one never touches the other.
    ''' </summary>
    Private m_BNumber As String
    Public Property BNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_BNumber
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw (New ExpressionFoundException("BNumber"))
                Else
                    m_BNumber = value
                    Me.DirtyFields.Item("BNumber") = "BNumber"
                    Me.AssignmentParams.Item("@param_BNumber") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' A fresh instance holds Date.MinValue here until the property is set or a non-null BillDate
    ''' column is loaded.
    ''' </summary>
    Private m_BillDate As Date
    Public Property BillDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_BillDate
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw (New ExpressionFoundException("BillDate"))
                Else
                    m_BillDate = value
                    Me.DirtyFields.Item("BillDate") = "BillDate"
                    Me.AssignmentParams.Item("@param_BillDate") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' BillTime is also a full Date. Nothing here separates its date part from its time part, so
    ''' whatever Date is assigned goes unchanged into AssignmentParams.
    ''' </summary>
    Private m_BillTime As Date
    Public Property BillTime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_BillTime
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw (New ExpressionFoundException("BillTime"))
                Else
                    m_BillTime = value
                    Me.DirtyFields.Item("BillTime") = "BillTime"
                    Me.AssignmentParams.Item("@param_BillTime") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter does no range check, so a negative or zero count is recorded like any other.
    ''' Changing this value does not update PendingItems or any other field, because each setter
    ''' affects only its own field and keys.
    ''' </summary>
    Private m_TotalItems As Integer
    Public Property TotalItems() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TotalItems
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw (New ExpressionFoundException("TotalItems"))
                Else
                    m_TotalItems = value
                    Me.DirtyFields.Item("TotalItems") = "TotalItems"
                    Me.AssignmentParams.Item("@param_TotalItems") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' The value is a Double, so fractional quantities such as 2.5 are stored as given, with no
    ''' rounding in this class.
    ''' </summary>
    Private m_TotalQty As Double
    Public Property TotalQty() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalQty
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalQty") Then
                    Throw (New ExpressionFoundException("TotalQty"))
                Else
                    m_TotalQty = value
                    Me.DirtyFields.Item("TotalQty") = "TotalQty"
                    Me.AssignmentParams.Item("@param_TotalQty") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' BillNumber is an Integer that is set and loaded independently of BNumber and SeriesTransID.
    ''' Nothing in this class generates or checks it.
    ''' </summary>
    Private m_BillNumber As Integer
    Public Property BillNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BillNumber
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw (New ExpressionFoundException("BillNumber"))
                Else
                    m_BillNumber = value
                    Me.DirtyFields.Item("BillNumber") = "BillNumber"
                    Me.AssignmentParams.Item("@param_BillNumber") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' FromLocation and ToLocation are never compared here, so the same value can be assigned to
    ''' both without an error.
    ''' </summary>
    Private m_FromLocation As Integer
    Public Property FromLocation() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_FromLocation
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FromLocation") Then
                    Throw (New ExpressionFoundException("FromLocation"))
                Else
                    m_FromLocation = value
                    Me.DirtyFields.Item("FromLocation") = "FromLocation"
                    Me.AssignmentParams.Item("@param_FromLocation") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' The same rules apply as for FromLocation: it is an Integer with no check against the other
    ''' location or any list of valid codes.
    ''' </summary>
    Private m_ToLocation As Integer
    Public Property ToLocation() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ToLocation
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ToLocation") Then
                    Throw (New ExpressionFoundException("ToLocation"))
                Else
                    m_ToLocation = value
                    Me.DirtyFields.Item("ToLocation") = "ToLocation"
                    Me.AssignmentParams.Item("@param_ToLocation") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' TotalAmount is not computed from TotalQty or any other field. It holds only what the caller
    ''' assigns or what the row supplies.
    ''' </summary>
    Private m_TotalAmount As Double
    Public Property TotalAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalAmount
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw (New ExpressionFoundException("TotalAmount"))
                Else
                    m_TotalAmount = value
                    Me.DirtyFields.Item("TotalAmount") = "TotalAmount"
                    Me.AssignmentParams.Item("@param_TotalAmount") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' This String is stored as given. The class does not fill it from any session or environment
    ''' value on its own.
    ''' </summary>
    Private m_UserName As String
    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return m_UserName
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw (New ExpressionFoundException("UserName"))
                Else
                    m_UserName = value
                    Me.DirtyFields.Item("UserName") = "UserName"
                    Me.AssignmentParams.Item("@param_UserName") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Remarks follows the same pattern as the other String fields: Nothing by default, with no
    ''' length or content check in the setter.
    ''' </summary>
    Private m_Remarks As String
    Public Property Remarks() As String
        Get
            If Not Me.IsAffected Then
                Return m_Remarks
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw (New ExpressionFoundException("Remarks"))
                Else
                    m_Remarks = value
                    Me.DirtyFields.Item("Remarks") = "Remarks"
                    Me.AssignmentParams.Item("@param_Remarks") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' SeriesName and SeriesTransID are separate columns. Setting one does not change or validate
    ''' the other.
    ''' </summary>
    Private m_SeriesName As String
    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SeriesName
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw (New ExpressionFoundException("SeriesName"))
                Else
                    m_SeriesName = value
                    Me.DirtyFields.Item("SeriesName") = "SeriesName"
                    Me.AssignmentParams.Item("@param_SeriesName") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' This Integer defaults to 0 and is recorded as given. The class does not derive it from
    ''' SeriesName.
    ''' </summary>
    Private m_SeriesTransID As Integer
    Public Property SeriesTransID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SeriesTransID
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw (New ExpressionFoundException("SeriesTransID"))
                Else
                    m_SeriesTransID = value
                    Me.DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                    Me.AssignmentParams.Item("@param_SeriesTransID") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' PendingItems is not derived from TotalItems. Keeping the pending and total figures
    ''' consistent with each other is left to the caller.
    ''' </summary>
    Private m_PendingItems As Integer
    Public Property PendingItems() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PendingItems
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PendingItems") Then
                    Throw (New ExpressionFoundException("PendingItems"))
                Else
                    m_PendingItems = value
                    Me.DirtyFields.Item("PendingItems") = "PendingItems"
                    Me.AssignmentParams.Item("@param_PendingItems") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' PendingQty is a Double like TotalQty and is likewise not recalculated from any other field
    ''' when either one changes.
    ''' </summary>
    Private m_PendingQty As Double
    Public Property PendingQty() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PendingQty
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PendingQty") Then
                    Throw (New ExpressionFoundException("PendingQty"))
                Else
                    m_PendingQty = value
                    Me.DirtyFields.Item("PendingQty") = "PendingQty"
                    Me.AssignmentParams.Item("@param_PendingQty") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsProcessed is typed Integer rather than Boolean, so any integer, for example 2, is accepted
    ''' and recorded without checking.
    ''' </summary>
    Private m_IsProcessed As Integer
    Public Property IsProcessed() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_IsProcessed
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsProcessed") Then
                    Throw (New ExpressionFoundException("IsProcessed"))
                Else
                    m_IsProcessed = value
                    Me.DirtyFields.Item("IsProcessed") = "IsProcessed"
                    Me.AssignmentParams.Item("@param_IsProcessed") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalesDcQty is a Double, so it can hold fractional values, while its companion SalesDcItem
    ''' below is an Integer.
    ''' </summary>
    Private m_SalesDcQty As Double
    Public Property SalesDcQty() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SalesDcQty
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalesDcQty") Then
                    Throw (New ExpressionFoundException("SalesDcQty"))
                Else
                    m_SalesDcQty = value
                    Me.DirtyFields.Item("SalesDcQty") = "SalesDcQty"
                    Me.AssignmentParams.Item("@param_SalesDcQty") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' This Integer is independent of SalesDcQty, and setting it does not adjust that quantity.
    ''' </summary>
    Private m_SalesDcItem As Integer
    Public Property SalesDcItem() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SalesDcItem
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalesDcItem") Then
                    Throw (New ExpressionFoundException("SalesDcItem"))
                Else
                    m_SalesDcItem = value
                    Me.DirtyFields.Item("SalesDcItem") = "SalesDcItem"
                    Me.AssignmentParams.Item("@param_SalesDcItem") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter accepts any Integer. No set of allowed modes is enforced in this class.
    ''' </summary>
    Private m_TransactionMode As Integer
    Public Property TransactionMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TransactionMode
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionMode") Then
                    Throw (New ExpressionFoundException("TransactionMode"))
                Else
                    m_TransactionMode = value
                    Me.DirtyFields.Item("TransactionMode") = "TransactionMode"
                    Me.AssignmentParams.Item("@param_TransactionMode") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceNumber is a String and is not tied to ReferenceDate. Either one can be set without
    ''' the other.
    ''' </summary>
    Private m_ReferenceNumber As String
    Public Property ReferenceNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw (New ExpressionFoundException("ReferenceNumber"))
                Else
                    m_ReferenceNumber = value
                    Me.DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
                    Me.AssignmentParams.Item("@param_ReferenceNumber") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like BillDate, this field holds Date.MinValue until it is assigned or a non-null
    ''' ReferenceDate column is loaded.
    ''' </summary>
    Private m_ReferenceDate As Date
    Public Property ReferenceDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ReferenceDate
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw (New ExpressionFoundException("ReferenceDate"))
                Else
                    m_ReferenceDate = value
                    Me.DirtyFields.Item("ReferenceDate") = "ReferenceDate"
                    Me.AssignmentParams.Item("@param_ReferenceDate") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalesmanCode is the last mapped column. It follows the same getter and setter pattern and is
    ''' read last in SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_SalesmanCode As Integer
    Public Property SalesmanCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SalesmanCode
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalesmanCode") Then
                    Throw (New ExpressionFoundException("SalesmanCode"))
                Else
                    m_SalesmanCode = value
                    Me.DirtyFields.Item("SalesmanCode") = "SalesmanCode"
                    Me.AssignmentParams.Item("@param_SalesmanCode") = value
                End If
            Else
                Throw (New Fennoren.DShopaid.NoCurrentInternalTransferHeaderException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' This constructor takes no Condition. It passes only the connection and optional transaction
    ''' to GenericWrapper, then names the table.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Visual Basic requires MyBase.New to be the first statement, so Table is assigned only
        ' after the base constructor has returned.
        Table = "InternalTransferHeader"
    End Sub
    ''' <summary>
    ''' The condition, connection, optional transaction and IsLockRequired flag, which defaults to
    ''' False, are forwarded unchanged and in the same order to the matching GenericWrapper
    ''' constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "InternalTransferHeader"
    End Sub
    ''' <summary>
    ''' The method copies each of the 24 mapped columns from the reader's current row into its
    ''' backing field. It writes the fields directly, so a loaded row adds nothing to DirtyFields or
    ''' AssignmentParams. Because it is Overridable, a derived class can replace it to read more
    ''' columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name through GetOrdinal, so the column order in the query
            ' does not matter. However, every one of the 24 names must be present, because
            ' GetOrdinal throws for a missing name.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                ' CType from Object applies Visual Basic runtime conversion. A numeric column of
                ' another type, such as Decimal, is converted to Integer, while a non-numeric
                ' string value throws InvalidCastException.
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            End If
            ' A DBNull column is skipped rather than assigned. If an instance is reused, the field
            ' keeps whatever it held before, so a null CustomerName leaves the previous row's name
            ' in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerName")) Then
                m_CustomerName = CType(Reader.GetValue(Reader.GetOrdinal("CustomerName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then
                ' Date columns are converted to a full Date. A null BillDate keeps the field at
                ' its earlier value, which is Date.MinValue on a fresh instance.
                m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then
                m_BillTime = CType(Reader.GetValue(Reader.GetOrdinal("BillTime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
                m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
                ' Double columns such as TotalQty keep any fractional part read from the row.
                m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
                m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromLocation")) Then
                m_FromLocation = CType(Reader.GetValue(Reader.GetOrdinal("FromLocation")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToLocation")) Then
                m_ToLocation = CType(Reader.GetValue(Reader.GetOrdinal("ToLocation")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingItems")) Then
                m_PendingItems = CType(Reader.GetValue(Reader.GetOrdinal("PendingItems")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingQty")) Then
                m_PendingQty = CType(Reader.GetValue(Reader.GetOrdinal("PendingQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsProcessed")) Then
                ' If this column is returned as a Boolean, Visual Basic's conversion turns True
                ' into -1 and False into 0 before it is stored in the Integer field.
                m_IsProcessed = CType(Reader.GetValue(Reader.GetOrdinal("IsProcessed")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesDcQty")) Then
                m_SalesDcQty = CType(Reader.GetValue(Reader.GetOrdinal("SalesDcQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesDcItem")) Then
                m_SalesDcItem = CType(Reader.GetValue(Reader.GetOrdinal("SalesDcItem")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionMode")) Then
                m_TransactionMode = CType(Reader.GetValue(Reader.GetOrdinal("TransactionMode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesmanCode")) Then
                m_SalesmanCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesmanCode")), Integer)
            End If
        Catch ex As Exception
            ' Any exception from GetOrdinal or CType reaches the caller. Fields assigned before
            ' the failing column keep their new values, so a failure partway through leaves the
            ' object partly loaded.
            Throw (ex)
        End Try
    End Sub
End Class
