' Maps one row of the FALinkedLedgers table onto an abstract, serializable data object built on
' GenericWrapper. Forty typed fields hold the row's columns, and SetFieldValuesToFieldMembers
' fills them from an IDataReader. A public property wraps each field: its setter records the
' change in the inherited DirtyFields and AssignmentParams tables, keyed by the column name and by
' "@param_" plus that name, and refuses the write when ExpressionParams already holds the
' parameter. Every getter and setter throws NoCurrentFALinkedLedgerException while the inherited
' IsAffected flag is True. SetProperties and GetProperties use reflection to set or read many
' columns at once by name through a Hashtable.
#Region "Namespaces"

Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System.Reflection
Imports System.IO.IsolatedStorage
Imports System.Security
Imports System.Security.Cryptography
Imports System.Collections
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.XPath
Imports System.Xml.Serialization

Imports System.Windows.Forms


#End Region


#Region "Generic FALinkedLedger Object"
''' <summary>
''' FALinkedLedger Generic Data  Object For FALinkedLedgers
''' </summary>
<System.Serializable()> Public MustInherit Class GenericFALinkedLedger
    Inherits GenericWrapper

    ' Fields For: ID
    Private m_ID As Decimal
    ' Fields For: LinkID
    Private m_LinkID As Byte
    ' Fields For: LedgerId
    Private m_LedgerId As String
    ' Fields For: SubID
    Private m_SubID As Byte
    ' Fields For: LedgerName
    Private m_LedgerName As String
    ' Fields For: GroupId
    Private m_GroupId As Integer
    ' Fields For: Hierarchy
    Private m_Hierarchy As String
    ' Fields For: TPB
    Private m_TPB As String
    ' Fields For: OpeningBalance
    Private m_OpeningBalance As Double
    ' Fields For: JanCr
    Private m_JanCr As Double
    ' Fields For: JanDb
    Private m_JanDb As Double
    ' Fields For: FebCr
    Private m_FebCr As Double
    ' Fields For: FebDb
    Private m_FebDb As Double
    ' Fields For: MarCr
    Private m_MarCr As Double
    ' Fields For: MarDb
    Private m_MarDb As Double
    ' Fields For: AprCr
    Private m_AprCr As Double
    ' Fields For: AprDb
    Private m_AprDb As Double
    ' Fields For: MayCr
    Private m_MayCr As Double
    ' Fields For: MayDb
    Private m_MayDb As Double
    ' Fields For: JunCr
    Private m_JunCr As Double
    ' Fields For: JunDb
    Private m_JunDb As Double
    ' Fields For: JulCr
    Private m_JulCr As Double
    ' Fields For: JulDb
    Private m_JulDb As Double
    ' Fields For: AugCr
    Private m_AugCr As Double
    ' Fields For: AugDb
    Private m_AugDb As Double
    ' Fields For: SepCr
    Private m_SepCr As Double
    ' Fields For: SepDb
    Private m_SepDb As Double
    ' Fields For: OctCr
    Private m_OctCr As Double
    ' Fields For: OctDb
    Private m_OctDb As Double
    ' Fields For: NovCr
    Private m_NovCr As Double
    ' Fields For: NovDb
    Private m_NovDb As Double
    ' Fields For: DecCr
    Private m_DecCr As Double
    ' Fields For: DecDb
    Private m_DecDb As Double
    ' Fields For: YearlyCr
    Private m_YearlyCr As Double
    ' Fields For: YearlyDb
    Private m_YearlyDb As Double
    ' Fields For: IsActive
    Private m_IsActive As Boolean
    ' Fields For: CreatedByUser
    Private m_CreatedByUser As String
    ' Fields For: CreationDate
    Private m_CreationDate As DateTime
    ' Fields For: ModifiedByUser
    Private m_ModifiedByUser As String
    ' Fields For: ModifiedDate
    Private m_ModifiedDate As DateTime

    ''' <summary>
    ''' Protected Constructor For FALinkedLedger Object
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The connection and the optional transaction go straight to the base constructor. Table
        ' is assigned only after that constructor has returned.
        MyBase.New(Connection, Transaction)
        ' Member names in this class carry no table prefix, so this string is where the
        ' FALinkedLedgers table name comes from. Both constructors assign the same value.
        Table = "FALinkedLedgers"
    End Sub

    ''' <summary>
    ''' Protected Constructor For FALinkedLedger Object
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' This overload also passes a Condition string and the IsLockRequired flag, which is False
        ' by default, to the base constructor. This class does not use either of them itself.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Set after MyBase.New, as in the first constructor, so both construction paths end with
        ' the same Table value whatever Condition was given.
        Table = "FALinkedLedgers"
    End Sub

    ''' <summary>
    ''' Protected Function For FALinkedLedger Object reads and set values to fields from the passed datareader.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Each column below follows the same pattern. GetOrdinal finds the column's position by
        ' name, IsDBNull skips it when the value is NULL, and otherwise Visual Basic's implicit
        ' conversion turns GetValue's Object result into the field's type. GetOrdinal throws
        ' IndexOutOfRangeException for a name the reader lacks, so the current row must expose all
        ' 40 columns named here. A NULL leaves the field's previous value, which on a new object
        ' is 0, False, Nothing or DateTime.MinValue.
        Try
            ' Setting Values For: ID
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' ID is a Decimal, so any numeric value within Decimal's range converts without
                ' loss. Loading writes only the m_ fields and leaves DirtyFields and
                ' AssignmentParams untouched, so a freshly read row is not marked as changed.
                m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
            End If
            ' Setting Values For: LinkID
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinkID")) Then
                ' m_LinkID is a Byte, so the conversion accepts only 0 to 255. A stored value such
                ' as 300 raises OverflowException here, the Catch passes it on, and the load stops
                ' with the earlier fields already set.
                m_LinkID = Reader.GetValue(Reader.GetOrdinal("LinkID"))
            End If
            ' Setting Values For: LedgerId
            If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerId")) Then
                ' Strings are assigned as read. A NULL LedgerId keeps the field's earlier value
                ' instead of clearing it.
                m_LedgerId = Reader.GetValue(Reader.GetOrdinal("LedgerId"))
            End If
            ' Setting Values For: SubID
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubID")) Then
                ' SubID is also a Byte, so it has the same 0 to 255 limit as LinkID.
                m_SubID = Reader.GetValue(Reader.GetOrdinal("SubID"))
            End If
            ' Setting Values For: LedgerName
            If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerName")) Then
                m_LedgerName = Reader.GetValue(Reader.GetOrdinal("LedgerName"))
            End If
            ' Setting Values For: GroupId
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupId")) Then
                ' GroupId converts to a 32-bit Integer. A value beyond about plus or minus 2.1
                ' billion throws OverflowException.
                m_GroupId = Reader.GetValue(Reader.GetOrdinal("GroupId"))
            End If
            ' Setting Values For: Hierarchy
            If Not Reader.IsDBNull(Reader.GetOrdinal("Hierarchy")) Then
                ' Hierarchy is copied as a plain string. Nothing here splits or interprets its
                ' contents.
                m_Hierarchy = Reader.GetValue(Reader.GetOrdinal("Hierarchy"))
            End If
            ' Setting Values For: TPB
            If Not Reader.IsDBNull(Reader.GetOrdinal("TPB")) Then
                m_TPB = Reader.GetValue(Reader.GetOrdinal("TPB"))
            End If
            ' Setting Values For: OpeningBalance
            If Not Reader.IsDBNull(Reader.GetOrdinal("OpeningBalance")) Then
                ' OpeningBalance and every monthly and yearly amount below are Doubles, so a
                ' decimal-typed column is converted to binary floating point. A stored 0.1, for
                ' example, becomes the nearest Double rather than exactly 0.1.
                m_OpeningBalance = Reader.GetValue(Reader.GetOrdinal("OpeningBalance"))
            End If
            ' Setting Values For: JanCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("JanCr")) Then
                ' Credit and debit columns are read in pairs from January through December, each
                ' into its own field. Nothing in this method totals them or checks them against
                ' each other.
                m_JanCr = Reader.GetValue(Reader.GetOrdinal("JanCr"))
            End If
            ' Setting Values For: JanDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("JanDb")) Then
                m_JanDb = Reader.GetValue(Reader.GetOrdinal("JanDb"))
            End If
            ' Setting Values For: FebCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("FebCr")) Then
                m_FebCr = Reader.GetValue(Reader.GetOrdinal("FebCr"))
            End If
            ' Setting Values For: FebDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("FebDb")) Then
                m_FebDb = Reader.GetValue(Reader.GetOrdinal("FebDb"))
            End If
            ' Setting Values For: MarCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarCr")) Then
                m_MarCr = Reader.GetValue(Reader.GetOrdinal("MarCr"))
            End If
            ' Setting Values For: MarDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarDb")) Then
                m_MarDb = Reader.GetValue(Reader.GetOrdinal("MarDb"))
            End If
            ' Setting Values For: AprCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("AprCr")) Then
                m_AprCr = Reader.GetValue(Reader.GetOrdinal("AprCr"))
            End If
            ' Setting Values For: AprDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("AprDb")) Then
                m_AprDb = Reader.GetValue(Reader.GetOrdinal("AprDb"))
            End If
            ' Setting Values For: MayCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("MayCr")) Then
                m_MayCr = Reader.GetValue(Reader.GetOrdinal("MayCr"))
            End If
            ' Setting Values For: MayDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("MayDb")) Then
                m_MayDb = Reader.GetValue(Reader.GetOrdinal("MayDb"))
            End If
            ' Setting Values For: JunCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("JunCr")) Then
                m_JunCr = Reader.GetValue(Reader.GetOrdinal("JunCr"))
            End If
            ' Setting Values For: JunDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("JunDb")) Then
                m_JunDb = Reader.GetValue(Reader.GetOrdinal("JunDb"))
            End If
            ' Setting Values For: JulCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("JulCr")) Then
                m_JulCr = Reader.GetValue(Reader.GetOrdinal("JulCr"))
            End If
            ' Setting Values For: JulDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("JulDb")) Then
                m_JulDb = Reader.GetValue(Reader.GetOrdinal("JulDb"))
            End If
            ' Setting Values For: AugCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("AugCr")) Then
                m_AugCr = Reader.GetValue(Reader.GetOrdinal("AugCr"))
            End If
            ' Setting Values For: AugDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("AugDb")) Then
                m_AugDb = Reader.GetValue(Reader.GetOrdinal("AugDb"))
            End If
            ' Setting Values For: SepCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("SepCr")) Then
                m_SepCr = Reader.GetValue(Reader.GetOrdinal("SepCr"))
            End If
            ' Setting Values For: SepDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("SepDb")) Then
                m_SepDb = Reader.GetValue(Reader.GetOrdinal("SepDb"))
            End If
            ' Setting Values For: OctCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("OctCr")) Then
                m_OctCr = Reader.GetValue(Reader.GetOrdinal("OctCr"))
            End If
            ' Setting Values For: OctDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("OctDb")) Then
                m_OctDb = Reader.GetValue(Reader.GetOrdinal("OctDb"))
            End If
            ' Setting Values For: NovCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("NovCr")) Then
                m_NovCr = Reader.GetValue(Reader.GetOrdinal("NovCr"))
            End If
            ' Setting Values For: NovDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("NovDb")) Then
                m_NovDb = Reader.GetValue(Reader.GetOrdinal("NovDb"))
            End If
            ' Setting Values For: DecCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("DecCr")) Then
                m_DecCr = Reader.GetValue(Reader.GetOrdinal("DecCr"))
            End If
            ' Setting Values For: DecDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("DecDb")) Then
                m_DecDb = Reader.GetValue(Reader.GetOrdinal("DecDb"))
            End If
            ' Setting Values For: YearlyCr
            If Not Reader.IsDBNull(Reader.GetOrdinal("YearlyCr")) Then
                ' YearlyCr and YearlyDb come from their own columns, like the months. No code in
                ' this class sums the twelve monthly fields into them, so they hold whatever the
                ' row stores.
                m_YearlyCr = Reader.GetValue(Reader.GetOrdinal("YearlyCr"))
            End If
            ' Setting Values For: YearlyDb
            If Not Reader.IsDBNull(Reader.GetOrdinal("YearlyDb")) Then
                m_YearlyDb = Reader.GetValue(Reader.GetOrdinal("YearlyDb"))
            End If
            ' Setting Values For: IsActive
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' A bit column arrives as Boolean. A numeric column would also convert, with 0
                ' giving False and any other number giving True.
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            ' Setting Values For: CreatedByUser
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                ' The audit columns are read like the rest. A NULL CreatedByUser or ModifiedByUser
                ' leaves the field Nothing on a new object.
                m_CreatedByUser = Reader.GetValue(Reader.GetOrdinal("CreatedByUser"))
            End If
            ' Setting Values For: CreationDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' CreationDate and ModifiedDate are DateTime value types, so a NULL date leaves
                ' DateTime.MinValue on a new object, not a null.
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            ' Setting Values For: ModifiedByUser
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                m_ModifiedByUser = Reader.GetValue(Reader.GetOrdinal("ModifiedByUser"))
            End If
            ' Setting Values For: ModifiedDate
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
        Catch ex As Exception
            ' Any failure, whether a missing column or a failed conversion, reaches the caller.
            ' Fields assigned before the failing column keep their new values, so the object can
            ' end up partly loaded.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Property for the field: ID
    ''' </summary>
    Public Property ID() As Decimal
        Get
            ' Every getter in this class starts with this test. While the inherited IsAffected
            ' flag is True, the stored value is not returned.
            If Not IsAffected Then
                Return m_ID
            Else
                ' The same exception type is used by every getter and setter, so callers can catch
                ' one type for the whole class.
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Decimal)
            ' Setters repeat the IsAffected test, so once it is True the object can be neither
            ' read nor changed through its properties.
            If Not IsAffected Then
                ' If ExpressionParams already contains this parameter name, the setter throws
                ' ExpressionFoundException with the column name. In that case the field,
                ' DirtyFields and AssignmentParams are all left as they were.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    ' In every setter the field, the DirtyFields entry keyed by the column name,
                    ' and the AssignmentParams entry keyed by "@param_" plus the column name
                    ' change together. Setting ID to 42 leaves m_ID = 42, DirtyFields("ID") = "ID"
                    ' and AssignmentParams("@param_ID") = 42.
                    m_ID = Value
                    ' The column name is both the key and the value, so assigning the same
                    ' property twice writes to the same key again.
                    DirtyFields("ID") = "ID"
                    ' A second assignment writes under the same parameter name, so the last value
                    ' assigned is the one recorded.
                    AssignmentParams("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: LinkID
    ''' </summary>
    Public Property LinkID() As Byte
        Get
            If Not IsAffected Then
                Return m_LinkID
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Byte)
            ' Value is already a Byte when the setter runs, so any range error from converting a
            ' wider number happens at the call site. The setter itself makes no range check.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LinkID") Then
                    Throw New ExpressionFoundException("LinkID")
                Else
                    m_LinkID = Value
                    DirtyFields("LinkID") = "LinkID"
                    AssignmentParams("@param_LinkID") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: LedgerId
    ''' </summary>
    Public Property LedgerId() As String
        Get
            If Not IsAffected Then
                Return m_LedgerId
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As String)
            ' Only the IsAffected and ExpressionParams tests guard string setters. No length or
            ' format check is made.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LedgerId") Then
                    Throw New ExpressionFoundException("LedgerId")
                Else
                    ' Nothing is accepted and stored as is, in both the field and
                    ' AssignmentParams.
                    m_LedgerId = Value
                    DirtyFields("LedgerId") = "LedgerId"
                    AssignmentParams("@param_LedgerId") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: SubID
    ''' </summary>
    Public Property SubID() As Byte
        Get
            If Not IsAffected Then
                Return m_SubID
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Byte)
            ' Same 0 to 255 Byte range as LinkID. Setting SubID does not touch LinkID or any other
            ' field.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubID") Then
                    Throw New ExpressionFoundException("SubID")
                Else
                    m_SubID = Value
                    DirtyFields("SubID") = "SubID"
                    AssignmentParams("@param_SubID") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: LedgerName
    ''' </summary>
    Public Property LedgerName() As String
        Get
            If Not IsAffected Then
                Return m_LedgerName
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As String)
            ' Same pattern as LedgerId. The parameter checked is "@param_LedgerName", exactly the
            ' column name with the prefix. SetProperties builds the same form by removing spaces
            ' from its keys.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LedgerName") Then
                    Throw New ExpressionFoundException("LedgerName")
                Else
                    m_LedgerName = Value
                    DirtyFields("LedgerName") = "LedgerName"
                    AssignmentParams("@param_LedgerName") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: GroupId
    ''' </summary>
    Public Property GroupId() As Integer
        Get
            If Not IsAffected Then
                Return m_GroupId
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' GroupId accepts any Integer, including zero and negatives. No check ties it to other
            ' rows.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GroupId") Then
                    Throw New ExpressionFoundException("GroupId")
                Else
                    m_GroupId = Value
                    DirtyFields("GroupId") = "GroupId"
                    AssignmentParams("@param_GroupId") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: Hierarchy
    ''' </summary>
    Public Property Hierarchy() As String
        Get
            If Not IsAffected Then
                Return m_Hierarchy
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Hierarchy") Then
                    Throw New ExpressionFoundException("Hierarchy")
                Else
                    ' The string is stored verbatim. Nothing here parses or validates it against
                    ' other ledgers.
                    m_Hierarchy = Value
                    DirtyFields("Hierarchy") = "Hierarchy"
                    AssignmentParams("@param_Hierarchy") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: TPB
    ''' </summary>
    Public Property TPB() As String
        Get
            If Not IsAffected Then
                Return m_TPB
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TPB") Then
                    Throw New ExpressionFoundException("TPB")
                Else
                    ' TPB is recorded exactly as given, with no conversion or trimming.
                    m_TPB = Value
                    DirtyFields("TPB") = "TPB"
                    AssignmentParams("@param_TPB") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: OpeningBalance
    ''' </summary>
    Public Property OpeningBalance() As Double
        Get
            If Not IsAffected Then
                Return m_OpeningBalance
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            ' No range check is made, so any Double, including negative values, reaches
            ' AssignmentParams unchanged.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OpeningBalance") Then
                    Throw New ExpressionFoundException("OpeningBalance")
                Else
                    m_OpeningBalance = Value
                    DirtyFields("OpeningBalance") = "OpeningBalance"
                    AssignmentParams("@param_OpeningBalance") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: JanCr
    ''' </summary>
    Public Property JanCr() As Double
        Get
            If Not IsAffected Then
                Return m_JanCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_JanCr") Then
                    Throw New ExpressionFoundException("JanCr")
                Else
                    ' Each monthly credit and debit property is independent. Changing JanCr marks
                    ' only JanCr as dirty and does not alter YearlyCr or any other month.
                    m_JanCr = Value
                    DirtyFields("JanCr") = "JanCr"
                    AssignmentParams("@param_JanCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: JanDb
    ''' </summary>
    Public Property JanDb() As Double
        Get
            If Not IsAffected Then
                Return m_JanDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_JanDb") Then
                    Throw New ExpressionFoundException("JanDb")
                Else
                    ' A debit has its own column. Setting both JanCr and JanDb produces two
                    ' DirtyFields entries and two parameters, "@param_JanCr" and "@param_JanDb".
                    m_JanDb = Value
                    DirtyFields("JanDb") = "JanDb"
                    AssignmentParams("@param_JanDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: FebCr
    ''' </summary>
    Public Property FebCr() As Double
        Get
            ' Like every getter, this returns the field itself, whatever set it: the last reader
            ' load, a setter call, or SetProperties when the value's type matched.
            If Not IsAffected Then
                Return m_FebCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FebCr") Then
                    Throw New ExpressionFoundException("FebCr")
                Else
                    m_FebCr = Value
                    DirtyFields("FebCr") = "FebCr"
                    AssignmentParams("@param_FebCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: FebDb
    ''' </summary>
    Public Property FebDb() As Double
        Get
            If Not IsAffected Then
                Return m_FebDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FebDb") Then
                    Throw New ExpressionFoundException("FebDb")
                Else
                    m_FebDb = Value
                    DirtyFields("FebDb") = "FebDb"
                    AssignmentParams("@param_FebDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: MarCr
    ''' </summary>
    Public Property MarCr() As Double
        Get
            If Not IsAffected Then
                Return m_MarCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            ' The ExpressionParams test runs before any write, so a refused MarCr leaves the
            ' previous month values and tracking entries exactly as they were.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarCr") Then
                    Throw New ExpressionFoundException("MarCr")
                Else
                    m_MarCr = Value
                    DirtyFields("MarCr") = "MarCr"
                    AssignmentParams("@param_MarCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: MarDb
    ''' </summary>
    Public Property MarDb() As Double
        Get
            If Not IsAffected Then
                Return m_MarDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarDb") Then
                    Throw New ExpressionFoundException("MarDb")
                Else
                    m_MarDb = Value
                    DirtyFields("MarDb") = "MarDb"
                    AssignmentParams("@param_MarDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: AprCr
    ''' </summary>
    Public Property AprCr() As Double
        Get
            If Not IsAffected Then
                Return m_AprCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AprCr") Then
                    Throw New ExpressionFoundException("AprCr")
                Else
                    m_AprCr = Value
                    DirtyFields("AprCr") = "AprCr"
                    AssignmentParams("@param_AprCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: AprDb
    ''' </summary>
    Public Property AprDb() As Double
        Get
            If Not IsAffected Then
                Return m_AprDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AprDb") Then
                    Throw New ExpressionFoundException("AprDb")
                Else
                    m_AprDb = Value
                    DirtyFields("AprDb") = "AprDb"
                    AssignmentParams("@param_AprDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: MayCr
    ''' </summary>
    Public Property MayCr() As Double
        Get
            If Not IsAffected Then
                Return m_MayCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MayCr") Then
                    Throw New ExpressionFoundException("MayCr")
                Else
                    m_MayCr = Value
                    DirtyFields("MayCr") = "MayCr"
                    AssignmentParams("@param_MayCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: MayDb
    ''' </summary>
    Public Property MayDb() As Double
        Get
            If Not IsAffected Then
                Return m_MayDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MayDb") Then
                    Throw New ExpressionFoundException("MayDb")
                Else
                    m_MayDb = Value
                    DirtyFields("MayDb") = "MayDb"
                    AssignmentParams("@param_MayDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: JunCr
    ''' </summary>
    Public Property JunCr() As Double
        Get
            If Not IsAffected Then
                Return m_JunCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            ' Zero is an ordinary value here. Setting JunCr to 1500.5 and then to 0 leaves m_JunCr
            ' at 0 and AssignmentParams("@param_JunCr") at 0, and JunCr stays marked in
            ' DirtyFields.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_JunCr") Then
                    Throw New ExpressionFoundException("JunCr")
                Else
                    m_JunCr = Value
                    DirtyFields("JunCr") = "JunCr"
                    AssignmentParams("@param_JunCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: JunDb
    ''' </summary>
    Public Property JunDb() As Double
        Get
            If Not IsAffected Then
                Return m_JunDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_JunDb") Then
                    Throw New ExpressionFoundException("JunDb")
                Else
                    m_JunDb = Value
                    DirtyFields("JunDb") = "JunDb"
                    AssignmentParams("@param_JunDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: JulCr
    ''' </summary>
    Public Property JulCr() As Double
        Get
            If Not IsAffected Then
                Return m_JulCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_JulCr") Then
                    Throw New ExpressionFoundException("JulCr")
                Else
                    m_JulCr = Value
                    DirtyFields("JulCr") = "JulCr"
                    AssignmentParams("@param_JulCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: JulDb
    ''' </summary>
    Public Property JulDb() As Double
        Get
            If Not IsAffected Then
                Return m_JulDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_JulDb") Then
                    Throw New ExpressionFoundException("JulDb")
                Else
                    m_JulDb = Value
                    DirtyFields("JulDb") = "JulDb"
                    AssignmentParams("@param_JulDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: AugCr
    ''' </summary>
    Public Property AugCr() As Double
        Get
            If Not IsAffected Then
                Return m_AugCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AugCr") Then
                    Throw New ExpressionFoundException("AugCr")
                Else
                    m_AugCr = Value
                    DirtyFields("AugCr") = "AugCr"
                    AssignmentParams("@param_AugCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: AugDb
    ''' </summary>
    Public Property AugDb() As Double
        Get
            If Not IsAffected Then
                Return m_AugDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AugDb") Then
                    Throw New ExpressionFoundException("AugDb")
                Else
                    m_AugDb = Value
                    DirtyFields("AugDb") = "AugDb"
                    AssignmentParams("@param_AugDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: SepCr
    ''' </summary>
    Public Property SepCr() As Double
        Get
            If Not IsAffected Then
                Return m_SepCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SepCr") Then
                    Throw New ExpressionFoundException("SepCr")
                Else
                    m_SepCr = Value
                    DirtyFields("SepCr") = "SepCr"
                    AssignmentParams("@param_SepCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: SepDb
    ''' </summary>
    Public Property SepDb() As Double
        Get
            If Not IsAffected Then
                Return m_SepDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SepDb") Then
                    Throw New ExpressionFoundException("SepDb")
                Else
                    m_SepDb = Value
                    DirtyFields("SepDb") = "SepDb"
                    AssignmentParams("@param_SepDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: OctCr
    ''' </summary>
    Public Property OctCr() As Double
        Get
            ' Before any load or assignment this returns 0, the Double default. A getter alone
            ' cannot tell that apart from a stored zero.
            If Not IsAffected Then
                Return m_OctCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OctCr") Then
                    Throw New ExpressionFoundException("OctCr")
                Else
                    m_OctCr = Value
                    DirtyFields("OctCr") = "OctCr"
                    AssignmentParams("@param_OctCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: OctDb
    ''' </summary>
    Public Property OctDb() As Double
        Get
            If Not IsAffected Then
                Return m_OctDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OctDb") Then
                    Throw New ExpressionFoundException("OctDb")
                Else
                    m_OctDb = Value
                    DirtyFields("OctDb") = "OctDb"
                    AssignmentParams("@param_OctDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: NovCr
    ''' </summary>
    Public Property NovCr() As Double
        Get
            If Not IsAffected Then
                Return m_NovCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NovCr") Then
                    Throw New ExpressionFoundException("NovCr")
                Else
                    m_NovCr = Value
                    DirtyFields("NovCr") = "NovCr"
                    AssignmentParams("@param_NovCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: NovDb
    ''' </summary>
    Public Property NovDb() As Double
        Get
            If Not IsAffected Then
                Return m_NovDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NovDb") Then
                    Throw New ExpressionFoundException("NovDb")
                Else
                    m_NovDb = Value
                    DirtyFields("NovDb") = "NovDb"
                    AssignmentParams("@param_NovDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: DecCr
    ''' </summary>
    Public Property DecCr() As Double
        Get
            If Not IsAffected Then
                Return m_DecCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DecCr") Then
                    Throw New ExpressionFoundException("DecCr")
                Else
                    m_DecCr = Value
                    DirtyFields("DecCr") = "DecCr"
                    AssignmentParams("@param_DecCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: DecDb
    ''' </summary>
    Public Property DecDb() As Double
        Get
            If Not IsAffected Then
                Return m_DecDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DecDb") Then
                    Throw New ExpressionFoundException("DecDb")
                Else
                    ' The last monthly debit follows the same pattern. Nothing here rolls the
                    ' twelve debits into YearlyDb.
                    m_DecDb = Value
                    DirtyFields("DecDb") = "DecDb"
                    AssignmentParams("@param_DecDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: YearlyCr
    ''' </summary>
    Public Property YearlyCr() As Double
        Get
            If Not IsAffected Then
                Return m_YearlyCr
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearlyCr") Then
                    Throw New ExpressionFoundException("YearlyCr")
                Else
                    ' Assigning YearlyCr neither recomputes it from the months nor updates them.
                    ' The supplied value is what is recorded.
                    m_YearlyCr = Value
                    DirtyFields("YearlyCr") = "YearlyCr"
                    AssignmentParams("@param_YearlyCr") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: YearlyDb
    ''' </summary>
    Public Property YearlyDb() As Double
        Get
            If Not IsAffected Then
                ' Returns the stored yearly debit, which need not equal the sum of the twelve
                ' monthly debit fields because nothing here keeps them in step.
                Return m_YearlyDb
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_YearlyDb") Then
                    Throw New ExpressionFoundException("YearlyDb")
                Else
                    m_YearlyDb = Value
                    DirtyFields("YearlyDb") = "YearlyDb"
                    AssignmentParams("@param_YearlyDb") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: IsActive
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    ' Setting False is recorded as a change like any other value. Nothing in this
                    ' class removes or skips the row when IsActive is False.
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: CreatedByUser
    ''' </summary>
    Public Property CreatedByUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    ' The audit properties get no automatic values here. CreatedByUser and the
                    ' other three hold only what was read from the row or assigned by a caller.
                    m_CreatedByUser = Value
                    DirtyFields("CreatedByUser") = "CreatedByUser"
                    AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: CreationDate
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    ' Any DateTime is accepted, including DateTime.MinValue, which is also what an
                    ' unloaded or NULL date field holds.
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: ModifiedByUser
    ''' </summary>
    Public Property ModifiedByUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = Value
                    DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the field: ModifiedDate
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    ' No code here stamps ModifiedDate when other properties change. A caller that
                    ' wants it updated has to set it along with them.
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentFALinkedLedgerException()
            End If
        End Set
    End Property

#Region "Get & Set Values in Custom Function"
    ''' <summary>
    ''' Sets the values of the properties in the passed hashtable
    ''' </summary>
    ''' <param name="PropertyTable">A hashtable containing the properties to be set. Keys should be the property names and values the corresponding property values</param>
    ''' <remarks></remarks>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Keys act as column names, and spaces are stripped when building the parameter and field
        ' names. "Opening Balance" and "OpeningBalance" therefore reach the same m_OpeningBalance
        ' field.
        Try
            Dim key As String
            ' This writes straight into the tracking tables without calling the property setters.
            ' The matching m_ field, when there is one and the value is of its type, is updated as
            ' well so the getters return the new value. Neither the IsAffected check nor the
            ' ExpressionParams check is made, and values go into AssignmentParams without
            ' conversion to the field's type.
            Dim fld As FieldInfo
            Dim fieldValue As Object
            ' Keys are visited in the Hashtable's own order, which is not insertion order. Two
            ' keys that differ only in spaces, such as "Ledger Name" and "LedgerName", map to the
            ' same parameter and field, and whichever is visited last wins.
            For Each key In PropertyTable.Keys
                ' The DirtyFields key keeps any spaces. A key "Ledger Name" is stored here as
                ' "Ledger Name", while the parameter below becomes "@param_LedgerName".
                DirtyFields(key) = "" & key & ""
                ' The value goes in as given, DBNull included. With key "OpeningBalance" and value
                ' 5 as an Integer, AssignmentParams("@param_OpeningBalance") holds the Integer 5.
                AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)
                ' The lookup uses GenericFALinkedLedger itself rather than Me.GetType, with the
                ' NonPublic and Instance flags. It finds only the private m_ fields declared in
                ' this class, never a field declared by a derived class. The match is
                ' case-sensitive, so a key "ledgerid" misses m_LedgerId.
                fld = GetType(GenericFALinkedLedger).GetField("m_" & Replace(key.ToString, " ", ""), BindingFlags.NonPublic Or BindingFlags.Instance)
                ' A key with no matching field still reaches DirtyFields and AssignmentParams.
                ' Only the in-memory field update is skipped.
                If Not fld Is Nothing Then
                    fieldValue = PropertyTable(key)
                    ' Turning DBNull into Nothing lets a database NULL clear the field. Reflection
                    ' stores Nothing in a String field as a null reference, and in a value-type
                    ' field such as m_GroupId as its default, 0.
                    If IsDBNull(fieldValue) Then fieldValue = Nothing
                    ' IsInstanceOfType compares the exact runtime type with no widening. In the
                    ' example above, the boxed Integer 5 is not a Double, so m_OpeningBalance
                    ' keeps its old value while AssignmentParams holds 5. A Double 5.0 would pass
                    ' the test and update both.
                    If fieldValue Is Nothing OrElse fld.FieldType.IsInstanceOfType(fieldValue) Then fld.SetValue(Me, fieldValue)
                End If
            Next
        Catch ex As Exception
            ' A failure partway through leaves the entries made for earlier keys in place before
            ' the exception reaches the caller.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Gets the values of the properties in the passed hashtable
    ''' </summary>
    ''' <param name="PropertyTable">A hashtable containing the properties to be read. The keys should be the property names of the desired property values.</param>
    ''' <remarks>Once the method returns, the values in the hashtable are updated with the corresponding property values</remarks>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim key As String
        Dim Prop As PropertyInfo
        Dim myType As Type
        ' mht starts empty and gets a copy of every key and value. PropertyTable is updated in
        ' place and never reassigned.
        Dim mht As New Hashtable

        Try
            ' Me.GetType returns the runtime type, so public properties added by a derived class
            ' can also be read. SetProperties' field lookup, by contrast, is limited to this
            ' class.
            myType = Me.GetType
            ' The keys are copied first because the second loop writes into PropertyTable.
            ' Changing a Hashtable while enumerating its own Keys throws
            ' InvalidOperationException.
            For Each key In PropertyTable.Keys
                mht.Add(key, PropertyTable(key))
            Next

            For Each key In mht.Keys
                ' Spaces are removed to find the property, so "Ledger Name" reads LedgerName, but
                ' the result goes back under the original key with its spaces. GetProperty matches
                ' names case-sensitively here.
                Prop = myType.GetProperty(Replace(key, " ", ""))
                If Not Prop Is Nothing Then
                    ' The value comes through the property getter, so the IsAffected test applies.
                    ' When IsAffected is True, reflection wraps the getter's
                    ' NoCurrentFALinkedLedgerException in a TargetInvocationException.
                    PropertyTable(key) = Prop.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the whole call. Values already written for earlier
                    ' keys stay in PropertyTable, since the updates happen in place.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type FALinkedLedger", Replace(key, " ", ""), "FALinkedLedger")
                End If
            Next
        Catch ex As Exception
            ' The PropertyNotFoundException above and any reflection error reach the caller with
            ' their types unchanged.
            Throw ex
        End Try

    End Sub
#End Region

End Class
#End Region
