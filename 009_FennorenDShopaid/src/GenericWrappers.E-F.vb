' Two abstract record wrappers built on GenericWrapper each map one table: a private field holds
' each column, a reader-loading routine fills those fields, and public properties expose them.
' Every getter and setter first checks IsAffected(). While it returns True, both reading and
' writing throw the class's NoCurrent exception. A setter also refuses a column already registered
' in ExpressionParams. Otherwise it writes the field and records the change twice, in two
' inherited collections: the column name goes into DirtyFields and the value goes into
' AssignmentParams under "@param_<Column>". Each constructor calls the base constructor first and
' only then stores the table name in Table, and a subclass must be written before either class can
' be used.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Security.Cryptography
Imports Fennoren
Imports System.Xml.XPath

#Region " Expiry Replacement Items Object Framework "
''' <summary>
''' Represents the ExpiryReplacementItems table
''' </summary>
''' <remarks>You must inherit a wrapper class to add it to the application</remarks>
<System.SerializableAttribute()> _
Public MustInherit Class GenericExpiryReplacementItem
    Inherits GenericWrapper

#Region "Public Properties"

    ''' <summary>
    ''' Backing field for the ClaimNumber column. It is Nothing on a new instance, and it stays
    ''' unchanged when a loaded row holds NULL, because the loader skips NULL columns.
    ''' </summary>
    Private m_ClaimNumber As String
    ''' <summary>
    ''' Read and write access to the claim number, both gated by the same IsAffected() test used by
    ''' every property in this class.
    ''' </summary>
    Public Property ClaimNumber() As String
        Get
            ' The value is returned only while IsAffected() is False. Once it becomes True, even a
            ' read throws, so callers cannot see stale field contents.
            If Not (IsAffected()) Then
                Return m_ClaimNumber
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As String)
            ' The writer applies the IsAffected() check before the expression check. While
            ' IsAffected() is True, the NoCurrent exception wins even if an expression is also
            ' registered for this column.
            If Not (IsAffected()) Then
                ' A column already bound to an expression cannot also take a plain value. The
                ' lookup uses the exact key "@param_ClaimNumber", so the key here and the key
                ' written below must stay spelled alike.
                If (Me.ExpressionParams.ContainsKey("@param_ClaimNumber")) Then
                    Throw New ExpressionFoundException("ClaimNumber")
                Else
                    ' The field, the dirty entry and the parameter change together, and only on
                    ' this branch. A refused write leaves all three as they were.
                    m_ClaimNumber = Value
                    ' Key and value are both the column name. Setting the property twice still
                    ' leaves a single entry.
                    Me.DirtyFields("ClaimNumber") = "ClaimNumber"
                    ' Only the latest value is kept. Setting "A1" and then "B2" leaves
                    ' "@param_ClaimNumber" holding "B2". The value is not checked, so Nothing is
                    ' stored as given.
                    Me.AssignmentParams("@param_ClaimNumber") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date defaults to DateTime.MinValue (1/1/0001 00:00). That is what a new instance, or a row
    ''' whose ClaimDate is NULL, reports.
    ''' </summary>
    Private m_ClaimDate As DateTime
    Public Property ClaimDate() As DateTime
        Get
            If Not (IsAffected()) Then
                Return m_ClaimDate
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected()) Then
                ' Registering "@param_ClaimDate" as an expression makes any later plain assignment
                ' to ClaimDate throw ExpressionFoundException("ClaimDate").
                If (Me.ExpressionParams.ContainsKey("@param_ClaimDate")) Then
                    Throw New ExpressionFoundException("ClaimDate")
                Else
                    m_ClaimDate = Value
                    Me.DirtyFields("ClaimDate") = "ClaimDate"
                    ' The full DateTime, time part included, is placed in the parameter.
                    Me.AssignmentParams("@param_ClaimDate") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer field that defaults to 0, so a NULL ProductCode reads back the same as a stored 0.
    ''' </summary>
    Private m_ProductCode As Integer
    Public Property ProductCode() As Integer
        Get
            If Not (IsAffected()) Then
                Return m_ProductCode
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected()) Then
                ' The refusal is per column: an expression on ProductCode does not block Qty or
                ' any other property.
                If (Me.ExpressionParams.ContainsKey("@param_ProductCode")) Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    Me.DirtyFields("ProductCode") = "ProductCode"
                    ' The boxed Integer is stored under "@param_ProductCode". A later write
                    ' replaces it, and the DirtyFields entry added above stays single.
                    Me.AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double field for Qty, 0 by default and left unchanged by a NULL column.
    ''' </summary>
    Private m_Qty As Double
    Public Property Qty() As Double
        Get
            If Not (IsAffected()) Then
                Return m_Qty
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Qty")) Then
                    Throw New ExpressionFoundException("Qty")
                Else
                    ' Example: setting Qty to 2.5 makes m_Qty 2.5, DirtyFields("Qty") "Qty" and
                    ' AssignmentParams("@param_Qty") 2.5. Setting it to 3 afterwards changes only
                    ' the field and the parameter value.
                    m_Qty = Value
                    Me.DirtyFields("Qty") = "Qty"
                    Me.AssignmentParams("@param_Qty") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double field for FreeQty. It is kept apart from Qty, and each has its own dirty entry and
    ''' parameter.
    ''' </summary>
    Private m_FreeQty As Double
    Public Property FreeQty() As Double
        Get
            If Not (IsAffected()) Then
                Return m_FreeQty
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected()) Then
                ' The expression test runs before any assignment, so a refused FreeQty write
                ' leaves m_FreeQty at its old value.
                If (Me.ExpressionParams.ContainsKey("@param_FreeQty")) Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    m_FreeQty = Value
                    Me.DirtyFields("FreeQty") = "FreeQty"
                    Me.AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Id is stored like any other column. Nothing here makes it read-only.
    ''' </summary>
    Private m_Id As Integer
    Public Property Id() As Integer
        Get
            If Not (IsAffected()) Then
                Return m_Id
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Changing Id passes the same checks as the data columns. A successful write lists
            ' "Id" in DirtyFields and adds "@param_Id" to AssignmentParams like any other column.
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Id")) Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    Me.DirtyFields("Id") = "Id"
                    Me.AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String field for CustomerCode, Nothing until assigned or loaded from a non-null column.
    ''' </summary>
    Private m_CustomerCode As String
    Public Property CustomerCode() As String
        Get
            If Not (IsAffected()) Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CustomerCode")) Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    Me.DirtyFields("CustomerCode") = "CustomerCode"
                    ' The last of this class's seven columns. After every property has been set
                    ' once, DirtyFields holds exactly seven names and AssignmentParams seven
                    ' "@param_" keys, unless some were refused.
                    Me.AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ' Constructor to create a new ExpiryReplacementItem.
    Protected Sub New( _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing _
                    )
        ' Table is assigned only after the base constructor returns. Any code that the base
        ' constructor runs therefore executes before this table name is set.
        MyBase.New(Connection, Transaction)
        ' Store the table name.
        Me.Table = "ExpiryReplacementItems"
    End Sub

    ' Constructor to find the ExpiryReplacementItem using a WHERE clause.
    Protected Sub New( _
                    ByVal Condition As String, _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False _
                    )
        ' Call the MyBase.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Store the table name.
        Me.Table = "ExpiryReplacementItems"
    End Sub

#End Region

#Region "Protected Methods"

    ' Common code to set the field values.
    Protected Overridable Sub SetFieldValuesToFieldMembers( _
                            ByVal Reader As IDataReader _
                            )
        ' The reader must already be positioned on a row. This method only copies column values
        ' and never advances the reader.
        Try

            ' Each column is looked up by name through GetOrdinal, called twice per column. A
            ' column absent from the result set makes the lookup fail and stops the whole load.
            If (Reader.IsDBNull(Reader.GetOrdinal("ClaimNumber")) = False) Then
                ' GetValue returns an Object, and CType converts it to String by Visual Basic
                ' rules. A value that cannot convert throws.
                m_ClaimNumber = CType(Reader.GetValue(Reader.GetOrdinal("ClaimNumber")), String)
            End If

            ' A NULL is skipped rather than mapped to a default. Reloading into a used instance
            ' keeps the earlier value for any column that is now NULL.
            If (Reader.IsDBNull(Reader.GetOrdinal("ClaimDate")) = False) Then
                ' CType to DateTime needs a value convertible to Date. A date string in a
                ' recognised format converts, and anything else throws.
                m_ClaimDate = CType(Reader.GetValue(Reader.GetOrdinal("ClaimDate")), DateTime)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) = False) Then
                ' CType to Integer rounds a fractional value, so 2.5 becomes 2, and throws
                ' OverflowException for numbers outside the Integer range.
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Qty")) = False) Then
                ' The Qty column is converted to Double, widening any integer column value without
                ' loss.
                m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), Double)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) = False) Then
                ' FreeQty is read independently of Qty. A NULL in one leaves only that field
                ' unchanged.
                m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("Id")) = False) Then
                ' Id is loaded like the other columns. Its ordinal comes from the column name, so
                ' the column's position in the query does not matter.
                m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False) Then
                ' CustomerCode is read last. If an earlier column fails, this field keeps whatever
                ' it held before the call.
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), String)
            End If

        Catch ex As Exception
            ' Any failure from the reader or from a conversion leaves through this rethrow. Fields
            ' already copied before the failure stay overwritten, with no rollback.
            Throw ex
        End Try

    End Sub

#End Region

End Class
#End Region

#Region " FA Check Details Object Framework "
''' <summary>
''' Represents the FAChequeDetail table
''' </summary>
''' <remarks>You must inherit a wrapper class to add it to the application</remarks>
<System.SerializableAttribute()> _
Public MustInherit Class GenericFAChequeDetail
    Inherits GenericWrapper

#Region "Public Properties"

    ''' <summary>
    ''' Integer backing field for LinkId, 0 until set or loaded. This class follows the same guard
    ''' and recording pattern as the other class, with its own NoCurrentFAChequeDetailException.
    ''' </summary>
    Private m_LinkId As Integer
    Public Property LinkId() As Integer
        Get
            ' Reads throw NoCurrentFAChequeDetailException whenever IsAffected() returns True.
            If Not (IsAffected()) Then
                Return m_LinkId
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected()) Then
                ' The key "@param_LinkId" must match the one written in AssignmentParams below, so
                ' that the expression check and the assignment refer to the same parameter.
                If (Me.ExpressionParams.ContainsKey("@param_LinkId")) Then
                    Throw New ExpressionFoundException("LinkId")
                Else
                    m_LinkId = Value
                    Me.DirtyFields("LinkId") = "LinkId"
                    ' Setting LinkId to 5 and then to 7 leaves one "LinkId" entry in DirtyFields
                    ' and "@param_LinkId" holding 7.
                    Me.AssignmentParams("@param_LinkId") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' LedgerId is held as a String, although SubId and VoucherId in the same class are Integers. A
    ''' reader column that cannot convert to String makes the load throw.
    ''' </summary>
    Private m_LedgerId As String
    Public Property LedgerId() As String
        Get
            If Not (IsAffected()) Then
                Return m_LedgerId
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LedgerId")) Then
                    Throw New ExpressionFoundException("LedgerId")
                Else
                    m_LedgerId = Value
                    Me.DirtyFields("LedgerId") = "LedgerId"
                    Me.AssignmentParams("@param_LedgerId") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SubId defaults to 0, and a NULL column leaves it at its prior value.
    ''' </summary>
    Private m_SubId As Integer
    Public Property SubId() As Integer
        Get
            If Not (IsAffected()) Then
                Return m_SubId
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_SubId")) Then
                    Throw New ExpressionFoundException("SubId")
                Else
                    m_SubId = Value
                    Me.DirtyFields("SubId") = "SubId"
                    Me.AssignmentParams("@param_SubId") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' VoucherId is a separate column from OriginalVoucherId further down, and each has its own
    ''' parameter key.
    ''' </summary>
    Private m_VoucherId As Integer
    Public Property VoucherId() As Integer
        Get
            If Not (IsAffected()) Then
                Return m_VoucherId
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_VoucherId")) Then
                    Throw New ExpressionFoundException("VoucherId")
                Else
                    m_VoucherId = Value
                    Me.DirtyFields("VoucherId") = "VoucherId"
                    Me.AssignmentParams("@param_VoucherId") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The bank name is a String field, separate from the Integer CollectingBankCode below. Setting
    ''' one never changes the other.
    ''' </summary>
    Private m_CollectingBank As String
    Public Property CollectingBank() As String
        Get
            If Not (IsAffected()) Then
                Return m_CollectingBank
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CollectingBank")) Then
                    Throw New ExpressionFoundException("CollectingBank")
                Else
                    m_CollectingBank = Value
                    Me.DirtyFields("CollectingBank") = "CollectingBank"
                    Me.AssignmentParams("@param_CollectingBank") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' VoucherDate and VoucherTime are two separate DateTime fields. Each defaults to
    ''' DateTime.MinValue and is set, dirtied and loaded on its own.
    ''' </summary>
    Private m_VoucherDate As DateTime
    Public Property VoucherDate() As DateTime
        Get
            If Not (IsAffected()) Then
                Return m_VoucherDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_VoucherDate")) Then
                    Throw New ExpressionFoundException("VoucherDate")
                Else
                    m_VoucherDate = Value
                    Me.DirtyFields("VoucherDate") = "VoucherDate"
                    ' The whole DateTime goes into the parameter, including any time part the
                    ' caller supplied.
                    Me.AssignmentParams("@param_VoucherDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Although it holds a time, this field is a full DateTime, and it is loaded by the same
    ''' CType(…, DateTime) conversion as the date columns.
    ''' </summary>
    Private m_VoucherTime As DateTime
    Public Property VoucherTime() As DateTime
        Get
            If Not (IsAffected()) Then
                Return m_VoucherTime
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_VoucherTime")) Then
                    Throw New ExpressionFoundException("VoucherTime")
                Else
                    m_VoucherTime = Value
                    Me.DirtyFields("VoucherTime") = "VoucherTime"
                    Me.AssignmentParams("@param_VoucherTime") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ChequeNumber is a String, so leading zeros in a value such as "000123" are kept as they
    ''' stand.
    ''' </summary>
    Private m_ChequeNumber As String
    Public Property ChequeNumber() As String
        Get
            If Not (IsAffected()) Then
                Return m_ChequeNumber
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ChequeNumber")) Then
                    Throw New ExpressionFoundException("ChequeNumber")
                Else
                    m_ChequeNumber = Value
                    Me.DirtyFields("ChequeNumber") = "ChequeNumber"
                    Me.AssignmentParams("@param_ChequeNumber") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each of the cheque date fields defaults to DateTime.MinValue. A NULL column therefore reads
    ''' back as 1/1/0001 on a fresh instance.
    ''' </summary>
    Private m_ChequeDate As DateTime
    Public Property ChequeDate() As DateTime
        Get
            If Not (IsAffected()) Then
                Return m_ChequeDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ChequeDate")) Then
                    Throw New ExpressionFoundException("ChequeDate")
                Else
                    m_ChequeDate = Value
                    Me.DirtyFields("ChequeDate") = "ChequeDate"
                    Me.AssignmentParams("@param_ChequeDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The presented date is held independently of the collected date below, and no ordering
    ''' between them is enforced.
    ''' </summary>
    Private m_ChequePresentedDate As DateTime
    Public Property ChequePresentedDate() As DateTime
        Get
            If Not (IsAffected()) Then
                Return m_ChequePresentedDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ChequePresentedDate")) Then
                    Throw New ExpressionFoundException("ChequePresentedDate")
                Else
                    m_ChequePresentedDate = Value
                    Me.DirtyFields("ChequePresentedDate") = "ChequePresentedDate"
                    Me.AssignmentParams("@param_ChequePresentedDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column, field, dirty entry and parameter all use the spelling "ChequeCCollectedDate".
    ''' Renaming the property alone would leave the database names unchanged.
    ''' </summary>
    Private m_ChequeCCollectedDate As DateTime
    Public Property ChequeCCollectedDate() As DateTime
        Get
            If Not (IsAffected()) Then
                Return m_ChequeCCollectedDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected()) Then
                ' The expression key is "@param_ChequeCCollectedDate", the same spelling the
                ' setter writes below, so the check and the write name the same parameter.
                If (Me.ExpressionParams.ContainsKey("@param_ChequeCCollectedDate")) Then
                    Throw New ExpressionFoundException("ChequeCCollectedDate")
                Else
                    m_ChequeCCollectedDate = Value
                    Me.DirtyFields("ChequeCCollectedDate") = "ChequeCCollectedDate"
                    Me.AssignmentParams("@param_ChequeCCollectedDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CollectionStatus is free text. The setter stores any string without checking it against a
    ''' list of values.
    ''' </summary>
    Private m_CollectionStatus As String
    Public Property CollectionStatus() As String
        Get
            If Not (IsAffected()) Then
                Return m_CollectionStatus
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CollectionStatus")) Then
                    Throw New ExpressionFoundException("CollectionStatus")
                Else
                    m_CollectionStatus = Value
                    Me.DirtyFields("CollectionStatus") = "CollectionStatus"
                    Me.AssignmentParams("@param_CollectionStatus") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionValidity is an Integer that takes any value. No range is checked here.
    ''' </summary>
    Private m_TransactionValidity As Integer
    Public Property TransactionValidity() As Integer
        Get
            If Not (IsAffected()) Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_TransactionValidity")) Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The cheque amount is a Double, both in the field and in the parameter stored by the setter.
    ''' </summary>
    Private m_ChequeAmount As Double
    Public Property ChequeAmount() As Double
        Get
            If Not (IsAffected()) Then
                Return m_ChequeAmount
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ChequeAmount")) Then
                    Throw New ExpressionFoundException("ChequeAmount")
                Else
                    m_ChequeAmount = Value
                    Me.DirtyFields("ChequeAmount") = "ChequeAmount"
                    ' The Double value is boxed into AssignmentParams unchanged. Repeated writes
                    ' keep only the last amount.
                    Me.AssignmentParams("@param_ChequeAmount") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' WithdrawDate is DateTime.MinValue until assigned or loaded from a non-null column.
    ''' </summary>
    Private m_WithdrawDate As DateTime
    Public Property WithdrawDate() As DateTime
        Get
            If Not (IsAffected()) Then
                Return m_WithdrawDate
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_WithdrawDate")) Then
                    Throw New ExpressionFoundException("WithdrawDate")
                Else
                    m_WithdrawDate = Value
                    Me.DirtyFields("WithdrawDate") = "WithdrawDate"
                    Me.AssignmentParams("@param_WithdrawDate") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code stored beside the CollectingBank name, with its own dirty entry and parameter.
    ''' </summary>
    Private m_CollectingBankCode As Integer
    Public Property CollectingBankCode() As Integer
        Get
            If Not (IsAffected()) Then
                Return m_CollectingBankCode
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CollectingBankCode")) Then
                    Throw New ExpressionFoundException("CollectingBankCode")
                Else
                    m_CollectingBankCode = Value
                    Me.DirtyFields("CollectingBankCode") = "CollectingBankCode"
                    Me.AssignmentParams("@param_CollectingBankCode") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PartyName is a String that stays Nothing on a new instance until set.
    ''' </summary>
    Private m_PartyName As String
    Public Property PartyName() As String
        Get
            If Not (IsAffected()) Then
                Return m_PartyName
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_PartyName")) Then
                    Throw New ExpressionFoundException("PartyName")
                Else
                    m_PartyName = Value
                    Me.DirtyFields("PartyName") = "PartyName"
                    Me.AssignmentParams("@param_PartyName") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' IssuingBankName, IssuingBankCode, IssuingBankPincode and IssuingBankStation are four
    ''' independent columns. Setting one never touches the others.
    ''' </summary>
    Private m_IssuingBankName As String
    Public Property IssuingBankName() As String
        Get
            If Not (IsAffected()) Then
                Return m_IssuingBankName
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IssuingBankName")) Then
                    Throw New ExpressionFoundException("IssuingBankName")
                Else
                    m_IssuingBankName = Value
                    Me.DirtyFields("IssuingBankName") = "IssuingBankName"
                    Me.AssignmentParams("@param_IssuingBankName") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Integer issuing-bank code defaults to 0, the same value a NULL column leaves on a fresh
    ''' instance.
    ''' </summary>
    Private m_IssuingBankCode As Integer
    Public Property IssuingBankCode() As Integer
        Get
            If Not (IsAffected()) Then
                Return m_IssuingBankCode
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IssuingBankCode")) Then
                    Throw New ExpressionFoundException("IssuingBankCode")
                Else
                    m_IssuingBankCode = Value
                    Me.DirtyFields("IssuingBankCode") = "IssuingBankCode"
                    Me.AssignmentParams("@param_IssuingBankCode") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The pincode is stored as a String, so any leading zeros in it are preserved.
    ''' </summary>
    Private m_IssuingBankPincode As String
    Public Property IssuingBankPincode() As String
        Get
            If Not (IsAffected()) Then
                Return m_IssuingBankPincode
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IssuingBankPincode")) Then
                    Throw New ExpressionFoundException("IssuingBankPincode")
                Else
                    m_IssuingBankPincode = Value
                    Me.DirtyFields("IssuingBankPincode") = "IssuingBankPincode"
                    Me.AssignmentParams("@param_IssuingBankPincode") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    Private m_OriginalVoucherId As Integer
    Public Property OriginalVoucherId() As Integer
        Get
            If Not (IsAffected()) Then
                Return m_OriginalVoucherId
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_OriginalVoucherId")) Then
                    Throw New ExpressionFoundException("OriginalVoucherId")
                Else
                    m_OriginalVoucherId = Value
                    Me.DirtyFields("OriginalVoucherId") = "OriginalVoucherId"
                    Me.AssignmentParams("@param_OriginalVoucherId") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' IssuingBankStation is an Integer, so loading a non-numeric column value through CType
    ''' throws.
    ''' </summary>
    Private m_IssuingBankStation As Integer
    Public Property IssuingBankStation() As Integer
        Get
            If Not (IsAffected()) Then
                Return m_IssuingBankStation
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IssuingBankStation")) Then
                    Throw New ExpressionFoundException("IssuingBankStation")
                Else
                    m_IssuingBankStation = Value
                    Me.DirtyFields("IssuingBankStation") = "IssuingBankStation"
                    Me.AssignmentParams("@param_IssuingBankStation") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' VoucherNumber is a String, while VoucherId is an Integer, and the setter stores it under its
    ''' own parameter key.
    ''' </summary>
    Private m_VoucherNumber As String
    Public Property VoucherNumber() As String
        Get
            If Not (IsAffected()) Then
                Return m_VoucherNumber
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_VoucherNumber")) Then
                    Throw New ExpressionFoundException("VoucherNumber")
                Else
                    m_VoucherNumber = Value
                    Me.DirtyFields("VoucherNumber") = "VoucherNumber"
                    ' The last of this class's twenty-two columns. After all of them are set once,
                    ' DirtyFields holds twenty-two names.
                    Me.AssignmentParams("@param_VoucherNumber") = Value
                End If
            Else
                Throw New NoCurrentFAChequeDetailException()
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ' Constructor to create a new FAChequeDetail.
    Protected Sub New( _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing _
                    )
        ' As in the other class, Table becomes "FAChequeDetail" only after the base constructor
        ' has returned.
        MyBase.New(Connection, Transaction)
        ' Store the table name.
        Me.Table = "FAChequeDetail"
    End Sub

    ' Constructor to find the FAChequeDetail using a WHERE clause.
    Protected Sub New( _
                    ByVal Condition As String, _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False _
                    )
        ' Call the MyBase.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Store the table name.
        Me.Table = "FAChequeDetail"
    End Sub

#End Region

#Region "Protected Methods"

    ' Common code to set the field values.
    Protected Overridable Sub SetFieldValuesToFieldMembers( _
                            ByVal Reader As IDataReader _
                            )
        ' The reader has to be on a row that exposes every one of the twenty-two column names
        ' looked up below. This method never moves the reader.
        Try

            ' Columns are copied in declaration order. A failure at any column leaves the earlier
            ' fields already overwritten and the later ones unchanged.
            If (Reader.IsDBNull(Reader.GetOrdinal("LinkId")) = False) Then
                m_LinkId = CType(Reader.GetValue(Reader.GetOrdinal("LinkId")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("LedgerId")) = False) Then
                m_LedgerId = CType(Reader.GetValue(Reader.GetOrdinal("LedgerId")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("SubId")) = False) Then
                m_SubId = CType(Reader.GetValue(Reader.GetOrdinal("SubId")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("VoucherId")) = False) Then
                m_VoucherId = CType(Reader.GetValue(Reader.GetOrdinal("VoucherId")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) = False) Then
                m_CollectingBank = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBank")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) = False) Then
                ' A DateTime column converts directly, and a NULL keeps the field's previous
                ' value.
                m_VoucherDate = CType(Reader.GetValue(Reader.GetOrdinal("VoucherDate")), DateTime)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("VoucherTime")) = False) Then
                ' VoucherTime is read through the same DateTime conversion as VoucherDate.
                m_VoucherTime = CType(Reader.GetValue(Reader.GetOrdinal("VoucherTime")), DateTime)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) = False) Then
                m_ChequeNumber = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNumber")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) = False) Then
                m_ChequeDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeDate")), DateTime)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ChequePresentedDate")) = False) Then
                m_ChequePresentedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequePresentedDate")), DateTime)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ChequeCCollectedDate")) = False) Then
                ' The column name here must match the database spelling "ChequeCCollectedDate"
                ' exactly, or GetOrdinal fails.
                m_ChequeCCollectedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeCCollectedDate")), DateTime)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CollectionStatus")) = False) Then
                m_CollectionStatus = CType(Reader.GetValue(Reader.GetOrdinal("CollectionStatus")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False) Then
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) = False) Then
                ' A numeric ChequeAmount converts to Double, and a string column value converts
                ' only if Visual Basic can parse it as a number.
                m_ChequeAmount = CType(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")), Double)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("WithdrawDate")) = False) Then
                m_WithdrawDate = CType(Reader.GetValue(Reader.GetOrdinal("WithdrawDate")), DateTime)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("CollectingBankCode")) = False) Then
                m_CollectingBankCode = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBankCode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("PartyName")) = False) Then
                m_PartyName = CType(Reader.GetValue(Reader.GetOrdinal("PartyName")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IssuingBankName")) = False) Then
                m_IssuingBankName = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankName")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IssuingBankCode")) = False) Then
                ' CType rounds a fractional code and throws OverflowException outside the Integer
                ' range.
                m_IssuingBankCode = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankCode")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IssuingBankPincode")) = False) Then
                m_IssuingBankPincode = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankPincode")), String)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("OriginalVoucherId")) = False) Then
                m_OriginalVoucherId = CType(Reader.GetValue(Reader.GetOrdinal("OriginalVoucherId")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("IssuingBankStation")) = False) Then
                m_IssuingBankStation = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankStation")), Integer)
            End If
            If (Reader.IsDBNull(Reader.GetOrdinal("VoucherNumber")) = False) Then
                ' VoucherNumber is the final column. It is loaded only if every lookup and
                ' conversion before it succeeded.
                m_VoucherNumber = CType(Reader.GetValue(Reader.GetOrdinal("VoucherNumber")), String)
            End If

        Catch ex As Exception
            ' Exceptions from GetOrdinal, IsDBNull, GetValue or CType reach the caller through
            ' this rethrow, and fields already copied stay as they are.
            Throw ex
        End Try

    End Sub

#End Region

End Class

#End Region
