' Holds one row of the SPendingCheques table as ten typed private members, each exposed through a
' guarded property. Rows come in through SetFieldValuesToFieldMembers, which copies the non-null
' reader columns into the members. Changes go out through the setters. Each setter updates its
' member, records the column name in the inherited DirtyFields and stores the new value in
' AssignmentParams under "@param_" plus the column name. Every getter and setter first checks the
' inherited IsAffected flag and throws NoCurrentSPendingChequeException when it is true. The class
' is MustInherit with Protected constructors, so only a derived type can create an instance.
Imports System.Data.OleDb
Imports Fennoren

''' <summary>
''' The Serializable attribute lets the runtime's formatter-based serialization copy every private
''' member below, so any member added later must also be of a serializable type.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSPendingCheque
    Inherits GenericWrapper

    ' *****************************************************************************
    ' Static Table Controller
    ' Pending Postdated Cheques before clearance
    ' *****************************************************************************


#Region "Current Data"
    ''' <summary>
    ''' Each m_ member mirrors the column of the same name. Until a row is loaded or a setter runs,
    ''' it holds its type's default: Nothing for strings, DateTime.MinValue for dates, zero for
    ''' numbers.
    ''' </summary>
    Private m_VoucherNumber As [String]
    Private m_VoucherDate As [DateTime]
    ''' <summary>
    ''' Byte limits SeriesTransId to 0 through 255. The loader converts with CByte, so a stored
    ''' value of 300 raises an OverflowException instead of wrapping.
    ''' </summary>
    Private m_SeriesTransId As [Byte]
    Private m_SeriesName As [String]
    Private m_TransNo As [String]
    Private m_SupplierCode As [String]
    Private m_ChequeNumber As [String]
    Private m_ChequeDate As [DateTime]
    Private m_OurBankCode As [String]
    ''' <summary>
    ''' ChequeAmount is a binary floating-point Double, so decimal amounts are held only
    ''' approximately: 0.1 + 0.2 read from two cheques does not compare equal to 0.3 with =.
    ''' </summary>
    Private m_ChequeAmount As [Double]

    ''' <summary>
    ''' Every property in this region follows the same get/set pattern. The getter returns the
    ''' member only while IsAffected is false. The setter changes the member, DirtyFields and
    ''' AssignmentParams together, so the three stay in step.
    ''' </summary>
    Public Property VoucherNumber() As [String]
        Get
            If Not IsAffected Then
                Return m_VoucherNumber
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                ' The key is "@param_" plus the column name, here "@param_VoucherNumber". If
                ' ExpressionParams already holds it, ExpressionFoundException is thrown before any
                ' state changes, so the member and both collections keep their old contents.
                If Me.ExpressionParams.ContainsKey("@param_" + "VoucherNumber") Then
                    Throw New ExpressionFoundException("VoucherNumber")
                Else
                    m_VoucherNumber = value
                    ' Both DirtyFields and AssignmentParams are written through their indexer by
                    ' key. A repeated assignment to VoucherNumber therefore targets the same
                    ' "VoucherNumber" and "@param_VoucherNumber" keys, carrying the latest value.
                    Me.DirtyFields("VoucherNumber") = "VoucherNumber"
                    Me.AssignmentParams("@param_" + "VoucherNumber") = value
                End If
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Set
    End Property

    Public Property VoucherDate() As [DateTime]
        Get
            If Not IsAffected Then
                Return m_VoucherDate
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal value As [DateTime])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "VoucherDate") Then
                    Throw New ExpressionFoundException("VoucherDate")
                Else
                    m_VoucherDate = value
                    Me.DirtyFields("VoucherDate") = "VoucherDate"
                    Me.AssignmentParams("@param_" + "VoucherDate") = value
                End If
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Set
    End Property

    Public Property SeriesTransId() As [Byte]
        Get
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal value As [Byte])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = value
                    Me.DirtyFields("SeriesTransId") = "SeriesTransId"
                    Me.AssignmentParams("@param_" + "SeriesTransId") = value
                End If
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Set
    End Property

    Public Property SeriesName() As [String]
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = value
                    Me.DirtyFields("SeriesName") = "SeriesName"
                    Me.AssignmentParams("@param_" + "SeriesName") = value
                End If
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Set
    End Property

    Public Property TransNo() As [String]
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = value
                    Me.DirtyFields("TransNo") = "TransNo"
                    Me.AssignmentParams("@param_" + "TransNo") = value
                End If
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Set
    End Property

    Public Property SupplierCode() As [String]
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = value
                    Me.DirtyFields("SupplierCode") = "SupplierCode"
                    Me.AssignmentParams("@param_" + "SupplierCode") = value
                End If
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Set
    End Property

    Public Property ChequeNumber() As [String]
        Get
            If Not IsAffected Then
                Return m_ChequeNumber
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "ChequeNumber") Then
                    Throw New ExpressionFoundException("ChequeNumber")
                Else
                    m_ChequeNumber = value
                    Me.DirtyFields("ChequeNumber") = "ChequeNumber"
                    Me.AssignmentParams("@param_" + "ChequeNumber") = value
                End If
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Set
    End Property

    Public Property ChequeDate() As [DateTime]
        Get
            If Not IsAffected Then
                Return m_ChequeDate
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal value As [DateTime])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "ChequeDate") Then
                    Throw New ExpressionFoundException("ChequeDate")
                Else
                    m_ChequeDate = value
                    Me.DirtyFields("ChequeDate") = "ChequeDate"
                    Me.AssignmentParams("@param_" + "ChequeDate") = value
                End If
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Set
    End Property

    Public Property OurBankCode() As [String]
        Get
            If Not IsAffected Then
                Return m_OurBankCode
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal value As [String])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "OurBankCode") Then
                    Throw New ExpressionFoundException("OurBankCode")
                Else
                    m_OurBankCode = value
                    Me.DirtyFields("OurBankCode") = "OurBankCode"
                    Me.AssignmentParams("@param_" + "OurBankCode") = value
                End If
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No range check is made, so zero or a negative amount is stored and queued like any other
    ''' value.
    ''' </summary>
    Public Property ChequeAmount() As [Double]
        Get
            If Not IsAffected Then
                Return m_ChequeAmount
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal value As [Double])
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_" + "ChequeAmount") Then
                    Throw New ExpressionFoundException("ChequeAmount")
                Else
                    m_ChequeAmount = value
                    Me.DirtyFields("ChequeAmount") = "ChequeAmount"
                    Me.AssignmentParams("@param_" + "ChequeAmount") = value
                End If
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Set
    End Property

#End Region


#Region "Constructors"

    ''' <summary>
    ''' Builds the wrapper without a row condition. The base constructor runs first with the
    ''' connection and the optional transaction, so it executes before Table holds
    ''' "SPendingCheques".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "SPendingCheques"
    End Sub 'New

    ''' <summary>
    ''' Condition, the connection, the optional transaction and IsLockRequired (False unless given)
    ''' go unchanged to the base constructor. Only after it returns is the table name assigned.
    ''' </summary>
    Protected Sub New(ByVal Condition As [String], ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As [Boolean] = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "SPendingCheques"
    End Sub 'New

#End Region

    ''' <summary>
    ''' Copies the reader's current row into the members by column name, so the reader must expose
    ''' all ten columns under these names; GetOrdinal fails for a missing one. The members are
    ''' written directly rather than through the setters, so IsAffected is not checked and
    ''' DirtyFields and AssignmentParams are left untouched. A NULL column is skipped, so a reused
    ''' instance keeps that member's value from an earlier row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The IsDBNull test must come before each conversion, because CStr, CDate, CByte or
            ' CDbl applied to DBNull.Value throws InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherNumber")) Then
                m_VoucherNumber = CStr(Reader.GetValue(Reader.GetOrdinal("VoucherNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then
                ' CDate accepts a DateTime value directly. If the column holds text, CDate parses
                ' it using the current culture's date format.
                m_VoucherDate = CDate(Reader.GetValue(Reader.GetOrdinal("VoucherDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                ' CByte rounds a fractional value to the nearest integer, with ties going to the
                ' even number: 2.5 becomes 2 and 3.5 becomes 4. Any result outside 0 to 255
                ' throws.
                m_SeriesTransId = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) Then
                m_ChequeNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ChequeNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then
                m_ChequeDate = CDate(Reader.GetValue(Reader.GetOrdinal("ChequeDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OurBankCode")) Then
                m_OurBankCode = CStr(Reader.GetValue(Reader.GetOrdinal("OurBankCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then
                ' CDbl turns a Decimal or currency column value into the nearest Double, so a
                ' stored 10.10 may not be held exactly.
                m_ChequeAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")))
            End If
        Catch ex As Exception
            ' Any lookup or conversion failure is passed to the caller. Members assigned before
            ' the failing column keep their new values, so a failed load can leave a mix of old
            ' and new data.
            Throw ex
        End Try
    End Sub 'SetFieldValuesToFieldMembers


#Region "Custom Methods"
#End Region
End Class 'GenericSPendingCheque
