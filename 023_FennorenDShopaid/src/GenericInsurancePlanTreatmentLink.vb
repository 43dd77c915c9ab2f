' Base of 025's InsurancePlanTreatmentLink, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the InsurancePlanTreatmentLink table.

<Serializable()> _
Public MustInherit Class GenericInsurancePlanTreatmentLink
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Fills the nine members of the link row from the reader by column name. NULL columns are
    ''' skipped, so on a fresh object an Integer member stays 0, a Double 0.0, a Boolean False and a
    ''' string Nothing.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            ' PlanCode and TreatmentCode are read first. A missing column name at either point
            ' throws before any later column is read.
            FieldOrdinal = Reader.GetOrdinal("PlanCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_PlanCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("TreatmentCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Uses the same Integer conversion as PlanCode, so a Decimal 4.5 would become 4,
                ' because the tie rounds to even.
                Me.m_TreatmentCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CoPaymentPercentage")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A Decimal or integer column converts to Double, so a stored 15 becomes 15.0.
                Me.m_CoPaymentPercentage = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("CoPaymentLimit")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Uses the same conversion as CoPaymentPercentage. On a fresh object a NULL leaves
                ' 0.0, which the property cannot tell apart from a stored zero.
                Me.m_CoPaymentLimit = CType(Reader.GetValue(FieldOrdinal), Double)
            End If
            FieldOrdinal = Reader.GetOrdinal("IsActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A numeric column gives True for any non-zero value and False for 0.
                Me.m_IsActive = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreatedbyUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreatedbyUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreationDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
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
            ' The reader is closed, then an ApplicationException that names the table set in the
            ' constructor replaces the lookup failure.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Conversion errors and any other exception close the reader the same way before they
            ' leave.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Private copies of the columns. Their values change only through the loader above or through
    ''' a setter that passes its checks.
    ''' </summary>
    Private m_PlanCode As Integer
    Private m_TreatmentCode As Integer
    Private m_CoPaymentPercentage As Double
    Private m_CoPaymentLimit As Double
    Private m_IsActive As Boolean
    Private m_CreatedbyUser As String
    Private m_CreationDate As DateTime
    Private m_ModifiedbyUser As String
    Private m_ModifiedDate As DateTime

    ''' <summary>
    ''' Constructor without a condition. Table is assigned after the base has been built.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "InsurancePlanTreatmentLink"
    End Sub

    ''' <summary>
    ''' Passes a Condition and a lock flag that defaults to False through to the base, then sets the
    ''' table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "InsurancePlanTreatmentLink"
    End Sub

    ''' <summary>
    ''' Either accessor throws NoCurrentInsurancePlanTreatmentLinkException while IsAffected is
    ''' true.
    ''' </summary>
    Public Property PlanCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                PlanCode = Me.m_PlanCode
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' An expression already queued under "@param_PlanCode" raises
                ' ExpressionFoundException before the member is changed.
                If (Me.ExpressionParams.ContainsKey("@param_PlanCode")) Then
                    Throw New ExpressionFoundException("PlanCode")
                Else
                    Me.m_PlanCode = Value
                    ' The dirty field name and the parameter are written by key, so a repeated set
                    ' rewrites the same entries.
                    Me.DirtyFields("PlanCode") = ("PlanCode")
                    Me.AssignmentParams("@param_PlanCode") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TreatmentCode is the second of the two codes loaded first with PlanCode. Its setter follows
    ''' the same steps.
    ''' </summary>
    Public Property TreatmentCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                TreatmentCode = Me.m_TreatmentCode
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_TreatmentCode")) Then
                    Throw New ExpressionFoundException("TreatmentCode")
                Else
                    Me.m_TreatmentCode = Value
                    Me.DirtyFields("TreatmentCode") = ("TreatmentCode")
                    Me.AssignmentParams("@param_TreatmentCode") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Double is accepted; nothing here limits the percentage to a range such as 0 through 100.
    ''' </summary>
    Public Property CoPaymentPercentage() As Double
        Get
            If (Not Me.IsAffected) Then
                CoPaymentPercentage = Me.m_CoPaymentPercentage
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CoPaymentPercentage")) Then
                    Throw New ExpressionFoundException("CoPaymentPercentage")
                Else
                    Me.m_CoPaymentPercentage = Value
                    Me.DirtyFields("CoPaymentPercentage") = ("CoPaymentPercentage")
                    Me.AssignmentParams("@param_CoPaymentPercentage") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CoPaymentLimit is stored and recorded as given; this class does not compare it with
    ''' CoPaymentPercentage.
    ''' </summary>
    Public Property CoPaymentLimit() As Double
        Get
            If (Not Me.IsAffected) Then
                CoPaymentLimit = Me.m_CoPaymentLimit
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CoPaymentLimit")) Then
                    Throw New ExpressionFoundException("CoPaymentLimit")
                Else
                    Me.m_CoPaymentLimit = Value
                    Me.DirtyFields("CoPaymentLimit") = ("CoPaymentLimit")
                    Me.AssignmentParams("@param_CoPaymentLimit") = Value
                End If
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The flag goes through the same guard, expression check and recording steps as every other
    ''' property here.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                IsActive = Me.m_IsActive
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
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
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the lower-case b spelling, as in the InsurancePlan class; the column, property, dirty
    ''' field name and key all match it.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedbyUser = Me.m_CreatedbyUser
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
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
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime is a value type, so the setter never receives Nothing and always records a date
    ''' value.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreationDate = Me.m_CreationDate
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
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
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same spelling and recording pattern as CreatedbyUser.
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                ModifiedbyUser = Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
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
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this records it like any other field. No property here sets it by itself when other
    ''' fields change.
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ModifiedDate = Me.m_ModifiedDate
            Else
                Throw New NoCurrentInsurancePlanTreatmentLinkException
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
                Throw New NoCurrentInsurancePlanTreatmentLinkException
            End If
        End Set
    End Property

End Class
