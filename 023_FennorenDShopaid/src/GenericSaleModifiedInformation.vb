<Global.System.Serializable()> _
Public MustInherit Class GenericSaleModifiedInformation
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing fields are written only by the setters and by SetFieldValuesToFieldMembers. A NULL
    ''' column leaves a field at whatever it held before, which on a fresh instance is the type
    ''' default: 0, Nothing or Date.MinValue.
    ''' </summary>
    Private m_SeriesTransID As Integer
    Private m_SeriesName As String
    Private m_TerminalNumber As Integer
    Private m_Billnumber As Integer
    Private m_Billdate As Date
    Private m_BNumber As String
    Private m_Billcount As Integer
    Private m_Lastmodifieddate As Date
    ''' <summary>
    ''' Kept as text, unlike the Date-typed Lastmodifieddate, so any time format read from the
    ''' column is returned exactly as read.
    ''' </summary>
    Private m_Lastmodifiedtime As String
    Private m_LastModifiedUser As String
    Private m_Reason As String
    Private m_BillTime As Date

	#Region "Property Declarations"
    ''' <summary>
    ''' All twelve properties follow the same guard, store and queue sequence, so a change to that
    ''' sequence must be made in each one to keep them consistent.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' While IsAffected is True, reads and writes both throw
            ' NoCurrentSaleModifiedInformationException instead of returning stale field values.
            If Not Me.IsAffected Then
                Return Me.m_SeriesTransID
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' literal value, so the setter throws ExpressionFoundException naming the property
                ' and leaves the field, DirtyFields and AssignmentParams unchanged.
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesTransID")
                Else
                    Me.m_SeriesTransID = Value
                    ' DirtyFields uses the field name as both key and value, so setting the same
                    ' property repeatedly still leaves a single entry.
                    Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                    ' Item assignment overwrites any earlier entry. Setting SeriesTransID to 5 and
                    ' then to 7 leaves "@param_SeriesTransID" holding 7 and m_SeriesTransID
                    ' holding 7.
                    Me.AssignmentParams.Item("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_SeriesName
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesName")
                Else
                    Me.m_SeriesName = Value
                    Me.DirtyFields("SeriesName") = "SeriesName"
                    ' A Nothing value is accepted here and is stored and queued as Nothing, just
                    ' like any other string.
                    Me.AssignmentParams.Item("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    Public Property TerminalNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_TerminalNumber
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New Fennoren.ExpressionFoundException("TerminalNumber")
                Else
                    Me.m_TerminalNumber = Value
                    Me.DirtyFields("TerminalNumber") = "TerminalNumber"
                    Me.AssignmentParams.Item("@param_TerminalNumber") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    Public Property Billnumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Billnumber
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Billnumber") Then
                    Throw New Fennoren.ExpressionFoundException("Billnumber")
                Else
                    Me.m_Billnumber = Value
                    Me.DirtyFields("Billnumber") = "Billnumber"
                    Me.AssignmentParams.Item("@param_Billnumber") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Date is stored and queued as given, time part included; the setter does not truncate it
    ''' to a date.
    ''' </summary>
    Public Property Billdate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_Billdate
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Billdate") Then
                    Throw New Fennoren.ExpressionFoundException("Billdate")
                Else
                    Me.m_Billdate = Value
                    Me.DirtyFields("Billdate") = "Billdate"
                    Me.AssignmentParams.Item("@param_Billdate") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    Public Property BNumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_BNumber
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New Fennoren.ExpressionFoundException("BNumber")
                Else
                    ' The parameter key must match the name in ExpressionParams, "@param_BNumber",
                    ' exactly, including case, or the expression check will not detect a clash.
                    Me.m_BNumber = Value
                    Me.DirtyFields("BNumber") = "BNumber"
                    Me.AssignmentParams.Item("@param_BNumber") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    Public Property Billcount() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Billcount
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Billcount") Then
                    Throw New Fennoren.ExpressionFoundException("Billcount")
                Else
                    Me.m_Billcount = Value
                    Me.DirtyFields("Billcount") = "Billcount"
                    Me.AssignmentParams.Item("@param_Billcount") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Lastmodifieddate and Lastmodifiedtime are independent properties, so setting one does not
    ''' update or validate the other.
    ''' </summary>
    Public Property Lastmodifieddate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_Lastmodifieddate
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Lastmodifieddate") Then
                    Throw New Fennoren.ExpressionFoundException("Lastmodifieddate")
                Else
                    Me.m_Lastmodifieddate = Value
                    Me.DirtyFields("Lastmodifieddate") = "Lastmodifieddate"
                    Me.AssignmentParams.Item("@param_Lastmodifieddate") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    Public Property Lastmodifiedtime() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Lastmodifiedtime
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Lastmodifiedtime") Then
                    Throw New Fennoren.ExpressionFoundException("Lastmodifiedtime")
                Else
                    Me.m_Lastmodifiedtime = Value
                    Me.DirtyFields("Lastmodifiedtime") = "Lastmodifiedtime"
                    Me.AssignmentParams.Item("@param_Lastmodifiedtime") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The casing of "LastModifiedUser" differs from Lastmodifieddate and Lastmodifiedtime. The
    ''' DirtyFields key, the parameter key and the column name read in SetFieldValuesToFieldMembers
    ''' all use this exact spelling.
    ''' </summary>
    Public Property LastModifiedUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastModifiedUser
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw New Fennoren.ExpressionFoundException("LastModifiedUser")
                Else
                    Me.m_LastModifiedUser = Value
                    Me.DirtyFields("LastModifiedUser") = "LastModifiedUser"
                    Me.AssignmentParams.Item("@param_LastModifiedUser") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    Public Property Reason() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Reason
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Reason") Then
                    Throw New Fennoren.ExpressionFoundException("Reason")
                Else
                    Me.m_Reason = Value
                    Me.DirtyFields("Reason") = "Reason"
                    Me.AssignmentParams.Item("@param_Reason") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' BillTime is a Date separate from Billdate, so each is read, dirtied and queued on its own.
    ''' </summary>
    Public Property BillTime() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_BillTime
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw New Fennoren.ExpressionFoundException("BillTime")
                Else
                    Me.m_BillTime = Value
                    Me.DirtyFields("BillTime") = "BillTime"
                    Me.AssignmentParams.Item("@param_BillTime") = Value
                End If
            Else
                Throw New NoCurrentSaleModifiedInformationException
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The base constructor runs first, then Table is set. Anything after construction that reads
    ''' Table, such as the error message in SetFieldValuesToFieldMembers, sees
    ''' "SaleModifiedInformation".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "SaleModifiedInformation"

    End Sub

    ''' <summary>
    ''' Passes the condition string and the lock flag through to the base unchanged. IsLockRequired
    ''' defaults to False when omitted, and Table is set only after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SaleModifiedInformation"
    End Sub


    #Region "Methods and Functions"

    ''' <summary>
    ''' Copies the reader's current row into the backing fields, looking up each column by name, so
    ''' column order in the result set does not matter. GetValue returns an Object, which is
    ''' converted implicitly to the field's type on assignment. Derived classes may override this
    ''' method to read further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is checked with IsDBNull before reading, so a NULL skips the assignment
            ' instead of failing the conversion to a value type such as Integer or Date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = Reader.GetValue(Reader.GetOrdinal("TerminalNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billnumber")) Then
                m_Billnumber = Reader.GetValue(Reader.GetOrdinal("Billnumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billdate")) Then
                ' A non-null value that cannot convert to Date raises an exception that falls
                ' through to the general catch below, so the reader is still closed.
                m_Billdate = Reader.GetValue(Reader.GetOrdinal("Billdate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                m_BNumber = Reader.GetValue(Reader.GetOrdinal("BNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billcount")) Then
                m_Billcount = Reader.GetValue(Reader.GetOrdinal("Billcount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate")) Then
                m_Lastmodifieddate = Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifiedtime")) Then
                ' The value is assigned to a String field, so a non-text column value is converted
                ' to its string form here.
                m_Lastmodifiedtime = Reader.GetValue(Reader.GetOrdinal("Lastmodifiedtime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
                m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Reason")) Then
                m_Reason = Reader.GetValue(Reader.GetOrdinal("Reason"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then
                ' Reading stops at the first failure. Fields assigned before the failing column
                ' keep their new values, and later fields keep their old values.
                m_BillTime = Reader.GetValue(Reader.GetOrdinal("BillTime"))
            End If
        Catch exIndex As IndexOutOfRangeException
            ' A column name missing from the result set makes GetOrdinal throw
            ' IndexOutOfRangeException. The reader is closed before the replacement exception is
            ' raised, so callers cannot keep using it afterwards.
            Reader.Close()
            ' The new message combines the caught exception's message text with the current Table
            ' value. The original IndexOutOfRangeException is not attached as an inner exception.
            Throw New ApplicationException("The Field " & exIndex.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            ' Any other failure also closes the reader first, so the reader is closed on every
            ' error path out of this method.
            Reader.Close()
            ' Throw Ex rethrows the same exception object, but the stack trace then starts at this
            ' line rather than at the original failure point.
            Throw Ex
        End Try
    End Sub

#End Region

End Class
