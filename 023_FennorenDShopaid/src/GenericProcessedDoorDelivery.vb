<Serializable()> Public MustInherit Class GenericProcessedDoorDelivery
    Inherits GenericWrapper
#Region "Implementation of Properties" 
    ''' <summary>
    ''' All 25 properties below follow this same shape, so a change to the guard or the bookkeeping
    ''' has to be repeated in every one of them. The name in each ContainsKey key, DirtyFields key,
    ''' AssignmentParams key and exception argument must match the column name that
    ''' SetFieldValuesToFieldMembers reads.
    ''' </summary>
    Public Property Billdate() As DateTime
        Get
            ' When IsAffected is set, the getter throws instead of returning the stored value, so
            ' reading a stale value is not possible. The setter below uses the same test.
            If Not IsAffected Then
                Return m_Billdate
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                ' A column whose "@param_" key is already in ExpressionParams cannot also take a
                ' plain value. The setter throws ExpressionFoundException naming the column before
                ' anything is stored, so the field, DirtyFields and AssignmentParams all stay as
                ' they were.
                If ExpressionParams.ContainsKey("@param_Billdate") Then
                    Throw New Fennoren.ExpressionFoundException("Billdate")
                End If
                ' The backing field changes only after the expression check passes. The getter
                ' returns the new value at once, even before anything is written to the database.
                m_Billdate = Value
                ' The entry is keyed and valued by the column name, so setting Billdate twice
                ' writes the same key both times rather than a second name.
                DirtyFields("Billdate") = "Billdate"
                ' The parameter key is "@param_" followed by the column name. For example, setting
                ' Billdate to 2 March at noon leaves m_Billdate and
                ' AssignmentParams("@param_Billdate") holding that same DateTime.
                AssignmentParams("@param_Billdate") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return m_BNumber
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New Fennoren.ExpressionFoundException("BNumber")
                End If
                m_BNumber = Value
                DirtyFields("BNumber") = "BNumber"
                AssignmentParams("@param_BNumber") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is an Integer column. A new instance holds 0 until the property is set or a non-null
    ''' CustomerCode column is loaded.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New Fennoren.ExpressionFoundException("CustomerCode")
                End If
                m_CustomerCode = Value
                DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams("@param_CustomerCode") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This holds the customer name as a separate string. No setter here looks it up from
    ''' CustomerCode or checks it against that code.
    ''' </summary>
    Public Property CustomerName() As String
        Get
            If Not IsAffected Then
                Return m_CustomerName
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerName") Then
                    Throw New Fennoren.ExpressionFoundException("CustomerName")
                End If
                m_CustomerName = Value
                DirtyFields("CustomerName") = "CustomerName"
                AssignmentParams("@param_CustomerName") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is an Integer code, and it is kept apart from DeliverySalesManCode further down. Each
    ''' of the two has its own parameter key, so setting one never touches the other.
    ''' </summary>
    Public Property BilledSalesManCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BilledSalesManCode
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BilledSalesManCode") Then
                    Throw New Fennoren.ExpressionFoundException("BilledSalesManCode")
                End If
                m_BilledSalesManCode = Value
                DirtyFields("BilledSalesManCode") = "BilledSalesManCode"
                AssignmentParams("@param_BilledSalesManCode") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a Double, so amounts are binary floating point. For example, 0.1 + 0.2 stored here
    ''' reads back as 0.30000000000000004 and not exactly 0.3.
    ''' </summary>
    Public Property BillAmount() As Double
        Get
            If Not IsAffected Then
                Return m_BillAmount
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillAmount") Then
                    Throw New Fennoren.ExpressionFoundException("BillAmount")
                End If
                m_BillAmount = Value
                DirtyFields("BillAmount") = "BillAmount"
                AssignmentParams("@param_BillAmount") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a Boolean that is False on a new instance. A NULL PaidAtStore column also leaves it
    ''' False, because the loader skips NULL columns.
    ''' </summary>
    Public Property PaidAtStore() As Boolean
        Get
            If Not IsAffected Then
                Return m_PaidAtStore
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaidAtStore") Then
                    Throw New Fennoren.ExpressionFoundException("PaidAtStore")
                End If
                m_PaidAtStore = Value
                DirtyFields("PaidAtStore") = "PaidAtStore"
                AssignmentParams("@param_PaidAtStore") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is stored on its own. No setter works out ChangeAmount from ReceivedAmount and
    ''' BillAmount; each amount holds exactly what was last assigned or loaded.
    ''' </summary>
    Public Property ReceivedAmount() As Double
        Get
            If Not IsAffected Then
                Return m_ReceivedAmount
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReceivedAmount") Then
                    Throw New Fennoren.ExpressionFoundException("ReceivedAmount")
                End If
                m_ReceivedAmount = Value
                DirtyFields("ReceivedAmount") = "ReceivedAmount"
                AssignmentParams("@param_ReceivedAmount") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This only holds whatever change value it is given. Setting ReceivedAmount or BillAmount does
    ''' not update it.
    ''' </summary>
    Public Property ChangeAmount() As Double
        Get
            If Not IsAffected Then
                Return m_ChangeAmount
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChangeAmount") Then
                    Throw New Fennoren.ExpressionFoundException("ChangeAmount")
                End If
                m_ChangeAmount = Value
                DirtyFields("ChangeAmount") = "ChangeAmount"
                AssignmentParams("@param_ChangeAmount") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This holds the user name as given, including Nothing, and the setter does not check that the
    ''' user exists.
    ''' </summary>
    Public Property ConfirmedUser() As String
        Get
            If Not IsAffected Then
                Return m_ConfirmedUser
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConfirmedUser") Then
                    Throw New Fennoren.ExpressionFoundException("ConfirmedUser")
                End If
                m_ConfirmedUser = Value
                DirtyFields("ConfirmedUser") = "ConfirmedUser"
                AssignmentParams("@param_ConfirmedUser") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The date and the time of confirmation are two separate DateTime properties. Nothing in this
    ''' class merges ConfirmedDate with ConfirmedTime.
    ''' </summary>
    Public Property ConfirmedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ConfirmedDate
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConfirmedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ConfirmedDate")
                End If
                m_ConfirmedDate = Value
                DirtyFields("ConfirmedDate") = "ConfirmedDate"
                AssignmentParams("@param_ConfirmedDate") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a full DateTime even though only its time part is implied by the name. The value is
    ''' passed to AssignmentParams unchanged.
    ''' </summary>
    Public Property ConfirmedTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_ConfirmedTime
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConfirmedTime") Then
                    Throw New Fennoren.ExpressionFoundException("ConfirmedTime")
                End If
                m_ConfirmedTime = Value
                DirtyFields("ConfirmedTime") = "ConfirmedTime"
                AssignmentParams("@param_ConfirmedTime") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is free text with no length check here, and it is written to AssignmentParams as given.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New Fennoren.ExpressionFoundException("Remarks")
                End If
                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a string and is independent of ReturnAmount. Setting one does not require or change
    ''' the other.
    ''' </summary>
    Public Property ReturnNo() As String
        Get
            If Not IsAffected Then
                Return m_ReturnNo
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnNo") Then
                    Throw New Fennoren.ExpressionFoundException("ReturnNo")
                End If
                m_ReturnNo = Value
                DirtyFields("ReturnNo") = "ReturnNo"
                AssignmentParams("@param_ReturnNo") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a Double amount, and it is 0 on a new instance until it is set or loaded from a
    ''' non-null column.
    ''' </summary>
    Public Property ReturnAmount() As Double
        Get
            If Not IsAffected Then
                Return m_ReturnAmount
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnAmount") Then
                    Throw New Fennoren.ExpressionFoundException("ReturnAmount")
                End If
                m_ReturnAmount = Value
                DirtyFields("ReturnAmount") = "ReturnAmount"
                AssignmentParams("@param_ReturnAmount") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is an Integer code, and it keeps its last value when the VehicleCode column is NULL on
    ''' load.
    ''' </summary>
    Public Property VehicleCode() As Integer
        Get
            If Not IsAffected Then
                Return m_VehicleCode
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VehicleCode") Then
                    Throw New Fennoren.ExpressionFoundException("VehicleCode")
                End If
                m_VehicleCode = Value
                DirtyFields("VehicleCode") = "VehicleCode"
                AssignmentParams("@param_VehicleCode") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This accepts any Double, including a negative one, because the setter does no range check.
    ''' </summary>
    Public Property StartingKM() As Double
        Get
            If Not IsAffected Then
                Return m_StartingKM
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StartingKM") Then
                    Throw New Fennoren.ExpressionFoundException("StartingKM")
                End If
                m_StartingKM = Value
                DirtyFields("StartingKM") = "StartingKM"
                AssignmentParams("@param_StartingKM") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is stored independently of StartingKM. No relation such as EndingKM being at least
    ''' StartingKM is enforced here, so a distance derived from the two could come out negative.
    ''' </summary>
    Public Property EndingKM() As Double
        Get
            If Not IsAffected Then
                Return m_EndingKM
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EndingKM") Then
                    Throw New Fennoren.ExpressionFoundException("EndingKM")
                End If
                m_EndingKM = Value
                DirtyFields("EndingKM") = "EndingKM"
                AssignmentParams("@param_EndingKM") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    Public Property DeliverySalesManCode() As Integer
        Get
            If Not IsAffected Then
                Return m_DeliverySalesManCode
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliverySalesManCode") Then
                    Throw New Fennoren.ExpressionFoundException("DeliverySalesManCode")
                End If
                m_DeliverySalesManCode = Value
                DirtyFields("DeliverySalesManCode") = "DeliverySalesManCode"
                AssignmentParams("@param_DeliverySalesManCode") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The date and the time of taking the delivery are split across two DateTime properties, just
    ''' like the Confirmed pair.
    ''' </summary>
    Public Property DeliveryTakenDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_DeliveryTakenDate
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryTakenDate") Then
                    Throw New Fennoren.ExpressionFoundException("DeliveryTakenDate")
                End If
                m_DeliveryTakenDate = Value
                DirtyFields("DeliveryTakenDate") = "DeliveryTakenDate"
                AssignmentParams("@param_DeliveryTakenDate") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This holds a DateTime for the time of taking the delivery. It is not combined with
    ''' DeliveryTakenDate anywhere in this class.
    ''' </summary>
    Public Property DeliveryTakenTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_DeliveryTakenTime
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryTakenTime") Then
                    Throw New Fennoren.ExpressionFoundException("DeliveryTakenTime")
                End If
                m_DeliveryTakenTime = Value
                DirtyFields("DeliveryTakenTime") = "DeliveryTakenTime"
                AssignmentParams("@param_DeliveryTakenTime") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This string is recorded exactly as given, with no check against BilledUser or ConfirmedUser.
    ''' </summary>
    Public Property DeliveryUser() As String
        Get
            If Not IsAffected Then
                Return m_DeliveryUser
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryUser") Then
                    Throw New Fennoren.ExpressionFoundException("DeliveryUser")
                End If
                m_DeliveryUser = Value
                DirtyFields("DeliveryUser") = "DeliveryUser"
                AssignmentParams("@param_DeliveryUser") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    Public Property BilledUser() As String
        Get
            If Not IsAffected Then
                Return m_BilledUser
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BilledUser") Then
                    Throw New Fennoren.ExpressionFoundException("BilledUser")
                End If
                m_BilledUser = Value
                DirtyFields("BilledUser") = "BilledUser"
                AssignmentParams("@param_BilledUser") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is kept apart from BillAmount and ReceivedAmount, and no property here works out one
    ''' amount from the others.
    ''' </summary>
    Public Property PaidAmount() As Double
        Get
            If Not IsAffected Then
                Return m_PaidAmount
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaidAmount") Then
                    Throw New Fennoren.ExpressionFoundException("PaidAmount")
                End If
                m_PaidAmount = Value
                DirtyFields("PaidAmount") = "PaidAmount"
                AssignmentParams("@param_PaidAmount") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the time partner of Billdate. The two are set and loaded separately, and the last
    ''' property in the class follows the same pattern as the first.
    ''' </summary>
    Public Property BillTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_BillTime
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw New Fennoren.ExpressionFoundException("BillTime")
                End If
                m_BillTime = Value
                DirtyFields("BillTime") = "BillTime"
                AssignmentParams("@param_BillTime") = Value
            Else
                Throw New NoCurrentProcessedDoorDeliveryException
            End If
        End Set
    End Property
#End Region
    ''' <summary>
    ''' These are the backing fields. They start at the type defaults: Nothing for strings, 0 for
    ''' numbers, False for Boolean and DateTime.MinValue for dates. Only the property setters and
    ''' SetFieldValuesToFieldMembers write to them.
    ''' </summary>
    Private m_Billdate As DateTime
    Private m_BNumber As String
    Private m_CustomerCode As Integer
    Private m_CustomerName As String
    Private m_BilledSalesManCode As Integer
    Private m_BillAmount As Double
    Private m_PaidAtStore As Boolean
    Private m_ReceivedAmount As Double
    Private m_ChangeAmount As Double
    Private m_ConfirmedUser As String
    Private m_ConfirmedDate As DateTime
    Private m_ConfirmedTime As DateTime
    Private m_Remarks As String
    Private m_ReturnNo As String
    Private m_ReturnAmount As Double
    Private m_VehicleCode As Integer
    Private m_StartingKM As Double
    Private m_EndingKM As Double
    Private m_DeliverySalesManCode As Integer
    Private m_DeliveryTakenDate As DateTime
    Private m_DeliveryTakenTime As DateTime
    Private m_DeliveryUser As String
    Private m_BilledUser As String
    Private m_PaidAmount As Double
    Private m_BillTime As DateTime
    ''' <summary>
    ''' This constructor takes a connection and an optional transaction, passes both to the base
    ''' constructor, and then names the table.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns, so it names
        ' ProcessedDoorDelivery from then on. The loader's error message uses it as well.
        Table = "ProcessedDoorDelivery"
    End Sub
    ''' <summary>
    ''' This overload also passes a row condition and a lock flag to the base constructor. As in the
    ''' other overload, the table name is set afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProcessedDoorDelivery"
    End Sub
    ''' <summary>
    ''' This method copies one row from an already positioned reader into the backing fields by
    ''' column name, with no column order assumed. It writes the fields directly, so it does not
    ''' touch DirtyFields or AssignmentParams and does not check IsAffected. Because it is declared
    ''' Shadows, a call made through a GenericWrapper reference runs the base member rather than
    ''' this one.
    ''' </summary>
    Protected Overridable Shadows Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A NULL column is skipped, so its field keeps its earlier value. On a reused
            ' instance, a NULL after a non-null load leaves the old value in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billdate")) Then
                ' CType converts the boxed column value to the field type. A column whose database
                ' type cannot convert throws, and that exception reaches the general handler
                ' below.
                m_Billdate = CType(Reader.GetValue(Reader.GetOrdinal("Billdate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerName")) Then
                m_CustomerName = CType(Reader.GetValue(Reader.GetOrdinal("CustomerName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BilledSalesManCode")) Then
                m_BilledSalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("BilledSalesManCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillAmount")) Then
                m_BillAmount = CType(Reader.GetValue(Reader.GetOrdinal("BillAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaidAtStore")) Then
                m_PaidAtStore = CType(Reader.GetValue(Reader.GetOrdinal("PaidAtStore")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceivedAmount")) Then
                m_ReceivedAmount = CType(Reader.GetValue(Reader.GetOrdinal("ReceivedAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChangeAmount")) Then
                m_ChangeAmount = CType(Reader.GetValue(Reader.GetOrdinal("ChangeAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedUser")) Then
                m_ConfirmedUser = CType(Reader.GetValue(Reader.GetOrdinal("ConfirmedUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedDate")) Then
                m_ConfirmedDate = CType(Reader.GetValue(Reader.GetOrdinal("ConfirmedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedTime")) Then
                m_ConfirmedTime = CType(Reader.GetValue(Reader.GetOrdinal("ConfirmedTime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnNo")) Then
                m_ReturnNo = CType(Reader.GetValue(Reader.GetOrdinal("ReturnNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAmount")) Then
                m_ReturnAmount = CType(Reader.GetValue(Reader.GetOrdinal("ReturnAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VehicleCode")) Then
                m_VehicleCode = CType(Reader.GetValue(Reader.GetOrdinal("VehicleCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StartingKM")) Then
                m_StartingKM = CType(Reader.GetValue(Reader.GetOrdinal("StartingKM")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EndingKM")) Then
                m_EndingKM = CType(Reader.GetValue(Reader.GetOrdinal("EndingKM")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesManCode")) Then
                m_DeliverySalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("DeliverySalesManCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryTakenDate")) Then
                m_DeliveryTakenDate = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryTakenDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryTakenTime")) Then
                m_DeliveryTakenTime = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryTakenTime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryUser")) Then
                m_DeliveryUser = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BilledUser")) Then
                m_BilledUser = CType(Reader.GetValue(Reader.GetOrdinal("BilledUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaidAmount")) Then
                m_PaidAmount = CType(Reader.GetValue(Reader.GetOrdinal("PaidAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then
                m_BillTime = CType(Reader.GetValue(Reader.GetOrdinal("BillTime")), DateTime)
            End If
        Catch ex As System.IndexOutOfRangeException
            ' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
            ' closed before the error is rethrown, so the caller must not go on reading from it.
            Reader.Close()
            ' The message joins the exception text with the table name. For a missing BillTime
            ' column it reads "The Field " followed by the reader's message, then " does not exist
            ' in table ProcessedDoorDelivery".
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a cast error, also closes the reader before the exception
            ' goes back up to the caller.
            Reader.Close()
            ' The same exception object is thrown again. Its type stays the same, unlike the
            ' wrapped missing-column case above.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' This removes every row of the table without a condition. Because it is declared Shadows, it
    ''' hides any base DeleteAll with the same name when called through this class.
    ''' </summary>
    Public Shared Shadows Function DeleteAll(ByVal Cmd As System.Data.IDbCommand, ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
        ' The caller's command object is reused, not copied, so its Connection, CommandText and
        ' Transaction are overwritten and stay changed after the call.
        Dim delQuery As String, delCmd As System.Data.IDbCommand = Cmd
        Try
            delQuery = "DELETE FROM ProcessedDoorDelivery"
            ' The command is bound to the given connection, which has to be open already, since
            ' this method never opens it.
            delCmd.Connection = Con
            delCmd.CommandText = delQuery
            ' When Trans is Nothing, the command runs outside any transaction.
            delCmd.Transaction = Trans
            ' ExecuteNonQuery returns the number of rows deleted, and that count is the function's
            ' result.
            Return delCmd.ExecuteNonQuery
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This deletes only the rows that match the given condition, using the same command reuse and
    ''' return value as the overload above.
    ''' </summary>
    Public Shared Shadows Function DeleteAll(ByVal Condition As String, ByVal Cmd As System.Data.IDbCommand, ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
        Dim delQuery As String, delCmd As System.Data.IDbCommand = Cmd
        Try
            ' The condition is appended verbatim after WHERE. For example, "CustomerCode = 5"
            ' produces "DELETE FROM ProcessedDoorDelivery WHERE CustomerCode = 5", so it must be
            ' valid SQL for the connected database.
            delQuery = "DELETE FROM ProcessedDoorDelivery WHERE " & Condition
            delCmd.Connection = Con
            delCmd.CommandText = delQuery
            delCmd.Transaction = Trans
            Return delCmd.ExecuteNonQuery
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
