#Region " Imports declaration "
Imports System.Reflection
Imports System.Data.SqlClient
#End Region

''' <summary>
''' Base type for one row of the FAGroups table. Only derived classes can create it, through the
''' protected constructors. Every public property has the same guards: reading or writing throws
''' NoCurrentFAGroupException while IsAffected is True. A write also throws ExpressionFoundException
''' when an expression is already registered for that column.
''' </summary>
<Serializable> _
Public MustInherit Class GenericFAGroup
    Inherits GenericWrapper

#Region " Property Declaration "
    ''' <summary>
    ''' The matching property setter and SetFieldValuesToFieldMembers are the only code here that
    ''' writes these backing fields. A field changes only when its property is assigned or a row is
    ''' loaded.
    ''' </summary>
    Private m_GroupId As Integer
    ''' <summary>
    ''' String fields start as Nothing on a new object. They stay Nothing until a non-NULL column is
    ''' loaded or the property is set.
    ''' </summary>
    Private m_GroupName As [String]
    ''' <summary>
    ''' Integer fields start at 0. A ParentId of 0 can therefore come from a stored 0 or from a
    ''' column that was NULL on the first load, and the object cannot tell the two apart.
    ''' </summary>
    Private m_ParentId As Integer
    Private m_Hierarchy As [String]
    Private m_TPB As [String]
    ''' <summary>
    ''' PreDefined is held as an Integer, not a Boolean. The loader converts whatever the column
    ''' returns into an Integer.
    ''' </summary>
    Private m_PreDefined As Integer
    ''' <summary>
    ''' Each month has one Cr and one Db Double, twenty-four fields in all. Each is loaded, read and
    ''' staged on its own, and no field here is computed from another.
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
    ''' <summary>
    ''' The capital B breaks the Db naming of the other months. The reflection lookup in
    ''' GetProperties is case-sensitive, so the key "JulDb" raises PropertyNotFoundException and
    ''' only "JulDB" or "Jul DB" match.
    ''' </summary>
    Private m_JulDB As Double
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
    ''' <summary>
    ''' Nothing in this class derives YearlyCr or YearlyDb from the monthly fields. Setting a
    ''' month's value leaves the yearly totals unchanged until they are set themselves.
    ''' </summary>
    Private m_YearlyCr As Double
    Private m_YearlyDb As Double
    Private m_Levels As Integer
    ''' <summary>
    ''' IsActive defaults to False. A new object that neither loads a row nor sets IsActive reads
    ''' back False and stages nothing for this column.
    ''' </summary>
    Private m_IsActive As Boolean
    ''' <summary>
    ''' CreatedByUser and ModifiedByUser are free strings. Nothing here ties them to any list of
    ''' users or checks their format.
    ''' </summary>
    Private m_CreatedByUser As [String]
    ''' <summary>
    ''' A date field whose column is NULL on the first load keeps the Date type's default value,
    ''' because the loader skips NULL columns.
    ''' </summary>
    Private m_CreationDate As Date
    Private m_ModifiedByUser As [String]
    ''' <summary>
    ''' Both Date fields hold the Date type's default until a non-NULL column is loaded or the
    ''' property is set. Comparing against Date.MinValue is the only way to spot that state.
    ''' </summary>
    Private m_ModifiedDate As Date
    ''' <summary>
    ''' The voucher fields are plain strings. Their contents are never split, counted or parsed in
    ''' this class.
    ''' </summary>
    Private m_VouchersDebit As [String]
    Private m_VouchersCredit As [String]
    ''' <summary>
    ''' BankCode defaults to 0 like the other Integer fields. A loaded 0 and a NULL column on the
    ''' first load look the same.
    ''' </summary>
    Private m_BankCode As Integer

    ''' <summary>
    ''' GroupId has a public setter like every other column. After a load it can be staged for
    ''' writing like any data column, and nothing here stops it from changing.
    ''' </summary>
    Public Property GroupId() As Integer
        Get
            ' While IsAffected is True, no getter returns its field, so a value held from before
            ' that state is never handed out.
            If (Not IsAffected) Then
                Return m_GroupId
            Else
                ' Throwing instead of returning a default means a caller cannot mistake an
                ' unavailable row for a row whose GroupId is 0.
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is checked before ExpressionParams. On an affected object, a write
            ' therefore throws NoCurrentFAGroupException even when an expression is also
            ' registered for the column.
            If (Not IsAffected) Then

                ' A column can carry either a registered expression or a plain value, never both.
                ' If ExpressionParams already holds "@param_GroupId", the assignment is refused
                ' with ExpressionFoundException and the field keeps its old value. Every setter
                ' below follows the same rule for its own key.
                If ExpressionParams.ContainsKey("@param_GroupId") Then
                    ' The exception carries the bare column name, without the "@param_" prefix
                    ' that the ExpressionParams key uses.
                    Throw New ExpressionFoundException("GroupId")
                Else
                    ' These three writes belong together. The field feeds later reads, DirtyFields
                    ' names the column to be written, and AssignmentParams carries the value under
                    ' the matching "@param_" key. Assigning the property again writes the same
                    ' keys again, with the latest value.
                    m_GroupId = Value
                    ' The key and the stored value are the same string. SetProperties writes its
                    ' DirtyFields entries the same way, so both paths produce matching entries for
                    ' a column.
                    DirtyFields("GroupId") = "GroupId"
                    AssignmentParams("@param_GroupId") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' A Nothing value is accepted. It is stored in the field and queued as the parameter value,
    ''' with no length or emptiness check.
    ''' </summary>
    Public Property GroupName() As [String]
        Get
            If (Not IsAffected) Then
                Return m_GroupName
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As [String])
            If (Not IsAffected) Then

                ' The key checked here must match the "@param_GroupName" key written two lines
                ' down. If the two differed, an expression and a plain value could both be queued
                ' for the column.
                If ExpressionParams.ContainsKey("@param_GroupName") Then
                    Throw New ExpressionFoundException("GroupName")
                Else
                    m_GroupName = Value
                    DirtyFields("GroupName") = "GroupName"
                    AssignmentParams("@param_GroupName") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' Nothing here checks ParentId against GroupId, or Hierarchy and Levels against ParentId. The
    ''' three are stored independently of one another.
    ''' </summary>
    Public Property ParentId() As Integer
        Get
            If (Not IsAffected) Then
                Return m_ParentId
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_ParentId") Then
                    Throw New ExpressionFoundException("ParentId")
                Else
                    m_ParentId = Value
                    DirtyFields("ParentId") = "ParentId"
                    AssignmentParams("@param_ParentId") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' Hierarchy is stored as given, with no parsing or validation in this class.
    ''' </summary>
    Public Property Hierarchy() As [String]
        Get
            If (Not IsAffected) Then
                Return m_Hierarchy
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As [String])
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_Hierarchy") Then
                    Throw New ExpressionFoundException("Hierarchy")
                Else
                    m_Hierarchy = Value
                    DirtyFields("Hierarchy") = "Hierarchy"
                    AssignmentParams("@param_Hierarchy") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property TPB() As [String]
        Get
            If (Not IsAffected) Then
                Return m_TPB
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As [String])
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_TPB") Then
                    Throw New ExpressionFoundException("TPB")
                Else
                    m_TPB = Value
                    DirtyFields("TPB") = "TPB"
                    AssignmentParams("@param_TPB") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' PreDefined accepts any Integer, negative values included. The setter does not limit it to
    ''' particular values.
    ''' </summary>
    Public Property PreDefined() As Integer
        Get
            If (Not IsAffected) Then
                Return m_PreDefined
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_PreDefined") Then
                    Throw New ExpressionFoundException("PreDefined")
                Else
                    m_PreDefined = Value
                    DirtyFields("PreDefined") = "PreDefined"
                    AssignmentParams("@param_PreDefined") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' The twenty-four monthly properties below repeat one pattern. A change to the guards or the
    ''' staging has to be made in each of them, and in the matching block of
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property JanCr() As Double
        Get
            If (Not IsAffected) Then
                Return m_JanCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_JanCr") Then
                    Throw New ExpressionFoundException("JanCr")
                Else
                    ' There is no range check. Negative values, zero and NaN are all stored as
                    ' given.
                    m_JanCr = Value
                    DirtyFields("JanCr") = "JanCr"
                    ' Setting JanCr = 100 and then JanCr = 250 leaves a single DirtyFields entry
                    ' and AssignmentParams("@param_JanCr") = 250. The earlier 100 is no longer
                    ' queued.
                    AssignmentParams("@param_JanCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' The Db setter never touches the Cr side, so a month's credit and debit can both be non-zero
    ''' at the same time.
    ''' </summary>
    Public Property JanDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_JanDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_JanDb") Then
                    Throw New ExpressionFoundException("JanDb")
                Else
                    ' The setter never compares the old and new values. Loading JanDb = 0 and then
                    ' assigning 0 still marks the column dirty and queues 0.
                    m_JanDb = Value
                    DirtyFields("JanDb") = "JanDb"
                    AssignmentParams("@param_JanDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property FebCr() As Double
        Get
            If (Not IsAffected) Then
                ' GetProperties with the key "Feb Cr" reaches this getter by reflection once the
                ' space is removed, and the same IsAffected guard applies there.
                Return m_FebCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                ' Zero counts as a real value here. Assigning FebCr = 0 marks the column dirty and
                ' queues 0, which differs from never setting it.
                If ExpressionParams.ContainsKey("@param_FebCr") Then
                    Throw New ExpressionFoundException("FebCr")
                Else
                    m_FebCr = Value
                    DirtyFields("FebCr") = "FebCr"
                    AssignmentParams("@param_FebCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property FebDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_FebDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_FebDb") Then
                    Throw New ExpressionFoundException("FebDb")
                Else
                    m_FebDb = Value
                    DirtyFields("FebDb") = "FebDb"
                    AssignmentParams("@param_FebDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property MarCr() As Double
        Get
            If (Not IsAffected) Then
                ' The getter returns the field even when an expression is registered for MarCr.
                ' The field does not reflect anything that expression would produce.
                Return m_MarCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                ' Only the property setters consult ExpressionParams. SetProperties can still
                ' queue "@param_MarCr" in AssignmentParams while an expression is registered under
                ' the same key.
                If ExpressionParams.ContainsKey("@param_MarCr") Then
                    Throw New ExpressionFoundException("MarCr")
                Else
                    m_MarCr = Value
                    DirtyFields("MarCr") = "MarCr"
                    AssignmentParams("@param_MarCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property MarDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_MarDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_MarDb") Then
                    Throw New ExpressionFoundException("MarDb")
                Else
                    m_MarDb = Value
                    DirtyFields("MarDb") = "MarDb"
                    AssignmentParams("@param_MarDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property AprCr() As Double
        Get
            If (Not IsAffected) Then
                ' These are Double values, so they can carry binary rounding. Comparing a month
                ' with = against an exact decimal amount such as 0.1 can fail.
                Return m_AprCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_AprCr") Then
                    Throw New ExpressionFoundException("AprCr")
                Else
                    ' When the setter throws, none of the three writes has run. A rejected AprCr
                    ' leaves the field, DirtyFields and AssignmentParams as they were.
                    m_AprCr = Value
                    DirtyFields("AprCr") = "AprCr"
                    AssignmentParams("@param_AprCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property AprDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_AprDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_AprDb") Then
                    Throw New ExpressionFoundException("AprDb")
                Else
                    m_AprDb = Value
                    DirtyFields("AprDb") = "AprDb"
                    AssignmentParams("@param_AprDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property MayCr() As Double
        Get
            If (Not IsAffected) Then
                ' SetProperties never writes m_MayCr. After it queues "@param_MayCr", this getter
                ' still returns the previously loaded or assigned value.
                Return m_MayCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_MayCr") Then
                    Throw New ExpressionFoundException("MayCr")
                Else
                    m_MayCr = Value
                    DirtyFields("MayCr") = "MayCr"
                    ' Running this setter after SetProperties has queued a MayCr value replaces
                    ' that queued value under the same key.
                    AssignmentParams("@param_MayCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property MayDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_MayDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_MayDb") Then
                    Throw New ExpressionFoundException("MayDb")
                Else
                    m_MayDb = Value
                    DirtyFields("MayDb") = "MayDb"
                    AssignmentParams("@param_MayDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property JunCr() As Double
        Get
            If (Not IsAffected) Then
                ' A caller that totals the months calls twelve of these getters. The first one
                ' that finds IsAffected True ends the total with NoCurrentFAGroupException.
                Return m_JunCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_JunCr") Then
                    Throw New ExpressionFoundException("JunCr")
                Else
                    m_JunCr = Value
                    DirtyFields("JunCr") = "JunCr"
                    ' The Double is queued as it is, with no rounding or scaling applied first.
                    AssignmentParams("@param_JunCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property JunDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_JunDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_JunDb") Then
                    Throw New ExpressionFoundException("JunDb")
                Else
                    m_JunDb = Value
                    DirtyFields("JunDb") = "JunDb"
                    AssignmentParams("@param_JunDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' JulCr keeps the Cr spelling of the other months. Its partner below is the one column spelled
    ''' with DB.
    ''' </summary>
    Public Property JulCr() As Double
        Get
            If (Not IsAffected) Then
                Return m_JulCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_JulCr") Then
                    Throw New ExpressionFoundException("JulCr")
                Else
                    m_JulCr = Value
                    DirtyFields("JulCr") = "JulCr"
                    AssignmentParams("@param_JulCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' The DirtyFields entry and parameter key use the "JulDB" spelling, which must match the
    ''' column name.
    ''' </summary>
    Public Property JulDB() As Double
        Get
            If (Not IsAffected) Then
                Return m_JulDB
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_JulDB") Then
                    Throw New ExpressionFoundException("JulDB")
                Else
                    m_JulDB = Value
                    DirtyFields("JulDB") = "JulDB"
                    AssignmentParams("@param_JulDB") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property AugCr() As Double
        Get
            If (Not IsAffected) Then
                Return m_AugCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_AugCr") Then
                    ' Any entry under "@param_AugCr" in ExpressionParams blocks this setter for as
                    ' long as it stays there. No code in this class removes such entries.
                    Throw New ExpressionFoundException("AugCr")
                Else
                    m_AugCr = Value
                    DirtyFields("AugCr") = "AugCr"
                    AssignmentParams("@param_AugCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property AugDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_AugDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_AugDb") Then
                    Throw New ExpressionFoundException("AugDb")
                Else
                    m_AugDb = Value
                    DirtyFields("AugDb") = "AugDb"
                    AssignmentParams("@param_AugDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property SepCr() As Double
        Get
            If (Not IsAffected) Then
                ' An object that was built through the constructors and never loaded returns 0
                ' here, the Double default.
                Return m_SepCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_SepCr") Then
                    Throw New ExpressionFoundException("SepCr")
                Else
                    m_SepCr = Value
                    DirtyFields("SepCr") = "SepCr"
                    AssignmentParams("@param_SepCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property SepDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_SepDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_SepDb") Then
                    Throw New ExpressionFoundException("SepDb")
                Else
                    m_SepDb = Value
                    DirtyFields("SepDb") = "SepDb"
                    AssignmentParams("@param_SepDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property OctCr() As Double
        Get
            If (Not IsAffected) Then
                Return m_OctCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                ' The check only calls ContainsKey and never inspects the registered expression.
                ' Any entry under "@param_OctCr" blocks the write, whatever its value.
                If ExpressionParams.ContainsKey("@param_OctCr") Then
                    Throw New ExpressionFoundException("OctCr")
                Else
                    m_OctCr = Value
                    DirtyFields("OctCr") = "OctCr"
                    AssignmentParams("@param_OctCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property OctDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_OctDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_OctDb") Then
                    Throw New ExpressionFoundException("OctDb")
                Else
                    m_OctDb = Value
                    DirtyFields("OctDb") = "OctDb"
                    AssignmentParams("@param_OctDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property NovCr() As Double
        Get
            If (Not IsAffected) Then
                Return m_NovCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_NovCr") Then
                    Throw New ExpressionFoundException("NovCr")
                Else
                    ' A negative amount is stored as given. Its sign is never used to move the
                    ' value into the matching Db column.
                    m_NovCr = Value
                    DirtyFields("NovCr") = "NovCr"
                    AssignmentParams("@param_NovCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property NovDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_NovDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_NovDb") Then
                    Throw New ExpressionFoundException("NovDb")
                Else
                    m_NovDb = Value
                    DirtyFields("NovDb") = "NovDb"
                    AssignmentParams("@param_NovDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' DecCr and DecDb close the monthly set. YearlyCr and YearlyDb after them are separate
    ''' columns.
    ''' </summary>
    Public Property DecCr() As Double
        Get
            If (Not IsAffected) Then
                Return m_DecCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_DecCr") Then
                    Throw New ExpressionFoundException("DecCr")
                Else
                    m_DecCr = Value
                    DirtyFields("DecCr") = "DecCr"
                    AssignmentParams("@param_DecCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property DecDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_DecDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_DecDb") Then
                    Throw New ExpressionFoundException("DecDb")
                Else
                    m_DecDb = Value
                    DirtyFields("DecDb") = "DecDb"
                    AssignmentParams("@param_DecDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' Assigned directly. The monthly credit values are not summed into it.
    ''' </summary>
    Public Property YearlyCr() As Double
        Get
            If (Not IsAffected) Then
                Return m_YearlyCr
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_YearlyCr") Then
                    Throw New ExpressionFoundException("YearlyCr")
                Else
                    m_YearlyCr = Value
                    DirtyFields("YearlyCr") = "YearlyCr"
                    AssignmentParams("@param_YearlyCr") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property YearlyDb() As Double
        Get
            If (Not IsAffected) Then
                Return m_YearlyDb
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_YearlyDb") Then
                    Throw New ExpressionFoundException("YearlyDb")
                Else
                    ' Setting JanDb = 10 and FebDb = 20 leaves YearlyDb at its loaded value, for
                    ' example 0. It becomes 30 only when YearlyDb = 30 is assigned here.
                    m_YearlyDb = Value
                    DirtyFields("YearlyDb") = "YearlyDb"
                    AssignmentParams("@param_YearlyDb") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' Levels accepts any Integer, 0 and negative values included.
    ''' </summary>
    Public Property Levels() As Integer
        Get
            If (Not IsAffected) Then
                Return m_Levels
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_Levels") Then
                    Throw New ExpressionFoundException("Levels")
                Else
                    m_Levels = Value
                    DirtyFields("Levels") = "Levels"
                    AssignmentParams("@param_Levels") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property IsActive() As Boolean
        Get
            If (Not IsAffected) Then
                Return m_IsActive
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Boolean)
            ' Assigning False to an object whose field already holds False still marks IsActive
            ' dirty and queues False.
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' Nothing fills CreatedByUser automatically. If a caller never sets it, this object stages no
    ''' value for the column.
    ''' </summary>
    Public Property CreatedByUser() As [String]
        Get
            If (Not IsAffected) Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As [String])
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    m_CreatedByUser = Value
                    DirtyFields("CreatedByUser") = "CreatedByUser"
                    AssignmentParams("@param_CreatedByUser") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' Nothing in this class stamps CreationDate or ModifiedDate. They change only when a caller
    ''' sets them or a row is loaded.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If (Not IsAffected) Then
                Return m_CreationDate
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Date)
            ' The Date is queued exactly as given, including the Date type's default value. The
            ' setter does not reject it.
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property ModifiedByUser() As [String]
        Get
            If (Not IsAffected) Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As [String])
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = Value
                    DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("@param_ModifiedByUser") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If (Not IsAffected) Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' The string is stored and queued unchanged, whatever its format. An empty string and Nothing
    ''' are both accepted.
    ''' </summary>
    Public Property VouchersDebit() As [String]
        Get
            If (Not IsAffected) Then
                Return m_VouchersDebit
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As [String])
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_VouchersDebit") Then
                    Throw New ExpressionFoundException("VouchersDebit")
                Else
                    m_VouchersDebit = Value
                    DirtyFields("VouchersDebit") = "VouchersDebit"
                    AssignmentParams("@param_VouchersDebit") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    Public Property VouchersCredit() As [String]
        Get
            If (Not IsAffected) Then
                Return m_VouchersCredit
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As [String])
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_VouchersCredit") Then
                    Throw New ExpressionFoundException("VouchersCredit")
                Else
                    m_VouchersCredit = Value
                    DirtyFields("VouchersCredit") = "VouchersCredit"
                    AssignmentParams("@param_VouchersCredit") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
    ''' <summary>
    ''' BankCode is not looked up or validated against anything here. Any Integer is accepted.
    ''' </summary>
    Public Property BankCode() As Integer
        Get
            If (Not IsAffected) Then
                Return m_BankCode
            Else
                Throw New NoCurrentFAGroupException
            End If

        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then

                If ExpressionParams.ContainsKey("@param_BankCode") Then
                    Throw New ExpressionFoundException("BankCode")
                Else
                    m_BankCode = Value
                    DirtyFields("BankCode") = "BankCode"
                    AssignmentParams("@param_BankCode") = Value
                End If

            Else
                Throw New NoCurrentFAGroupException
            End If

        End Set
    End Property
#End Region

#Region " Standard Constructor "

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. Every instance of a derived class therefore
    ''' ends up pointing at "FAGroups", whichever constructor is used.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection and Transaction go straight to GenericWrapper's constructor. Transaction is
        ' Nothing when the caller omits it.
        MyBase.New(Connection, Transaction)
        Table = "FAGroups"
    End Sub
#End Region

#Region " Alternative Constructor: Takes one argument "
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are all handed to the base constructor unchanged.
    ''' Table is then set exactly as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' IsLockRequired defaults to False. A caller must pass True explicitly for the base
        ' constructor to receive True.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "FAGroups"
    End Sub

#End Region


#Region " Private Methods FAGroup "
    ''' <summary>
    ''' Copies the current row of Reader into the backing fields. It does not mark anything dirty or
    ''' add assignment parameters, so a load never counts as a pending change. Reader must already
    ''' be positioned on a row and must carry every column named below; GetOrdinal fails on a
    ''' missing column. NULL columns are skipped, so the field keeps whatever it held before: the
    ''' type default on a new object, or the previous row's value when one instance is reloaded. For
    ''' example, loading a row with JanCr = 500 and then a row whose JanCr is NULL leaves JanCr at
    ''' 500.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' A failure stops the copy at the failing column. For example, if ParentId cannot be
        ' converted, GroupId and GroupName already hold the new row's values while Hierarchy and
        ' everything after it keep their old ones.
        Try

            ' Columns are found by name, so their order in the reader does not matter and extra
            ' columns are ignored. IsAffected is neither checked nor changed here, and pending
            ' DirtyFields and AssignmentParams entries are left in place, so staged changes
            ' survive a reload.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupId")) Then
                ' GetValue returns Object, which is converted at run time to the field's type. A
                ' column whose value cannot convert to that type throws InvalidCastException here,
                ' and the same holds for each assignment below.
                m_GroupId = Reader.GetValue(Reader.GetOrdinal("GroupId"))
            End If

            ' On a new object a NULL GroupName leaves the field at Nothing, and the GroupName
            ' getter then returns Nothing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupName")) Then
                m_GroupName = Reader.GetValue(Reader.GetOrdinal("GroupName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ParentId")) Then
                m_ParentId = Reader.GetValue(Reader.GetOrdinal("ParentId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Hierarchy")) Then
                m_Hierarchy = Reader.GetValue(Reader.GetOrdinal("Hierarchy"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TPB")) Then
                m_TPB = Reader.GetValue(Reader.GetOrdinal("TPB"))
            End If

            ' Integer columns also go through run-time conversion. A value from a wider integer
            ' column that lies outside the Integer range, such as 3000000000, throws
            ' OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PreDefined")) Then
                m_PreDefined = Reader.GetValue(Reader.GetOrdinal("PreDefined"))
            End If

            ' Decimal or floating columns are converted to Double. A decimal amount can pick up
            ' binary rounding, for example 0.1 cannot be held exactly.
            If Not Reader.IsDBNull(Reader.GetOrdinal("JanCr")) Then
                m_JanCr = Reader.GetValue(Reader.GetOrdinal("JanCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("JanDb")) Then
                m_JanDb = Reader.GetValue(Reader.GetOrdinal("JanDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FebCr")) Then
                m_FebCr = Reader.GetValue(Reader.GetOrdinal("FebCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FebDb")) Then
                m_FebDb = Reader.GetValue(Reader.GetOrdinal("FebDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarCr")) Then
                m_MarCr = Reader.GetValue(Reader.GetOrdinal("MarCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarDb")) Then
                m_MarDb = Reader.GetValue(Reader.GetOrdinal("MarDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AprCr")) Then
                m_AprCr = Reader.GetValue(Reader.GetOrdinal("AprCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AprDb")) Then
                m_AprDb = Reader.GetValue(Reader.GetOrdinal("AprDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MayCr")) Then
                m_MayCr = Reader.GetValue(Reader.GetOrdinal("MayCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MayDb")) Then
                m_MayDb = Reader.GetValue(Reader.GetOrdinal("MayDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("JunCr")) Then
                m_JunCr = Reader.GetValue(Reader.GetOrdinal("JunCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("JunDb")) Then
                m_JunDb = Reader.GetValue(Reader.GetOrdinal("JunDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("JulCr")) Then
                m_JulCr = Reader.GetValue(Reader.GetOrdinal("JulCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("JulDB")) Then
                ' The column is read as "JulDB", matching the field and property spelling.
                m_JulDB = Reader.GetValue(Reader.GetOrdinal("JulDB"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AugCr")) Then
                m_AugCr = Reader.GetValue(Reader.GetOrdinal("AugCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AugDb")) Then
                m_AugDb = Reader.GetValue(Reader.GetOrdinal("AugDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SepCr")) Then
                m_SepCr = Reader.GetValue(Reader.GetOrdinal("SepCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SepDb")) Then
                m_SepDb = Reader.GetValue(Reader.GetOrdinal("SepDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OctCr")) Then
                m_OctCr = Reader.GetValue(Reader.GetOrdinal("OctCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OctDb")) Then
                m_OctDb = Reader.GetValue(Reader.GetOrdinal("OctDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NovCr")) Then
                m_NovCr = Reader.GetValue(Reader.GetOrdinal("NovCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NovDb")) Then
                m_NovDb = Reader.GetValue(Reader.GetOrdinal("NovDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DecCr")) Then
                m_DecCr = Reader.GetValue(Reader.GetOrdinal("DecCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DecDb")) Then
                m_DecDb = Reader.GetValue(Reader.GetOrdinal("DecDb"))
            End If

            ' The yearly columns are loaded as stored. They are never compared with the sum of the
            ' monthly fields that were just read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("YearlyCr")) Then
                m_YearlyCr = Reader.GetValue(Reader.GetOrdinal("YearlyCr"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("YearlyDb")) Then
                m_YearlyDb = Reader.GetValue(Reader.GetOrdinal("YearlyDb"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Levels")) Then
                m_Levels = Reader.GetValue(Reader.GetOrdinal("Levels"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' The column value must convert to Boolean. A bit column arrives as Boolean
                ' already.
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                m_CreatedByUser = Reader.GetValue(Reader.GetOrdinal("CreatedByUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' The column value must convert to Date, or the conversion throws.
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                m_ModifiedByUser = Reader.GetValue(Reader.GetOrdinal("ModifiedByUser"))
            End If

            ' A NULL ModifiedDate on a reload keeps the previous row's date in the field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("VouchersDebit")) Then
                m_VouchersDebit = Reader.GetValue(Reader.GetOrdinal("VouchersDebit"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("VouchersCredit")) Then
                m_VouchersCredit = Reader.GetValue(Reader.GetOrdinal("VouchersCredit"))
            End If

            ' BankCode is the last column read. Once it is copied, every field holds the row's
            ' value, except fields whose column was NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then
                m_BankCode = Reader.GetValue(Reader.GetOrdinal("BankCode"))
            End If

        Catch e As Exception
            Throw e
        End Try

    End Sub

#End Region

#Region " Generic methods FAGroup "


    ''' <summary>
    ''' Stages several columns in one call from a table of name and value pairs. Unlike the property
    ''' setters, it checks neither IsAffected nor ExpressionParams and never writes the backing
    ''' fields. After SetProperties with JanCr = 500, the JanCr getter still returns the loaded
    ''' value while AssignmentParams holds 500.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        ' A PropertyTable of Nothing fails when its Keys are read, and the exception is rethrown
        ' from the Catch. An empty table stages nothing.
        Try

            ' Hashtable keys are Object and are converted to String for PropertyName, so each key
            ' must be convertible to a string.
            For Each PropertyName In PropertyTable.Keys

                ' DirtyFields keeps the key exactly as given, spaces included, while the parameter
                ' key has its spaces removed. For example, "Group Name" becomes DirtyFields("Group
                ' Name") and AssignmentParams("@param_GroupName"). A key that names no column is
                ' not rejected here.
                DirtyFields(PropertyName) = "" & PropertyName & ""
                ' The value is queued as it is, with no conversion to the property's type. A
                ' String "500" given for JanCr stays a String in AssignmentParams.
                AssignmentParams("@param_" + Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)

            Next

        Catch e As Exception
            ' The exception is passed on to the caller. Keys staged before the failure stay in
            ' DirtyFields and AssignmentParams.
            Throw e
        End Try

    End Sub

    ''' <summary>
    ''' Fills in, by reflection, the current value of every property named by a key in
    ''' PropertyTable. Values already in the table are ignored and replaced. The lookup uses
    ''' Me.GetType(), so public properties declared on a derived class are found as well as the ones
    ''' here.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' The keys are copied into a separate table before the loop. The loop below writes values
        ' back into PropertyTable, and writing into a Hashtable while its Keys collection is being
        ' enumerated makes that enumeration fail with InvalidOperationException.
        Dim InputTable As New Hashtable
        Dim PropertyName As String
        Dim CachedType As Type
        Dim CachedPropertyInfo As PropertyInfo
        ' A PropertyTable of Nothing fails at its Keys, and the exception is rethrown. An empty
        ' table comes back unchanged.
        Try
            CachedType = Me.GetType()
            ' Each key is converted to String here. A key object that cannot convert throws
            ' InvalidCastException before any value is read.
            For Each PropertyName In PropertyTable.Keys
                ' Add cannot fail on a duplicate here, because the keys come from another
                ' Hashtable and are already unique.
                InputTable.Add(PropertyName, PropertyTable(PropertyName))
            Next

            For Each PropertyName In InputTable.Keys

                ' Spaces are removed but case is kept. "Jan Cr" finds JanCr, while "jancr" finds
                ' nothing and ends up in the exception branch.
                CachedPropertyInfo = CachedType.GetProperty(Replace(PropertyName, " ", ""))

                ' GetProperty returns Nothing for an unknown name rather than throwing, so this
                ' test decides between reading the value and failing. The failure message always
                ' names FAGroup, even when Me is a derived type whose own properties were
                ' searched.
                If CachedPropertyInfo IsNot Nothing Then
                    ' Reading through the property runs its IsAffected guard, so
                    ' NoCurrentFAGroupException from a getter propagates out of this method.
                    PropertyTable(PropertyName) = CachedPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' The loop stops at the first unknown name. Entries handled before that point
                    ' already hold their values. Hashtable keys do not come back in insertion
                    ' order, so which entries were filled before the failure cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type FAGroup", Replace(PropertyName, " ", ""), "FAGroup")
                End If

            Next
        Catch e As Exception
            ' The exception is passed on to the caller. PropertyTable keeps any values written
            ' before the failure.
            Throw e
        End Try
    End Sub

#End Region

End Class
