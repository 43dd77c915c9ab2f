Option Explicit On 

Imports Fennoren
Imports System.Data

''' <summary>
''' Abstract base for one row of the PendingDoorDelivery table. Subclasses create it through the
''' protected constructors, and GenericWrapper supplies the connection handling and the IsAffected,
''' ExpressionParams, DirtyFields, AssignmentParams and Table members used here. Each property keeps
''' a private copy of one column, and every setter records what it changed so the change can be
''' written back later. The class is marked Serializable, so every member field below is part of the
''' serialized state.
''' </summary>
<Serializable()> Public MustInherit Class GenericPendingDoorDelivery
    Inherits GenericWrapper

#Region " Class Member Declarations "

    ''' <summary>
    ''' There is one private member per column, named after the column read in
    ''' SetFieldValuesToFieldMembers. Until a row is loaded or a setter runs, they hold language
    ''' defaults: Date.MinValue for dates, 0 for numbers, False for PaidAtStore and Nothing for
    ''' strings.
    ''' </summary>
    Private m_Billdate As Date
    Private m_BNumber As String
    Private m_CustomerCode As Integer
    Private m_CustomerName As String
    Private m_BilledUser As String
    Private m_BilledSalesManCode As Integer
    Private m_BillAmount As Double
    Private m_PaidAtStore As Boolean
    Private m_PaidAmount As Double
    ''' <summary>
    ''' BillTime is kept apart from Billdate and is read from its own column, so the code never
    ''' combines the two into one value.
    ''' </summary>
    Private m_BillTime As Date
    Private m_VehicleCode As Integer
    Private m_StartingKM As Double
    Private m_DeliverySalesManCode As Integer
    Private m_DeliveryTakenDate As Date
    Private m_DeliveryTakenTime As Date
    Private m_DeliveryUser As String
    Private m_ChangeAmount As Double
    Private m_Remarks As String

#End Region

#Region " Class Property Declarations "

    ''' <summary>
    ''' Every property follows the same pattern, spelled out here once. Reads and writes both throw
    ''' NoCurrentPendingDoorDeliveryException while IsAffected is True. A write is also refused when
    ''' the same column already has an expression parameter.
    ''' </summary>
    Public Property Billdate() As Date
        Get
            ' The getter returns the cached member only while IsAffected is False. Otherwise it
            ' throws instead of returning a possibly stale value.
            If Not IsAffected Then
                Return (m_Billdate)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Date)
            ' The setter runs the same IsAffected check as the getter, so a value cannot be
            ' changed once the object is affected.
            If Not IsAffected Then
                ' Parameter keys are "@param_" plus the column name. If this key is already in
                ' ExpressionParams, the column is governed by an expression, and
                ' ExpressionFoundException names the column instead of letting a plain value
                ' compete with it.
                If ExpressionParams.ContainsKey("@param_Billdate") Then
                    Throw New ExpressionFoundException("Billdate")
                Else
                    ' The member is updated first, so the getter returns the new value straight
                    ' away, before anything is saved.
                    m_Billdate = Value
                    ' DirtyFields is keyed by the column name, with that name as its value. It
                    ' marks the column as changed, whether or not the new value differs from the
                    ' old one.
                    DirtyFields("Billdate") = "Billdate"
                    ' The raw value is queued under the same "@param_Billdate" key that the
                    ' expression check looks up, so both dictionaries share one naming scheme.
                    AssignmentParams("@param_Billdate") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BNumber is stored and queued exactly as given. Nothing, empty text and untrimmed text are
    ''' all accepted, with no length or format check.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return (m_BNumber)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    ' Setting Nothing here replaces a loaded value with Nothing in both the member
                    ' and AssignmentParams.
                    m_BNumber = Value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CustomerCode returns 0 until a non-null column is loaded or the setter is called. A caller
    ''' cannot tell an unloaded code from a stored 0.
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return (m_CustomerCode)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CustomerName is kept separately from CustomerCode. Changing one does not update or check the
    ''' other.
    ''' </summary>
    Public Property CustomerName() As String
        Get
            If Not IsAffected Then
                Return (m_CustomerName)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerName") Then
                    Throw New ExpressionFoundException("CustomerName")
                Else
                    m_CustomerName = Value
                    DirtyFields("CustomerName") = "CustomerName"
                    AssignmentParams("@param_CustomerName") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BilledUser follows the string pattern: any text, including Nothing, is cached and queued
    ''' unchanged.
    ''' </summary>
    Public Property BilledUser() As String
        Get
            If Not IsAffected Then
                Return (m_BilledUser)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BilledUser") Then
                    Throw New ExpressionFoundException("BilledUser")
                Else
                    m_BilledUser = Value
                    DirtyFields("BilledUser") = "BilledUser"
                    AssignmentParams("@param_BilledUser") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BilledSalesManCode and DeliverySalesManCode are independent Integer columns. Setting one
    ''' leaves the other's dirty state untouched.
    ''' </summary>
    Public Property BilledSalesManCode() As Integer
        Get
            If Not IsAffected Then
                Return (m_BilledSalesManCode)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BilledSalesManCode") Then
                    Throw New ExpressionFoundException("BilledSalesManCode")
                Else
                    m_BilledSalesManCode = Value
                    DirtyFields("BilledSalesManCode") = "BilledSalesManCode"
                    AssignmentParams("@param_BilledSalesManCode") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillAmount is a Double, so amounts are held in binary floating point, and a value such as
    ''' 0.1 is stored only approximately.
    ''' </summary>
    Public Property BillAmount() As Double
        Get
            If Not IsAffected Then
                Return (m_BillAmount)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillAmount") Then
                    Throw New ExpressionFoundException("BillAmount")
                Else
                    m_BillAmount = Value
                    DirtyFields("BillAmount") = "BillAmount"
                    AssignmentParams("@param_BillAmount") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PaidAtStore is the one Boolean column. A freshly created object reports False until a row is
    ''' loaded or the setter runs.
    ''' </summary>
    Public Property PaidAtStore() As Boolean
        Get
            If Not IsAffected Then
                Return (m_PaidAtStore)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaidAtStore") Then
                    Throw New ExpressionFoundException("PaidAtStore")
                Else
                    m_PaidAtStore = Value
                    DirtyFields("PaidAtStore") = "PaidAtStore"
                    AssignmentParams("@param_PaidAtStore") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PaidAmount is set independently of BillAmount and ChangeAmount. No setter here checks that
    ''' the three amounts agree.
    ''' </summary>
    Public Property PaidAmount() As Double
        Get
            If Not IsAffected Then
                Return (m_PaidAmount)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaidAmount") Then
                    Throw New ExpressionFoundException("PaidAmount")
                Else
                    m_PaidAmount = Value
                    DirtyFields("PaidAmount") = "PaidAmount"
                    AssignmentParams("@param_PaidAmount") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillTime is a full Date value. Whatever date part it carries is stored as given, alongside
    ''' the separate Billdate property.
    ''' </summary>
    Public Property BillTime() As Date
        Get
            If Not IsAffected Then
                Return (m_BillTime)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw New ExpressionFoundException("BillTime")
                Else
                    m_BillTime = Value
                    DirtyFields("BillTime") = "BillTime"
                    AssignmentParams("@param_BillTime") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' VehicleCode follows the Integer pattern, returning 0 until it is loaded or set.
    ''' </summary>
    Public Property VehicleCode() As Integer
        Get
            If Not IsAffected Then
                Return (m_VehicleCode)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VehicleCode") Then
                    Throw New ExpressionFoundException("VehicleCode")
                Else
                    m_VehicleCode = Value
                    DirtyFields("VehicleCode") = "VehicleCode"
                    AssignmentParams("@param_VehicleCode") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StartingKM is a Double, so fractional readings such as 1234.5 keep their decimal part.
    ''' </summary>
    Public Property StartingKM() As Double
        Get
            If Not IsAffected Then
                Return (m_StartingKM)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StartingKM") Then
                    Throw New ExpressionFoundException("StartingKM")
                Else
                    m_StartingKM = Value
                    DirtyFields("StartingKM") = "StartingKM"
                    AssignmentParams("@param_StartingKM") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    Public Property DeliverySalesManCode() As Integer
        Get
            If Not IsAffected Then
                Return (m_DeliverySalesManCode)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliverySalesManCode") Then
                    Throw New ExpressionFoundException("DeliverySalesManCode")
                Else
                    m_DeliverySalesManCode = Value
                    DirtyFields("DeliverySalesManCode") = "DeliverySalesManCode"
                    AssignmentParams("@param_DeliverySalesManCode") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DeliveryTakenDate and DeliveryTakenTime form a separate date and time pair, like Billdate
    ''' and BillTime, and each is set on its own.
    ''' </summary>
    Public Property DeliveryTakenDate() As Date
        Get
            If Not IsAffected Then
                Return (m_DeliveryTakenDate)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryTakenDate") Then
                    Throw New ExpressionFoundException("DeliveryTakenDate")
                Else
                    m_DeliveryTakenDate = Value
                    DirtyFields("DeliveryTakenDate") = "DeliveryTakenDate"
                    AssignmentParams("@param_DeliveryTakenDate") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An unloaded DeliveryTakenTime reads as Date.MinValue rather than Nothing, because Date is a
    ''' value type.
    ''' </summary>
    Public Property DeliveryTakenTime() As Date
        Get
            If Not IsAffected Then
                Return (m_DeliveryTakenTime)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryTakenTime") Then
                    Throw New ExpressionFoundException("DeliveryTakenTime")
                Else
                    m_DeliveryTakenTime = Value
                    DirtyFields("DeliveryTakenTime") = "DeliveryTakenTime"
                    AssignmentParams("@param_DeliveryTakenTime") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DeliveryUser is separate from BilledUser, so a different value can be recorded for each of
    ''' the two columns.
    ''' </summary>
    Public Property DeliveryUser() As String
        Get
            If Not IsAffected Then
                Return (m_DeliveryUser)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryUser") Then
                    Throw New ExpressionFoundException("DeliveryUser")
                Else
                    m_DeliveryUser = Value
                    DirtyFields("DeliveryUser") = "DeliveryUser"
                    AssignmentParams("@param_DeliveryUser") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ChangeAmount is not derived from PaidAmount or BillAmount. It holds only what was loaded or
    ''' assigned.
    ''' </summary>
    Public Property ChangeAmount() As Double
        Get
            If Not IsAffected Then
                Return (m_ChangeAmount)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChangeAmount") Then
                    Throw New ExpressionFoundException("ChangeAmount")
                Else
                    m_ChangeAmount = Value
                    DirtyFields("ChangeAmount") = "ChangeAmount"
                    AssignmentParams("@param_ChangeAmount") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return (m_Remarks)
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentPendingDoorDeliveryException
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' This constructor is for a new, unloaded row. MyBase.New must be the first statement in a VB
    ''' constructor, so Table is assigned only after the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is the name used in the missing-column error message below, and it must match the
        ' real table name.
        Table = "PendingDoorDelivery" 'sets the protected property Table of the Base Class
    End Sub

    ''' <summary>
    ''' This constructor passes Condition, the optional transaction and the lock flag straight to
    ''' the base constructor. Table is assigned afterwards, so any work the base constructor does
    ''' happens before this line runs.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        'instantiates current objects with data from DB based on Condition
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "PendingDoorDelivery" 'sets the protected property Table of the Base Class
    End Sub


    ''' <summary>
    ''' This method copies one row from an open reader into the member fields. It writes the fields
    ''' directly, not through the properties, so loading skips the IsAffected and expression checks
    ''' and adds nothing to DirtyFields or AssignmentParams. It is Overridable, so a subclass can
    ''' read extra columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name with GetOrdinal, so column order in the result set does
            ' not matter. A NULL column is skipped, and the member keeps whatever it held before.
            ' For example, a NULL BillAmount on a fresh object leaves it at 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billdate")) Then
                m_Billdate = CDate(Reader.GetValue(Reader.GetOrdinal("Billdate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                m_BNumber = CStr(Reader.GetValue(Reader.GetOrdinal("BNumber")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                ' CInt rounds a fractional value to the nearest even integer. For example, 12.5
                ' becomes 12 and 13.5 becomes 14. A value outside the Integer range throws
                ' OverflowException, which the general Catch below handles.
                m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerName")) Then
                m_CustomerName = CStr(Reader.GetValue(Reader.GetOrdinal("CustomerName")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BilledUser")) Then
                m_BilledUser = CStr(Reader.GetValue(Reader.GetOrdinal("BilledUser")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BilledSalesManCode")) Then
                m_BilledSalesManCode = CInt(Reader.GetValue(Reader.GetOrdinal("BilledSalesManCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BillAmount")) Then
                m_BillAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("BillAmount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaidAtStore")) Then
                ' CBool turns a numeric 0 into False and any other number into True. It also
                ' accepts the strings "True" and "False".
                m_PaidAtStore = CBool(Reader.GetValue(Reader.GetOrdinal("PaidAtStore")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaidAmount")) Then
                m_PaidAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("PaidAmount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then
                m_BillTime = CDate(Reader.GetValue(Reader.GetOrdinal("BillTime")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("VehicleCode")) Then
                m_VehicleCode = CInt(Reader.GetValue(Reader.GetOrdinal("VehicleCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("StartingKM")) Then
                m_StartingKM = CDbl(Reader.GetValue(Reader.GetOrdinal("StartingKM")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesManCode")) Then
                m_DeliverySalesManCode = CInt(Reader.GetValue(Reader.GetOrdinal("DeliverySalesManCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryTakenDate")) Then
                m_DeliveryTakenDate = CDate(Reader.GetValue(Reader.GetOrdinal("DeliveryTakenDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryTakenTime")) Then
                m_DeliveryTakenTime = CDate(Reader.GetValue(Reader.GetOrdinal("DeliveryTakenTime")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryUser")) Then
                m_DeliveryUser = CStr(Reader.GetValue(Reader.GetOrdinal("DeliveryUser")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ChangeAmount")) Then
                m_ChangeAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ChangeAmount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If

        Catch IndexException As IndexOutOfRangeException
            ' The reader is closed before rethrowing in both Catch branches, so the caller gets it
            ' back closed after any failure. A caller must not read from it again after an
            ' exception.
            Reader.Close()
            Throw New ApplicationException("The Field " + IndexException.Message + " does not exist in table " + Table)
        Catch Ex As Exception
            Reader.Close()
            Throw Ex
        End Try
    End Sub


#End Region

#Region " Public Shared Methods "

    ''' <summary>
    ''' This overload deletes every row in PendingDoorDelivery and returns the row count reported by
    ''' ExecuteNonQuery. For example, a table holding 7 rows returns 7, and an empty table returns
    ''' 0.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim CmdText As String = "DELETE FROM PendingDoorDelivery"
            ' The caller's command object is reused, and its Connection, CommandText and
            ' Transaction are overwritten. The connection must already be open, and when Trans is
            ' given it must belong to Con.
            With Cmd
                .Connection = Con 'set the Connection Property
                .CommandText = CmdText 'set the CommandText property
                ' When Trans is Nothing, the command runs outside any transaction, and the delete
                ' cannot be rolled back.
                .Transaction = Trans
                Return .ExecuteNonQuery()
            End With
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Condition is inserted verbatim after WHERE, so it must be a complete SQL predicate. For
    ''' example, "CustomerCode = 5" produces "DELETE FROM PendingDoorDelivery WHERE CustomerCode =
    ''' 5". An empty Condition leaves a dangling WHERE, and the provider rejects the statement.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim CmdText As String = "DELETE FROM PendingDoorDelivery WHERE " + Condition
            With Cmd
                .Connection = Con 'set the Connection Property
                .CommandText = CmdText 'set the CommandText property
                .Transaction = Trans
                ' The return value counts only the rows that matched Condition, and it is 0 when
                ' none match.
                Return .ExecuteNonQuery()
            End With
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function


#End Region

End Class
