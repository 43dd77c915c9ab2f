' Base of 025's InsuranceCoverageGroup, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the InsuranceCoverageGroup table.

<Serializable()> _
Public MustInherit Class GenericInsuranceCoverageGroup
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Copies one row of the reader into the private fields, column by column. Each column is found
    ''' by name with GetOrdinal, so the reader's column order does not matter. A NULL column leaves
    ''' its field untouched: on a new instance that field stays 0, Nothing, False or
    ''' DateTime.MinValue, and on an instance that already held a row the earlier value stays. Being
    ''' Protected Overridable, a derived class can replace or extend this mapping.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            FieldOrdinal = Reader.GetOrdinal("CoverageGroupCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType applies Visual Basic conversion rules, so a column of another numeric type
                ' is turned into Integer; a value that cannot be converted or does not fit throws,
                ' and the general handler below deals with it.
                Me.m_CoverageGroupCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("CoverageGroupName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CoverageGroupName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("Abbreviation")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Abbreviation = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("IsActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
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
            ' GetOrdinal reports an unknown column name with IndexOutOfRangeException; the reader
            ' is closed before the exception leaves, so the caller gets back a closed reader on
            ' either failure path.
            Reader.Close()
            ' The provider's exception message is placed into the text, so the exact wording
            ' depends on it; Me.Table names the table that the constructor assigned.
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Any other failure, such as a failed conversion, also closes the reader and then
            ' rethrows the same exception object.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    Private m_CoverageGroupCode As Integer
    Private m_CoverageGroupName As String
    Private m_Abbreviation As String
    Private m_IsActive As Boolean
    Private m_CreatedByUser As String
    Private m_CreationDate As DateTime
    Private m_ModifiedByUser As String
    Private m_ModifiedDate As DateTime

    ''' <summary>
    ''' Table is assigned only after MyBase.New has returned, so the base constructor runs before
    ''' this table name is set on the object.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "InsuranceCoverageGroup"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base unchanged; this overload only adds
    ''' the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "InsuranceCoverageGroup"
    End Sub

    ''' <summary>
    ''' Every property here keeps one rule: both get and set throw
    ''' NoCurrentInsuranceCoverageGroupException while IsAffected is true, so the fields can be read
    ''' or changed only while it is false.
    ''' </summary>
    Public Property CoverageGroupCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                CoverageGroupCode = Me.m_CoverageGroupCode
            Else
                Throw New NoCurrentInsuranceCoverageGroupException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value, so the set is refused before the field is touched and nothing is
                ' marked dirty.
                If (Me.ExpressionParams.ContainsKey("@param_CoverageGroupCode")) Then
                    Throw New ExpressionFoundException("CoverageGroupCode")
                Else
                    ' Worked case: setting CoverageGroupCode to 7 stores 7 in m_CoverageGroupCode,
                    ' records "CoverageGroupCode" under the same key in DirtyFields and puts 7
                    ' under "@param_CoverageGroupCode" in AssignmentParams; setting it again
                    ' writes to the same two keys.
                    Me.m_CoverageGroupCode = Value
                    Me.DirtyFields("CoverageGroupCode") = ("CoverageGroupCode")
                    Me.AssignmentParams("@param_CoverageGroupCode") = Value
                End If
            Else
                Throw New NoCurrentInsuranceCoverageGroupException
            End If
        End Set
    End Property

    Public Property CoverageGroupName() As String
        Get
            If (Not Me.IsAffected) Then
                CoverageGroupName = Me.m_CoverageGroupName
            Else
                Throw New NoCurrentInsuranceCoverageGroupException
            End If
        End Get
        Set(ByVal Value As String)
            ' A string value, including Nothing or an empty string, passes unchanged into both the
            ' field and AssignmentParams; no length or content check is made.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CoverageGroupName")) Then
                    Throw New ExpressionFoundException("CoverageGroupName")
                Else
                    Me.m_CoverageGroupName = Value
                    Me.DirtyFields("CoverageGroupName") = ("CoverageGroupName")
                    Me.AssignmentParams("@param_CoverageGroupName") = Value
                End If
            Else
                Throw New NoCurrentInsuranceCoverageGroupException
            End If
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If (Not Me.IsAffected) Then
                Abbreviation = Me.m_Abbreviation
            Else
                Throw New NoCurrentInsuranceCoverageGroupException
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
                Throw New NoCurrentInsuranceCoverageGroupException
            End If
        End Set
    End Property

    ''' <summary>
    ''' On a fresh instance whose IsActive column was NULL, the getter returns False, the same as
    ''' for a row holding false, because the reader step leaves the field at its default.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                IsActive = Me.m_IsActive
            Else
                Throw New NoCurrentInsuranceCoverageGroupException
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
                Throw New NoCurrentInsuranceCoverageGroupException
            End If
        End Set
    End Property

    Public Property CreatedByUser() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedByUser = Me.m_CreatedByUser
            Else
                Throw New NoCurrentInsuranceCoverageGroupException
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
                Throw New NoCurrentInsuranceCoverageGroupException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This and ModifiedDate change only through the reader step or an explicit set; on a fresh
    ''' instance a NULL column reads back as DateTime.MinValue.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreationDate = Me.m_CreationDate
            Else
                Throw New NoCurrentInsuranceCoverageGroupException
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
                Throw New NoCurrentInsuranceCoverageGroupException
            End If
        End Set
    End Property

    Public Property ModifiedByUser() As String
        Get
            If (Not Me.IsAffected) Then
                ModifiedByUser = Me.m_ModifiedByUser
            Else
                Throw New NoCurrentInsuranceCoverageGroupException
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
                Throw New NoCurrentInsuranceCoverageGroupException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Its key strings and the name read in SetFieldValuesToFieldMembers must all stay equal to the
    ''' column name ModifiedDate if any of them is renamed.
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ModifiedDate = Me.m_ModifiedDate
            Else
                Throw New NoCurrentInsuranceCoverageGroupException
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
                Throw New NoCurrentInsuranceCoverageGroupException
            End If
        End Set
    End Property

End Class
