' Base of 025's BackDatedLog, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the BackDatedLog table.

<Serializable()> _
Public MustInherit Class GenericBackDatedLog
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Copies one data-reader row into the private fields below, looking each column up by name, so
    ''' the order of columns in the query does not matter. The reader must already be positioned on
    ''' a row. A column holding DBNull is skipped, and its field keeps whatever it held before. On a
    ''' fresh object that is the type's default: 0, Nothing, DateTime.MinValue or False.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            ' GetOrdinal raises IndexOutOfRangeException when no column has this name, and the
            ' first Catch below turns that into a message naming the table.
            FieldOrdinal = Reader.GetOrdinal("Seriestransid")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType converts the boxed value with VB rules, so a column returned as another
                ' numeric type still converts if its value fits. A value outside Integer range
                ' raises OverflowException, which the general Catch handles.
                Me.m_Seriestransid = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("Transno")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Transno = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("Transdate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Transdate is taken as a full DateTime, with no change to its time part.
                Me.m_Transdate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("Backdatetag")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Backdatetag = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("Transactionvalidity")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Short holds -32768 to 32767. A stored value of, say, 40000 fails to convert and
                ' ends the whole read through the general Catch, and the fields already read above
                ' keep their new values.
                Me.m_Transactionvalidity = CType(Reader.GetValue(FieldOrdinal), Short)
            End If
            FieldOrdinal = Reader.GetOrdinal("Modificationcount")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Modificationcount = CType(Reader.GetValue(FieldOrdinal), Short)
            End If
            FieldOrdinal = Reader.GetOrdinal("Exporttag")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A bit column converts directly. A numeric column converts with any nonzero value
                ' as True, so 2 becomes True.
                Me.m_Exporttag = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            FieldOrdinal = Reader.GetOrdinal("Serverdate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Serverdate and Servertime are read into separate DateTime fields, each keeping
                ' the full value the provider returns. Nothing here splits the date from the time.
                Me.m_Serverdate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("Servertime")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Servertime = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("Username")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Username and Systemname follow the same null rule, so a NULL leaves the previous
                ' string in place rather than setting Nothing.
                Me.m_Username = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("Systemname")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Systemname = CType(Reader.GetValue(FieldOrdinal), String)
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the new exception is thrown, so a caller that catches it
            ' holds a closed reader and cannot read further rows. The caught message is placed
            ' between fixed text, giving "The Field ... does not exist in table BackDatedLog" when
            ' Table holds that name.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Any other failure, such as a bad cast or an overflow, also closes the reader and is
            ' rethrown. This Catch must stay after the IndexOutOfRangeException one, or it would
            ' take that case too.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Backing fields for the properties below. They hold the last value loaded from a row or
    ''' assigned through a setter, and reading a property never refreshes them from the database.
    ''' </summary>
    Private m_Seriestransid As Integer
    Private m_Transno As String
    Private m_Transdate As DateTime
    Private m_Backdatetag As Integer
    Private m_Transactionvalidity As Short
    Private m_Modificationcount As Short
    Private m_Exporttag As Boolean
    Private m_Serverdate As DateTime
    Private m_Servertime As DateTime
    Private m_Username As String
    Private m_Systemname As String

    ''' <summary>
    ''' Binds the instance to a connection and an optional transaction. A VB constructor must call
    ''' MyBase.New first, so Table can be set to "BackDatedLog" only after the base constructor has
    ''' returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "BackDatedLog"
    End Sub

    ''' <summary>
    ''' Passes a condition and a lock flag (False unless given) to the base class, which receives
    ''' them before Table is assigned here.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "BackDatedLog"
    End Sub

    ''' <summary>
    ''' Each property in this class follows one pattern. The getter returns the cached field, and
    ''' the setter updates the field and records the change for the base class. Both throw
    ''' NoCurrentBackDatedLogException whenever IsAffected is True.
    ''' </summary>
    Public Property Seriestransid() As Integer
        Get
            If (Not Me.IsAffected) Then
                ' Assigning to the property name sets the value Get returns. Neither the reader
                ' nor the database is touched.
                Seriestransid = Me.m_Seriestransid
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' A column whose parameter name is already in ExpressionParams cannot also take a
                ' plain value. The setter throws ExpressionFoundException naming the column and
                ' leaves the field, DirtyFields and AssignmentParams unchanged.
                If (Me.ExpressionParams.ContainsKey("@param_Seriestransid")) Then
                    Throw New ExpressionFoundException("Seriestransid")
                Else
                    Me.m_Seriestransid = Value
                    ' Marks the column as changed by storing its name under itself. The next line
                    ' stores the value under "@param_" plus the column name, so setting
                    ' Seriestransid to 5 and then 7 leaves one entry in each holding the later
                    ' value.
                    Me.DirtyFields("Seriestransid") = ("Seriestransid")
                    Me.AssignmentParams("@param_Seriestransid") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transno accepts Nothing, which is stored in both the field and AssignmentParams like any
    ''' other string.
    ''' </summary>
    Public Property Transno() As String
        Get
            If (Not Me.IsAffected) Then
                Transno = Me.m_Transno
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Transno")) Then
                    Throw New ExpressionFoundException("Transno")
                Else
                    Me.m_Transno = Value
                    Me.DirtyFields("Transno") = ("Transno")
                    Me.AssignmentParams("@param_Transno") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transdate is stored exactly as given, with no change to its time part.
    ''' </summary>
    Public Property Transdate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                Transdate = Me.m_Transdate
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Transdate")) Then
                    Throw New ExpressionFoundException("Transdate")
                Else
                    Me.m_Transdate = Value
                    Me.DirtyFields("Transdate") = ("Transdate")
                    Me.AssignmentParams("@param_Transdate") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

    Public Property Backdatetag() As Integer
        Get
            If (Not Me.IsAffected) Then
                Backdatetag = Me.m_Backdatetag
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' The key checked here must match the key written to AssignmentParams below,
                ' letter for letter. Otherwise the column could receive both an expression and a
                ' plain value.
                If (Me.ExpressionParams.ContainsKey("@param_Backdatetag")) Then
                    Throw New ExpressionFoundException("Backdatetag")
                Else
                    Me.m_Backdatetag = Value
                    Me.DirtyFields("Backdatetag") = ("Backdatetag")
                    Me.AssignmentParams("@param_Backdatetag") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

    Public Property Transactionvalidity() As Short
        Get
            If (Not Me.IsAffected) Then
                Transactionvalidity = Me.m_Transactionvalidity
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As Short)
            ' As with the other properties, the IsAffected check comes first, so an affected
            ' object throws NoCurrentBackDatedLogException even when an expression is also
            ' present.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Transactionvalidity")) Then
                    Throw New ExpressionFoundException("Transactionvalidity")
                Else
                    Me.m_Transactionvalidity = Value
                    Me.DirtyFields("Transactionvalidity") = ("Transactionvalidity")
                    Me.AssignmentParams("@param_Transactionvalidity") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

    Public Property Modificationcount() As Short
        Get
            If (Not Me.IsAffected) Then
                Modificationcount = Me.m_Modificationcount
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As Short)
            ' The setter stores whatever Short it is given. Nothing in this class increments the
            ' count.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Modificationcount")) Then
                    Throw New ExpressionFoundException("Modificationcount")
                Else
                    Me.m_Modificationcount = Value
                    Me.DirtyFields("Modificationcount") = ("Modificationcount")
                    Me.AssignmentParams("@param_Modificationcount") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

    Public Property Exporttag() As Boolean
        Get
            If (Not Me.IsAffected) Then
                Exporttag = Me.m_Exporttag
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Setting Exporttag to its current value still marks the column dirty and records a
            ' parameter, because no comparison with the old value is made.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Exporttag")) Then
                    Throw New ExpressionFoundException("Exporttag")
                Else
                    Me.m_Exporttag = Value
                    Me.DirtyFields("Exporttag") = ("Exporttag")
                    Me.AssignmentParams("@param_Exporttag") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

    Public Property Serverdate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                Serverdate = Me.m_Serverdate
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As DateTime)
            ' Serverdate and Servertime are set independently, so a caller updating both must set
            ' each one.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Serverdate")) Then
                    Throw New ExpressionFoundException("Serverdate")
                Else
                    Me.m_Serverdate = Value
                    Me.DirtyFields("Serverdate") = ("Serverdate")
                    Me.AssignmentParams("@param_Serverdate") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

    Public Property Servertime() As DateTime
        Get
            If (Not Me.IsAffected) Then
                Servertime = Me.m_Servertime
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Servertime")) Then
                    Throw New ExpressionFoundException("Servertime")
                Else
                    Me.m_Servertime = Value
                    Me.DirtyFields("Servertime") = ("Servertime")
                    Me.AssignmentParams("@param_Servertime") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

    Public Property Username() As String
        Get
            If (Not Me.IsAffected) Then
                Username = Me.m_Username
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As String)
            ' Username follows the same steps as Transno, including accepting Nothing.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Username")) Then
                    Throw New ExpressionFoundException("Username")
                Else
                    Me.m_Username = Value
                    Me.DirtyFields("Username") = ("Username")
                    Me.AssignmentParams("@param_Username") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

    Public Property Systemname() As String
        Get
            If (Not Me.IsAffected) Then
                Systemname = Me.m_Systemname
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Get
        Set(ByVal Value As String)
            ' Systemname is the last column. Like each column above, its setter is guarded by
            ' IsAffected, then by ExpressionParams, before any state changes.
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Systemname")) Then
                    Throw New ExpressionFoundException("Systemname")
                Else
                    Me.m_Systemname = Value
                    Me.DirtyFields("Systemname") = ("Systemname")
                    Me.AssignmentParams("@param_Systemname") = Value
                End If
            Else
                Throw New NoCurrentBackDatedLogException
            End If
        End Set
    End Property

End Class
