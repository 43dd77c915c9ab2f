<Serializable()> Public MustInherit Class GenericDutyRoster
    Inherits Fennoren.GenericWrapper

    ''  Fields   
    Private m_ID As Integer
    ''' <summary>
    ''' DutyDate, FromTime, ToTime, ActualInTime and ActualOutTime are separate DateTime values. The
    ''' class neither derives one from another nor checks that they fall on the same day.
    ''' </summary>
    Private m_DutyDate As DateTime
    Private m_SalesmanCode As Integer
    ''' <summary>
    ''' ShiftType and ShiftCode are independent Integers; setting one never changes or validates the
    ''' other.
    ''' </summary>
    Private m_ShiftType As Integer
    Private m_ShiftCode As Integer
    Private m_FromTime As DateTime
    Private m_ToTime As DateTime
    ''' <summary>
    ''' UpdatedOn and UpdatedBy change only through their setters or the loader; no other member
    ''' here stamps them when a property changes.
    ''' </summary>
    Private m_UpdatedOn As DateTime
    Private m_UpdatedBy As String
    Private m_Remarks As String
    ''' <summary>
    ''' A null ActualInTime or ActualOutTime column leaves these at DateTime.MinValue on a fresh
    ''' object, since the loader skips DBNull values.
    ''' </summary>
    Private m_ActualInTime As DateTime
    Private m_ActualOutTime As DateTime
    ''' <summary>
    ''' CreatedOn and CreatedBy have setters like every other column, so nothing here keeps them
    ''' from being changed after the row is loaded.
    ''' </summary>
    Private m_CreatedOn As DateTime
    Private m_CreatedBy As String

    ''  Properties            

    Public Property ID() As Integer
        Get
            If IsAffected = False Then
                Return Me.m_ID
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' ID has a setter that queues it like any other column; the class does not treat it as
            ' read-only or generated.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    Me.m_ID = Value
                    DirtyFields("ID") = "ID"
                    AssignmentParams("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    Public Property DutyDate() As DateTime
        Get
            ' While IsAffected is True even reading fails, so code that only inspects the row must
            ' check that state first or handle NoCurrentDutyRosterException.
            If IsAffected = False Then
                Return Me.m_DutyDate
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                ' The expression check runs before the field write, so when it throws, m_DutyDate
                ' and both tracking collections are left as they were.
                If ExpressionParams.ContainsKey("@param_DutyDate") Then
                    Throw New ExpressionFoundException("DutyDate")
                Else
                    Me.m_DutyDate = Value
                    DirtyFields("DutyDate") = "DutyDate"
                    AssignmentParams("@param_DutyDate") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    Public Property SalesmanCode() As Integer
        Get
            If IsAffected = False Then
                Return Me.m_SalesmanCode
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SalesmanCode") Then
                    Throw New ExpressionFoundException("SalesmanCode")
                Else
                    Me.m_SalesmanCode = Value
                    ' DirtyFields holds the column name as both key and value, and
                    ' AssignmentParams is assigned by key. Repeated assignments to SalesmanCode
                    ' therefore reuse the same keys, and only the latest value stays queued.
                    DirtyFields("SalesmanCode") = "SalesmanCode"
                    AssignmentParams("@param_SalesmanCode") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    Public Property ShiftType() As Integer
        Get
            If IsAffected = False Then
                Return Me.m_ShiftType
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ShiftType") Then
                    Throw New ExpressionFoundException("ShiftType")
                Else
                    Me.m_ShiftType = Value
                    DirtyFields("ShiftType") = "ShiftType"
                    AssignmentParams("@param_ShiftType") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ShiftCode may be set to any Integer, including zero or negatives; no lookup here confirms
    ''' that it exists.
    ''' </summary>
    Public Property ShiftCode() As Integer
        Get
            If IsAffected = False Then
                Return Me.m_ShiftCode
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ShiftCode") Then
                    Throw New ExpressionFoundException("ShiftCode")
                Else
                    Me.m_ShiftCode = Value
                    DirtyFields("ShiftCode") = "ShiftCode"
                    AssignmentParams("@param_ShiftCode") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    Public Property FromTime() As DateTime
        Get
            If IsAffected = False Then
                Return Me.m_FromTime
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FromTime") Then
                    Throw New ExpressionFoundException("FromTime")
                Else
                    ' Example: FromTime = t stores t in m_FromTime, "FromTime" under that key in
                    ' DirtyFields and t under "@param_FromTime". Assigning FromTime again later
                    ' replaces the value in both places.
                    Me.m_FromTime = Value
                    DirtyFields("FromTime") = "FromTime"
                    AssignmentParams("@param_FromTime") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No check compares ToTime with FromTime, so an end time earlier than the start time is stored
    ''' and queued unchanged.
    ''' </summary>
    Public Property ToTime() As DateTime
        Get
            If IsAffected = False Then
                Return Me.m_ToTime
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ToTime") Then
                    Throw New ExpressionFoundException("ToTime")
                Else
                    Me.m_ToTime = Value
                    DirtyFields("ToTime") = "ToTime"
                    AssignmentParams("@param_ToTime") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' UpdatedOn is just another tracked column. Setting it queues it, and if it is never set, this
    ''' class never queues it at all.
    ''' </summary>
    Public Property UpdatedOn() As DateTime
        Get
            If IsAffected = False Then
                Return Me.m_UpdatedOn
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UpdatedOn") Then
                    Throw New ExpressionFoundException("UpdatedOn")
                Else
                    Me.m_UpdatedOn = Value
                    DirtyFields("UpdatedOn") = "UpdatedOn"
                    AssignmentParams("@param_UpdatedOn") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    Public Property UpdatedBy() As String
        Get
            If IsAffected = False Then
                Return Me.m_UpdatedBy
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UpdatedBy") Then
                    Throw New ExpressionFoundException("UpdatedBy")
                Else
                    Me.m_UpdatedBy = Value
                    DirtyFields("UpdatedBy") = "UpdatedBy"
                    AssignmentParams("@param_UpdatedBy") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    Public Property Remarks() As String
        Get
            If IsAffected = False Then
                Return Me.m_Remarks
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As String)
            ' Remarks accepts Nothing or text of any length; the value is queued exactly as given.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    Me.m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    Public Property ActualInTime() As DateTime
        Get
            If IsAffected = False Then
                Return Me.m_ActualInTime
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            ' Setting ActualInTime does not touch FromTime or the planned shift, so planned and
            ' actual times are tracked as separate columns.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ActualInTime") Then
                    Throw New ExpressionFoundException("ActualInTime")
                Else
                    Me.m_ActualInTime = Value
                    DirtyFields("ActualInTime") = "ActualInTime"
                    AssignmentParams("@param_ActualInTime") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    Public Property ActualOutTime() As DateTime
        Get
            If IsAffected = False Then
                Return Me.m_ActualOutTime
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ActualOutTime") Then
                    Throw New ExpressionFoundException("ActualOutTime")
                Else
                    Me.m_ActualOutTime = Value
                    DirtyFields("ActualOutTime") = "ActualOutTime"
                    AssignmentParams("@param_ActualOutTime") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    Public Property CreatedOn() As DateTime
        Get
            If IsAffected = False Then
                Return Me.m_CreatedOn
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedOn") Then
                    Throw New ExpressionFoundException("CreatedOn")
                Else
                    Me.m_CreatedOn = Value
                    DirtyFields("CreatedOn") = "CreatedOn"
                    AssignmentParams("@param_CreatedOn") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property
    Public Property CreatedBy() As String
        Get
            If IsAffected = False Then
                Return Me.m_CreatedBy
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedBy") Then
                    Throw New ExpressionFoundException("CreatedBy")
                Else
                    Me.m_CreatedBy = Value
                    DirtyFields("CreatedBy") = "CreatedBy"
                    AssignmentParams("@param_CreatedBy") = Value
                End If
            Else
                Throw New NoCurrentDutyRosterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so anything the base constructor does runs
    ''' before this class names DutyRoster as its table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "DutyRoster"
    End Sub

    ''' <summary>
    ''' Condition, Connection, Transaction and the lock flag pass to the base constructor unchanged
    ''' before Table is set.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "DutyRoster"
    End Sub

    ''' <summary>
    ''' Overridable lets subclasses replace this loader. Each column is copied only when not DBNull,
    ''' so a null column leaves its field at what it already held. On a fresh object that is zero,
    ''' Nothing or DateTime.MinValue; when the same object is filled again, it is the earlier value.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws IndexOutOfRangeException for a column the reader does not have;
            ' columns earlier in this sequence are already copied when that happens.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                Me.m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DutyDate")) Then
                ' CType to DateTime converts the column value. A value that cannot convert raises
                ' InvalidCastException, which goes to the general handler below.
                Me.m_DutyDate = CType(Reader.GetValue(Reader.GetOrdinal("DutyDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesmanCode")) Then
                Me.m_SalesmanCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesmanCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftType")) Then
                Me.m_ShiftType = CType(Reader.GetValue(Reader.GetOrdinal("ShiftType")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftCode")) Then
                Me.m_ShiftCode = CType(Reader.GetValue(Reader.GetOrdinal("ShiftCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromTime")) Then
                Me.m_FromTime = CType(Reader.GetValue(Reader.GetOrdinal("FromTime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToTime")) Then
                Me.m_ToTime = CType(Reader.GetValue(Reader.GetOrdinal("ToTime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UpdatedOn")) Then
                Me.m_UpdatedOn = CType(Reader.GetValue(Reader.GetOrdinal("UpdatedOn")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UpdatedBy")) Then
                ' CType to String turns non-string column values into their text form, so the
                ' field receives text whatever type the column returns.
                Me.m_UpdatedBy = CType(Reader.GetValue(Reader.GetOrdinal("UpdatedBy")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                Me.m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualInTime")) Then
                Me.m_ActualInTime = CType(Reader.GetValue(Reader.GetOrdinal("ActualInTime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualOutTime")) Then
                Me.m_ActualOutTime = CType(Reader.GetValue(Reader.GetOrdinal("ActualOutTime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedOn")) Then
                Me.m_CreatedOn = CType(Reader.GetValue(Reader.GetOrdinal("CreatedOn")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) Then
                Me.m_CreatedBy = CType(Reader.GetValue(Reader.GetOrdinal("CreatedBy")), String)
            End If
        Catch Ex As IndexOutOfRangeException
            ' The reader is closed before rethrowing, so after any failure here the caller holds a
            ' closed reader; the message combines Ex.Message with the current Table value.
            Reader.Close()
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            ' Any other exception also closes the reader and is thrown on as the same object.
            Reader.Close()
            Throw (Ex)
        End Try
    End Sub
End Class
