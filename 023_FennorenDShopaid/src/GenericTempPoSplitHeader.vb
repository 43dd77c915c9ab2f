' Holds one TempPoSplitHeader row as thirteen typed fields and tracks which of them a caller
' changes, so the base wrapper has what it needs to write them back. Each setter first checks
' IsAffected and throws NoCurrentTempPoSplitHeaderException when it is true. It then throws
' ExpressionFoundException if ExpressionParams already holds "@param_" plus the column name.
' Otherwise it stores the value and records the column in DirtyFields and the value in
' AssignmentParams. Getters apply the same IsAffected guard. SetFieldValuesToFieldMembers copies a
' current reader row into the fields, and only derived classes can construct instances, through
' the two protected constructors, each of which sets Table to "TempPoSplitHeader".
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' MustInherit, so a derived class supplies the concrete type and decides when the reader-loading
''' method is called.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTempPoSplitHeader
    Inherits Fennoren.GenericWrapper

    'field variables
    Private m_PONumber As String
    ''' <summary>
    ''' Both date fields default to DateTime.MinValue until a non-NULL column value or a setter
    ''' replaces them.
    ''' </summary>
    Private m_PODate As DateTime
    Private m_levels As Integer
    Private m_ratio As Double
    Private m_DispatchDate As DateTime
    Private m_ChequeNo As String
    Private m_ModeOfTransport As String
    ''' <summary>
    ''' TotalItems is held as Double like the other totals, so a count read from the database passes
    ''' through CDbl.
    ''' </summary>
    Private m_TotalItems As Double
    Private m_TotalQty As Double
    Private m_TotalGross As Double
    Private m_TotalVat As Double
    Private m_TotalNet As Double
    ''' <summary>
    ''' Boolean defaults to False, so a NULL TransactionValidity column reads back as False on a
    ''' freshly created object.
    ''' </summary>
    Private m_TransactionValidity As Boolean


#Region "Class Properties"
    Public Property PONumber() As String
        Get
            ' The IsAffected check guards reads too, so even inspecting a value throws once the
            ' flag is set.
            If Not IsAffected Then
                Return m_PONumber
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The expression check runs before the assignment, so a rejected set leaves the
                ' field, DirtyFields and AssignmentParams untouched.
                If ExpressionParams.ContainsKey("@param_PONumber") Then
                    Throw New ExpressionFoundException("PONumber")
                Else
                    m_PONumber = Value
                    ' DirtyFields keys are the column names exactly as the table spells them; any
                    ' later use of these keys depends on that spelling.
                    DirtyFields.Item("PONumber") = "PONumber"
                    ' AssignmentParams stores the raw value, so a String field set to Nothing is
                    ' recorded as Nothing rather than as a database NULL marker.
                    AssignmentParams.Item("@param_PONumber") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property PODate() As DateTime
        Get
            If Not IsAffected Then
                Return m_PODate
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PODate") Then
                    Throw New ExpressionFoundException("PODate")
                Else
                    m_PODate = Value
                    DirtyFields.Item("PODate") = "PODate"
                    AssignmentParams.Item("@param_PODate") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The lowercase name "levels" is used for the property, the DirtyFields key, the parameter and
    ''' the reader column; the detail table uses "Levels", so the two spellings must not be unified
    ''' in one place only.
    ''' </summary>
    Public Property levels() As Integer
        Get
            If Not IsAffected Then
                Return m_levels
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' For example, if ExpressionParams already contains "@param_levels", setting
                ' levels to 3 throws ExpressionFoundException("levels") and m_levels keeps its old
                ' value.
                If ExpressionParams.ContainsKey("@param_levels") Then
                    Throw New ExpressionFoundException("levels")
                Else
                    m_levels = Value
                    DirtyFields.Item("levels") = "levels"
                    AssignmentParams.Item("@param_levels") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property ratio() As Double
        Get
            If Not IsAffected Then
                Return m_ratio
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ratio") Then
                    Throw New ExpressionFoundException("ratio")
                Else
                    m_ratio = Value
                    DirtyFields.Item("ratio") = "ratio"
                    AssignmentParams.Item("@param_ratio") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DispatchDate is handled exactly like PODate; the value is passed on as a DateTime, including
    ''' DateTime.MinValue if never set.
    ''' </summary>
    Public Property DispatchDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_DispatchDate
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DispatchDate") Then
                    Throw New ExpressionFoundException("DispatchDate")
                Else
                    m_DispatchDate = Value
                    DirtyFields.Item("DispatchDate") = "DispatchDate"
                    AssignmentParams.Item("@param_DispatchDate") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ChequeNo and ModeOfTransport are free text; no length or format check is made before the
    ''' value is recorded.
    ''' </summary>
    Public Property ChequeNo() As String
        Get
            If Not IsAffected Then
                Return m_ChequeNo
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeNo") Then
                    Throw New ExpressionFoundException("ChequeNo")
                Else
                    m_ChequeNo = Value
                    DirtyFields.Item("ChequeNo") = "ChequeNo"
                    AssignmentParams.Item("@param_ChequeNo") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property ModeOfTransport() As String
        Get
            If Not IsAffected Then
                Return m_ModeOfTransport
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeOfTransport") Then
                    Throw New ExpressionFoundException("ModeOfTransport")
                Else
                    m_ModeOfTransport = Value
                    DirtyFields.Item("ModeOfTransport") = "ModeOfTransport"
                    AssignmentParams.Item("@param_ModeOfTransport") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property TotalItems() As Double
        Get
            If Not IsAffected Then
                Return m_TotalItems
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                Else
                    m_TotalItems = Value
                    DirtyFields.Item("TotalItems") = "TotalItems"
                    AssignmentParams.Item("@param_TotalItems") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property TotalQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalQty
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQty") Then
                    Throw New ExpressionFoundException("TotalQty")
                Else
                    m_TotalQty = Value
                    DirtyFields.Item("TotalQty") = "TotalQty"
                    AssignmentParams.Item("@param_TotalQty") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalGross, TotalVat and TotalNet are set independently; nothing here computes one from the
    ''' others or checks that they agree.
    ''' </summary>
    Public Property TotalGross() As Double
        Get
            If Not IsAffected Then
                Return m_TotalGross
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalGross") Then
                    Throw New ExpressionFoundException("TotalGross")
                Else
                    m_TotalGross = Value
                    DirtyFields.Item("TotalGross") = "TotalGross"
                    AssignmentParams.Item("@param_TotalGross") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property TotalVat() As Double
        Get
            If Not IsAffected Then
                Return m_TotalVat
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalVat") Then
                    Throw New ExpressionFoundException("TotalVat")
                Else
                    m_TotalVat = Value
                    DirtyFields.Item("TotalVat") = "TotalVat"
                    AssignmentParams.Item("@param_TotalVat") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property TotalNet() As Double
        Get
            If Not IsAffected Then
                Return m_TotalNet
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw New ExpressionFoundException("TotalNet")
                Else
                    m_TotalNet = Value
                    DirtyFields.Item("TotalNet") = "TotalNet"
                    AssignmentParams.Item("@param_TotalNet") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionValidity is the only Boolean column in the table.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' As with the other setters, both guards throw before any state changes.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                    AssignmentParams.Item("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitHeaderException
            End If
        End Set
    End Property


#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates an object with no row loaded; Table is assigned only after MyBase.New returns, so
    ''' anything the base constructor does runs before the table name is known.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "TempPoSplitHeader"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass straight to the base constructor, which
    ''' decides how they are used.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' The same table name is set in both constructors; changing it in only one would make the
        ' two ways of creating the object target different tables.
        Table = "TempPoSplitHeader"

    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Expects the reader to be positioned on a row; columns are looked up by name, so extra
    ''' columns in the result are ignored but every one of the thirteen names must exist.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is tested for NULL first, so a NULL value never reaches a conversion
            ' function.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
                m_PONumber = CStr(Reader.GetValue(Reader.GetOrdinal("PONumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
                m_PODate = CDate(Reader.GetValue(Reader.GetOrdinal("PODate")))
            End If
            ' CInt rounds fractional values to the nearest even integer, so 2.5 yields 2 and 3.5
            ' yields 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("levels")) Then
                m_levels = CInt(Reader.GetValue(Reader.GetOrdinal("levels")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then
                m_ratio = CDbl(Reader.GetValue(Reader.GetOrdinal("ratio")))
            End If
            ' CDate accepts a DateTime value as is; a non-date value in this column fails
            ' conversion and is handled by the general catch below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then
                m_DispatchDate = CDate(Reader.GetValue(Reader.GetOrdinal("DispatchDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then
                m_ChequeNo = CStr(Reader.GetValue(Reader.GetOrdinal("ChequeNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeOfTransport")) Then
                m_ModeOfTransport = CStr(Reader.GetValue(Reader.GetOrdinal("ModeOfTransport")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
                ' All five totals convert through CDbl, so a decimal column value becomes a Double
                ' and may not keep exact decimal digits.
                m_TotalItems = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalItems")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
                m_TotalQty = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then
                m_TotalGross = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalGross")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then
                m_TotalVat = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalVat")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
                m_TotalNet = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalNet")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' CBool turns a nonzero numeric value into True and zero into False.
                m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
        Catch ex As IndexOutOfRangeException
            ' An IndexOutOfRangeException comes from GetOrdinal when a column name is absent from
            ' the result; the reader is closed first, so the caller cannot keep reading from it.
            Reader.Close()
            ' The message joins the exception's own text with the table name so the missing column
            ' can be traced to this table.
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Other failures, such as a conversion error, also close the reader and then rethrow
            ' the same exception object.
            Reader.Close()
            Throw ex
        End Try

    End Sub

#End Region

End Class
