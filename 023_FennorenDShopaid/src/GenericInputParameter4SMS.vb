''' <summary>
''' Class InputParameter4SMS.
''' </summary>
<Serializable()> _
 Public MustInherit Class GenericInputParameter4SMS
    Inherits Global.Fennoren.GenericWrapper


#Region "Constructor"
    ''' <summary>
    ''' Initializes a new instance of the <see cref="InputParameter4SMS"/> class.
    ''' </summary>
    ''' <param name="Connection">The connection.</param>
    ''' <param name="Transaction">The transaction.</param>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor must run first in Visual Basic, so the table name is assigned only
        ' once it has returned.
        MyBase.new(Connection, Transaction)
        ' Here the table name matches the class name. It appears in the missing-column message
        ' built by SetFieldValuesToFieldMembers.
        Table = "InputParameter4SMS"
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="InputParameter4SMS"/> class.
    ''' </summary>
    ''' <param name="Condition">The condition.</param>
    ''' <param name="Connection">The connection.</param>
    ''' <param name="Transaction">The transaction.</param>
    ''' <param name="IsLockRequired">if set to <c>true</c> [is lock required].</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition and IsLockRequired are forwarded without inspection; an empty condition is
        ' passed on just as it arrives.
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructor overloads set the same Table value, so errors name the same table
        ' however the instance was created.
        Table = "InputParameter4SMS"
    End Sub

#End Region


    ''' <summary>
    ''' Field InputParameter4SMS.
    ''' </summary>
    Private m_ParameterCode As Integer

    ''' <summary>
    ''' Gets or sets field ParameterCode.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4SMSException">If No Current InputParameter4SMS is available</exception>
    Public Property ParameterCode() As Integer
        Get
            ' While IsAffected is True every property read throws
            ' NoCurrentInputParameter4SMSException, so the flag must be False before any field is
            ' consulted.
            If Not Me.IsAffected Then
                ' Until a value is loaded or set this is 0, the Integer default.
                Return m_ParameterCode
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' When an expression has already been registered under @param_ParameterCode, a
                ' literal assignment is refused before anything changes. The lookup key must stay
                ' identical to the one written into AssignmentParams two lines further down.
                If ExpressionParams.ContainsKey("@param_ParameterCode") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("ParameterCode"))
                Else
                    m_ParameterCode = Value
                    ' Marking the column dirty is what separates a staged value from one merely
                    ' loaded; SetFieldValuesToFieldMembers writes only the backing fields and
                    ' never touches DirtyFields or AssignmentParams.
                    DirtyFields.Item("ParameterCode") = "ParameterCode"
                    AssignmentParams.Item("@param_ParameterCode") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4SMS.
    ''' </summary>
    Private m_ParameterDescription As String

    ''' <summary>
    ''' Gets or sets field ParameterDescription.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4SMSException">If No Current InputParameter4SMS is available</exception>
    Public Property ParameterDescription() As String
        Get
            If Not Me.IsAffected Then
                ' This is a String field, so it reads back as Nothing until a non-NULL column is
                ' loaded or a value is set.
                Return m_ParameterDescription
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParameterDescription") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("ParameterDescription"))
                Else
                    ' Setting Nothing is accepted and staged like any other value; no null check
                    ' is made here.
                    m_ParameterDescription = Value
                    DirtyFields.Item("ParameterDescription") = "ParameterDescription"
                    AssignmentParams.Item("@param_ParameterDescription") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4SMS.
    ''' </summary>
    Private m_ParameterName As String

    ''' <summary>
    ''' Gets or sets field ParameterName.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4SMSException">If No Current InputParameter4SMS is available</exception>
    Public Property ParameterName() As String
        Get
            If Not Me.IsAffected Then
                Return m_ParameterName
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParameterName") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("ParameterName"))
                Else
                    ' ParameterName shares the pattern. The key strings in the guard, DirtyFields
                    ' and AssignmentParams must all spell the column the same way as the name
                    ' passed to the reader.
                    m_ParameterName = Value
                    DirtyFields.Item("ParameterName") = "ParameterName"
                    AssignmentParams.Item("@param_ParameterName") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4SMS.
    ''' </summary>
    Private m_LastModifiedUser As String

    ''' <summary>
    ''' Gets or sets field LastModifiedUser.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4SMSException">If No Current InputParameter4SMS is available</exception>
    Public Property LastModifiedUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_LastModifiedUser
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("LastModifiedUser"))
                Else
                    m_LastModifiedUser = Value
                    DirtyFields.Item("LastModifiedUser") = "LastModifiedUser"
                    AssignmentParams.Item("@param_LastModifiedUser") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4SMS.
    ''' </summary>
    Private m_LastModifiedDate As DateTime

    ''' <summary>
    ''' Gets or sets field LastModifiedDate.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4SMSException">If No Current InputParameter4SMS is available</exception>
    Public Property LastModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                ' LastModifiedDate is a DateTime, a value type, so before any load it holds
                ' DateTime.MinValue rather than Nothing.
                Return m_LastModifiedDate
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("LastModifiedDate"))
                Else
                    ' No timestamp is filled in automatically. Whatever value the caller sets is
                    ' staged, and an unset date stays at its default.
                    m_LastModifiedDate = Value
                    DirtyFields.Item("LastModifiedDate") = "LastModifiedDate"
                    AssignmentParams.Item("@param_LastModifiedDate") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4SMS.
    ''' </summary>
    Private m_ProcedureParameter As String

    ''' <summary>
    ''' Gets or sets field ProcedureParameter.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4SMSException">If No Current InputParameter4SMS is available</exception>
    Public Property ProcedureParameter() As String
        Get
            If Not Me.IsAffected Then
                Return m_ProcedureParameter
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProcedureParameter") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("ProcedureParameter"))
                Else
                    ' ProcedureParameter is stored as plain text, with no check on its content
                    ' before it is staged.
                    m_ProcedureParameter = Value
                    DirtyFields.Item("ProcedureParameter") = "ProcedureParameter"
                    AssignmentParams.Item("@param_ProcedureParameter") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4SMS.
    ''' </summary>
    Private m_Datatype As Integer

    ''' <summary>
    ''' Gets or sets field Datatype.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4SMSException">If No Current InputParameter4SMS is available</exception>
    Public Property Datatype() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Datatype
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Datatype") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("Datatype"))
                Else
                    ' Datatype is kept as a raw Integer; no range of allowed codes is checked on
                    ' set or on load.
                    m_Datatype = Value
                    DirtyFields.Item("Datatype") = "Datatype"
                    AssignmentParams.Item("@param_Datatype") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4SMSException)
            End If
        End Set
    End Property


#Region "Private Methods"


    ''' <summary>
    ''' Sets the content of the fields of the current wrapper
    ''' to its respective field members from a datareader.
    ''' </summary>
    ''' <param name="Reader">The reader.</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Fields are filled one column at a time in declaration order. A missing LastModifiedUser
        ' column, for example, leaves ParameterCode, ParameterDescription and ParameterName
        ' already overwritten and the remaining fields unchanged.
        Try
            ' Each column is looked up by name twice. A NULL value skips the assignment and leaves
            ' the backing field as it was.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterCode")) Then
                ' CInt rounds half values to even, so a stored 7.5 would load as 8 and 6.5 as 6.
                m_ParameterCode = CInt(Reader.GetValue(Reader.GetOrdinal("ParameterCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterDescription")) Then
                m_ParameterDescription = CStr(Reader.GetValue(Reader.GetOrdinal("ParameterDescription")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterName")) Then
                m_ParameterName = CStr(Reader.GetValue(Reader.GetOrdinal("ParameterName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
                m_LastModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then
                ' CDate needs a value convertible to a date. A string that cannot be parsed raises
                ' InvalidCastException, which the general catch handles.
                m_LastModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProcedureParameter")) Then
                m_ProcedureParameter = CStr(Reader.GetValue(Reader.GetOrdinal("ProcedureParameter")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Datatype")) Then
                ' Datatype also goes through CInt, so an out-of-range number throws
                ' OverflowException rather than being truncated.
                m_Datatype = CInt(Reader.GetValue(Reader.GetOrdinal("Datatype")))
            End If
        Catch ex As IndexOutOfRangeException
            ' A column name unknown to the reader makes GetOrdinal throw IndexOutOfRangeException.
            ' The reader is closed before the error is translated, so the caller cannot continue
            ' reading it.
            Reader.Close()
            ' The message joins the original exception text with the table name set in the
            ' constructor, so that constructor assignment must match the real table.
            Throw (New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table))
        Catch ex As Exception
            ' All other failures also close the reader and propagate, so no path through this
            ' method leaves the reader open after an error.
            Reader.Close()
            ' The caught exception is rethrown as is, which keeps its type for callers that catch
            ' specific exceptions.
            Throw (ex)
        End Try
    End Sub


#End Region 'Private Methods


#Region "Public Methods"

#End Region 'Public Methods


End Class
