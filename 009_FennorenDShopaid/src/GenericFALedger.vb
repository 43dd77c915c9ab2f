' Maps one row of the FALedgers table onto typed private members and tracks changes through
' inherited wrapper state. Rows come in from an IDataReader through SetFieldValuesToFieldMembers,
' which fills the members directly. Changes go out through the property setters or SetProperties,
' and both record a field name in DirtyFields and a value in AssignmentParams under an "@param_"
' key. GetProperties reads current values back by name through reflection. Every getter and setter
' throws NoCurrentFaLedgerException while the inherited IsAffected flag is true, and both
' protected constructors set Table to "FALedgers".
Imports System.Data.SqlClient
Imports System.Math
Imports System.Reflection

''' <summary>
''' Serializable lets instances, with the private members below, go through .NET serialisation; that
''' only succeeds if the inherited GenericWrapper is serialisable as well.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericFALedger
    Inherits Fennoren.GenericWrapper

#Region "FieldMembers"
    ''' <summary>
    ''' Each backing member is named after the column SetFieldValuesToFieldMembers reads into it,
    ''' with the m_ prefix. On a new instance a member holds its type default (0, Nothing, False,
    ''' DateTime.MinValue) until a reader row or a setter changes it. A NULL column keeps whatever
    ''' the member already held.
    ''' </summary>
    Private m_ID As Int32
    ''' <summary>
    ''' LinkID and SubID are Byte, so they hold only 0 to 255; a database value outside that range
    ''' makes the CType in SetFieldValuesToFieldMembers throw OverflowException.
    ''' </summary>
    Private m_LinkID As Byte
    Private m_LedgerId As String
    Private m_SubID As Byte
    Private m_LedgerName As String
    Private m_GroupId As Int32
    Private m_Hierarchy As String
    Private m_TPB As String
    ''' <summary>
    ''' OpeningBalance and all the monthly and yearly amounts are Double, so they are held in binary
    ''' floating point and decimal fractions are stored approximately.
    ''' </summary>
    Private m_OpeningBalance As Double
    ''' <summary>
    ''' Twenty-four monthly members follow, a Cr and a Db for each month from Jan to Dec, then one
    ''' yearly pair. Nothing in this class sums the monthly members into YearlyCr or YearlyDb, so
    ''' each member is loaded, set and recorded on its own.
    ''' </summary>
    Private m_JanCr As Double
    Private m_JanDb As Double
    Private m_FebCr As Double
    Private m_FebDb As Double
    Private m_MarCr As Double
    Private m_MarDb As Double
    Private m_AprCr As Double
    Private m_AprDb As Double
    Private m_MayCr As Double
    Private m_MayDb As Double
    Private m_JunCr As Double
    Private m_JunDb As Double
    Private m_JulCr As Double
    Private m_JulDb As Double
    Private m_AugCr As Double
    Private m_AugDb As Double
    Private m_SepCr As Double
    Private m_SepDb As Double
    Private m_OctCr As Double
    Private m_OctDb As Double
    Private m_NovCr As Double
    Private m_NovDb As Double
    Private m_DecCr As Double
    Private m_DecDb As Double
    Private m_YearlyCr As Double
    Private m_YearlyDb As Double
    ''' <summary>
    ''' IsActive defaults to False, so on a fresh instance a row whose IsActive column is NULL reads
    ''' back as False.
    ''' </summary>
    Private m_IsActive As Boolean
    Private m_CreatedByUser As String
    ''' <summary>
    ''' CreationDate and ModifiedDate default to DateTime.MinValue. No code here checks that a date
    ''' falls inside the range a database column accepts.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedByUser As String
    Private m_ModifiedDate As DateTime
#End Region
#Region "Properties"

    ''' <summary>
    ''' All forty properties follow the pattern shown for ID. The getter returns the backing member,
    ''' the setter records the change, and both refuse to run while IsAffected is true.
    ''' </summary>
    Public Property ID() As Int32
        Get
            ' The IsAffected test runs before anything is returned, so once the flag is true even
            ' a read fails with NoCurrentFaLedgerException.
            If Not (IsAffected) Then
                Return m_ID
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Int32)
            ' IsAffected is tested before ExpressionParams, so when both would fail the caller
            ' gets NoCurrentFaLedgerException, not ExpressionFoundException.
            If Not (IsAffected) Then

                ' The key checked here is the same "@param_ID" key the other branch writes, so
                ' this setter will not add a value for a column that already has an expression.
                ' The throw comes before any write, which leaves m_ID, DirtyFields and
                ' AssignmentParams unchanged.
                If (ExpressionParams.ContainsKey("@param_ID")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("ID")
                Else
                    ' The new value is not compared with the old one, so assigning the current
                    ' value again still marks ID dirty and records it.
                    m_ID = Value
                    ' DirtyFields is keyed by the property name and stores that same name as the
                    ' value, so a second assignment writes under the same "ID" key.
                    DirtyFields("ID") = "ID"
                    ' The parameter name is "@param_" plus the property name. SetProperties builds
                    ' the same string by removing spaces from its keys, so its key "ID" lands on
                    ' this entry too. Worked case: setting ID to 42 leaves m_ID = 42,
                    ' DirtyFields("ID") = "ID" and AssignmentParams("@param_ID") = 42.
                    AssignmentParams("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The property is typed Byte, so a caller passing an Integer such as 300 fails in the
    ''' conversion to Byte before this setter body runs.
    ''' </summary>
    Public Property LinkID() As Byte
        Get
            If Not (IsAffected) Then
                Return m_LinkID
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Byte)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_LinkID")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("LinkID")
                Else
                    m_LinkID = Value
                    DirtyFields("LinkID") = "LinkID"
                    AssignmentParams("@param_LinkID") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' String setters accept Nothing and store it unchanged in both m_LedgerId and
    ''' AssignmentParams. They do no trimming and no length check.
    ''' </summary>
    Public Property LedgerId() As String
        Get
            If Not (IsAffected) Then
                Return m_LedgerId
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_LedgerId")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("LedgerId")
                Else
                    m_LedgerId = Value
                    DirtyFields("LedgerId") = "LedgerId"
                    AssignmentParams("@param_LedgerId") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reading SubID after loading a row whose SubID column was NULL gives 0 on a fresh instance,
    ''' or whatever the member held before the load.
    ''' </summary>
    Public Property SubID() As Byte
        Get
            If Not (IsAffected) Then
                Return m_SubID
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Byte)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_SubID")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("SubID")
                Else
                    m_SubID = Value
                    DirtyFields("SubID") = "SubID"
                    AssignmentParams("@param_SubID") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property LedgerName() As String
        Get
            If Not (IsAffected) Then
                Return m_LedgerName
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_LedgerName")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("LedgerName")
                Else
                    m_LedgerName = Value
                    DirtyFields("LedgerName") = "LedgerName"
                    AssignmentParams("@param_LedgerName") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' GroupId shares ID's Int32 type, so the loader needs a column value that converts to Int32
    ''' without overflow.
    ''' </summary>
    Public Property GroupId() As Int32
        Get
            If Not (IsAffected) Then
                Return m_GroupId
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Int32)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_GroupId")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("GroupId")
                Else
                    m_GroupId = Value
                    DirtyFields("GroupId") = "GroupId"
                    AssignmentParams("@param_GroupId") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hierarchy is kept as an opaque string; nothing in this class parses or checks what it
    ''' contains.
    ''' </summary>
    Public Property Hierarchy() As String
        Get
            If Not (IsAffected) Then
                Return m_Hierarchy
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_Hierarchy")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("Hierarchy")
                Else
                    m_Hierarchy = Value
                    DirtyFields("Hierarchy") = "Hierarchy"
                    AssignmentParams("@param_Hierarchy") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property TPB() As String
        Get
            If Not (IsAffected) Then
                Return m_TPB
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_TPB")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("TPB")
                Else
                    m_TPB = Value
                    DirtyFields("TPB") = "TPB"
                    AssignmentParams("@param_TPB") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Doubles are stored exactly as passed, including negative values, NaN and infinities, because
    ''' the setter checks only IsAffected and ExpressionParams.
    ''' </summary>
    Public Property OpeningBalance() As Double
        Get
            If Not (IsAffected) Then
                Return m_OpeningBalance
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_OpeningBalance")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("OpeningBalance")
                Else
                    m_OpeningBalance = Value
                    DirtyFields("OpeningBalance") = "OpeningBalance"
                    AssignmentParams("@param_OpeningBalance") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property JanCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_JanCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_JanCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("JanCr")
                Else
                    m_JanCr = Value
                    DirtyFields("JanCr") = "JanCr"
                    AssignmentParams("@param_JanCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter cannot tell a value that was never loaded or set apart from a real zero; both
    ''' return 0.
    ''' </summary>
    Public Property JanDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_JanDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_JanDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("JanDb")
                Else
                    m_JanDb = Value
                    DirtyFields("JanDb") = "JanDb"
                    AssignmentParams("@param_JanDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property FebCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_FebCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_FebCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("FebCr")
                Else
                    m_FebCr = Value
                    DirtyFields("FebCr") = "FebCr"
                    AssignmentParams("@param_FebCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property FebDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_FebDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_FebDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("FebDb")
                Else
                    m_FebDb = Value
                    DirtyFields("FebDb") = "FebDb"
                    AssignmentParams("@param_FebDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property MarCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_MarCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_MarCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("MarCr")
                Else
                    m_MarCr = Value
                    DirtyFields("MarCr") = "MarCr"
                    AssignmentParams("@param_MarCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property MarDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_MarDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_MarDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("MarDb")
                Else
                    m_MarDb = Value
                    DirtyFields("MarDb") = "MarDb"
                    AssignmentParams("@param_MarDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property AprCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_AprCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_AprCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("AprCr")
                Else
                    m_AprCr = Value
                    DirtyFields("AprCr") = "AprCr"
                    AssignmentParams("@param_AprCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property AprDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_AprDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_AprDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("AprDb")
                Else
                    m_AprDb = Value
                    DirtyFields("AprDb") = "AprDb"
                    AssignmentParams("@param_AprDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property MayCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_MayCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_MayCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("MayCr")
                Else
                    m_MayCr = Value
                    DirtyFields("MayCr") = "MayCr"
                    AssignmentParams("@param_MayCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property MayDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_MayDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_MayDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("MayDb")
                Else
                    m_MayDb = Value
                    DirtyFields("MayDb") = "MayDb"
                    AssignmentParams("@param_MayDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property JunCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_JunCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_JunCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("JunCr")
                Else
                    m_JunCr = Value
                    DirtyFields("JunCr") = "JunCr"
                    AssignmentParams("@param_JunCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property JunDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_JunDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_JunDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("JunDb")
                Else
                    m_JunDb = Value
                    DirtyFields("JunDb") = "JunDb"
                    AssignmentParams("@param_JunDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property JulCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_JulCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_JulCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("JulCr")
                Else
                    m_JulCr = Value
                    DirtyFields("JulCr") = "JulCr"
                    AssignmentParams("@param_JulCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property JulDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_JulDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_JulDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("JulDb")
                Else
                    m_JulDb = Value
                    DirtyFields("JulDb") = "JulDb"
                    AssignmentParams("@param_JulDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property AugCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_AugCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_AugCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("AugCr")
                Else
                    m_AugCr = Value
                    DirtyFields("AugCr") = "AugCr"
                    AssignmentParams("@param_AugCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property AugDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_AugDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_AugDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("AugDb")
                Else
                    m_AugDb = Value
                    DirtyFields("AugDb") = "AugDb"
                    AssignmentParams("@param_AugDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property SepCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_SepCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_SepCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("SepCr")
                Else
                    m_SepCr = Value
                    DirtyFields("SepCr") = "SepCr"
                    AssignmentParams("@param_SepCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property SepDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_SepDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_SepDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("SepDb")
                Else
                    m_SepDb = Value
                    DirtyFields("SepDb") = "SepDb"
                    AssignmentParams("@param_SepDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property OctCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_OctCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_OctCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("OctCr")
                Else
                    m_OctCr = Value
                    DirtyFields("OctCr") = "OctCr"
                    AssignmentParams("@param_OctCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property OctDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_OctDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_OctDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("OctDb")
                Else
                    m_OctDb = Value
                    DirtyFields("OctDb") = "OctDb"
                    AssignmentParams("@param_OctDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property NovCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_NovCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_NovCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("NovCr")
                Else
                    m_NovCr = Value
                    DirtyFields("NovCr") = "NovCr"
                    AssignmentParams("@param_NovCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property NovDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_NovDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_NovDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("NovDb")
                Else
                    m_NovDb = Value
                    DirtyFields("NovDb") = "NovDb"
                    AssignmentParams("@param_NovDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property DecCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_DecCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_DecCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("DecCr")
                Else
                    m_DecCr = Value
                    DirtyFields("DecCr") = "DecCr"
                    AssignmentParams("@param_DecCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property DecDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_DecDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_DecDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("DecDb")
                Else
                    m_DecDb = Value
                    DirtyFields("DecDb") = "DecDb"
                    AssignmentParams("@param_DecDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property YearlyCr() As Double
        Get
            If Not (IsAffected) Then
                Return m_YearlyCr
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_YearlyCr")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("YearlyCr")
                Else
                    m_YearlyCr = Value
                    DirtyFields("YearlyCr") = "YearlyCr"
                    AssignmentParams("@param_YearlyCr") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property YearlyDb() As Double
        Get
            If Not (IsAffected) Then
                Return m_YearlyDb
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_YearlyDb")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("YearlyDb")
                Else
                    m_YearlyDb = Value
                    DirtyFields("YearlyDb") = "YearlyDb"
                    AssignmentParams("@param_YearlyDb") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' AssignmentParams receives the Boolean value itself, True or False, not a number.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Not (IsAffected) Then
                Return m_IsActive
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As Boolean)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_IsActive")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreatedByUser, CreationDate, ModifiedByUser and ModifiedDate are never filled in
    ''' automatically here. They change only when a caller sets them or a reader row supplies them.
    ''' </summary>
    Public Property CreatedByUser() As String
        Get
            If Not (IsAffected) Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_CreatedByUser")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    m_CreatedByUser = Value
                    DirtyFields("CreatedByUser") = "CreatedByUser"
                    AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An explicit DateTime.MinValue is recorded like any other date, and the getter returns it
    ''' just as it would for a member that was never loaded.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not (IsAffected) Then
                Return m_CreationDate
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property ModifiedByUser() As String
        Get
            If Not (IsAffected) Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_ModifiedByUser")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = Value
                    DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If Not (IsAffected) Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentFaLedgerException()
            End If


        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected) Then

                If (ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    'expression already specified - throw exception
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentFaLedgerException()
            End If
        End Set
    End Property
#End Region
#Region "Constructors"

    ''' <summary>
    ''' Both constructors are protected, so only subclasses can create an instance. The connection
    ''' and the optional transaction go straight to the base constructor, and each CType converts an
    ''' argument to the type it already has.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(CType(Connection, IDbConnection), CType(Transaction, IDbTransaction))
        ' Table is assigned after the base constructor returns, so during that base constructor
        ' Table does not yet hold "FALedgers".
        Table = "FALedgers"
    End Sub

    ''' <summary>
    ''' This constructor passes a Condition string and an IsLockRequired flag, which defaults to
    ''' False, to the base constructor unchanged, together with the connection and transaction.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, CType(Connection, IDbConnection), CType(Transaction, IDbTransaction), IsLockRequired)
        Table = "FALedgers"
    End Sub

#End Region

    ''' <summary>
    ''' Copies the reader's current row into the private members without going through the property
    ''' setters. Loading therefore marks nothing dirty, adds nothing to AssignmentParams and never
    ''' consults IsAffected. The reader must already sit on a row, for example after Read returned
    ''' True. Overridable lets a subclass replace or extend this mapping.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' Every column is looked up by name with GetOrdinal, which throws if the reader lacks
            ' that name, so the query must return all forty columns. A NULL column is skipped and
            ' its member keeps its previous value.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ID"))) Then
                ' CType on the boxed value converts rather than just unboxes. A bigint column
                ' holding 7 still yields 7 as Int32, while a value beyond Int32's range throws
                ' OverflowException.
                Me.m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Int32)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LinkID"))) Then
                ' A tinyint column arrives as Byte directly. A wider integer column still converts
                ' as long as its value lies between 0 and 255.
                Me.m_LinkID = CType(Reader.GetValue(Reader.GetOrdinal("LinkID")), Byte)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LedgerId"))) Then
                ' An empty string in the database loads as an empty string. A NULL leaves
                ' m_LedgerId as Nothing on a fresh instance.
                Me.m_LedgerId = CType(Reader.GetValue(Reader.GetOrdinal("LedgerId")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SubID"))) Then
                Me.m_SubID = CType(Reader.GetValue(Reader.GetOrdinal("SubID")), Byte)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("LedgerName"))) Then
                Me.m_LedgerName = CType(Reader.GetValue(Reader.GetOrdinal("LedgerName")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("GroupId"))) Then
                Me.m_GroupId = CType(Reader.GetValue(Reader.GetOrdinal("GroupId")), Int32)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("Hierarchy"))) Then
                Me.m_Hierarchy = CType(Reader.GetValue(Reader.GetOrdinal("Hierarchy")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("TPB"))) Then
                Me.m_TPB = CType(Reader.GetValue(Reader.GetOrdinal("TPB")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningBalance"))) Then
                ' Decimal and float columns are converted to Double here, so a decimal such as
                ' 1234.56 becomes the nearest Double value.
                Me.m_OpeningBalance = CType(Reader.GetValue(Reader.GetOrdinal("OpeningBalance")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("JanCr"))) Then
                Me.m_JanCr = CType(Reader.GetValue(Reader.GetOrdinal("JanCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("JanDb"))) Then
                Me.m_JanDb = CType(Reader.GetValue(Reader.GetOrdinal("JanDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("FebCr"))) Then
                Me.m_FebCr = CType(Reader.GetValue(Reader.GetOrdinal("FebCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("FebDb"))) Then
                Me.m_FebDb = CType(Reader.GetValue(Reader.GetOrdinal("FebDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("MarCr"))) Then
                Me.m_MarCr = CType(Reader.GetValue(Reader.GetOrdinal("MarCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("MarDb"))) Then
                Me.m_MarDb = CType(Reader.GetValue(Reader.GetOrdinal("MarDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("AprCr"))) Then
                Me.m_AprCr = CType(Reader.GetValue(Reader.GetOrdinal("AprCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("AprDb"))) Then
                Me.m_AprDb = CType(Reader.GetValue(Reader.GetOrdinal("AprDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("MayCr"))) Then
                Me.m_MayCr = CType(Reader.GetValue(Reader.GetOrdinal("MayCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("MayDb"))) Then
                Me.m_MayDb = CType(Reader.GetValue(Reader.GetOrdinal("MayDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("JunCr"))) Then
                Me.m_JunCr = CType(Reader.GetValue(Reader.GetOrdinal("JunCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("JunDb"))) Then
                Me.m_JunDb = CType(Reader.GetValue(Reader.GetOrdinal("JunDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("JulCr"))) Then
                Me.m_JulCr = CType(Reader.GetValue(Reader.GetOrdinal("JulCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("JulDb"))) Then
                Me.m_JulDb = CType(Reader.GetValue(Reader.GetOrdinal("JulDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("AugCr"))) Then
                Me.m_AugCr = CType(Reader.GetValue(Reader.GetOrdinal("AugCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("AugDb"))) Then
                Me.m_AugDb = CType(Reader.GetValue(Reader.GetOrdinal("AugDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SepCr"))) Then
                Me.m_SepCr = CType(Reader.GetValue(Reader.GetOrdinal("SepCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SepDb"))) Then
                Me.m_SepDb = CType(Reader.GetValue(Reader.GetOrdinal("SepDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("OctCr"))) Then
                Me.m_OctCr = CType(Reader.GetValue(Reader.GetOrdinal("OctCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("OctDb"))) Then
                Me.m_OctDb = CType(Reader.GetValue(Reader.GetOrdinal("OctDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("NovCr"))) Then
                Me.m_NovCr = CType(Reader.GetValue(Reader.GetOrdinal("NovCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("NovDb"))) Then
                Me.m_NovDb = CType(Reader.GetValue(Reader.GetOrdinal("NovDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("DecCr"))) Then
                Me.m_DecCr = CType(Reader.GetValue(Reader.GetOrdinal("DecCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("DecDb"))) Then
                Me.m_DecDb = CType(Reader.GetValue(Reader.GetOrdinal("DecDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("YearlyCr"))) Then
                Me.m_YearlyCr = CType(Reader.GetValue(Reader.GetOrdinal("YearlyCr")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("YearlyDb"))) Then
                ' The yearly members come from their own columns, so a stored yearly figure that
                ' disagrees with the monthly ones is loaded unchanged.
                Me.m_YearlyDb = CType(Reader.GetValue(Reader.GetOrdinal("YearlyDb")), Double)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("IsActive"))) Then
                ' CType to Boolean takes a bit column directly. A numeric column converts with
                ' zero as False and any other value as True.
                Me.m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser"))) Then
                Me.m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
                ' A non-NULL value must convert to DateTime. A NULL leaves DateTime.MinValue on a
                ' fresh instance.
                Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser"))) Then
                Me.m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If


        Catch ex As Exception
            ' The caught exception is thrown again, so a missing column or a failed conversion
            ' reaches the caller. Members assigned before the failing column keep their new
            ' values, which leaves the object partly loaded.
            Throw ex

        End Try
    End Sub
    ''' <summary>
    ''' Applies a batch of changes keyed by field name: each key is marked dirty and its value is
    ''' recorded as an assignment parameter. Unlike the setters, it does not check IsAffected or
    ''' ExpressionParams and does not update the m_ members, so getters still return the old values
    ''' afterwards. Keys are not checked against real properties.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        ' key is declared String, so a Hashtable key that cannot convert to String makes the loop
        ' throw InvalidCastException.
        Dim key As String
        Try
            'Set Dirty field and the append assignment parameter
            For Each key In PropertyTable.Keys
                ' DirtyFields keeps the key exactly as given, spaces included, while the parameter
                ' name on the next line drops them. Key "Jan Cr" gives DirtyFields("Jan Cr") and
                ' AssignmentParams("@param_JanCr"), whereas the JanCr setter writes
                ' DirtyFields("JanCr").
                DirtyFields(key) = "" & key & ""
                ' The value is stored as given, with no conversion to the field's type, so passing
                ' "12" for a Double field puts a String into AssignmentParams.
                AssignmentParams("@param_" + Replace(key.ToString(), " ", "")) = PropertyTable.Item(key)
            Next

        Catch ex As Exception
            ' An empty table changes nothing. A table that is Nothing fails on Keys, and the
            ' exception is thrown again. Entries recorded before a failure stay recorded.
            Throw ex

        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's table in place: each key's value is replaced with the current value of
    ''' the public property whose name is the key without spaces. Only the keys matter and the
    ''' incoming values are discarded. Values are read through the getters, so an instance with
    ''' IsAffected set fails here too.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Dim key As String
        Dim FoundProperty As PropertyInfo
        Dim ClassType As Type
        ' The entries are copied into TempPropertyTable first because the second loop writes into
        ' PropertyTable. Writing to a Hashtable while enumerating its own Keys makes the
        ' enumerator throw InvalidOperationException.
        Dim TempPropertyTable As New Hashtable
        Try
            ' Me.GetType returns the runtime type, so properties declared by a subclass can be
            ' read as well.
            ClassType = Me.GetType

            For Each key In PropertyTable.Keys
                TempPropertyTable.Add(key, PropertyTable.Item(key))
            Next

            For Each key In TempPropertyTable.Keys
                ' GetProperty matches public property names case-sensitively, so "Jan Cr" becomes
                ' "JanCr" and is found, while "jan cr" becomes "jancr" and is not.
                FoundProperty = ClassType.GetProperty(Replace(key, " ", ""))
                If Not FoundProperty Is Nothing Then
                    ' The value is written under the caller's original key, spaces included. With
                    ' m_JanCr = 150.5, the key "Jan Cr" ends up mapped to 150.5.
                    PropertyTable.Item(key) = FoundProperty.GetValue(Me, Nothing)
                Else
                    ' An unknown name ends the loop. Keys handled before it already hold new
                    ' values, and Hashtable enumeration order is not insertion order, so which
                    ' keys were filled cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(key, " ", "") + " in type FALedger", Replace(key, " ", ""), "FALedger")
                End If
            Next
        Catch ex As Exception
            ' Whatever arose is thrown again, including PropertyNotFoundException. An exception
            ' thrown inside a getter, such as NoCurrentFaLedgerException, arrives wrapped in
            ' TargetInvocationException because the getter was called through reflection.
            Throw ex

        End Try
    End Sub


End Class
