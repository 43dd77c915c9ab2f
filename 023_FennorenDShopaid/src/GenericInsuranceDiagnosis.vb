' Base of 025's InsuranceDiagnosis, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the InsuranceDiagnosis table.

<Serializable()> _
Public MustInherit Class GenericInsuranceDiagnosis
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Fills the private fields from the reader's current row, looking up nine columns by name; the
    ''' reader must already be positioned on a row, as nothing here advances it. A column that is
    ''' NULL is skipped, so the matching field keeps whatever it held before this call.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            FieldOrdinal = Reader.GetOrdinal("DiagnosisCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' DiagnosisCode is converted to String, unlike TreatmentCode below, so a numeric
                ' value stored in this column arrives as its text form through CType.
                Me.m_DiagnosisCode = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("TreatmentCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A TreatmentCode value outside the Integer range, or one that cannot be
                ' converted, makes CType throw; the general handler below then closes the reader
                ' and rethrows.
                Me.m_TreatmentCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("ShortDescription")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ShortDescription = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("LongDescription")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LongDescription = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("IsActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType also accepts a numeric value here, turning nonzero into True and zero into
                ' False.
                Me.m_IsActive = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreatedByUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreatedByUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreationDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreationDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedByUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedByUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
        Catch ex As IndexOutOfRangeException
            ' Reached when GetOrdinal cannot find one of the nine names, for example after a
            ' column is renamed in the table; the reader is closed so it is not left open behind
            ' the failed load.
            Reader.Close()
            ' Turns the lookup failure into an ApplicationException whose text joins the
            ' provider's message with the table name held in Me.Table.
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Other errors close the reader as well, so after any exception from this method the
            ' reader can no longer be used.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' One field per column read above; the string fields start as Nothing, the Integer and Boolean
    ''' as 0 and False, and the dates as DateTime.MinValue until a row or a setter fills them.
    ''' </summary>
    Private m_DiagnosisCode As String
    Private m_TreatmentCode As Integer
    Private m_ShortDescription As String
    Private m_LongDescription As String
    Private m_IsActive As Boolean
    Private m_CreatedByUser As String
    Private m_CreationDate As DateTime
    Private m_ModifiedByUser As String
    Private m_ModifiedDate As DateTime

    ''' <summary>
    ''' Takes no Condition, unlike the overload below; both set Table to InsuranceDiagnosis only
    ''' after the base constructor has run.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "InsuranceDiagnosis"
    End Sub

    ''' <summary>
    ''' Transaction defaults to Nothing and IsLockRequired to False, and both go straight to the
    ''' base together with Condition.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "InsuranceDiagnosis"
    End Sub

    ''' <summary>
    ''' The getter returns the field only while IsAffected is false and otherwise throws
    ''' NoCurrentInsuranceDiagnosisException; the value returned is the last one read or set, not a
    ''' fresh read of the table.
    ''' </summary>
    Public Property DiagnosisCode() As String
        Get
            If (Not Me.IsAffected) Then
                DiagnosisCode = Me.m_DiagnosisCode
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                ' The ExpressionParams check comes before any write, so a refused set leaves
                ' m_DiagnosisCode, DirtyFields and AssignmentParams as they were.
                If (Me.ExpressionParams.ContainsKey("@param_DiagnosisCode")) Then
                    Throw New ExpressionFoundException("DiagnosisCode")
                Else
                    Me.m_DiagnosisCode = Value
                    ' DirtyFields is keyed and valued by the column name, while AssignmentParams
                    ' is keyed by @param_ plus that name and holds the value; both keys must stay
                    ' in step with the column name used in the reader step.
                    Me.DirtyFields("DiagnosisCode") = ("DiagnosisCode")
                    Me.AssignmentParams("@param_DiagnosisCode") = Value
                End If
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Set
    End Property

    Public Property TreatmentCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                TreatmentCode = Me.m_TreatmentCode
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_TreatmentCode")) Then
                    Throw New ExpressionFoundException("TreatmentCode")
                Else
                    ' Example: setting TreatmentCode to 12 gives m_TreatmentCode = 12,
                    ' DirtyFields("TreatmentCode") = "TreatmentCode" and
                    ' AssignmentParams("@param_TreatmentCode") = 12, and a later get returns 12.
                    Me.m_TreatmentCode = Value
                    Me.DirtyFields("TreatmentCode") = ("TreatmentCode")
                    Me.AssignmentParams("@param_TreatmentCode") = Value
                End If
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Set
    End Property

    Public Property ShortDescription() As String
        Get
            If (Not Me.IsAffected) Then
                ShortDescription = Me.m_ShortDescription
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ShortDescription")) Then
                    Throw New ExpressionFoundException("ShortDescription")
                Else
                    ' ShortDescription and LongDescription take any string, including Nothing or
                    ' an empty one; no length is checked before the value goes into
                    ' AssignmentParams.
                    Me.m_ShortDescription = Value
                    Me.DirtyFields("ShortDescription") = ("ShortDescription")
                    Me.AssignmentParams("@param_ShortDescription") = Value
                End If
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Set
    End Property

    Public Property LongDescription() As String
        Get
            If (Not Me.IsAffected) Then
                LongDescription = Me.m_LongDescription
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LongDescription")) Then
                    Throw New ExpressionFoundException("LongDescription")
                Else
                    Me.m_LongDescription = Value
                    Me.DirtyFields("LongDescription") = ("LongDescription")
                    Me.AssignmentParams("@param_LongDescription") = Value
                End If
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                IsActive = Me.m_IsActive
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IsActive")) Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    ' Setting IsActive to the value it already holds still marks it dirty and
                    ' records a parameter, because no comparison with the old value is made.
                    Me.m_IsActive = Value
                    Me.DirtyFields("IsActive") = ("IsActive")
                    Me.AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Set
    End Property

    Public Property CreatedByUser() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedByUser = Me.m_CreatedByUser
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreatedByUser")) Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    Me.m_CreatedByUser = Value
                    Me.DirtyFields("CreatedByUser") = ("CreatedByUser")
                    Me.AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreationDate = Me.m_CreationDate
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    ' CreationDate and ModifiedDate are only changed here or by the reader step;
                    ' nothing in this class stamps them with the current time.
                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = ("CreationDate")
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Set
    End Property

    Public Property ModifiedByUser() As String
        Get
            If (Not Me.IsAffected) Then
                ModifiedByUser = Me.m_ModifiedByUser
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedByUser")) Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    Me.m_ModifiedByUser = Value
                    Me.DirtyFields("ModifiedByUser") = ("ModifiedByUser")
                    Me.AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ModifiedDate = Me.m_ModifiedDate
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    ' As in every setter, the value is written to the field, DirtyFields and
                    ' AssignmentParams in one pass, so a get right after a set returns the new
                    ' value.
                    Me.m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = ("ModifiedDate")
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentInsuranceDiagnosisException
            End If
        End Set
    End Property

End Class
