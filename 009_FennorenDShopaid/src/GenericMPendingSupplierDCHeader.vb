' Maps one row of the MPendingSupplierDCHeader table onto typed fields, on top of a base wrapper
' that holds the connection, the optional transaction and the change-tracking dictionaries. Data
' comes in through SetFieldValuesToFieldMembers, which copies each non-null column into its
' private field. Data goes out through the property setters, which update the field, record the
' column name in DirtyFields and record its value in AssignmentParams under a "@param_" name.
' Every getter and setter first checks the inherited IsAffected flag and throws the no-current-row
' exception when it is True. Only subclasses can create instances, because the class is
' MustInherit and both constructors are Protected.
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Globals

''' <summary>
''' Marked Serializable, so the fields below are what gets serialized. All of them are value types
''' or String. The change-tracking state lives in the base class.
''' </summary>
<Serializable()>Public MustInherit Class GenericMPendingSupplierDCHeader
    Inherits GenericWrapper

#Region " Field Members "

    ''' <summary>
    ''' Each field below holds the last value loaded from a row or set through its property,
    ''' whichever came last. On a fresh instance these are the type defaults: 0, Nothing, False, or
    ''' Date's minimum value.
    ''' </summary>
    Private m_ID As Integer
    Private m_DCNumber As Integer
    ''' <summary>
    ''' DCDate and DCTime are separate Date fields filled from separate columns. Nothing here
    ''' combines them, so a caller needing one moment must merge the date part of one with the time
    ''' part of the other.
    ''' </summary>
    Private m_DCDate As Date
    Private m_DCTime As Date
    Private m_RefNumber As String
    Private m_SupplierCode As String
    Private m_TotalItems As Integer
    Private m_TotalQuantity As Double
    Private m_GrossAmt As Double
    Private m_TaxAmt As Double
    Private m_NetAmt As Double
    Private m_SeriesName As String
    ''' <summary>
    ''' Byte, so the value must fit in 0 to 255. A larger value read from the SeriesTransID column
    ''' fails during the implicit conversion when the row is loaded.
    ''' </summary>
    Private m_SeriesTransID As Byte
    Private m_UserName As String
    Private m_TerminalNo As Integer
    ''' <summary>
    ''' Boolean filled straight from the TransactionValidity column. A NULL there leaves the
    ''' previous value, which is False on a fresh instance.
    ''' </summary>
    Private m_TransactionValidity As Boolean
    Private m_ModifyNumber As Integer

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Protected constructor for an instance not tied to a condition. The transaction is optional
    ''' and is passed on as Nothing when omitted.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned, so code inside
        ' MyBase.New runs before Table holds this name.
        Table = "MPendingSupplierDCHeader"
    End Sub

    ''' <summary>
    ''' Protected constructor that hands a condition string and a locking flag to the base class.
    ''' IsLockRequired defaults to False, so locking must be asked for explicitly.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing, _
    Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MPendingSupplierDCHeader"
    End Sub

#End Region

#Region " Properties "

    Public Property ID() As Integer
        Get
            ' Reads are blocked while IsAffected is True, so even a value already cached in the
            ' field cannot be read in that state.
            If IsAffected = False Then
                Return m_ID
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check comes before any change, so a rejected set leaves the field and
            ' both dictionaries untouched.
            If IsAffected = False Then

                ' A column can carry either an expression parameter or a plain value, not both.
                ' The check uses the same "@param_" key that AssignmentParams would get, so the
                ' two key spellings must stay identical.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                End If
                ' The field is updated before the dictionaries, and all three steps are needed
                ' together. Skipping DirtyFields or AssignmentParams would leave the new value
                ' only in memory, with no record of the change.
                m_ID = Value
                DirtyFields("ID") = "ID"
                AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. Setting 0 is recorded as a real assignment like any other value, so it
    ''' cannot mean "unset".
    ''' </summary>
    Public Property DCNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_DCNumber
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_DCNumber") Then
                    Throw New ExpressionFoundException("DCNumber")
                End If
                m_DCNumber = Value
                DirtyFields("DCNumber") = "DCNumber"
                AssignmentParams("@param_DCNumber") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property DCDate() As Date
        Get
            If IsAffected = False Then
                Return m_DCDate
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_DCDate") Then
                    Throw New ExpressionFoundException("DCDate")
                End If
                m_DCDate = Value
                DirtyFields("DCDate") = "DCDate"
                AssignmentParams("@param_DCDate") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property DCTime() As Date
        Get
            If IsAffected = False Then
                Return m_DCTime
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_DCTime") Then
                    Throw New ExpressionFoundException("DCTime")
                End If
                m_DCTime = Value
                DirtyFields("DCTime") = "DCTime"
                AssignmentParams("@param_DCTime") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. Nothing is passed through unchanged into both the field and AssignmentParams,
    ''' with no length or empty-string check here.
    ''' </summary>
    Public Property RefNumber() As String
        Get
            If IsAffected = False Then
                Return m_RefNumber
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_RefNumber") Then
                    Throw New ExpressionFoundException("RefNumber")
                End If
                m_RefNumber = Value
                DirtyFields("RefNumber") = "RefNumber"
                AssignmentParams("@param_RefNumber") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property SupplierCode() As String
        Get
            If IsAffected = False Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property TotalItems() As Integer
        Get
            If IsAffected = False Then
                Return m_TotalItems
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                End If
                m_TotalItems = Value
                DirtyFields("TotalItems") = "TotalItems"
                AssignmentParams("@param_TotalItems") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property TotalQuantity() As Double
        Get
            If IsAffected = False Then
                Return m_TotalQuantity
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_TotalQuantity") Then
                    Throw New ExpressionFoundException("TotalQuantity")
                End If
                m_TotalQuantity = Value
                DirtyFields("TotalQuantity") = "TotalQuantity"
                AssignmentParams("@param_TotalQuantity") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrossAmt, TaxAmt and NetAmt are independent Doubles. No setter derives one from the others,
    ''' so the caller must keep them consistent.
    ''' </summary>
    Public Property GrossAmt() As Double
        Get
            If IsAffected = False Then
                Return m_GrossAmt
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_GrossAmt") Then
                    Throw New ExpressionFoundException("GrossAmt")
                End If
                m_GrossAmt = Value
                DirtyFields("GrossAmt") = "GrossAmt"
                AssignmentParams("@param_GrossAmt") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property TaxAmt() As Double
        Get
            If IsAffected = False Then
                Return m_TaxAmt
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_TaxAmt") Then
                    Throw New ExpressionFoundException("TaxAmt")
                End If
                m_TaxAmt = Value
                DirtyFields("TaxAmt") = "TaxAmt"
                AssignmentParams("@param_TaxAmt") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property NetAmt() As Double
        Get
            If IsAffected = False Then
                Return m_NetAmt
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_NetAmt") Then
                    Throw New ExpressionFoundException("NetAmt")
                End If
                m_NetAmt = Value
                DirtyFields("NetAmt") = "NetAmt"
                AssignmentParams("@param_NetAmt") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If IsAffected = False Then
                Return m_SeriesName
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setter takes a Byte, so callers must narrow wider values themselves before assigning.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If IsAffected = False Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If IsAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property TerminalNo() As Integer
        Get
            If IsAffected = False Then
                Return m_TerminalNo
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_TerminalNo") Then
                    Throw New ExpressionFoundException("TerminalNo")
                End If
                m_TerminalNo = Value
                DirtyFields("TerminalNo") = "TerminalNo"
                AssignmentParams("@param_TerminalNo") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting False still marks the column dirty and stores False in AssignmentParams, just like
    ''' True.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If IsAffected = False Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifyNumber is stored like any other Integer column. No code here increments or checks it,
    ''' so any versioning rule must be enforced by the caller.
    ''' </summary>
    Public Property ModifyNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_ModifyNumber
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then

                If ExpressionParams.ContainsKey("@param_ModifyNumber") Then
                    Throw New ExpressionFoundException("ModifyNumber")
                End If
                m_ModifyNumber = Value
                DirtyFields("ModifyNumber") = "ModifyNumber"
                AssignmentParams("@param_ModifyNumber") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Overridable loader for the reader's current row; the caller must position the reader on a
    ''' row before calling. It writes the m_ fields directly and does not go through the setters. As
    ''' a result it skips the IsAffected and ExpressionParams checks and leaves DirtyFields and
    ''' AssignmentParams unchanged, so loaded values are not treated as pending changes.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Any exception is rethrown by the Catch below, so the caller sees the failure and gets no
        ' partly-loaded result signal. Fields copied before the failure keep their new values.
        Try
            ' Columns are looked up by name, so column order in the query does not matter. Each
            ' step is gated by IsDBNull: a NULL column leaves the field at its earlier value
            ' instead of clearing it, so reusing an instance can mix values from two rows.
            If Reader.IsDBNull(Reader.GetOrdinal("ID")) = False Then
                ' GetValue returns an Object that is converted implicitly to the field's type. A
                ' column of an incompatible type raises a cast error at this point.
                m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) = False Then
                m_DCNumber = Reader.GetValue(Reader.GetOrdinal("DCNumber"))
            End If

            ' The column value is converted to Date. Only the date columns go into Date fields;
            ' the time column is read separately below.
            If Reader.IsDBNull(Reader.GetOrdinal("DCDate")) = False Then
                m_DCDate = Reader.GetValue(Reader.GetOrdinal("DCDate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DCTime")) = False Then
                m_DCTime = Reader.GetValue(Reader.GetOrdinal("DCTime"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("RefNumber")) = False Then
                m_RefNumber = Reader.GetValue(Reader.GetOrdinal("RefNumber"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) = False Then
                m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) = False Then
                m_TotalItems = Reader.GetValue(Reader.GetOrdinal("TotalItems"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) = False Then
                m_TotalQuantity = Reader.GetValue(Reader.GetOrdinal("TotalQuantity"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("GrossAmt")) = False Then
                m_GrossAmt = Reader.GetValue(Reader.GetOrdinal("GrossAmt"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TaxAmt")) = False Then
                m_TaxAmt = Reader.GetValue(Reader.GetOrdinal("TaxAmt"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("NetAmt")) = False Then
                m_NetAmt = Reader.GetValue(Reader.GetOrdinal("NetAmt"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
                m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            End If

            ' A database value above 255 cannot become a Byte, so the conversion throws. Fields
            ' loaded earlier in this method remain set.
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then
                m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TerminalNo")) = False Then
                m_TerminalNo = Reader.GetValue(Reader.GetOrdinal("TerminalNo"))
            End If

            ' Whatever the column holds is converted implicitly to Boolean, so the column type
            ' must allow that conversion.
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then
                m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            End If

            ' Last column read. A query that omits any of the seventeen named columns makes
            ' GetOrdinal throw at that column, and the fields after it are not loaded.
            If Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) = False Then
                m_ModifyNumber = Reader.GetValue(Reader.GetOrdinal("ModifyNumber"))
            End If

        Catch SysEx As Exception
            ' Rethrows the caught exception, so callers handle column, null-lookup and conversion
            ' failures themselves.
            Throw SysEx
        End Try

    End Sub

#End Region

End Class
