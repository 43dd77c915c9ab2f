' Maps one row of the CPendingCheques table onto typed fields and records every change so that the
' base wrapper can write the row back. Each property getter and setter first checks IsAffected and
' throws NoCurrentCPendingChequeException when it is set. A setter refuses a column that already
' has an entry in ExpressionParams, then stores the value and marks it in DirtyFields and
' AssignmentParams. The constructors hand the connection, transaction and optional condition to
' the base class and name the table. SetFieldValuesToFieldMembers copies a data reader's current
' row into the fields, and any value that is later assigned through a setter is marked again as a
' change.
Imports System.Data.SqlTypes

<Serializable()> _
Public MustInherit Class GenericCPendingCheque
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing fields hold the row's current values. SetFieldValuesToFieldMembers writes them
    ''' directly, without marking anything dirty, so loaded values are not treated as changes. Only
    ''' the setters record changes.
    ''' </summary>
    Private m_ReceiptNumber As Integer
    Private m_ReceiptDate As Date
    ''' <summary>
    ''' Declared as Byte, so values range from 0 to 255. A column value of 300 makes CByte throw an
    ''' OverflowException while loading.
    ''' </summary>
    Private m_SeriesTransId As Byte
    Private m_SeriesName As String
    Private m_TransNo As String
    Private m_CustomerCode As Integer
    Private m_ChequeNumber As String
    Private m_ChequeDate As Date
    Private m_IssuingBankcode As String
    Private m_IssuingBankPinCode As String
    Private m_IssuingBankStation As String
    Private m_CollectingBank As String
    ''' <summary>
    ''' Date is a value type and cannot be Nothing. If the column is NULL, the field keeps its
    ''' previous value, which on a fresh instance is 1 January of year 1.
    ''' </summary>
    Private m_ChequePresentedDate As Date
    ''' <summary>
    ''' Double holds the amount as binary floating point, so decimal amounts may not be stored
    ''' exactly. For example, 0.1 + 0.2 does not compare equal to 0.3.
    ''' </summary>
    Private m_ChequeAmount As Double
    Private m_CollectingBankCode As String
    Private m_IssuingBank As String
    Private m_CollectionSManCode As Integer

    Public Property ReceiptNumber() As Integer
        Get
            ' Reading a value is refused while IsAffected is True, so callers cannot see values
            ' that the wrapper no longer treats as current.
            If Not IsAffected Then
                Return m_ReceiptNumber
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A column is set either by a literal value or by a parameter already registered
                ' in ExpressionParams, but not both. When the key exists, the exception is thrown
                ' before the field or the change lists are touched, so the object stays as it was.
                If ExpressionParams.ContainsKey("@param_ReceiptNumber") Then
                    Throw New Fennoren.ExpressionFoundException("ReceiptNumber")
                End If
                m_ReceiptNumber = Value
                ' The entry is keyed by the property name, so setting the same property twice
                ' writes to the same key rather than adding a second name.
                DirtyFields("ReceiptNumber") = "ReceiptNumber"
                ' The key matches the one checked in ExpressionParams above. The stored value is
                ' the latest assignment, so after setting 5 and then 7 the parameter holds 7.
                AssignmentParams("@param_ReceiptNumber") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property ReceiptDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReceiptDate
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                ' The same conflict check applies to dates. A ReceiptDate already bound through
                ' ExpressionParams cannot also be given a literal date.
                If ExpressionParams.ContainsKey("@param_ReceiptDate") Then
                    Throw New Fennoren.ExpressionFoundException("ReceiptDate")
                End If
                m_ReceiptDate = Value
                DirtyFields("ReceiptDate") = "ReceiptDate"
                AssignmentParams("@param_ReceiptDate") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property SeriesTransId() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As Byte)
            ' Because Value is already a Byte, the caller's conversion decides the range.
            ' Assigning from an Integer of 256 fails before the setter runs.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesTransId")
                End If
                m_SeriesTransId = Value
                DirtyFields("SeriesTransId") = "SeriesTransId"
                AssignmentParams("@param_SeriesTransId") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            ' A Nothing string is accepted and stored as it is. The setter does no length or
            ' content check, so any limit comes from the column definition.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New Fennoren.ExpressionFoundException("TransNo")
                End If
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentCPendingChequeException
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
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property ChequeNumber() As String
        Get
            If Not IsAffected Then
                Return m_ChequeNumber
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            ' Cheque numbers are kept as strings, so leading zeros such as "000123" are preserved
            ' rather than lost to a numeric conversion.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeNumber") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeNumber")
                End If
                m_ChequeNumber = Value
                DirtyFields("ChequeNumber") = "ChequeNumber"
                AssignmentParams("@param_ChequeNumber") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property ChequeDate() As Date
        Get
            If Not IsAffected Then
                Return m_ChequeDate
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeDate") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeDate")
                End If
                m_ChequeDate = Value
                DirtyFields("ChequeDate") = "ChequeDate"
                AssignmentParams("@param_ChequeDate") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The lowercase "c" in IssuingBankcode is used consistently in the parameter key, the
    ''' dirty-field name and the reader column name. It differs from CollectingBankCode, so copy the
    ''' spelling exactly when editing.
    ''' </summary>
    Public Property IssuingBankcode() As String
        Get
            If Not IsAffected Then
                Return m_IssuingBankcode
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuingBankcode") Then
                    Throw New Fennoren.ExpressionFoundException("IssuingBankcode")
                End If
                m_IssuingBankcode = Value
                DirtyFields("IssuingBankcode") = "IssuingBankcode"
                AssignmentParams("@param_IssuingBankcode") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property IssuingBankPinCode() As String
        Get
            If Not IsAffected Then
                Return m_IssuingBankPinCode
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuingBankPinCode") Then
                    Throw New Fennoren.ExpressionFoundException("IssuingBankPinCode")
                End If
                m_IssuingBankPinCode = Value
                DirtyFields("IssuingBankPinCode") = "IssuingBankPinCode"
                AssignmentParams("@param_IssuingBankPinCode") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property IssuingBankStation() As String
        Get
            If Not IsAffected Then
                Return m_IssuingBankStation
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuingBankStation") Then
                    Throw New Fennoren.ExpressionFoundException("IssuingBankStation")
                End If
                m_IssuingBankStation = Value
                DirtyFields("IssuingBankStation") = "IssuingBankStation"
                AssignmentParams("@param_IssuingBankStation") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property CollectingBank() As String
        Get
            If Not IsAffected Then
                Return m_CollectingBank
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectingBank") Then
                    Throw New Fennoren.ExpressionFoundException("CollectingBank")
                End If
                m_CollectingBank = Value
                DirtyFields("CollectingBank") = "CollectingBank"
                AssignmentParams("@param_CollectingBank") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property ChequePresentedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ChequePresentedDate
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As Date)
            ' Setting a presented date marks it as dirty even if the value equals the loaded one.
            ' No comparison is made before recording the change.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequePresentedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ChequePresentedDate")
                End If
                m_ChequePresentedDate = Value
                DirtyFields("ChequePresentedDate") = "ChequePresentedDate"
                AssignmentParams("@param_ChequePresentedDate") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property ChequeAmount() As Double
        Get
            If Not IsAffected Then
                Return m_ChequeAmount
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As Double)
            ' The amount is stored without any sign or range check, so zero and negative values
            ' are recorded just like positive ones.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeAmount") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeAmount")
                End If
                m_ChequeAmount = Value
                DirtyFields("ChequeAmount") = "ChequeAmount"
                AssignmentParams("@param_ChequeAmount") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property CollectingBankCode() As String
        Get
            If Not IsAffected Then
                Return m_CollectingBankCode
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectingBankCode") Then
                    Throw New Fennoren.ExpressionFoundException("CollectingBankCode")
                End If
                m_CollectingBankCode = Value
                DirtyFields("CollectingBankCode") = "CollectingBankCode"
                AssignmentParams("@param_CollectingBankCode") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property IssuingBank() As String
        Get
            If Not IsAffected Then
                Return m_IssuingBank
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuingBank") Then
                    Throw New Fennoren.ExpressionFoundException("IssuingBank")
                End If
                m_IssuingBank = Value
                DirtyFields("IssuingBank") = "IssuingBank"
                AssignmentParams("@param_IssuingBank") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property
    Public Property CollectionSManCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CollectionSManCode
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' This is the last property with the same guard sequence: the IsAffected check, then
            ' the ExpressionParams conflict check, then the field, DirtyFields and
            ' AssignmentParams updates in that order.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectionSManCode") Then
                    Throw New Fennoren.ExpressionFoundException("CollectionSManCode")
                End If
                m_CollectionSManCode = Value
                DirtyFields("CollectionSManCode") = "CollectionSManCode"
                AssignmentParams("@param_CollectionSManCode") = Value
            Else
                Throw New NoCurrentCPendingChequeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is set only after MyBase.New returns, so any work done inside the base constructor
    ''' runs before Table holds "CPendingCheques".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "CPendingCheques"
    End Sub
    ''' <summary>
    ''' This overload also passes a Condition string and an IsLockRequired flag, which defaults to
    ''' False, to the base constructor. Their use is left entirely to the base class.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CPendingCheques"
    End Sub
    ''' <summary>
    ''' Each column is found by name with GetOrdinal, so the reader's column order does not matter,
    ''' but every listed column must be present in the result. NULL columns are skipped, and
    ''' non-null values are converted with CInt, CDate, CByte, CStr or CDbl to the field's type.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As Data.IDataReader)
        Try
            ' The IsDBNull test must come before the conversion, because CInt on DBNull throws an
            ' InvalidCastException. A skipped column leaves the field unchanged, so an instance
            ' loaded twice keeps the earlier row's value where the new row has NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptNumber")) Then
                m_ReceiptNumber = CInt(Reader.GetValue(Reader.GetOrdinal("ReceiptNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptDate")) Then
                m_ReceiptDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReceiptDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                ' CByte throws an OverflowException for values outside 0 to 255. That exception
                ' falls to the general handler below, which closes the reader and rethrows.
                m_SeriesTransId = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) Then
                ' CStr on a column of another type, such as a numeric cheque number, converts it
                ' to its string form instead of failing.
                m_ChequeNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ChequeNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then
                m_ChequeDate = CDate(Reader.GetValue(Reader.GetOrdinal("ChequeDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBankcode")) Then
                m_IssuingBankcode = CStr(Reader.GetValue(Reader.GetOrdinal("IssuingBankcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBankPinCode")) Then
                m_IssuingBankPinCode = CStr(Reader.GetValue(Reader.GetOrdinal("IssuingBankPinCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBankStation")) Then
                m_IssuingBankStation = CStr(Reader.GetValue(Reader.GetOrdinal("IssuingBankStation")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) Then
                m_CollectingBank = CStr(Reader.GetValue(Reader.GetOrdinal("CollectingBank")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequePresentedDate")) Then
                m_ChequePresentedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ChequePresentedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then
                ' CDbl converts decimal or money column values to Double, which can change the
                ' last digits of large or very precise amounts.
                m_ChequeAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBankCode")) Then
                m_CollectingBankCode = CStr(Reader.GetValue(Reader.GetOrdinal("CollectingBankCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBank")) Then
                m_IssuingBank = CStr(Reader.GetValue(Reader.GetOrdinal("IssuingBank")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectionSManCode")) Then
                ' All 17 fields are read in one pass inside a single Try. The first missing or
                ' unconvertible column stops the load, so fields after it keep their earlier
                ' values.
                m_CollectionSManCode = CInt(Reader.GetValue(Reader.GetOrdinal("CollectionSManCode")))
            End If

        Catch ex As IndexOutOfRangeException
            ' A missing column name makes GetOrdinal throw an IndexOutOfRangeException. The reader
            ' is closed before this handler throws its ApplicationException, whose message places
            ' ex.Message and Table into fixed text, for example "The Field X does not exist in
            ' table CPendingCheques" when ex.Message is "X".
            Reader.Close()
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Both handlers close the reader before leaving, so after a failure the caller holds a
            ' closed reader. On success the reader is left open for the caller to close.
            Reader.Close()
            ' Throw ex rethrows the same exception object, and its stack trace then starts from
            ' this point rather than from the line that failed.
            Throw ex
        End Try
    End Sub
End Class
