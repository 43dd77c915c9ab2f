' Holds one row of the CreditDebitNote table in fifteen typed fields and records edits for the
' GenericWrapper base. Every property reads or writes its m_ field only while IsAffected is False,
' and otherwise throws NoCurrentCreditDebitNoteException. A setter first refuses a column whose
' "@param_" key already sits in ExpressionParams. It then stores the value, marks the column in
' DirtyFields and queues the value in AssignmentParams. SetFieldValuesToFieldMembers loads all
' fifteen fields from a reader row by column name and skips NULLs. The two constructors differ
' only in passing a Condition and lock flag to the base; both then name the table.
Option Explicit On

Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DataAccess

Imports Fennoren.DShopaid.Utilities

''' <summary>
''' Only a derived class can be created, through the Protected constructors; the Serializable
''' attribute lets the runtime's serializers process instances.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCreditDebitNote
    Inherits GenericWrapper

    ''' <summary>
    ''' Each m_ field mirrors the column of the same name. The fields are written only by the
    ''' setters and by SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_Notenumber As Integer
    ''' <summary>
    ''' A Byte holds only 0 to 255, so a SeriesTransId column value outside that range fails to load
    ''' rather than wrapping.
    ''' </summary>
    Private m_SeriesTransId As Byte
    Private m_SeriesName As String
    Private m_TransNo As String
    Private m_TransactionDate As DateTime
    Private m_Type As Integer
    ''' <summary>
    ''' CustomerCode is numeric and SupplierCode is text, so the two codes cannot be compared or
    ''' swapped without conversion.
    ''' </summary>
    Private m_CustomerCode As Integer
    Private m_SupplierCode As String
    Private m_Description As String
    ''' <summary>
    ''' Amount is a Double, so decimal fractions such as 0.1 are held only approximately.
    ''' </summary>
    Private m_Amount As Double
    Private m_TransactionValidity As Integer
    ''' <summary>
    ''' Date and time of cancellation are kept in two separate DateTime fields, each loaded from its
    ''' own column.
    ''' </summary>
    Private m_CancelledDate As DateTime
    Private m_CancelledTime As DateTime
    Private m_CancelledUser As String
    Private m_CancellationReason As String

    ''' <summary>
    ''' All fifteen properties share one pattern. The get and the set both require IsAffected to be
    ''' False. The set also requires that no expression is registered for the column, and only then
    ''' records the column as dirty and queues its value.
    ''' </summary>
    Public Property Notenumber() As Integer

        Get
            ' While IsAffected is True even a read fails, so callers must check that state before
            ' touching any property.
            If Not Me.IsAffected Then
                Return m_Notenumber
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' This key must match the AssignmentParams key below exactly; otherwise a value
                ' and an expression could both be queued for Notenumber.
                If Me.ExpressionParams.ContainsKey("@param_Notenumber") Then
                    Throw New ExpressionFoundException("Notenumber")
                Else
                    m_Notenumber = Value
                    ' Key assignment keeps one DirtyFields entry per column however often the
                    ' property is set, and the later value replaces the earlier one in
                    ' AssignmentParams.
                    Me.DirtyFields("Notenumber") = "Notenumber"

                    Me.AssignmentParams("@param_Notenumber") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    ''' <summary>
    ''' Callers holding an Integer must convert it to Byte before assigning. For example, CByte(300)
    ''' throws OverflowException before this setter is reached.
    ''' </summary>
    Public Property SeriesTransId() As Byte

        Get
            If Not Me.IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                Else
                    m_SeriesTransId = Value
                    Me.DirtyFields("SeriesTransId") = "SeriesTransId"

                    Me.AssignmentParams("@param_SeriesTransId") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    Public Property SeriesName() As String

        Get
            If Not Me.IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    Me.DirtyFields("SeriesName") = "SeriesName"

                    Me.AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    Public Property TransNo() As String

        Get
            If Not Me.IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    Me.DirtyFields("TransNo") = "TransNo"

                    Me.AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    Public Property TransactionDate() As DateTime

        Get
            If Not Me.IsAffected Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionDate") Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    m_TransactionDate = Value
                    Me.DirtyFields("TransactionDate") = "TransactionDate"

                    Me.AssignmentParams("@param_TransactionDate") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    ''' <summary>
    ''' The property is named Type, so reflection and column lookups use exactly "Type"; it does not
    ''' replace the GetType method inherited from Object.
    ''' </summary>
    Public Property Type() As Integer

        Get
            If Not Me.IsAffected Then
                Return m_Type
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Type") Then
                    Throw New ExpressionFoundException("Type")
                Else
                    m_Type = Value
                    Me.DirtyFields("Type") = "Type"

                    Me.AssignmentParams("@param_Type") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    Public Property CustomerCode() As Integer

        Get
            If Not Me.IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    Me.DirtyFields("CustomerCode") = "CustomerCode"

                    Me.AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    ''' <summary>
    ''' SupplierCode takes text, unlike the Integer CustomerCode, so an empty string and Nothing are
    ''' both accepted here without a check.
    ''' </summary>
    Public Property SupplierCode() As String

        Get
            If Not Me.IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    Me.DirtyFields("SupplierCode") = "SupplierCode"

                    Me.AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    Public Property Description() As String

        Get
            If Not Me.IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    m_Description = Value
                    Me.DirtyFields("Description") = "Description"

                    Me.AssignmentParams("@param_Description") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    ''' <summary>
    ''' The Double value is queued as is; any rounding to the column's precision happens after it
    ''' leaves this class.
    ''' </summary>
    Public Property Amount() As Double

        Get
            If Not Me.IsAffected Then
                Return m_Amount
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                Else
                    m_Amount = Value
                    Me.DirtyFields("Amount") = "Amount"

                    Me.AssignmentParams("@param_Amount") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    ''' <summary>
    ''' TransactionValidity is a plain Integer with no range check here; any value is queued.
    ''' </summary>
    Public Property TransactionValidity() As Integer

        Get
            If Not Me.IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    Me.DirtyFields("TransactionValidity") = "TransactionValidity"

                    Me.AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    ''' <summary>
    ''' CancelledDate and CancelledTime are set independently, so a caller recording a cancellation
    ''' must set both if both columns should change.
    ''' </summary>
    Public Property CancelledDate() As DateTime

        Get
            If Not Me.IsAffected Then
                Return m_CancelledDate
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CancelledDate") Then
                    Throw New ExpressionFoundException("CancelledDate")
                Else
                    m_CancelledDate = Value
                    Me.DirtyFields("CancelledDate") = "CancelledDate"

                    Me.AssignmentParams("@param_CancelledDate") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    Public Property CancelledTime() As DateTime

        Get
            If Not Me.IsAffected Then
                Return m_CancelledTime
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CancelledTime") Then
                    Throw New ExpressionFoundException("CancelledTime")
                Else
                    m_CancelledTime = Value
                    Me.DirtyFields("CancelledTime") = "CancelledTime"

                    Me.AssignmentParams("@param_CancelledTime") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    Public Property CancelledUser() As String

        Get
            If Not Me.IsAffected Then
                Return m_CancelledUser
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CancelledUser") Then
                    Throw New ExpressionFoundException("CancelledUser")
                Else
                    m_CancelledUser = Value
                    Me.DirtyFields("CancelledUser") = "CancelledUser"

                    Me.AssignmentParams("@param_CancelledUser") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property
    Public Property CancellationReason() As String

        Get
            If Not Me.IsAffected Then
                Return m_CancellationReason
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CancellationReason") Then
                    Throw New ExpressionFoundException("CancellationReason")
                Else
                    m_CancellationReason = Value
                    Me.DirtyFields("CancellationReason") = "CancellationReason"

                    Me.AssignmentParams("@param_CancellationReason") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitNoteException()
            End If

        End Set

    End Property

    ''' <summary>
    ''' Table is set after the base constructor returns, so any work done inside the base
    ''' constructor runs before the table name is assigned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "CreditDebitNote"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired go unchanged to GenericWrapper, and Table is assigned
    ''' afterwards, as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CreditDebitNote"

    End Sub
    ''' <summary>
    ''' Writes fields directly from the reader without going through the setters, so loading marks
    ''' nothing dirty and queues no parameters. All fifteen columns must be present, because
    ''' GetOrdinal fails on a missing name. An override in a derived class should call MyBase to
    ''' keep these fields loaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A NULL column leaves its field at its previous value. For example, CancelledDate
            ' stays DateTime.MinValue on a fresh instance when the note was never cancelled.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Notenumber")) Then
                m_Notenumber = CType(Reader.GetValue(Reader.GetOrdinal("Notenumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                ' CType to Byte throws OverflowException for a value outside 0 to 255, such as
                ' 256; the Catch below passes it on.
                m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Type")) Then
                m_Type = CType(Reader.GetValue(Reader.GetOrdinal("Type")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                ' A numeric column of another width converts through CType. A value beyond the
                ' Integer range, or text, raises an exception instead.
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then
                ' A decimal or money column converts to Double here. For example, 10.10 becomes
                ' the nearest Double, which may differ in its last digits.
                m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
                m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledTime")) Then
                ' CancelledTime is read as a full DateTime, so its date part is whatever the
                ' column supplies, not necessarily the value in CancelledDate.
                m_CancelledTime = CType(Reader.GetValue(Reader.GetOrdinal("CancelledTime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
                m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationReason")) Then
                m_CancellationReason = CType(Reader.GetValue(Reader.GetOrdinal("CancellationReason")), String)
            End If

        Catch ex As Exception

            ' Fields assigned before the failing column keep their new values, so after an
            ' exception this object can mix the new row with earlier data.
            Throw (ex)
        End Try
    End Sub

End Class
