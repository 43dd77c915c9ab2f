' Maps one row of the SPendingCheques table onto typed properties of an abstract record built on
' GenericWrapper. GenericWrapper supplies the IsAffected flag, the DirtyFields, AssignmentParams
' and ExpressionParams collections, and the Table name. Values arrive in two ways.
' SetFieldValuesToFieldMembers copies a reader row straight into the private backing fields. Each
' property setter updates its backing field, records the column in DirtyFields and stores a
' matching "@param_" entry in AssignmentParams. Every getter and setter throws
' NoCurrentSPendingChequeException once IsAffected is True, and a setter also throws when its
' parameter name is already in ExpressionParams.
Imports SpecializedCollections
Imports Fennoren.ShopaidExceptions.Fennoren.DShopaid.Exceptions
''' <summary>
''' Declared MustInherit with only Protected constructors, so instances exist only as derived
''' classes. The Serializable attribute lets runtime serialization include the m_ backing fields.
''' </summary>
<Serializable()> Public MustInherit Class GenericSPendingCheque
    Inherits Fennoren.GenericWrapper
    ''' <summary>
    ''' Passes the connection and the optional transaction, which defaults to Nothing, straight to
    ''' the base constructor and then names the table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New has returned, so this class does not supply
        ' "SPendingCheques" while the base constructor runs.
        Table = "SPendingCheques"
    End Sub
    ''' <summary>
    ''' Hands the condition, connection, transaction and lock flag to the base constructor
    ''' unchanged; IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, the table name is set only once the base constructor has
        ' completed.
        Table = "SPendingCheques"
    End Sub
    ''' <summary>
    ''' Every property below follows this same guarded pattern, so VoucherNumber serves as the
    ''' worked case for the others.
    ''' </summary>
    Public Property VoucherNumber() As String
        Get
            ' While IsAffected is True the getter throws instead of returning the value it holds.
            If Not MyBase.IsAffected Then
                Return Me.m_VoucherNumber
            Else
                Throw New NoCurrentSPendingChequeException()
            End If
        End Get
        Set(ByVal Value As String)
            ' Example: with IsAffected False and no "@param_VoucherNumber" in ExpressionParams,
            ' setting "V1" stores "V1" in m_VoucherNumber, sets DirtyFields("VoucherNumber") to
            ' "VoucherNumber" and sets AssignmentParams("@param_VoucherNumber") to "V1".
            If Not MyBase.IsAffected Then
                ' This check runs before any state changes, so when it throws, the backing field,
                ' DirtyFields and AssignmentParams are left exactly as they were.
                If MyBase.ExpressionParams.ContainsKey("@param_VoucherNumber") Then
                    Throw New ExpressionFoundException("VoucherNumber")
                End If
                Me.m_VoucherNumber = Value
                ' The DirtyFields key and value are both the column name, the same name
                ' SetFieldValuesToFieldMembers reads from the reader.
                DirtyFields.Item("VoucherNumber") = "VoucherNumber"
                ' The parameter name is "@param_" plus the column name, the same key the
                ' ExpressionParams check above looks for.
                MyBase.AssignmentParams.Item("@param_VoucherNumber") = Value
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Set
    End Property
    Private m_VoucherNumber As String
    Public Property VoucherDate() As Date
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_VoucherDate
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_VoucherDate") Then
                    Throw New ExpressionFoundException("VoucherDate")
                End If
                Me.m_VoucherDate = Value
                DirtyFields.Item("VoucherDate") = "VoucherDate"
                MyBase.AssignmentParams.Item("@param_VoucherDate") = Value
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Set
    End Property
    Private m_VoucherDate As Date
    ''' <summary>
    ''' SeriesTransId is a Byte here, so only 0 to 255 can be held, and a setter call with a wider
    ''' number does not compile under Option Strict.
    ''' </summary>
    Public Property SeriesTransId() As Byte
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_SeriesTransId
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                End If
                Me.m_SeriesTransId = Value
                DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                MyBase.AssignmentParams.Item("@param_SeriesTransId") = Value
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Set
    End Property
    Private m_SeriesTransId As Byte
    Public Property SeriesName() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_SeriesName
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                Me.m_SeriesName = Value
                DirtyFields.Item("SeriesName") = "SeriesName"
                MyBase.AssignmentParams.Item("@param_SeriesName") = Value
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Set
    End Property
    Private m_SeriesName As String
    Public Property TransNo() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_TransNo
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                Me.m_TransNo = Value
                DirtyFields.Item("TransNo") = "TransNo"
                MyBase.AssignmentParams.Item("@param_TransNo") = Value
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Set
    End Property
    Private m_TransNo As String
    Public Property SupplierCode() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_SupplierCode
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                Me.m_SupplierCode = Value
                DirtyFields.Item("SupplierCode") = "SupplierCode"
                MyBase.AssignmentParams.Item("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Set
    End Property
    Private m_SupplierCode As String
    Public Property ChequeNumber() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_ChequeNumber
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_ChequeNumber") Then
                    Throw New ExpressionFoundException("ChequeNumber")
                End If
                Me.m_ChequeNumber = Value
                DirtyFields.Item("ChequeNumber") = "ChequeNumber"
                MyBase.AssignmentParams.Item("@param_ChequeNumber") = Value
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Set
    End Property
    Private m_ChequeNumber As String
    ''' <summary>
    ''' An unset or never-loaded ChequeDate holds the Date default of 1 January 0001.
    ''' </summary>
    Public Property ChequeDate() As Date
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_ChequeDate
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_ChequeDate") Then
                    Throw New ExpressionFoundException("ChequeDate")
                End If
                Me.m_ChequeDate = Value
                DirtyFields.Item("ChequeDate") = "ChequeDate"
                MyBase.AssignmentParams.Item("@param_ChequeDate") = Value
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Set
    End Property
    Private m_ChequeDate As Date
    Public Property OurBankCode() As String
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_OurBankCode
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_OurBankCode") Then
                    Throw New ExpressionFoundException("OurBankCode")
                End If
                Me.m_OurBankCode = Value
                DirtyFields.Item("OurBankCode") = "OurBankCode"
                MyBase.AssignmentParams.Item("@param_OurBankCode") = Value
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Set
    End Property
    Private m_OurBankCode As String
    ''' <summary>
    ''' ChequeAmount is a Double, so decimal amounts such as 0.1 are stored as binary
    ''' approximations.
    ''' </summary>
    Public Property ChequeAmount() As Double
        Get
            If Not MyBase.IsAffected Then
                Return Me.m_ChequeAmount
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_ChequeAmount") Then
                    Throw New ExpressionFoundException("ChequeAmount")
                End If
                Me.m_ChequeAmount = Value
                DirtyFields.Item("ChequeAmount") = "ChequeAmount"
                MyBase.AssignmentParams.Item("@param_ChequeAmount") = Value
            Else
                Throw New NoCurrentSPendingChequeException
            End If
        End Set
    End Property
    Private m_ChequeAmount As Double
    ''' <summary>
    ''' Derived classes call this with a reader already positioned on a row. It writes the backing
    ''' fields directly and bypasses the setters. That means no IsAffected or ExpressionParams
    ''' checks run, and nothing is added to DirtyFields or AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Each line resolves the ordinal twice. A DBNull column is skipped, so its field keeps
            ' its previous value: Nothing for a String never set, or the prior row's value if the
            ' same object is reloaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherNumber")) Then m_VoucherNumber = Reader.GetValue(Reader.GetOrdinal("VoucherNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then m_VoucherDate = Reader.GetValue(Reader.GetOrdinal("VoucherDate"))
            ' GetValue returns Object, and the assignment converts it to Byte implicitly. A stored
            ' 7 becomes 7, but 300 raises OverflowException, which the general Catch handles.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) Then m_ChequeNumber = Reader.GetValue(Reader.GetOrdinal("ChequeNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then m_ChequeDate = Reader.GetValue(Reader.GetOrdinal("ChequeDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OurBankCode")) Then m_OurBankCode = Reader.GetValue(Reader.GetOrdinal("OurBankCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then m_ChequeAmount = Reader.GetValue(Reader.GetOrdinal("ChequeAmount"))
        Catch ex As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column name the reader lacks. The
            ' reader is closed first, then an ApplicationException is thrown that combines the
            ' exception's message with the Table name.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure also closes the reader before rethrowing. Fields assigned before
            ' the failing column keep their new values, so the object can be left partly loaded.
            ' On success the reader stays open for the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub
End Class
