' Maps the columns of the TransportDetails table onto typed members of an abstract wrapper built
' on Fennoren.GenericWrapper. SetFieldValuesToFieldMembers copies the reader's current row into
' the private fields, and the properties hand those fields back out. Each property setter also
' records the change in the inherited DirtyFields and AssignmentParams collections. Every accessor
' first checks the inherited IsAffected flag and throws NoCurrentTransportDetailsException when it
' is True, and a setter refuses any field that already has an entry in ExpressionParams.
' Subclasses must call one of the protected constructors, which pass connection details to the
' base and then fix Table to TransportDetails.
Imports Fennoren
''' <summary>
''' Marked Serializable, so the private m_ fields travel with an instance under runtime
''' serialization, which also requires every base class in the chain to be serializable. Being
''' MustInherit with only protected constructors, it can be created only through a subclass.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTransportDetails
    Inherits Fennoren.GenericWrapper

#Region "Private Fields"
    ''' <summary>
    ''' One backing field per table column, filled either by SetFieldValuesToFieldMembers or by the
    ''' property setters. Until one of those runs, each holds its type default: 0 for numbers,
    ''' Nothing for strings and Date's default value for dates.
    ''' </summary>
    Private m_SeriesTransId As Integer
    Private m_BillDate As Date
    Private m_BillNumber As String
    Private m_BillTime As Date
    Private m_BillAmount As Double
    Private m_TransportCode As String
    Private m_WayBillNumber As String
    Private m_WayBillDate As Date
    ''' <summary>
    ''' Declared as String rather than a numeric type, so whatever the reader returns for this
    ''' column is converted to text by the implicit conversion in SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_NoofParcels As String
    Private m_GrossWeight As Double
    Private m_NoofDaysClearance As Integer
    Private m_NoofDaysClearanceWithInterest As Integer
    Private m_DueDate As Date
    Private m_ChequeDate As Date
    Private m_ChequeNumber As Integer
    Private m_ChequeAmount As Double
    Private m_Remarks As String
    Private m_LastModifiedUser As String
    Private m_LastModifiedDate As Date
    Private m_CustomerBankCode As Integer
    ''' <summary>
    ''' A Byte, so a loaded value outside 0 to 255 fails conversion in SetFieldValuesToFieldMembers
    ''' instead of wrapping around.
    ''' </summary>
    Private m_Status As Byte
    Private m_PrintCount As Integer
#End Region

#Region "SeriesTransId Field Property"
    ''' <summary>
    ''' Every property below repeats this pattern. The getter returns the backing field, and the
    ''' setter updates the field and records the change in the inherited tracking collections, with
    ''' both guarded by IsAffected.
    ''' </summary>
    Public Property SeriesTransId() As Integer
        Get
            ' When IsAffected is True, reads are refused as well as writes, so no field value can
            ' be read while the flag is set.
            If Me.IsAffected = False Then
                Return Me.m_SeriesTransId
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                ' ExpressionParams and AssignmentParams use the same key, "@param_" followed by
                ' the field name. If an expression is already registered for this column, a plain
                ' value is rejected with ExpressionFoundException carrying the bare field name.
                ' Nothing after the check runs, so the field, DirtyFields and AssignmentParams
                ' keep their previous contents.
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesTransId")
                Else
                    Me.m_SeriesTransId = value
                    ' DirtyFields is indexed by the field name and stores the name itself as the
                    ' value, so a given property always writes under the same key.
                    Me.DirtyFields("SeriesTransId") = "SeriesTransId"
                    ' Worked example: SeriesTransId = 42 leaves m_SeriesTransId at 42,
                    ' DirtyFields("SeriesTransId") at "SeriesTransId" and
                    ' AssignmentParams("@param_SeriesTransId") at 42.
                    Me.AssignmentParams("@param_SeriesTransId") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "BillDate Field Property"
    ''' <summary>
    ''' Date-typed. On a fresh instance whose BillDate column came back as DBNull, it reads back as
    ''' Date's default value, because the loader leaves the field untouched for DBNull.
    ''' </summary>
    Public Property BillDate() As Date
        Get
            If Me.IsAffected = False Then
                Return Me.m_BillDate
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw New Fennoren.ExpressionFoundException("BillDate")
                Else
                    Me.m_BillDate = value
                    Me.DirtyFields("BillDate") = "BillDate"
                    Me.AssignmentParams("@param_BillDate") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "BillNumber Field Property"
    ''' <summary>
    ''' The setter does no validation, so Nothing or any other string is stored and recorded in
    ''' AssignmentParams like any other value.
    ''' </summary>
    Public Property BillNumber() As String
        Get
            If Me.IsAffected = False Then
                Return Me.m_BillNumber
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New Fennoren.ExpressionFoundException("BillNumber")
                Else
                    Me.m_BillNumber = value
                    Me.DirtyFields("BillNumber") = "BillNumber"
                    Me.AssignmentParams("@param_BillNumber") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "BillTime Field Property"
    ''' <summary>
    ''' A separate Date member from BillDate. The two are loaded and tracked independently, so
    ''' assigning one marks only its own key dirty.
    ''' </summary>
    Public Property BillTime() As Date
        Get
            If Me.IsAffected = False Then
                Return Me.m_BillTime
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw New Fennoren.ExpressionFoundException("BillTime")
                Else
                    Me.m_BillTime = value
                    Me.DirtyFields("BillTime") = "BillTime"
                    Me.AssignmentParams("@param_BillTime") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "BillAmount Field Property"
    Public Property BillAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_BillAmount
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BillAmount") Then
                    Throw New Fennoren.ExpressionFoundException("BillAmount")
                Else
                    Me.m_BillAmount = value
                    Me.DirtyFields("BillAmount") = "BillAmount"
                    Me.AssignmentParams("@param_BillAmount") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "TransportCode Field Property"
    ''' <summary>
    ''' The getter throws under IsAffected just like the numeric ones, so a caller reading several
    ''' properties fails on the first read while the flag is set, not only on writes.
    ''' </summary>
    Public Property TransportCode() As String
        Get
            If Me.IsAffected = False Then
                Return Me.m_TransportCode
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TransportCode") Then
                    Throw New Fennoren.ExpressionFoundException("TransportCode")
                Else
                    Me.m_TransportCode = value
                    Me.DirtyFields("TransportCode") = "TransportCode"
                    Me.AssignmentParams("@param_TransportCode") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "WayBillNumber Field Property"
    Public Property WayBillNumber() As String
        Get
            If Me.IsAffected = False Then
                Return Me.m_WayBillNumber
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_WayBillNumber") Then
                    Throw New Fennoren.ExpressionFoundException("WayBillNumber")
                Else
                    Me.m_WayBillNumber = value
                    Me.DirtyFields("WayBillNumber") = "WayBillNumber"
                    Me.AssignmentParams("@param_WayBillNumber") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "WayBillDate Field Property"
    ''' <summary>
    ''' The setter accepts any Date, including the default value, and records it as a change, so an
    ''' explicit default assignment looks the same here as an unloaded field.
    ''' </summary>
    Public Property WayBillDate() As Date
        Get
            If Me.IsAffected = False Then
                Return Me.m_WayBillDate
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_WayBillDate") Then
                    Throw New Fennoren.ExpressionFoundException("WayBillDate")
                Else
                    Me.m_WayBillDate = value
                    Me.DirtyFields("WayBillDate") = "WayBillDate"
                    Me.AssignmentParams("@param_WayBillDate") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "NoofParcels Field Property"
    ''' <summary>
    ''' Takes text as given. The setter neither parses nor checks it before storing and recording
    ''' it.
    ''' </summary>
    Public Property NoofParcels() As String
        Get
            If Me.IsAffected = False Then
                Return Me.m_NoofParcels
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_NoofParcels") Then
                    Throw New Fennoren.ExpressionFoundException("NoofParcels")
                Else
                    Me.m_NoofParcels = value
                    Me.DirtyFields("NoofParcels") = "NoofParcels"
                    Me.AssignmentParams("@param_NoofParcels") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "GrossWeight Field Property"
    ''' <summary>
    ''' Zero or negative weights pass straight into the field and the tracking collections, because
    ''' the setter checks nothing about the value.
    ''' </summary>
    Public Property GrossWeight() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_GrossWeight
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_GrossWeight") Then
                    Throw New Fennoren.ExpressionFoundException("GrossWeight")
                Else
                    Me.m_GrossWeight = value
                    Me.DirtyFields("GrossWeight") = "GrossWeight"
                    Me.AssignmentParams("@param_GrossWeight") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "NoofDaysClearance Field Property"
    ''' <summary>
    ''' On load, the reader's value is converted implicitly to Integer. A value outside Integer
    ''' range therefore throws, and SetFieldValuesToFieldMembers closes the reader and rethrows.
    ''' </summary>
    Public Property NoofDaysClearance() As Integer
        Get
            If Me.IsAffected = False Then
                Return Me.m_NoofDaysClearance
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_NoofDaysClearance") Then
                    Throw New Fennoren.ExpressionFoundException("NoofDaysClearance")
                Else
                    Me.m_NoofDaysClearance = value
                    Me.DirtyFields("NoofDaysClearance") = "NoofDaysClearance"
                    Me.AssignmentParams("@param_NoofDaysClearance") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "NoofDaysClearanceWithInterest Field Property"
    Public Property NoofDaysClearanceWithInterest() As Integer
        Get
            If Me.IsAffected = False Then
                Return Me.m_NoofDaysClearanceWithInterest
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_NoofDaysClearanceWithInterest") Then
                    Throw New Fennoren.ExpressionFoundException("NoofDaysClearanceWithInterest")
                Else
                    Me.m_NoofDaysClearanceWithInterest = value
                    Me.DirtyFields("NoofDaysClearanceWithInterest") = "NoofDaysClearanceWithInterest"
                    Me.AssignmentParams("@param_NoofDaysClearanceWithInterest") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "DueDate Field Property"
    ''' <summary>
    ''' Stored exactly as assigned. Setting BillDate or either clearance-day count does not change
    ''' DueDate, since no property here derives one value from another.
    ''' </summary>
    Public Property DueDate() As Date
        Get
            If Me.IsAffected = False Then
                Return Me.m_DueDate
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DueDate") Then
                    Throw New Fennoren.ExpressionFoundException("DueDate")
                Else
                    Me.m_DueDate = value
                    Me.DirtyFields("DueDate") = "DueDate"
                    Me.AssignmentParams("@param_DueDate") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "ChequeDate Field Property"
    Public Property ChequeDate() As Date
        Get
            If Me.IsAffected = False Then
                Return Me.m_ChequeDate
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ChequeDate") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeDate")
                Else
                    Me.m_ChequeDate = value
                    Me.DirtyFields("ChequeDate") = "ChequeDate"
                    Me.AssignmentParams("@param_ChequeDate") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "ChequeNumber Field Property"
    ''' <summary>
    ''' Held as an Integer, so leading zeros are not kept; assigning 001234 stores 1234.
    ''' </summary>
    Public Property ChequeNumber() As Integer
        Get
            If Me.IsAffected = False Then
                Return Me.m_ChequeNumber
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ChequeNumber") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeNumber")
                Else
                    Me.m_ChequeNumber = value
                    Me.DirtyFields("ChequeNumber") = "ChequeNumber"
                    Me.AssignmentParams("@param_ChequeNumber") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "ChequeAmount Field Property"
    ''' <summary>
    ''' Kept apart from BillAmount, and nothing in this class compares the two or keeps them in
    ''' step.
    ''' </summary>
    Public Property ChequeAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return Me.m_ChequeAmount
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ChequeAmount") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeAmount")
                Else
                    Me.m_ChequeAmount = value
                    Me.DirtyFields("ChequeAmount") = "ChequeAmount"
                    Me.AssignmentParams("@param_ChequeAmount") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "Remarks Field Property"
    ''' <summary>
    ''' The setter enforces no length limit; the text is stored and recorded as given.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Me.IsAffected = False Then
                Return Me.m_Remarks
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New Fennoren.ExpressionFoundException("Remarks")
                Else
                    Me.m_Remarks = value
                    Me.DirtyFields("Remarks") = "Remarks"
                    Me.AssignmentParams("@param_Remarks") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "LastModifiedUser Field Property"
    ''' <summary>
    ''' Not filled automatically. The class keeps only what a caller assigns or what the reader
    ''' supplied.
    ''' </summary>
    Public Property LastModifiedUser() As String
        Get
            If Me.IsAffected = False Then
                Return Me.m_LastModifiedUser
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw New Fennoren.ExpressionFoundException("LastModifiedUser")
                Else
                    Me.m_LastModifiedUser = value
                    Me.DirtyFields("LastModifiedUser") = "LastModifiedUser"
                    Me.AssignmentParams("@param_LastModifiedUser") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "LastModifiedDate Field Property"
    ''' <summary>
    ''' Also maintained by the caller. Changing other properties does not stamp the current time
    ''' here.
    ''' </summary>
    Public Property LastModifiedDate() As Date
        Get
            If Me.IsAffected = False Then
                Return Me.m_LastModifiedDate
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("LastModifiedDate")
                Else
                    Me.m_LastModifiedDate = value
                    Me.DirtyFields("LastModifiedDate") = "LastModifiedDate"
                    Me.AssignmentParams("@param_LastModifiedDate") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "CustomerBankCode Field Property"
    ''' <summary>
    ''' Assigning 0 is recorded as a real change, even though 0 is also the value an unloaded or
    ''' DBNull-sourced field holds on a fresh instance.
    ''' </summary>
    Public Property CustomerBankCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return Me.m_CustomerBankCode
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CustomerBankCode") Then
                    Throw New Fennoren.ExpressionFoundException("CustomerBankCode")
                Else
                    Me.m_CustomerBankCode = value
                    Me.DirtyFields("CustomerBankCode") = "CustomerBankCode"
                    Me.AssignmentParams("@param_CustomerBankCode") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "Status Field Property"
    ''' <summary>
    ''' The setter accepts any Byte from 0 to 255 and records it in AssignmentParams as a Byte
    ''' value.
    ''' </summary>
    Public Property Status() As Byte
        Get
            If Me.IsAffected = False Then
                Return Me.m_Status
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Byte)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New Fennoren.ExpressionFoundException("Status")
                Else
                    Me.m_Status = value
                    Me.DirtyFields("Status") = "Status"
                    Me.AssignmentParams("@param_Status") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "PrintCount Field Property"
    ''' <summary>
    ''' Nothing here increments this value. To advance the count, a caller reads it and assigns the
    ''' next value, e.g. 3 read back becomes PrintCount = 4, which marks PrintCount dirty.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Me.IsAffected = False Then
                Return Me.m_PrintCount
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PrintCount") Then
                    Throw New Fennoren.ExpressionFoundException("PrintCount")
                Else
                    Me.m_PrintCount = value
                    Me.DirtyFields("PrintCount") = "PrintCount"
                    Me.AssignmentParams("@param_PrintCount") = value
                End If
            Else
                Throw New NoCurrentTransportDetailsException
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' MyBase.New runs first with the connection and optional transaction. Table is assigned only
    ''' after it returns, so it is not yet TransportDetails while the base constructor runs.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "TransportDetails"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are handed to the base constructor unchanged. Table is then
    ''' fixed to TransportDetails, as in the other overload.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As _
     IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "TransportDetails"
    End Sub
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Copies the reader's current row into the backing fields by column name. It never calls Read,
    ''' so the caller must position the reader on a row first. It writes the m_ fields directly,
    ''' bypassing the setters, so loading adds nothing to DirtyFields or AssignmentParams and skips
    ''' the IsAffected and ExpressionParams checks.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A DBNull column is skipped, so the field keeps what it held before: the type default
            ' on a fresh instance, otherwise its previous value. GetOrdinal runs twice per column,
            ' and both calls resolve the same name to the same index.
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) = False Then
                ' GetValue returns Object, so this assignment relies on implicit conversion to the
                ' field's type. A value that cannot convert throws and is handled by the second
                ' Catch.
                Me.m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BillDate")) = False Then
                Me.m_BillDate = Reader.GetValue(Reader.GetOrdinal("BillDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) = False Then
                Me.m_BillNumber = Reader.GetValue(Reader.GetOrdinal("BillNumber"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BillTime")) = False Then
                Me.m_BillTime = Reader.GetValue(Reader.GetOrdinal("BillTime"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BillAmount")) = False Then
                Me.m_BillAmount = Reader.GetValue(Reader.GetOrdinal("BillAmount"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransportCode")) = False Then
                Me.m_TransportCode = Reader.GetValue(Reader.GetOrdinal("TransportCode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("WayBillNumber")) = False Then
                Me.m_WayBillNumber = Reader.GetValue(Reader.GetOrdinal("WayBillNumber"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("WayBillDate")) = False Then
                Me.m_WayBillDate = Reader.GetValue(Reader.GetOrdinal("WayBillDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("NoofParcels")) = False Then
                ' Whatever the column's type, the value is converted to String for m_NoofParcels.
                Me.m_NoofParcels = Reader.GetValue(Reader.GetOrdinal("NoofParcels"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("GrossWeight")) = False Then
                Me.m_GrossWeight = Reader.GetValue(Reader.GetOrdinal("GrossWeight"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("NoofDaysClearance")) = False Then
                Me.m_NoofDaysClearance = Reader.GetValue(Reader.GetOrdinal("NoofDaysClearance"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("NoofDaysClearanceWithInterest")) = False Then
                Me.m_NoofDaysClearanceWithInterest = Reader.GetValue(Reader.GetOrdinal("NoofDaysClearanceWithInterest"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DueDate")) = False Then
                Me.m_DueDate = Reader.GetValue(Reader.GetOrdinal("DueDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) = False Then
                Me.m_ChequeDate = Reader.GetValue(Reader.GetOrdinal("ChequeDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) = False Then
                Me.m_ChequeNumber = Reader.GetValue(Reader.GetOrdinal("ChequeNumber"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) = False Then
                Me.m_ChequeAmount = Reader.GetValue(Reader.GetOrdinal("ChequeAmount"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then
                Me.m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) = False Then
                Me.m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) = False Then
                Me.m_LastModifiedDate = Reader.GetValue(Reader.GetOrdinal("LastModifiedDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CustomerBankCode")) = False Then
                Me.m_CustomerBankCode = Reader.GetValue(Reader.GetOrdinal("CustomerBankCode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Status")) = False Then
                ' Conversion to Byte throws for a value above 255 instead of truncating it, so the
                ' generic Catch handles it.
                Me.m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) = False Then
                ' Columns are copied in the order listed. If a later one fails, the fields already
                ' copied keep their new values, so the object can be partly loaded when the
                ' exception leaves this method.
                Me.m_PrintCount = Reader.GetValue(Reader.GetOrdinal("PrintCount"))
            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when no column has the requested name.
            ' The reader is closed before the new exception is raised, so on any failure the
            ' caller gets back a closed reader.
            Reader.Close()
            ' The message combines the caught exception's message with the current Table value,
            ' which the constructors set to TransportDetails.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error, also closes the reader, and the same
            ' exception object is thrown on to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub

#End Region

End Class
