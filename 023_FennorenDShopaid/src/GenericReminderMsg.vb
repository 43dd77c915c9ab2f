' Holds one row of the ReminderMsg table as typed members and records which of them a caller has
' changed. Each property setter refuses a write while IsAffected is True, or while
' ExpressionParams already holds an expression for that column. Otherwise it stores the value,
' marks the column in DirtyFields and puts the value into AssignmentParams under "@param_" plus
' the column name. Reads are blocked by the same IsAffected check. SetFieldValuesToFieldMembers
' fills the members from an IDataReader row without touching DirtyFields or AssignmentParams, so
' loaded values are not tracked as changes.
Imports System.Data
Imports Fennoren

''' <summary>
''' The class is MustInherit and its constructors are Protected, so only a derived class can be
''' created; the Serializable attribute lets .NET serialization include its instances.
''' </summary>
<Serializable()> Public MustInherit Class GenericReminderMsg
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing store for ReminderID; it starts at 0 and is changed only by the setter below or by
    ''' SetFieldValuesToFieldMembers, which skips the dirty tracking.
    ''' </summary>
    Private m_ReminderID As Integer
    Public Property [ReminderID]() As Integer
        Get
            ' While IsAffected is True the value is not returned at all; the getter throws
            ' NoCurrentReminderMsgException instead, and every property in this class repeats the
            ' check.
            If Not IsAffected Then
                Return Me.m_ReminderID
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                ' The ExpressionParams key is "@param_" followed by the column name, e.g.
                ' "@param_ReminderID"; if an expression is already registered for the column, a
                ' plain value is refused with ExpressionFoundException and nothing is stored.
                If ExpressionParams.ContainsKey("@param_" & "ReminderID") Then
                    Throw New ExpressionFoundException("ReminderID")
                Else
                    Me.m_ReminderID = value
                    ' DirtyFields is indexed by the column name and given that same name as its
                    ' value, so it records which columns were written since load, not what they
                    ' were written to.
                    DirtyFields("ReminderID") = "ReminderID"
                    ' The value goes to AssignmentParams under the same "@param_ReminderID" key
                    ' that ExpressionParams is checked for; the key is the same on every call, so
                    ' setting the property twice leaves the latest value there.
                    AssignmentParams("@param_" & "ReminderID") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property

    Private m_UserType As Integer
    Public Property [UserType]() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_UserType
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "UserType") Then
                    Throw New ExpressionFoundException("UserType")
                Else
                    Me.m_UserType = value
                    DirtyFields("UserType") = "UserType"
                    AssignmentParams("@param_" & "UserType") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String members stay Nothing until set or loaded; a Nothing assigned through the setter is
    ''' stored and put into AssignmentParams like any other value.
    ''' </summary>
    Private m_Usercode As String
    Public Property [Usercode]() As String
        Get
            If Not IsAffected Then
                Return Me.m_Usercode
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Usercode") Then
                    Throw New ExpressionFoundException("Usercode")
                Else
                    Me.m_Usercode = value
                    DirtyFields("Usercode") = "Usercode"
                    AssignmentParams("@param_" & "Usercode") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property

    Private m_RemainderType As Integer
    Public Property [RemainderType]() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_RemainderType
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "RemainderType") Then
                    Throw New ExpressionFoundException("RemainderType")
                Else
                    Me.m_RemainderType = value
                    DirtyFields("RemainderType") = "RemainderType"
                    AssignmentParams("@param_" & "RemainderType") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property

    Private m_WeekID As String
    Public Property [WeekID]() As String
        Get
            If Not IsAffected Then
                Return Me.m_WeekID
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "WeekID") Then
                    Throw New ExpressionFoundException("WeekID")
                Else
                    Me.m_WeekID = value
                    DirtyFields("WeekID") = "WeekID"
                    AssignmentParams("@param_" & "WeekID") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property

    Private m_WeekDays As String
    Public Property [WeekDays]() As String
        Get
            If Not IsAffected Then
                Return Me.m_WeekDays
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "WeekDays") Then
                    Throw New ExpressionFoundException("WeekDays")
                Else
                    Me.m_WeekDays = value
                    DirtyFields("WeekDays") = "WeekDays"
                    AssignmentParams("@param_" & "WeekDays") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date members default to Date.MinValue, which is what this getter returns on a fresh object
    ''' whose row had a NULL FromDate.
    ''' </summary>
    Private m_FromDate As Date
    Public Property [FromDate]() As Date
        Get
            If Not IsAffected Then
                Return Me.m_FromDate
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "FromDate") Then
                    Throw New ExpressionFoundException("FromDate")
                Else
                    Me.m_FromDate = value
                    DirtyFields("FromDate") = "FromDate"
                    AssignmentParams("@param_" & "FromDate") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property

    Private m_ToDate As Date
    Public Property [ToDate]() As Date
        Get
            If Not IsAffected Then
                Return Me.m_ToDate
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ToDate") Then
                    Throw New ExpressionFoundException("ToDate")
                Else
                    Me.m_ToDate = value
                    DirtyFields("ToDate") = "ToDate"
                    AssignmentParams("@param_" & "ToDate") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property

    Private m_Rmessage As String
    Public Property [Rmessage]() As String
        Get
            If Not IsAffected Then
                Return Me.m_Rmessage
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Rmessage") Then
                    Throw New ExpressionFoundException("Rmessage")
                Else
                    Me.m_Rmessage = value
                    DirtyFields("Rmessage") = "Rmessage"
                    AssignmentParams("@param_" & "Rmessage") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property

    Private m_CreatedUser As String
    Public Property [CreatedUser]() As String
        Get
            If Not IsAffected Then
                Return Me.m_CreatedUser
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CreatedUser") Then
                    Throw New ExpressionFoundException("CreatedUser")
                Else
                    Me.m_CreatedUser = value
                    DirtyFields("CreatedUser") = "CreatedUser"
                    AssignmentParams("@param_" & "CreatedUser") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property

    Private m_CreatedDate As Date
    Public Property [CreatedDate]() As Date
        Get
            If Not IsAffected Then
                Return Me.m_CreatedDate
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CreatedDate") Then
                    Throw New ExpressionFoundException("CreatedDate")
                Else
                    Me.m_CreatedDate = value
                    DirtyFields("CreatedDate") = "CreatedDate"
                    AssignmentParams("@param_" & "CreatedDate") = value
                End If
            Else
                Throw New NoCurrentReminderMsgException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Passes the connection and optional transaction straight to GenericWrapper; unlike the
    ''' overload below, it passes no condition or lock flag.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set only after MyBase.New returns, so any work the base constructor does runs
        ' while Table does not yet hold "ReminderMsg".
        Me.Table = "ReminderMsg"
    End Sub

    ''' <summary>
    ''' Works like the overload above, but also hands the condition string and IsLockRequired, False
    ''' by default, to the base constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ReminderMsg"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the m_ fields by column name, writing the fields directly.
    ''' Neither the IsAffected and ExpressionParams checks nor the DirtyFields and AssignmentParams
    ''' bookkeeping run. The reader must already be positioned on a row, and Overridable lets a
    ''' derived class replace the mapping.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped, so the field keeps whatever it held before: on a fresh
            ' object a NULL ReminderID reads back as 0, but on a reused object it keeps the
            ' previous row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReminderID")) Then _
               Me.m_ReminderID = CType(Reader.GetValue(Reader.GetOrdinal("ReminderID")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserType")) Then _
               Me.m_UserType = CType(Reader.GetValue(Reader.GetOrdinal("UserType")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercode")) Then _
               Me.m_Usercode = CType(Reader.GetValue(Reader.GetOrdinal("Usercode")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("RemainderType")) Then _
               Me.m_RemainderType = CType(Reader.GetValue(Reader.GetOrdinal("RemainderType")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("WeekID")) Then _
               Me.m_WeekID = CType(Reader.GetValue(Reader.GetOrdinal("WeekID")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("WeekDays")) Then _
               Me.m_WeekDays = CType(Reader.GetValue(Reader.GetOrdinal("WeekDays")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("FromDate")) Then _
               Me.m_FromDate = CType(Reader.GetValue(Reader.GetOrdinal("FromDate")), Date)

            If Not Reader.IsDBNull(Reader.GetOrdinal("ToDate")) Then _
               Me.m_ToDate = CType(Reader.GetValue(Reader.GetOrdinal("ToDate")), Date)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rmessage")) Then _
               Me.m_Rmessage = CType(Reader.GetValue(Reader.GetOrdinal("Rmessage")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then _
               Me.m_CreatedUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedUser")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then _
               Me.m_CreatedDate = CType(Reader.GetValue(Reader.GetOrdinal("CreatedDate")), Date)

        Catch ex As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column name the reader does not
            ' have; the reader is closed here before the error leaves, and fields copied before
            ' the failing column keep their new values.
            Reader.Close()
            ' The message puts ex.Message between fixed text and the table name, so a missing
            ' column produces text ending in "does not exist in table ReminderMsg".
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Any other failure, such as a CType that cannot convert the column value, also closes
            ' the reader and then rethrows the same exception object.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
