' Abstract data wrapper for rows of the FAVoucherTrans table, built on GenericWrapper in the same
' way as GenericFAVoucherMaster. Each column has a private field and a public property, and both
' accessors throw NoCurrentFAVoucherTransException once IsAffected() returns True. A setter
' rejects a column already present in ExpressionParams, then stores the value, names the column in
' DirtyFields and queues the value in AssignmentParams under "@param_" plus the column name.
' SetFieldValuesToFieldMembers fills the fields directly from a data reader without touching that
' tracking. No Hashtable-based bulk set or get is offered here.
Imports System.Data
Imports System
Imports Fennoren

''' <summary>
''' Only derived classes can be instantiated, through the Protected constructors that set Table to
''' "FAVoucherTrans".
''' </summary>
<Serializable()> Public MustInherit Class GenericFAVoucherTrans
    Inherits GenericWrapper
#Region " Class Member Declarations "
    ''' <summary>
    ''' VoucherDate and VoucherTime are separate Date columns, and each starts at Date.MinValue
    ''' until assigned or loaded from a non-NULL value.
    ''' </summary>
    Private m_VoucherDate As Date
    ''' <summary>
    ''' Integer fields start at 0, so a fresh instance and a row whose column was NULL read back the
    ''' same.
    ''' </summary>
    Private m_VoucherID, m_TransactionNumber, m_Sno, m_LedgerID As Integer
    Private m_VoucherNumber As String
    Private m_VoucherTime As Date
    ''' <summary>
    ''' These Byte fields hold only 0 to 255. Loading a column value outside that range makes the
    ''' implicit conversion in SetFieldValuesToFieldMembers throw an OverflowException.
    ''' </summary>
    Private m_LedgerLinkID, m_SubID, m_IsLinked As Byte
    ''' <summary>
    ''' Amount is stored as a Double, so a decimal column value is converted to binary floating
    ''' point when loaded.
    ''' </summary>
    Private m_Amount As Double
#End Region
#Region " Public Properties "

    Public Property VoucherDate() As Date
        Get
            If Not IsAffected() Then
                Return m_VoucherDate
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_VoucherDate") Then Throw New ExpressionFoundException("VoucherDate")
                m_VoucherDate = Value
                ' The entry is keyed and valued by the column name, so repeated assignments
                ' overwrite one entry instead of adding several.
                DirtyFields("VoucherDate") = "VoucherDate"
                ' The key must match the "@param_" + column-name form checked against
                ' ExpressionParams above. The queued value is the one just stored in the field.
                AssignmentParams("@param_VoucherDate") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
    Public Property VoucherID() As Integer
        Get
            If Not IsAffected() Then
                Return m_VoucherID
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_VoucherID") Then Throw New ExpressionFoundException("VoucherID")
                m_VoucherID = Value
                DirtyFields("VoucherID") = "VoucherID"
                AssignmentParams("@param_VoucherID") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
    Public Property VoucherNumber() As String
        Get
            If Not IsAffected() Then
                Return m_VoucherNumber
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_VoucherNumber") Then Throw New ExpressionFoundException("VoucherNumber")
                m_VoucherNumber = Value
                DirtyFields("VoucherNumber") = "VoucherNumber"
                AssignmentParams("@param_VoucherNumber") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
    Public Property TransactionNumber() As Integer
        Get
            If Not IsAffected() Then
                Return m_TransactionNumber
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_TransactionNumber") Then Throw New ExpressionFoundException("TransactionNumber")
                m_TransactionNumber = Value
                DirtyFields("TransactionNumber") = "TransactionNumber"
                AssignmentParams("@param_TransactionNumber") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
    Public Property Sno() As Integer
        Get
            If Not IsAffected() Then
                Return m_Sno
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Sno") Then Throw New ExpressionFoundException("Sno")
                m_Sno = Value
                DirtyFields("Sno") = "Sno"
                AssignmentParams("@param_Sno") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
    Public Property VoucherTime() As Date
        Get
            If Not IsAffected() Then
                Return m_VoucherTime
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_VoucherTime") Then Throw New ExpressionFoundException("VoucherTime")
                m_VoucherTime = Value
                DirtyFields("VoucherTime") = "VoucherTime"
                AssignmentParams("@param_VoucherTime") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
    Public Property LedgerID() As Integer
        Get
            If Not IsAffected() Then
                Return m_LedgerID
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_LedgerID") Then Throw New ExpressionFoundException("LedgerID")
                m_LedgerID = Value
                DirtyFields("LedgerID") = "LedgerID"
                AssignmentParams("@param_LedgerID") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter takes a Byte, so a caller passing a wider integer above 255 fails at its own
    ''' conversion before this code runs.
    ''' </summary>
    Public Property LedgerLinkID() As Byte
        Get
            If Not IsAffected() Then
                Return m_LedgerLinkID
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_LedgerLinkID") Then Throw New ExpressionFoundException("LedgerLinkID")
                m_LedgerLinkID = Value
                DirtyFields("LedgerLinkID") = "LedgerLinkID"
                AssignmentParams("@param_LedgerLinkID") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
    Public Property SubID() As Byte
        Get
            If Not IsAffected() Then
                Return m_SubID
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_SubID") Then Throw New ExpressionFoundException("SubID")
                m_SubID = Value
                DirtyFields("SubID") = "SubID"
                AssignmentParams("@param_SubID") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
    Public Property Amount() As Double
        Get
            If Not IsAffected() Then
                Return m_Amount
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Amount") Then Throw New ExpressionFoundException("Amount")
                m_Amount = Value
                DirtyFields("Amount") = "Amount"
                AssignmentParams("@param_Amount") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsLinked is a Byte, not a Boolean, so any value from 0 to 255 is accepted and stored exactly
    ''' as given.
    ''' </summary>
    Public Property IsLinked() As Byte
        Get
            If Not IsAffected() Then
                Return m_IsLinked
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_IsLinked") Then Throw New ExpressionFoundException("IsLinked")
                m_IsLinked = Value
                DirtyFields("IsLinked") = "IsLinked"
                AssignmentParams("@param_IsLinked") = Value
            Else
                Throw New NoCurrentFAVoucherTransException
            End If
        End Set
    End Property
#End Region
#Region " Class Constructor "
    ''' <summary>
    ''' Table is assigned only after the base constructor has run, and each CType converts an
    ''' argument to the type it already has.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(CType(Connection, IDbConnection), CType(Transaction, IDbTransaction))
        Table = "FAVoucherTrans"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired (default False) go unchanged to the GenericWrapper constructor,
    ''' and Transaction defaults to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, CType(Connection, IDbConnection), CType(Transaction, IDbTransaction), IsLockRequired)
        Table = "FAVoucherTrans"
    End Sub
#End Region
#Region " Class Method : protected overridable function SetFieldValuesToFieldMembers "
    ''' <summary>
    ''' 	The function retrieves values from the reader and 
    '''		populates member variables representing the database columns
    '''		with the values
    ''' </summary>
    ''' <param name="Reader">IDataReader object</param>
    ''' <remarks>
    '''		This function may be overloaded to meet custom needs 
    ''' </remarks>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are located by name with GetOrdinal, so one missing from the result set throws
        ' instead of being skipped. A NULL column leaves its field unchanged. Values arrive as
        ' Object and are converted implicitly to each field's type, and the narrowing to Byte for
        ' LedgerLinkID, SubID and IsLinked can overflow. Fields are set directly, so nothing is
        ' added to DirtyFields or AssignmentParams.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then m_VoucherDate = Reader.GetValue(Reader.GetOrdinal("VoucherDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherID")) Then m_VoucherID = Reader.GetValue(Reader.GetOrdinal("VoucherID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherNumber")) Then m_VoucherNumber = Reader.GetValue(Reader.GetOrdinal("VoucherNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) Then m_TransactionNumber = Reader.GetValue(Reader.GetOrdinal("TransactionNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Sno")) Then m_Sno = Reader.GetValue(Reader.GetOrdinal("Sno"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherTime")) Then m_VoucherTime = Reader.GetValue(Reader.GetOrdinal("VoucherTime"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerID")) Then m_LedgerID = Reader.GetValue(Reader.GetOrdinal("LedgerID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerLinkID")) Then m_LedgerLinkID = Reader.GetValue(Reader.GetOrdinal("LedgerLinkID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubID")) Then m_SubID = Reader.GetValue(Reader.GetOrdinal("SubID"))
            ' A NULL Amount leaves m_Amount at its current value, which is 0 on a fresh instance,
            ' so NULL and zero read back alike.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = Reader.GetValue(Reader.GetOrdinal("Amount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsLinked")) Then m_IsLinked = Reader.GetValue(Reader.GetOrdinal("IsLinked"))

        Catch ex As Exception
            ' Rethrows the lookup or conversion error. Fields loaded before the failing column
            ' keep their new values.
            Throw ex
        End Try
    End Sub
#End Region
End Class
