' Holds one row of the TransportDetails table as typed private fields behind public properties. It
' builds on GenericWrapper, which receives the connection and optional transaction and supplies
' IsAffected plus the ExpressionParams, DirtyFields and AssignmentParams collections used here.
' Rows come in through SetFieldValuesToFieldMembers, which copies reader columns straight into the
' fields, so a freshly loaded object carries no dirty marks. Each property setter then records its
' column name in DirtyFields and its value in AssignmentParams under an "@param_" name, for code
' outside this class to consume. Every getter and setter throws once IsAffected is True, and each
' setter also throws for a column that ExpressionParams already holds.
Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Only Protected constructors exist, so instances come from a concrete subclass. Serializable
''' means the private m_ fields below travel with an instance when it is serialized.
''' </summary>
<Serializable()> Public MustInherit Class GenericTransportDetails
    Inherits GenericWrapper
    ''' <summary>
    ''' Defaults to 0 until a load or the setter fills it. A NULL column on load leaves it at that
    ''' default.
    ''' </summary>
    Private m_SeriesTransId As Integer
    Public Property SeriesTransId() As Integer
        Get
            ' Returns the cached field without touching the database. The value is whatever the
            ' last load or set left there.
            If Not Me.IsAffected Then
                Return m_SeriesTransId
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams, so on an affected object the caller
            ' sees NoCurrentTransportDetailsException even when an expression is also registered
            ' for this column.
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw (New ExpressionFoundException("SeriesTransId"))
                Else
                    ' These three writes go together. The field serves later reads, DirtyFields
                    ' marks the column under its own name, and AssignmentParams holds the value
                    ' under the same parameter name checked in ExpressionParams above. There is no
                    ' comparison with the old value, so setting an unchanged value still marks the
                    ' column.
                    m_SeriesTransId = Value
                    DirtyFields("SeriesTransId") = "SeriesTransId"
                    AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Date defaults to Date.MinValue, midnight on 1 January of year 1, when never loaded or set.
    ''' A NULL BillDate column on a new object therefore reads back as that value, not as Nothing.
    ''' </summary>
    Private m_BillDate As Date
    Public Property BillDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_BillDate
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                ' The key string here must match the one written to AssignmentParams below.
                ' Renaming one without the other lets an expression and a plain value coexist for
                ' the column.
                If ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw (New ExpressionFoundException("BillDate"))
                Else
                    m_BillDate = Value
                    DirtyFields("BillDate") = "BillDate"
                    AssignmentParams("@param_BillDate") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing on a new object when the column is NULL. The setter also accepts Nothing and
    ''' stores it in AssignmentParams as Nothing.
    ''' </summary>
    Private m_BillNumber As String
    Public Property BillNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_BillNumber
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw (New ExpressionFoundException("BillNumber"))
                Else
                    m_BillNumber = Value
                    DirtyFields("BillNumber") = "BillNumber"
                    AssignmentParams("@param_BillNumber") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as a full Date like BillDate. Nothing here strips the date part, so any date carried
    ''' with the time is kept.
    ''' </summary>
    Private m_BillTime As Date
    Public Property BillTime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_BillTime
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw (New ExpressionFoundException("BillTime"))
                Else
                    m_BillTime = Value
                    DirtyFields("BillTime") = "BillTime"
                    AssignmentParams("@param_BillTime") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as Double. On load, a decimal column value such as 1250.75 goes through VB's implicit
    ''' conversion from the Object returned by GetValue.
    ''' </summary>
    Private m_BillAmount As Double
    Public Property BillAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_BillAmount
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillAmount") Then
                    Throw (New ExpressionFoundException("BillAmount"))
                Else
                    m_BillAmount = Value
                    DirtyFields("BillAmount") = "BillAmount"
                    AssignmentParams("@param_BillAmount") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter does no trimming or length check. Whatever text the caller passes is stored and
    ''' recorded as is.
    ''' </summary>
    Private m_TransportCode As String
    Public Property TransportCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_TransportCode
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransportCode") Then
                    Throw (New ExpressionFoundException("TransportCode"))
                Else
                    m_TransportCode = Value
                    DirtyFields("TransportCode") = "TransportCode"
                    AssignmentParams("@param_TransportCode") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set independently of BillNumber. Nothing in this class links the two numbers or checks one
    ''' against the other.
    ''' </summary>
    Private m_WayBillNumber As String
    Public Property WayBillNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_WayBillNumber
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_WayBillNumber") Then
                    Throw (New ExpressionFoundException("WayBillNumber"))
                Else
                    m_WayBillNumber = Value
                    DirtyFields("WayBillNumber") = "WayBillNumber"
                    AssignmentParams("@param_WayBillNumber") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Dates are taken as given. Nothing here orders WayBillDate against BillDate or DueDate.
    ''' </summary>
    Private m_WayBillDate As Date
    Public Property WayBillDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_WayBillDate
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_WayBillDate") Then
                    Throw (New ExpressionFoundException("WayBillDate"))
                Else
                    m_WayBillDate = Value
                    DirtyFields("WayBillDate") = "WayBillDate"
                    AssignmentParams("@param_WayBillDate") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as String rather than a number. A numeric column value such as 12 becomes the text "12"
    ''' on load, and the setter does not check that assigned text is numeric.
    ''' </summary>
    Private m_NoofParcels As String
    Public Property NoofParcels() As String
        Get
            If Not Me.IsAffected Then
                Return m_NoofParcels
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofParcels") Then
                    Throw (New ExpressionFoundException("NoofParcels"))
                Else
                    m_NoofParcels = Value
                    DirtyFields("NoofParcels") = "NoofParcels"
                    AssignmentParams("@param_NoofParcels") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Double with no range check, so zero or negative weights are stored and marked dirty like
    ''' any other value.
    ''' </summary>
    Private m_GrossWeight As Double
    Public Property GrossWeight() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrossWeight
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossWeight") Then
                    Throw (New ExpressionFoundException("GrossWeight"))
                Else
                    m_GrossWeight = Value
                    DirtyFields("GrossWeight") = "GrossWeight"
                    AssignmentParams("@param_GrossWeight") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check: a negative count is stored and marked dirty like any other value.
    ''' </summary>
    Private m_NoofDaysClearance As Integer
    Public Property NoofDaysClearance() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_NoofDaysClearance
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofDaysClearance") Then
                    Throw (New ExpressionFoundException("NoofDaysClearance"))
                Else
                    m_NoofDaysClearance = Value
                    DirtyFields("NoofDaysClearance") = "NoofDaysClearance"
                    AssignmentParams("@param_NoofDaysClearance") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept separately from NoofDaysClearance. Neither setter changes the other or DueDate.
    ''' </summary>
    Private m_NoofDaysClearanceWithInterest As Integer
    Public Property NoofDaysClearanceWithInterest() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_NoofDaysClearanceWithInterest
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoofDaysClearanceWithInterest") Then
                    Throw (New ExpressionFoundException("NoofDaysClearanceWithInterest"))
                Else
                    m_NoofDaysClearanceWithInterest = Value
                    DirtyFields("NoofDaysClearanceWithInterest") = "NoofDaysClearanceWithInterest"
                    AssignmentParams("@param_NoofDaysClearanceWithInterest") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Not derived here from BillDate and the day counts. It holds only what a load or the setter
    ''' supplies.
    ''' </summary>
    Private m_DueDate As Date
    Public Property DueDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_DueDate
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DueDate") Then
                    Throw (New ExpressionFoundException("DueDate"))
                Else
                    m_DueDate = Value
                    DirtyFields("DueDate") = "DueDate"
                    AssignmentParams("@param_DueDate") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' As with the other Date fields, an unset ChequeDate reads as Date.MinValue rather than
    ''' signalling absence.
    ''' </summary>
    Private m_ChequeDate As Date
    Public Property ChequeDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ChequeDate
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeDate") Then
                    Throw (New ExpressionFoundException("ChequeDate"))
                Else
                    m_ChequeDate = Value
                    DirtyFields("ChequeDate") = "ChequeDate"
                    AssignmentParams("@param_ChequeDate") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer, so on load a column value above 2147483647 raises OverflowException from the
    ''' implicit conversion.
    ''' </summary>
    Private m_ChequeNumber As Integer
    Public Property ChequeNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ChequeNumber
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeNumber") Then
                    Throw (New ExpressionFoundException("ChequeNumber"))
                Else
                    m_ChequeNumber = Value
                    DirtyFields("ChequeNumber") = "ChequeNumber"
                    AssignmentParams("@param_ChequeNumber") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Independent of BillAmount. Nothing here compares the cheque amount with the bill.
    ''' </summary>
    Private m_ChequeAmount As Double
    Public Property ChequeAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ChequeAmount
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeAmount") Then
                    Throw (New ExpressionFoundException("ChequeAmount"))
                Else
                    m_ChequeAmount = Value
                    DirtyFields("ChequeAmount") = "ChequeAmount"
                    AssignmentParams("@param_ChequeAmount") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' A NULL Remarks column on load leaves Nothing on a new object. Callers concatenating it
    ''' should expect that.
    ''' </summary>
    Private m_Remarks As String
    Public Property Remarks() As String
        Get
            If Not Me.IsAffected Then
                Return m_Remarks
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw (New ExpressionFoundException("Remarks"))
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Filled only by a load or its own setter. Changing another property does not update it.
    ''' </summary>
    Private m_LastModifiedUser As String
    Public Property LastModifiedUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_LastModifiedUser
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw (New ExpressionFoundException("LastModifiedUser"))
                Else
                    m_LastModifiedUser = Value
                    DirtyFields("LastModifiedUser") = "LastModifiedUser"
                    AssignmentParams("@param_LastModifiedUser") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like LastModifiedUser, this is never stamped automatically. A caller who wants it written
    ''' must set it and so mark it dirty.
    ''' </summary>
    Private m_LastModifiedDate As Date
    Public Property LastModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_LastModifiedDate
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw (New ExpressionFoundException("LastModifiedDate"))
                Else
                    m_LastModifiedDate = Value
                    DirtyFields("LastModifiedDate") = "LastModifiedDate"
                    AssignmentParams("@param_LastModifiedDate") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer code with no lookup or validation here. Any value is stored.
    ''' </summary>
    Private m_CustomerBankCode As Integer
    Public Property CustomerBankCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CustomerBankCode
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerBankCode") Then
                    Throw (New ExpressionFoundException("CustomerBankCode"))
                Else
                    m_CustomerBankCode = Value
                    DirtyFields("CustomerBankCode") = "CustomerBankCode"
                    AssignmentParams("@param_CustomerBankCode") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte holds 0 to 255. A loaded or converted value outside that range raises OverflowException
    ''' before it reaches this field.
    ''' </summary>
    Private m_Status As Byte
    Public Property Status() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_Status
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw (New ExpressionFoundException("Status"))
                Else
                    m_Status = Value
                    DirtyFields("Status") = "Status"
                    AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw (New NoCurrentTransportDetailsException())
            End If
        End Set
    End Property
    ''' <summary>
    ''' Passes no Condition to the base, unlike the overload below. Table is assigned only after
    ''' MyBase.New returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "TransportDetails"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go straight to the base constructor, which decides
    ''' how they are used. Table is set only after that call returns, so the base constructor runs
    ''' before this class has named its table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "TransportDetails"

    End Sub
    ''' <summary>
    ''' Copies one reader row into the m_ fields directly rather than through the properties.
    ''' Loading therefore skips the IsAffected and ExpressionParams checks and adds nothing to
    ''' DirtyFields or AssignmentParams. The reader must already sit on a row and expose every
    ''' column named here, since GetOrdinal fails for a missing name. Because the method is
    ''' Overridable, a subclass can extend it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' An exception from any lookup or conversion stops the copy partway. Fields assigned
        ' before the failure already hold the new row's values, and the rest keep their earlier
        ' ones.
        Try
            ' Each column is looked up by name twice, once for the NULL test and once for the
            ' read. A NULL skips the assignment and leaves the field as it was.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                ' GetValue returns Object, and VB converts it to the field's type on assignment. A
                ' column whose value cannot convert raises InvalidCastException here.
                m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then
                m_BillDate = Reader.GetValue(Reader.GetOrdinal("BillDate"))
            End If

            ' On a new object a NULL BillNumber stays Nothing. On an object loaded a second time
            ' it keeps the first row's BillNumber, because NULL never clears the field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
                m_BillNumber = Reader.GetValue(Reader.GetOrdinal("BillNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then
                m_BillTime = Reader.GetValue(Reader.GetOrdinal("BillTime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BillAmount")) Then
                m_BillAmount = Reader.GetValue(Reader.GetOrdinal("BillAmount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransportCode")) Then
                m_TransportCode = Reader.GetValue(Reader.GetOrdinal("TransportCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("WayBillNumber")) Then
                m_WayBillNumber = Reader.GetValue(Reader.GetOrdinal("WayBillNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("WayBillDate")) Then
                m_WayBillDate = Reader.GetValue(Reader.GetOrdinal("WayBillDate"))
            End If

            ' A numeric NoofParcels column arrives as a boxed number and is turned into its text
            ' form for the String field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofParcels")) Then
                m_NoofParcels = Reader.GetValue(Reader.GetOrdinal("NoofParcels"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossWeight")) Then
                m_GrossWeight = Reader.GetValue(Reader.GetOrdinal("GrossWeight"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofDaysClearance")) Then
                m_NoofDaysClearance = Reader.GetValue(Reader.GetOrdinal("NoofDaysClearance"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NoofDaysClearanceWithInterest")) Then
                m_NoofDaysClearanceWithInterest = Reader.GetValue(Reader.GetOrdinal("NoofDaysClearanceWithInterest"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) Then
                m_DueDate = Reader.GetValue(Reader.GetOrdinal("DueDate"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then
                m_ChequeDate = Reader.GetValue(Reader.GetOrdinal("ChequeDate"))
            End If

            ' A cheque number column too large for Integer fails here with OverflowException,
            ' leaving ChequeAmount and the fields after it unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) Then
                m_ChequeNumber = Reader.GetValue(Reader.GetOrdinal("ChequeNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then
                m_ChequeAmount = Reader.GetValue(Reader.GetOrdinal("ChequeAmount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
                m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
            End If

            ' Read like any other column. Loading does not stamp the current time or user.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then
                m_LastModifiedDate = Reader.GetValue(Reader.GetOrdinal("LastModifiedDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerBankCode")) Then
                m_CustomerBankCode = Reader.GetValue(Reader.GetOrdinal("CustomerBankCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                ' Conversion to Byte happens here, so a stored Status of 300 throws
                ' OverflowException during the load.
                m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
            End If


        Catch Ex As Exception
            ' Any failure from the steps above reaches the caller as an exception. The load has no
            ' fallback, and the fields are left as they were at the point of failure.
            Throw (Ex)
        End Try
    End Sub
End Class
