' Base of 025's InsurancePlan, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the InsurancePlan table.

<Serializable()> _
Public MustInherit Class GenericInsurancePlan
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Loads one InsurancePlan row into the members by column name, and a NULL column is skipped so
    ''' its member keeps its earlier value. Fourteen columns are read in a fixed order. The first
    ''' missing name or failed conversion stops the reading at that point, and the members read
    ''' before it stay filled.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            ' If "PlanCode" is not in the result set, GetOrdinal throws IndexOutOfRangeException
            ' before any member is touched.
            FieldOrdinal = Reader.GetOrdinal("PlanCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' VB's Object-to-Integer conversion also accepts smaller integer types and
                ' decimals, so a Decimal 7.0 becomes 7.
                Me.m_PlanCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("PlanName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_PlanName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("Abbreviation")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Abbreviation = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("NetworkCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_NetworkCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CoverageGroupCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CoverageGroupCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("ApprovalNeeded")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' ApprovalNeeded is read as an Integer. If the column holds a Boolean, VB's
                ' conversion gives -1 for True and 0 for False.
                Me.m_ApprovalNeeded = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("AuthorizationMonth")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Any numeric column type converts to Integer, and a fractional tie rounds to the
                ' even neighbour, so 3.5 gives 4 and 2.5 gives 2.
                Me.m_AuthorizationMonth = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("AuthorizationValueLimit")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' The value is converted to Double, so a Decimal column loses exactness: 0.1 is
                ' kept as the nearest binary value.
                Me.m_AuthorizationValueLimit = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("InsPlanDiscount")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Uses the same Double conversion as AuthorizationValueLimit, with the same
                ' rounding to the nearest binary value.
                Me.m_InsPlanDiscount = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("IsActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A numeric column gives True for any non-zero value and False for 0.
                Me.m_IsActive = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            ' This table's audit columns are spelled CreatedbyUser and ModifiedbyUser, with a
            ' lower-case b, unlike the InsuranceNetwork class. The members, properties and
            ' parameter keys keep that spelling.
            FieldOrdinal = Reader.GetOrdinal("CreatedbyUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreatedbyUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreationDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Text that cannot be read as a date makes CType throw InvalidCastException, which
                ' the second Catch handles.
                Me.m_CreationDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedbyUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedbyUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the new exception is raised. Its message joins the
            ' original exception text with the table name set in the constructor.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Other failures, such as an InvalidCastException from one of the CType calls above,
            ' get the same close before they are thrown on.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Cached column values, one per property. They change only through
    ''' SetFieldValuesToFieldMembers or through a setter that passes its checks.
    ''' </summary>
    Private m_PlanCode As Integer
    Private m_PlanName As String
    Private m_Abbreviation As String
    Private m_NetworkCode As Integer
    Private m_CoverageGroupCode As Integer
    Private m_ApprovalNeeded As Integer
    Private m_AuthorizationMonth As Integer
    Private m_AuthorizationValueLimit As Double
    Private m_InsPlanDiscount As Double
    Private m_IsActive As Boolean
    Private m_CreatedbyUser As String
    Private m_CreationDate As DateTime
    Private m_ModifiedbyUser As String
    Private m_ModifiedDate As DateTime

    ''' <summary>
    ''' Constructor without a condition. It sets Table only after the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "InsurancePlan"
    End Sub

    ''' <summary>
    ''' Passes Condition, connection, transaction and lock flag to the base unchanged, then sets the
    ''' same table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "InsurancePlan"
    End Sub

    ''' <summary>
    ''' Reading or writing any property throws NoCurrentInsurancePlanException while IsAffected is
    ''' true; otherwise the getter just returns the member.
    ''' </summary>
    Public Property PlanCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                PlanCode = Me.m_PlanCode
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' Refuses a value while an expression is pending under the same "@param_PlanCode"
                ' key. This check runs before the assignment, so a refused set changes nothing.
                If (Me.ExpressionParams.ContainsKey("@param_PlanCode")) Then
                    Throw New ExpressionFoundException("PlanCode")
                Else
                    Me.m_PlanCode = Value
                    ' The name goes into DirtyFields and the value into AssignmentParams. Setting
                    ' PlanCode to 5 and then to 7 leaves one entry of each, holding 7.
                    Me.DirtyFields("PlanCode") = ("PlanCode")
                    Me.AssignmentParams("@param_PlanCode") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PlanName accepts any string, including Nothing; no length or emptiness check is made here.
    ''' </summary>
    Public Property PlanName() As String
        Get
            If (Not Me.IsAffected) Then
                PlanName = Me.m_PlanName
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_PlanName")) Then
                    Throw New ExpressionFoundException("PlanName")
                Else
                    Me.m_PlanName = Value
                    Me.DirtyFields("PlanName") = ("PlanName")
                    ' The string is recorded exactly as it was passed, under the key
                    ' "@param_PlanName".
                    Me.AssignmentParams("@param_PlanName") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Abbreviation goes through the same checks and is stored as given, with no trimming or case
    ''' change.
    ''' </summary>
    Public Property Abbreviation() As String
        Get
            If (Not Me.IsAffected) Then
                Abbreviation = Me.m_Abbreviation
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Abbreviation")) Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    Me.m_Abbreviation = Value
                    Me.DirtyFields("Abbreviation") = ("Abbreviation")
                    Me.AssignmentParams("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NetworkCode is an Integer, like the property of the same name in the InsuranceNetwork class.
    ''' Nothing here checks that a matching network exists.
    ''' </summary>
    Public Property NetworkCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                NetworkCode = Me.m_NetworkCode
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_NetworkCode")) Then
                    Throw New ExpressionFoundException("NetworkCode")
                Else
                    Me.m_NetworkCode = Value
                    Me.DirtyFields("NetworkCode") = ("NetworkCode")
                    Me.AssignmentParams("@param_NetworkCode") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CoverageGroupCode is stored as given; this class enforces no range.
    ''' </summary>
    Public Property CoverageGroupCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                CoverageGroupCode = Me.m_CoverageGroupCode
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CoverageGroupCode")) Then
                    Throw New ExpressionFoundException("CoverageGroupCode")
                Else
                    Me.m_CoverageGroupCode = Value
                    Me.DirtyFields("CoverageGroupCode") = ("CoverageGroupCode")
                    Me.AssignmentParams("@param_CoverageGroupCode") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted; the setter does not limit ApprovalNeeded to 0, 1 or -1.
    ''' </summary>
    Public Property ApprovalNeeded() As Integer
        Get
            If (Not Me.IsAffected) Then
                ApprovalNeeded = Me.m_ApprovalNeeded
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ApprovalNeeded")) Then
                    Throw New ExpressionFoundException("ApprovalNeeded")
                Else
                    Me.m_ApprovalNeeded = Value
                    Me.DirtyFields("ApprovalNeeded") = ("ApprovalNeeded")
                    Me.AssignmentParams("@param_ApprovalNeeded") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AuthorizationMonth takes any Integer, including 0 and negative values; no range is enforced
    ''' here.
    ''' </summary>
    Public Property AuthorizationMonth() As Integer
        Get
            If (Not Me.IsAffected) Then
                AuthorizationMonth = Me.m_AuthorizationMonth
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_AuthorizationMonth")) Then
                    Throw New ExpressionFoundException("AuthorizationMonth")
                Else
                    Me.m_AuthorizationMonth = Value
                    Me.DirtyFields("AuthorizationMonth") = ("AuthorizationMonth")
                    Me.AssignmentParams("@param_AuthorizationMonth") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Double is boxed into AssignmentParams as it is; the setter does no rounding.
    ''' </summary>
    Public Property AuthorizationValueLimit() As Double
        Get
            If (Not Me.IsAffected) Then
                AuthorizationValueLimit = Me.m_AuthorizationValueLimit
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_AuthorizationValueLimit")) Then
                    Throw New ExpressionFoundException("AuthorizationValueLimit")
                Else
                    Me.m_AuthorizationValueLimit = Value
                    Me.DirtyFields("AuthorizationValueLimit") = ("AuthorizationValueLimit")
                    Me.AssignmentParams("@param_AuthorizationValueLimit") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Handles the Double the same way as AuthorizationValueLimit, so a value such as 12.5 is kept
    ''' and recorded unchanged.
    ''' </summary>
    Public Property InsPlanDiscount() As Double
        Get
            If (Not Me.IsAffected) Then
                InsPlanDiscount = Me.m_InsPlanDiscount
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_InsPlanDiscount")) Then
                    Throw New ExpressionFoundException("InsPlanDiscount")
                Else
                    Me.m_InsPlanDiscount = Value
                    Me.DirtyFields("InsPlanDiscount") = ("InsPlanDiscount")
                    Me.AssignmentParams("@param_InsPlanDiscount") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsActive holds only True or False, unlike the Integer flag ApprovalNeeded, which can hold
    ''' any number.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                IsActive = Me.m_IsActive
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IsActive")) Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    Me.m_IsActive = Value
                    Me.DirtyFields("IsActive") = ("IsActive")
                    Me.AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The key and the dirty field name both use the lower-case b spelling, matching the column
    ''' name read in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedbyUser = Me.m_CreatedbyUser
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    Me.m_CreatedbyUser = Value
                    Me.DirtyFields("CreatedbyUser") = ("CreatedbyUser")
                    Me.AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A DateTime cannot be Nothing, so this setter always records an actual date value.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreationDate = Me.m_CreationDate
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = ("CreationDate")
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same spelling rule as CreatedbyUser for the member, the dirty field name and the
    ''' key.
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                ModifiedbyUser = Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    Me.m_ModifiedbyUser = Value
                    Me.DirtyFields("ModifiedbyUser") = ("ModifiedbyUser")
                    Me.AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Records its change like every other property. Nothing here updates it automatically when
    ''' other properties are set.
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ModifiedDate = Me.m_ModifiedDate
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    Me.m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = ("ModifiedDate")
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanException
            End If
        End Set
    End Property

End Class
