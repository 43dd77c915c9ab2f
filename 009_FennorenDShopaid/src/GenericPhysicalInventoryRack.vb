<Serializable()> Public MustInherit Class GenericPhysicalInventoryRack
    Inherits GenericWrapper

    ''' <summary>
    ''' The seven fields back the properties one to one. Both the setters and
    ''' SetFieldValuesToFieldMembers write them, so each holds whichever load or assignment came
    ''' last.
    ''' </summary>
    Private m_ReferenceNo As Integer
    Private m_RackNo As String
    Private m_PIUser As String
    Private m_FirstEnteredDate As DateTime
    Private m_FirstEnteredTime As DateTime
    Private m_LastEnteredDate As DateTime
    Private m_LastEnteredTime As DateTime

    ''' <summary>
    ''' ReferenceNo shows the pattern that every property here repeats; only the field, the name
    ''' given to the exception and the parameter key change.
    ''' </summary>
    Public Property ReferenceNo() As Integer
        Get
            ' Reads are refused once IsAffected is True, so code holding an affected object gets
            ' NoCurrentPhysicalInventoryRackException instead of an old value.
            If Not IsAffected Then
                Return m_ReferenceNo
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is checked first, so an affected object throws
            ' NoCurrentPhysicalInventoryRackException even when an expression is also registered
            ' for the field.
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryRackException
            Else
                ' A column can carry either an expression or a plain value, not both. This check
                ' throws before the field or either collection is touched, so a refused set leaves
                ' the object as it was.
                If ExpressionParams.ContainsKey("@param_ReferenceNo") Then
                    Throw New ExpressionFoundException("ReferenceNo")
                End If
                m_ReferenceNo = Value
                ' Both collections are written by key, so setting ReferenceNo to 5 and then to 7
                ' leaves one entry in each, and AssignmentParams holds 7.
                DirtyFields("ReferenceNo") = "ReferenceNo"
                ' The key here must be spelled exactly like the one tested in ExpressionParams
                ' above, or the expression check and the recorded assignment would refer to
                ' different parameters.
                AssignmentParams("@param_ReferenceNo") = Value
            End If
        End Set
    End Property
    Public Property RackNo() As String
        Get
            If Not IsAffected Then
                Return m_RackNo
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryRackException
            Else
                If ExpressionParams.ContainsKey("@param_RackNo") Then
                    Throw New ExpressionFoundException("RackNo")
                End If
                m_RackNo = Value
                DirtyFields("RackNo") = "RackNo"
                AssignmentParams("@param_RackNo") = Value
            End If
        End Set
    End Property
    Public Property PIUser() As String
        Get
            If Not IsAffected Then
                Return m_PIUser
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryRackException
            Else
                If ExpressionParams.ContainsKey("@param_PIUser") Then
                    Throw New ExpressionFoundException("PIUser")
                End If
                m_PIUser = Value
                DirtyFields("PIUser") = "PIUser"
                AssignmentParams("@param_PIUser") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The entry date and time are held in separate DateTime fields and loaded from separate
    ''' columns. Nothing here combines them or checks FirstEntered against LastEntered.
    ''' </summary>
    Public Property FirstEnteredDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_FirstEnteredDate
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryRackException
            Else
                If ExpressionParams.ContainsKey("@param_FirstEnteredDate") Then
                    Throw New ExpressionFoundException("FirstEnteredDate")
                End If
                m_FirstEnteredDate = Value
                DirtyFields("FirstEnteredDate") = "FirstEnteredDate"
                AssignmentParams("@param_FirstEnteredDate") = Value
            End If
        End Set
    End Property
    Public Property FirstEnteredTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_FirstEnteredTime
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryRackException
            Else
                If ExpressionParams.ContainsKey("@param_FirstEnteredTime") Then
                    Throw New ExpressionFoundException("FirstEnteredTime")
                End If
                m_FirstEnteredTime = Value
                DirtyFields("FirstEnteredTime") = "FirstEnteredTime"
                AssignmentParams("@param_FirstEnteredTime") = Value
            End If
        End Set
    End Property
    Public Property LastEnteredDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_LastEnteredDate
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryRackException
            Else
                If ExpressionParams.ContainsKey("@param_LastEnteredDate") Then
                    Throw New ExpressionFoundException("LastEnteredDate")
                End If
                m_LastEnteredDate = Value
                DirtyFields("LastEnteredDate") = "LastEnteredDate"
                AssignmentParams("@param_LastEnteredDate") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastEnteredDate and LastEnteredTime are set independently, so assigning only LastEnteredTime
    ''' marks only that column dirty and leaves LastEnteredDate as it was.
    ''' </summary>
    Public Property LastEnteredTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_LastEnteredTime
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected Then
                Throw New NoCurrentPhysicalInventoryRackException
            Else
                If ExpressionParams.ContainsKey("@param_LastEnteredTime") Then
                    Throw New ExpressionFoundException("LastEnteredTime")
                End If
                m_LastEnteredTime = Value
                DirtyFields("LastEnteredTime") = "LastEnteredTime"
                AssignmentParams("@param_LastEnteredTime") = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so the base constructor runs before
    ''' Table holds this name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Both constructors assign the same literal, so the table name must be changed in two
        ' places.
        Me.Table = "PhysicalInventoryRack"

    End Sub

    ''' <summary>
    ''' The remaining arguments go unchanged to the base constructor, and Table is still set
    ''' afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired are forwarded as given; when omitted,
        ' Transaction is Nothing and IsLockRequired is False.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PhysicalInventoryRack"
    End Sub

    ''' <summary>
    ''' Every column named below must be in the reader, or GetOrdinal throws. A NULL column
    ''' leaves its field unchanged, so a NULL date or time on a new object reads back as
    ''' DateTime.MinValue, not Nothing.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' No IsAffected check is made here, so a load writes the fields even when the properties
        ' would throw on access.
        Try
            ' Values are written to the fields directly, so a freshly loaded row adds nothing
            ' to DirtyFields or AssignmentParams.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNo")) Then
                ' GetValue returns Object, and the assignment converts it to Integer at run time.
                ' A Decimal 12.5 becomes 12 and 13.5 becomes 14, because the conversion rounds
                ' half to even; a value outside the Integer range throws OverflowException.
                m_ReferenceNo = Reader.GetValue(Reader.GetOrdinal("ReferenceNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackNo")) Then
                ' A numeric RackNo column would be converted to its text form, for example 42 to
                ' "42".
                m_RackNo = Reader.GetValue(Reader.GetOrdinal("RackNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PIUser")) Then
                m_PIUser = Reader.GetValue(Reader.GetOrdinal("PIUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstEnteredDate")) Then
                m_FirstEnteredDate = Reader.GetValue(Reader.GetOrdinal("FirstEnteredDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstEnteredTime")) Then
                m_FirstEnteredTime = Reader.GetValue(Reader.GetOrdinal("FirstEnteredTime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastEnteredDate")) Then
                m_LastEnteredDate = Reader.GetValue(Reader.GetOrdinal("LastEnteredDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastEnteredTime")) Then
                ' If a later column such as LastEnteredTime is missing, GetOrdinal throws after
                ' the earlier fields have already been written, leaving the object partly loaded.
                m_LastEnteredTime = Reader.GetValue(Reader.GetOrdinal("LastEnteredTime"))
            End If

        Catch Ex As Exception
            ' The caught exception is thrown again, so a missing column still reaches the caller
            ' as the IndexOutOfRangeException from GetOrdinal, and a bad conversion as its cast or
            ' overflow exception.
            Throw Ex
        End Try

    End Sub

End Class
