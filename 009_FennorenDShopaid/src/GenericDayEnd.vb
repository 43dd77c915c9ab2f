<Serializable()> Public MustInherit Class GenericDayEnd
    Inherits GenericWrapper
    ''' <summary>
    ''' Backing fields start at Date's default value or Nothing and change only through the setters
    ''' or SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_DayendDate As Date, m_DayEndTime As Date, m_CreationDate As Date, m_ModifiedDate As Date, m_CreatedByUser As String, m_ModifiedByUser As String
    Public Property DayendDate() As Date
        Get
            ' While IsAffected is set, every getter here throws instead of returning the cached
            ' field, whatever it holds.
            If Not Me.IsAffected Then
                Return Me.m_DayendDate
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected() Then
                ' The check runs before any state changes, so after an ExpressionFoundException
                ' the field, DirtyFields and AssignmentParams all stay as they were.
                If Me.ExpressionParams.ContainsKey("@param_DayendDate") Then
                    Throw New ExpressionFoundException("DayendDate")
                End If
                Me.m_DayendDate = Value
                ' DirtyFields is keyed by column name, so setting the same property twice leaves
                ' one entry, and AssignmentParams keeps only the latest value.
                Me.DirtyFields("DayendDate") = "DayendDate"
                Me.AssignmentParams("@param_DayendDate") = Value
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Set
    End Property
    Public Property DayEndTime() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_DayEndTime
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_DayEndTime") Then
                    Throw New ExpressionFoundException("DayEndTime")
                End If
                Me.m_DayEndTime = Value
                Me.DirtyFields("DayEndTime") = "DayEndTime"
                Me.AssignmentParams("@param_DayEndTime") = Value
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Set
    End Property
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                Me.m_CreationDate = Value
                Me.DirtyFields("CreationDate") = "CreationDate"
                Me.AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                Me.m_ModifiedDate = Value
                Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                Me.AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Set
    End Property
    Public Property CreatedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreatedByUser
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                End If
                Me.m_CreatedByUser = Value
                Me.DirtyFields("CreatedByUser") = "CreatedByUser"
                Me.AssignmentParams("@param_CreatedByUser") = Value
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Set
    End Property
    Public Property ModifiedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedByUser
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                End If
                Me.m_ModifiedByUser = Value
                Me.DirtyFields("ModifiedByUser") = "ModifiedByUser"
                Me.AssignmentParams("@param_ModifiedByUser") = Value
            Else
                Throw New NoCurrentDayEndException()
            End If
        End Set
    End Property
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns, so that constructor runs
        ' before Table holds "DayEnd".
        Me.Table = "DayEnd"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "DayEnd"
    End Sub
    ''' <summary>
    ''' Reads each column by name, so the result set must contain all six columns, because
    ''' GetOrdinal throws for a missing one.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' A NULL column is skipped and the field keeps what it held before, for example Date's
            ' default on a fresh instance.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DayendDate")) Then
                ' GetValue returns Object, and the assignment converts it implicitly to Date, so a
                ' value that cannot convert throws here.
                Me.m_DayendDate = Reader.GetValue(Reader.GetOrdinal("DayendDate"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DayEndTime")) Then
                Me.m_DayEndTime = Reader.GetValue(Reader.GetOrdinal("DayEndTime"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                Me.m_CreatedByUser = Reader.GetValue(Reader.GetOrdinal("CreatedByUser"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                Me.m_ModifiedByUser = Reader.GetValue(Reader.GetOrdinal("ModifiedByUser"))
            End If

        Catch ex As Exception
            ' Rethrows to the caller, and fields assigned before the failure keep their new
            ' values.
            Throw ex
        End Try
    End Sub

End Class
