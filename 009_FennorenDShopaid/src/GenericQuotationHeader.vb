' Maps one row of the QuotationHeader table to typed fields for derived classes, on top of the
' inherited GenericWrapper state. Every property passes the same gate: while IsAffected is True,
' both reading and writing throw NoCurrentQuotationHeaderException. An accepted write updates the
' field, marks the name in DirtyFields and puts the value in AssignmentParams under "@param_" plus
' the name. The write is rejected with ExpressionFoundException if ExpressionParams holds that
' key. SetFieldValuesToFieldMembers loads the fields from a reader row by column name, and the
' constructors set Table to "QuotationHeader" once the base constructor has finished.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.DataSet
Imports Fennoren

''' <summary>
''' Abstract and with only Protected constructors, so instances come from derived classes, which may
''' override SetFieldValuesToFieldMembers; Serializable lets the loaded field values be carried
''' along when an instance is serialized.
''' </summary>
<Serializable()> Public MustInherit Class GenericQuotationHeader
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields for the sixteen columns; a column that is null on load leaves its field at
    ''' its prior value, on a fresh instance 0, False, Nothing or the default Date.
    ''' </summary>
    Private m_QuotationNumber As String
    Private m_QuotationDate As Date
    Private m_QuotationDateTime As Date
    Private m_CustomerCode As Int32
    Private m_SalesRepCode As Int32
    Private m_ValidityFrom As Date
    Private m_ValidityTo As Date
    Private m_UserName As String
    Private m_Status As Int32
    Private m_TotalQuotationValue As Double
    Private m_TotalItems As Double
    Private m_TotalQty As Double
    Private m_TransactionValidity As Boolean
    Private m_PrintCount As Int32
    Private m_CancelledUser As String
    Private m_CancelledDate As Date

    ''' <summary>
    ''' Nothing here links a header to its detail rows; a matching QuotationNumber on both has to be
    ''' set separately on each object.
    ''' </summary>
    Public Property QuotationNumber() As String
        Get
            If Me.IsAffected = False Then Return Me.m_QuotationNumber
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                ' Tested before anything is written, so the exception leaves m_QuotationNumber,
                ' DirtyFields and AssignmentParams unchanged; a column given an expression cannot
                ' also receive a plain value here.
                If Me.ExpressionParams.ContainsKey("@param_QuotationNumber") = True Then Throw New DShopaid.ExpressionFoundException("QuotationNumber")
                Me.m_QuotationNumber = Value
                ' Name used as both key and value, so repeated sets of QuotationNumber reach the
                ' same DirtyFields entry.
                Me.DirtyFields.Item("QuotationNumber") = "QuotationNumber"
                ' Last value set wins: assigning two numbers in turn leaves only the second queued
                ' and stored.
                Me.AssignmentParams("@param_QuotationNumber") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads return the default Date until a non-null column is loaded or a value is set.
    ''' </summary>
    Public Property QuotationDate() As Date
        Get
            If Me.IsAffected = False Then Return Me.m_QuotationDate
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_QuotationDate") = True Then Throw New DShopaid.ExpressionFoundException("QuotationDate")
                Me.m_QuotationDate = Value
                Me.DirtyFields.Item("QuotationDate") = "QuotationDate"
                Me.AssignmentParams("@param_QuotationDate") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from QuotationDate; setting one does not fill the other, and neither setter removes
    ''' or keeps a time part.
    ''' </summary>
    Public Property QuotationDateTime() As Date
        Get
            If Me.IsAffected = False Then Return Me.m_QuotationDateTime
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_QuotationDateTime") = True Then Throw New DShopaid.ExpressionFoundException("QuotationDateTime")
                Me.m_QuotationDateTime = Value
                Me.DirtyFields.Item("QuotationDateTime") = "QuotationDateTime"
                Me.AssignmentParams("@param_QuotationDateTime") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A null CustomerCode column leaves 0, which the getter returns like any stored code.
    ''' </summary>
    Public Property CustomerCode() As Int32
        Get
            If Me.IsAffected = False Then Return Me.m_CustomerCode
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CustomerCode") = True Then Throw New DShopaid.ExpressionFoundException("CustomerCode")
                Me.m_CustomerCode = Value
                Me.DirtyFields.Item("CustomerCode") = "CustomerCode"
                Me.AssignmentParams("@param_CustomerCode") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    Public Property SalesRepCode() As Int32
        Get
            If Me.IsAffected = False Then Return Me.m_SalesRepCode
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SalesRepCode") = True Then Throw New DShopaid.ExpressionFoundException("SalesRepCode")
                Me.m_SalesRepCode = Value
                Me.DirtyFields.Item("SalesRepCode") = "SalesRepCode"
                Me.AssignmentParams("@param_SalesRepCode") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check that ValidityTo is not earlier than ValidityFrom; each setter accepts any Date.
    ''' </summary>
    Public Property ValidityFrom() As Date
        Get
            If Me.IsAffected = False Then Return Me.m_ValidityFrom
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ValidityFrom") = True Then Throw New DShopaid.ExpressionFoundException("ValidityFrom")
                Me.m_ValidityFrom = Value
                Me.DirtyFields.Item("ValidityFrom") = "ValidityFrom"
                Me.AssignmentParams("@param_ValidityFrom") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of ValidityFrom; setting either leaves the other untouched.
    ''' </summary>
    Public Property ValidityTo() As Date
        Get
            If Me.IsAffected = False Then Return Me.m_ValidityTo
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ValidityTo") = True Then Throw New DShopaid.ExpressionFoundException("ValidityTo")
                Me.m_ValidityTo = Value
                Me.DirtyFields.Item("ValidityTo") = "ValidityTo"
                Me.AssignmentParams("@param_ValidityTo") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String stored and queued as given, with no trimming or check for Nothing.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Me.IsAffected = False Then Return Me.m_UserName
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") = True Then Throw New DShopaid.ExpressionFoundException("UserName")
                Me.m_UserName = Value
                Me.DirtyFields.Item("UserName") = "UserName"
                Me.AssignmentParams("@param_UserName") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32 stored as given; the setter has no list of allowed status values.
    ''' </summary>
    Public Property Status() As Int32
        Get
            If Me.IsAffected = False Then Return Me.m_Status
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Status") = True Then Throw New DShopaid.ExpressionFoundException("Status")
                Me.m_Status = Value
                Me.DirtyFields.Item("Status") = "Status"
                Me.AssignmentParams("@param_Status") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Totals are plain stored values; none is computed from detail rows here, so callers update
    ''' them alongside the detail lines.
    ''' </summary>
    Public Property TotalQuotationValue() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_TotalQuotationValue
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TotalQuotationValue") = True Then Throw New DShopaid.ExpressionFoundException("TotalQuotationValue")
                Me.m_TotalQuotationValue = Value
                Me.DirtyFields.Item("TotalQuotationValue") = "TotalQuotationValue"
                Me.AssignmentParams("@param_TotalQuotationValue") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double although it counts items, so a fractional value is accepted without complaint.
    ''' </summary>
    Public Property TotalItems() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_TotalItems
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TotalItems") = True Then Throw New DShopaid.ExpressionFoundException("TotalItems")
                Me.m_TotalItems = Value
                Me.DirtyFields.Item("TotalItems") = "TotalItems"
                Me.AssignmentParams("@param_TotalItems") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not summed from detail Qty values; it changes only when set or loaded.
    ''' </summary>
    Public Property TotalQty() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_TotalQty
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TotalQty") = True Then Throw New DShopaid.ExpressionFoundException("TotalQty")
                Me.m_TotalQty = Value
                Me.DirtyFields.Item("TotalQty") = "TotalQty"
                Me.AssignmentParams("@param_TotalQty") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A null column leaves this False on a fresh instance, the same value a stored False gives.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Me.IsAffected = False Then Return Me.m_TransactionValidity
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") = True Then Throw New DShopaid.ExpressionFoundException("TransactionValidity")
                Me.m_TransactionValidity = Value
                Me.DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                Me.AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No increment happens here; a caller raising the count reads it, adds one and sets it, so 2
    ''' becomes 3 and PrintCount is marked dirty.
    ''' </summary>
    Public Property PrintCount() As Int32
        Get
            If Me.IsAffected = False Then Return Me.m_PrintCount
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PrintCount") = True Then Throw New DShopaid.ExpressionFoundException("PrintCount")
                Me.m_PrintCount = Value
                Me.DirtyFields.Item("PrintCount") = "PrintCount"
                Me.AssignmentParams("@param_PrintCount") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; setting it does not touch CancelledDate or Status.
    ''' </summary>
    Public Property CancelledUser() As String
        Get
            If Me.IsAffected = False Then Return Me.m_CancelledUser
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CancelledUser") = True Then Throw New DShopaid.ExpressionFoundException("CancelledUser")
                Me.m_CancelledUser = Value
                Me.DirtyFields.Item("CancelledUser") = "CancelledUser"
                Me.AssignmentParams("@param_CancelledUser") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' While the column is null, reads give the default Date, which is how an uncancelled row shows
    ''' through this property.
    ''' </summary>
    Public Property CancelledDate() As Date
        Get
            If Me.IsAffected = False Then Return Me.m_CancelledDate
            Throw New DShopaid.NoCurrentQuotationHeaderException
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CancelledDate") = True Then Throw New DShopaid.ExpressionFoundException("CancelledDate")
                Me.m_CancelledDate = Value
                Me.DirtyFields.Item("CancelledDate") = "CancelledDate"
                Me.AssignmentParams("@param_CancelledDate") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hands connection and optional transaction to the base, then names the table; because Table
    ''' is set after the base constructor returns, that constructor does not see "QuotationHeader".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "QuotationHeader"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired pass to the base unchanged; omitted arguments give a Nothing
    ''' transaction and no lock.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "QuotationHeader"
    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly, so loading a row marks nothing dirty, queues no
    ''' parameters and skips the IsAffected gate. The reader must be positioned on a row that has
    ''' every column named below, or GetOrdinal throws.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            'AUTOGENERATED WRAPPER CODE ... MODIFY AT YOUR OWN RISK...
            If Not Reader.IsDBNull(Reader.GetOrdinal("QuotationNumber")) Then
                ' GetValue returns Object, converted implicitly to String; a failure at any column
                ' leaves earlier fields already changed and later ones as they were.
                Me.m_QuotationNumber = Reader.GetValue(Reader.GetOrdinal("QuotationNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("QuotationDate")) Then
                Me.m_QuotationDate = Reader.GetValue(Reader.GetOrdinal("QuotationDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("QuotationDateTime")) Then
                ' The DBNull test keeps a null column from failing conversion to Date;
                ' m_QuotationDateTime then keeps its previous value.
                Me.m_QuotationDateTime = Reader.GetValue(Reader.GetOrdinal("QuotationDateTime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                Me.m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCode")) Then
                Me.m_SalesRepCode = Reader.GetValue(Reader.GetOrdinal("SalesRepCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ValidityFrom")) Then
                Me.m_ValidityFrom = Reader.GetValue(Reader.GetOrdinal("ValidityFrom"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ValidityTo")) Then
                Me.m_ValidityTo = Reader.GetValue(Reader.GetOrdinal("ValidityTo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                Me.m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                ' Converted implicitly to Int32; a stored value outside that range or of a
                ' non-numeric type throws here.
                Me.m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuotationValue")) Then
                Me.m_TotalQuotationValue = Reader.GetValue(Reader.GetOrdinal("TotalQuotationValue"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
                Me.m_TotalItems = Reader.GetValue(Reader.GetOrdinal("TotalItems"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
                Me.m_TotalQty = Reader.GetValue(Reader.GetOrdinal("TotalQty"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' Implicit conversion to Boolean: a bit column gives its value directly, and a
                ' numeric column gives False for 0 and True for any other number.
                Me.m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
                ' Converted implicitly to Int32, so a value outside the Int32 range throws here.
                Me.m_PrintCount = Reader.GetValue(Reader.GetOrdinal("PrintCount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
                Me.m_CancelledUser = Reader.GetValue(Reader.GetOrdinal("CancelledUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
                ' Last column read; because null columns are skipped, a reload of an uncancelled
                ' row keeps any CancelledDate the instance held before.
                Me.m_CancelledDate = Reader.GetValue(Reader.GetOrdinal("CancelledDate"))
            End If

        Catch exceptionObject As Exception
            ' Any failure, from a missing column or a bad conversion, reaches the caller, and
            ' fields set before it stay changed.
            Throw exceptionObject
        End Try
    End Sub
End Class
