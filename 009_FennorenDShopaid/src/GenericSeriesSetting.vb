' Maps one row of the SeriesSettings table onto a set of typed members: a name, an integer
' TransID, and ten Boolean flags. Values come in from a data reader through
' SetFieldValuesToFieldMembers, which writes the private members directly. Values go out through
' the property setters, which record the column in DirtyFields and its value under an "@param_"
' key in AssignmentParams. Every getter and setter first checks the inherited IsAffected flag and
' throws NoCurrentSeriesSettingException when it is True, so the members can be read or changed
' only while it is False.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.DAL

''' <summary>
''' Abstract base that a concrete series-setting class derives from. It adds per-column members and
''' the table name to the row handling inherited from GenericWrapper.
''' </summary>
<Serializable()> Public MustInherit Class GenericSeriesSetting : Inherits GenericWrapper

    ''' <summary>
    ''' Backing members are written both by the setters and by SetFieldValuesToFieldMembers. Before
    ''' any load or set they hold the type defaults: 0, Nothing and False.
    ''' </summary>
    Private m_TransID As Integer
    Private m_SeriesName As String
    Private m_isCashAllowed As Boolean
    Private m_isCreditAllowed As Boolean
    Private m_isCreditCardAllowed As Boolean
    Private m_isCouponAllowed As Boolean
    Private m_isPrintAllowed As Boolean
    Private m_isDiscountAllowed As Boolean
    Private m_IncludeInReports As Boolean
    Private m_isChequeAllowed As Boolean
    Private m_IsPaymentDetail As Boolean
    Private m_AllowTallyLink As Boolean

    ''' <summary>
    ''' The pattern here repeats in each property below. The getter returns the cached member. The
    ''' setter updates the member and records the change, unless the same column already has an
    ''' entry in ExpressionParams.
    ''' </summary>
    Public Property TransID() As Integer
        Get
            ' With IsAffected True, even a plain read throws instead of returning a possibly stale
            ' cached value.
            If Not Me.IsAffected Then
                Return m_TransID
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The expression check comes before any assignment. If "@param_TransID" is already
                ' in ExpressionParams, ExpressionFoundException("TransID") is thrown and
                ' m_TransID, DirtyFields and AssignmentParams all keep their previous state.
                If ExpressionParams.ContainsKey("@param_TransID") Then
                    Throw New ExpressionFoundException("TransID")
                Else
                    m_TransID = Value
                    ' Both dictionaries are keyed by column, so repeated sets never add
                    ' duplicates. Setting TransID to 5 and then to 7 leaves one DirtyFields entry
                    ' "TransID" and one AssignmentParams entry "@param_TransID" holding 7.
                    DirtyFields("TransID") = "TransID"
                    AssignmentParams("@param_TransID") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Nothing value passes straight through to m_SeriesName and to AssignmentParams; the setter
    ''' does no checking of the string.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    Public Property isCashAllowed() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isCashAllowed
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isCashAllowed") Then
                    Throw New ExpressionFoundException("isCashAllowed")
                Else
                    m_isCashAllowed = Value
                    DirtyFields("isCashAllowed") = "isCashAllowed"
                    AssignmentParams("@param_isCashAllowed") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    Public Property isCreditAllowed() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isCreditAllowed
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isCreditAllowed") Then
                    Throw New ExpressionFoundException("isCreditAllowed")
                Else
                    m_isCreditAllowed = Value
                    DirtyFields("isCreditAllowed") = "isCreditAllowed"
                    AssignmentParams("@param_isCreditAllowed") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    Public Property isCreditCardAllowed() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isCreditCardAllowed
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isCreditCardAllowed") Then
                    Throw New ExpressionFoundException("isCreditCardAllowed")
                Else
                    m_isCreditCardAllowed = Value
                    DirtyFields("isCreditCardAllowed") = "isCreditCardAllowed"
                    AssignmentParams("@param_isCreditCardAllowed") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    Public Property isCouponAllowed() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isCouponAllowed
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isCouponAllowed") Then
                    Throw New ExpressionFoundException("isCouponAllowed")
                Else
                    m_isCouponAllowed = Value
                    DirtyFields("isCouponAllowed") = "isCouponAllowed"
                    AssignmentParams("@param_isCouponAllowed") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    Public Property isPrintAllowed() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isPrintAllowed
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isPrintAllowed") Then
                    Throw New ExpressionFoundException("isPrintAllowed")
                Else
                    m_isPrintAllowed = Value
                    DirtyFields("isPrintAllowed") = "isPrintAllowed"
                    AssignmentParams("@param_isPrintAllowed") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    Public Property isDiscountAllowed() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isDiscountAllowed
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isDiscountAllowed") Then
                    Throw New ExpressionFoundException("isDiscountAllowed")
                Else
                    m_isDiscountAllowed = Value
                    DirtyFields("isDiscountAllowed") = "isDiscountAllowed"
                    AssignmentParams("@param_isDiscountAllowed") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    Public Property IncludeInReports() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IncludeInReports
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IncludeInReports") Then
                    Throw New ExpressionFoundException("IncludeInReports")
                Else
                    m_IncludeInReports = Value
                    DirtyFields("IncludeInReports") = "IncludeInReports"
                    AssignmentParams("@param_IncludeInReports") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Flags are declared in a different order from the columns read in
    ''' SetFieldValuesToFieldMembers. Members are matched by column name, never by position.
    ''' </summary>
    Public Property isChequeAllowed() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isChequeAllowed
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isChequeAllowed") Then
                    Throw New ExpressionFoundException("isChequeAllowed")
                Else
                    m_isChequeAllowed = Value
                    DirtyFields("isChequeAllowed") = "isChequeAllowed"
                    AssignmentParams("@param_isChequeAllowed") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    Public Property IsPaymentDetail() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsPaymentDetail
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsPaymentDetail") Then
                    Throw New ExpressionFoundException("IsPaymentDetail")
                Else
                    m_IsPaymentDetail = Value
                    DirtyFields("IsPaymentDetail") = "IsPaymentDetail"
                    AssignmentParams("@param_IsPaymentDetail") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last flag; each setter throws the same NoCurrentSeriesSettingException type, whichever
    ''' property it belongs to.
    ''' </summary>
    Public Property AllowTallyLink() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_AllowTallyLink
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AllowTallyLink") Then
                    Throw New ExpressionFoundException("AllowTallyLink")
                Else
                    m_AllowTallyLink = Value
                    DirtyFields("AllowTallyLink") = "AllowTallyLink"
                    AssignmentParams("@param_AllowTallyLink") = Value
                End If
            Else
                Throw New NoCurrentSeriesSettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned after the base constructor returns. It therefore names "SeriesSettings" by
    ''' the time any derived constructor body runs.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "SeriesSettings"
    End Sub

    ''' <summary>
    ''' The Condition text, the optional transaction and the lock flag are passed through to the
    ''' base unchanged. IsLockRequired defaults to False, so callers opt in to locking.
    ''' </summary>
    Protected Sub New(ByVal [Condition] As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New([Condition], Connection, Transaction, IsLockRequired)
        Me.Table = "SeriesSettings"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the backing members, so Reader must already be
    ''' positioned on a row. It writes the fields directly rather than through the properties. As a
    ''' result, loaded values add nothing to DirtyFields or AssignmentParams and skip the IsAffected
    ''' and expression checks.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A DBNull column leaves its member untouched rather than resetting it. After a second
            ' load, a null isCashAllowed keeps whatever the previous row or setter left there.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransID")) Then
                ' CType converts the boxed column value, so an int column arrives as Integer. A
                ' value that cannot convert raises InvalidCastException inside the Try.
                m_TransID = CType(Reader.GetValue(Reader.GetOrdinal("TransID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isCashAllowed")) Then
                m_isCashAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isCashAllowed")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isCreditAllowed")) Then
                m_isCreditAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isCreditAllowed")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isCreditCardAllowed")) Then
                m_isCreditCardAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isCreditCardAllowed")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isCouponAllowed")) Then
                m_isCouponAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isCouponAllowed")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isPrintAllowed")) Then
                m_isPrintAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isPrintAllowed")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isDiscountAllowed")) Then
                m_isDiscountAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isDiscountAllowed")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IncludeInReports")) Then
                m_IncludeInReports = CType(Reader.GetValue(Reader.GetOrdinal("IncludeInReports")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isChequeAllowed")) Then
                m_isChequeAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isChequeAllowed")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsPaymentDetail")) Then
                m_IsPaymentDetail = CType(Reader.GetValue(Reader.GetOrdinal("IsPaymentDetail")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowTallyLink")) Then
                m_AllowTallyLink = CType(Reader.GetValue(Reader.GetOrdinal("AllowTallyLink")), Boolean)
            End If
        Catch ex As System.Exception
            ' Any failure is passed on to the caller, and members assigned before the failing
            ' column keep their new values. For example, a bad isCouponAllowed leaves TransID
            ' through isCreditCardAllowed already updated.
            Throw ex
        End Try
    End Sub

End Class
