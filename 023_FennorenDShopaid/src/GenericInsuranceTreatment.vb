' Base of 025's InsuranceTreatment, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the InsuranceTreatment table.

<Serializable()> _
Public MustInherit Class GenericInsuranceTreatment
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Fills the eight backing fields from the reader's current row, looking each column up by name
    ''' and going around the setters. Nothing is marked dirty or queued, and IsAffected is not
    ''' consulted. When a column is NULL, its field keeps whatever value it held before, so a reload
    ''' never clears an earlier value. The reader must already sit on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            ' GetOrdinal throws IndexOutOfRangeException when the result set lacks this column.
            ' The first handler below catches it, and fields filled before that point stay filled.
            FieldOrdinal = Reader.GetOrdinal("TreatmentCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType from Object rounds a fractional numeric value to the nearest Integer, with
                ' halves going to the even number. A decimal 2.5 becomes 2 and 3.5 becomes 4.
                Me.m_TreatmentCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("TreatmentName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_TreatmentName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("Abbreviation")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Abbreviation = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("IsActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A numeric column converts to Boolean, with 0 giving False and any other number,
                ' such as 1 or 5, giving True.
                Me.m_IsActive = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            ' The column lookup, the field, the property, DirtyFields and the parameter key all
            ' spell this name "CreatedbyUser" with a lower-case b. They have to be renamed
            ' together.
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
            ' The reader is closed before the replacement exception is thrown, so the caller
            ' cannot read from it afterwards. This Catch must come before the general one, because
            ' Visual Basic picks the first handler whose type matches.
            Reader.Close()
            ' The text of the caught exception is placed between the two fixed phrases, followed
            ' by Me.Table, which both constructors set to "InsuranceTreatment".
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Other failures, for example an InvalidCastException or OverflowException from a
            ' CType above, also close the reader before the exception is passed on.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Each field starts at its type's default until it is loaded or set: 0 for the code, Nothing
    ''' for the Strings, False for IsActive and DateTime.MinValue for the dates.
    ''' </summary>
    Private m_TreatmentCode As Integer
    Private m_TreatmentName As String
    Private m_Abbreviation As String
    Private m_IsActive As Boolean
    Private m_CreatedbyUser As String
    Private m_CreationDate As DateTime
    Private m_ModifiedbyUser As String
    Private m_ModifiedDate As DateTime

    ''' <summary>
    ''' MyBase.New runs first, and only after it returns is Table set to this class's table name.
    ''' Code inside the base constructor therefore does not see this assignment.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "InsuranceTreatment"
    End Sub

    ''' <summary>
    ''' The selection condition and the lock flag are passed through untouched. IsLockRequired stays
    ''' False unless the caller supplies True.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "InsuranceTreatment"
    End Sub

    ''' <summary>
    ''' All eight properties use this pattern. The getter fails with
    ''' NoCurrentInsuranceTreatmentException while IsAffected is True, and it returns the field
    ''' otherwise.
    ''' </summary>
    Public Property TreatmentCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                TreatmentCode = Me.m_TreatmentCode
            Else
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check comes first, so an affected object rejects the write with
            ' NoCurrentInsuranceTreatmentException even when an expression is also registered
            ' under the key below.
            If (Not Me.IsAffected()) Then
                ' A field cannot receive a plain value once an expression has been queued under
                ' "@param_TreatmentCode". In that case the setter throws and changes nothing.
                If (Me.ExpressionParams.ContainsKey("@param_TreatmentCode")) Then
                    Throw New ExpressionFoundException("TreatmentCode")
                Else
                    ' The field, DirtyFields and AssignmentParams are updated together, so the
                    ' getter and the pending changes agree. Setting the property again replaces
                    ' all three entries rather than adding a second one.
                    Me.m_TreatmentCode = Value
                    Me.DirtyFields("TreatmentCode") = ("TreatmentCode")
                    Me.AssignmentParams("@param_TreatmentCode") = Value
                End If
            Else
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Set
    End Property

    Public Property TreatmentName() As String
        Get
            If (Not Me.IsAffected) Then
                TreatmentName = Me.m_TreatmentName
            Else
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_TreatmentName")) Then
                    Throw New ExpressionFoundException("TreatmentName")
                Else
                    ' Nothing is stored and queued as Nothing. The text is not trimmed or checked
                    ' here.
                    Me.m_TreatmentName = Value
                    Me.DirtyFields("TreatmentName") = ("TreatmentName")
                    Me.AssignmentParams("@param_TreatmentName") = Value
                End If
            Else
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If (Not Me.IsAffected) Then
                Abbreviation = Me.m_Abbreviation
            Else
                Throw New NoCurrentInsuranceTreatmentException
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
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                IsActive = Me.m_IsActive
            Else
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IsActive")) Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    ' The Boolean is queued as it is. The setter applies no conversion.
                    Me.m_IsActive = Value
                    Me.DirtyFields("IsActive") = ("IsActive")
                    Me.AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedbyUser = Me.m_CreatedbyUser
            Else
                Throw New NoCurrentInsuranceTreatmentException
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
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreationDate = Me.m_CreationDate
            Else
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    ' CreationDate and ModifiedDate are independent here. Any DateTime, including
                    ' DateTime.MinValue, is stored and queued without comparison to the other.
                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = ("CreationDate")
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                ModifiedbyUser = Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentInsuranceTreatmentException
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
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ModifiedDate = Me.m_ModifiedDate
            Else
                Throw New NoCurrentInsuranceTreatmentException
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
                Throw New NoCurrentInsuranceTreatmentException
            End If
        End Set
    End Property

End Class
