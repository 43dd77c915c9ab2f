' Maps one row of the SMSEventsScheduler table onto twelve typed members and exposes each one
' through a property guarded by the inherited IsAffected flag. Setting a property stores the value
' in its member, records the column name in DirtyFields and records the value in AssignmentParams
' under an "@param_" key. The assignment is refused if ExpressionParams already holds that key.
' Both constructors pass the connection and optional transaction to GenericWrapper, and the
' single-fetch one also passes a condition and lock flag, before Table is set to this table's
' name. SetFieldValuesToFieldMembers copies the current row of a data reader into the members,
' skips DBNull columns, and closes the reader before any failure propagates.
Imports System
Imports System.Data
Imports Fennoren
<Serializable()> _
    Public MustInherit Class GenericSMSEventsScheduler
        Inherits GenericWrapper


        'field members}
        Private m_Master As Integer
        ''' <summary>
        ''' Each member backs the property of the same name and is filled from the column of the
        ''' same name; when that column is DBNull the member keeps whatever value it already held.
        ''' </summary>
        Private m_MasterCode As String
        Private m_EventCode As Integer
        Private m_ParameterCode As Integer
        Private m_ParameterValue As String
        ''' <summary>
        ''' The DateTime members start at DateTime.MinValue on a new object and stay there until a
        ''' non-null date is read or assigned.
        ''' </summary>
        Private m_Createddate As DateTime
        Private m_CreatedByuser As String
        Private m_ModifiedDate As DateTime
        Private m_ModifiedUser As String
        Private m_ScheduleCode As Integer
        ''' <summary>
        ''' Starts as False on a new object until a non-null value is read or assigned.
        ''' </summary>
        Private m_EnableStatus As Boolean
        Private m_LastSentDate As DateTime

        'field properties}
        Public Property Master() As Integer
            Get
                ' Every getter in this class throws NoCurrentSMSEventsSchedulerException while
                ' IsAffected is True, so callers must check the flag before reading any property.
                If Not IsAffected Then
                    Return m_Master
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As Integer)
                If Not IsAffected Then
                    ' A pending expression for this column, held in ExpressionParams under
                    ' "@param_Master", conflicts with a plain value; ExpressionFoundException
                    ' names the property, and it is thrown before any state is changed.
                    If ExpressionParams.ContainsKey("@param_Master") Then
                        Throw New ExpressionFoundException("Master")
                    End If
                    ' These three writes keep the member, DirtyFields and AssignmentParams in
                    ' step. DirtyFields maps the column name to itself, so setting the property
                    ' twice records it once, and AssignmentParams keeps only the last value.
                    m_Master = Value
                    DirtyFields("Master") = "Master"
                    AssignmentParams("@param_Master") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        ''' <summary>
        ''' A Nothing value is stored as is, because the setter does no null or length check.
        ''' </summary>
        Public Property MasterCode() As String
            Get
                If Not IsAffected Then
                    Return m_MasterCode
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As String)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_MasterCode") Then
                        Throw New ExpressionFoundException("MasterCode")
                    End If
                    m_MasterCode = Value
                    DirtyFields("MasterCode") = "MasterCode"
                    AssignmentParams("@param_MasterCode") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        Public Property EventCode() As Integer
            Get
                If Not IsAffected Then
                    Return m_EventCode
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As Integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_EventCode") Then
                        Throw New ExpressionFoundException("EventCode")
                    End If
                    m_EventCode = Value
                    DirtyFields("EventCode") = "EventCode"
                    AssignmentParams("@param_EventCode") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        Public Property ParameterCode() As Integer
            Get
                If Not IsAffected Then
                    Return m_ParameterCode
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As Integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_ParameterCode") Then
                        Throw New ExpressionFoundException("ParameterCode")
                    End If
                    m_ParameterCode = Value
                    DirtyFields("ParameterCode") = "ParameterCode"
                    AssignmentParams("@param_ParameterCode") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        Public Property ParameterValue() As String
            Get
                If Not IsAffected Then
                    Return m_ParameterValue
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As String)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_ParameterValue") Then
                        Throw New ExpressionFoundException("ParameterValue")
                    End If
                    m_ParameterValue = Value
                    DirtyFields("ParameterValue") = "ParameterValue"
                    AssignmentParams("@param_ParameterValue") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        ''' <summary>
        ''' The casing "Createddate" is the same in the parameter key, in DirtyFields and in the
        ''' column name that SetFieldValuesToFieldMembers reads.
        ''' </summary>
        Public Property Createddate() As DateTime
            Get
                If Not IsAffected Then
                    Return m_Createddate
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As DateTime)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_Createddate") Then
                        Throw New ExpressionFoundException("Createddate")
                    End If
                    m_Createddate = Value
                    DirtyFields("Createddate") = "Createddate"
                    AssignmentParams("@param_Createddate") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        Public Property CreatedByuser() As String
            Get
                If Not IsAffected Then
                    Return m_CreatedByuser
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As String)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_CreatedByuser") Then
                        Throw New ExpressionFoundException("CreatedByuser")
                    End If
                    m_CreatedByuser = Value
                    DirtyFields("CreatedByuser") = "CreatedByuser"
                    AssignmentParams("@param_CreatedByuser") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        Public Property ModifiedDate() As DateTime
            Get
                If Not IsAffected Then
                    Return m_ModifiedDate
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As DateTime)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                        Throw New ExpressionFoundException("ModifiedDate")
                    End If
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        Public Property ModifiedUser() As String
            Get
                If Not IsAffected Then
                    Return m_ModifiedUser
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As String)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_ModifiedUser") Then
                        Throw New ExpressionFoundException("ModifiedUser")
                    End If
                    m_ModifiedUser = Value
                    DirtyFields("ModifiedUser") = "ModifiedUser"
                    AssignmentParams("@param_ModifiedUser") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        Public Property ScheduleCode() As Integer
            Get
                If Not IsAffected Then
                    Return m_ScheduleCode
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As Integer)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_ScheduleCode") Then
                        Throw New ExpressionFoundException("ScheduleCode")
                    End If
                    m_ScheduleCode = Value
                    DirtyFields("ScheduleCode") = "ScheduleCode"
                    AssignmentParams("@param_ScheduleCode") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        ''' <summary>
        ''' The setter stores the Boolean directly in AssignmentParams, so the conversion to the
        ''' column type is left to whatever consumes those parameters.
        ''' </summary>
        Public Property EnableStatus() As Boolean
            Get
                If Not IsAffected Then
                    Return m_EnableStatus
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As Boolean)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_EnableStatus") Then
                        Throw New ExpressionFoundException("EnableStatus")
                    End If
                    m_EnableStatus = Value
                    DirtyFields("EnableStatus") = "EnableStatus"
                    AssignmentParams("@param_EnableStatus") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property

        Public Property LastSentDate() As DateTime
            Get
                If Not IsAffected Then
                    Return m_LastSentDate
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Get
            Set(ByVal Value As DateTime)
                If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_LastSentDate") Then
                        Throw New ExpressionFoundException("LastSentDate")
                    End If
                    m_LastSentDate = Value
                    DirtyFields("LastSentDate") = "LastSentDate"
                    AssignmentParams("@param_LastSentDate") = Value
                Else
                    Throw New NoCurrentSMSEventsSchedulerException
                End If
            End Set
        End Property


        'Constructor for multiple fetches
        Protected Sub New( _
            ByVal Connection As IDbConnection, _
                Optional ByVal Transaction As IDbTransaction = Nothing _
        )
            ' VB requires MyBase.New to be the first statement, so Table can only be assigned once
            ' the GenericWrapper constructor has returned.
            MyBase.New(Connection, Transaction)
            Table = "SMSEventsScheduler"
        End Sub

        'Constructor for single fetch
        Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            ' Condition and IsLockRequired are passed to GenericWrapper unchanged; the lock flag
            ' defaults to False and the transaction to Nothing.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Table = "SMSEventsScheduler"
        End Sub

        'Method to set the field values to 
        Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            ' Each column is found by name with GetOrdinal, so column order in the result does not
            ' matter, but all twelve columns must be present.
            Try

                ' IsDBNull is tested first because CInt, CStr, CDate and CBool throw on
                ' DBNull.Value. A null column leaves the member unchanged, unlike
                ' GenericSmsUpdatedStatus, which resets its members.
                If Not Reader.IsDBNull(Reader.GetOrdinal("Master")) Then
                    ' CInt rounds a non-integral number to the nearest even integer, so a Decimal
                    ' 2.5 gives 2 and 3.5 gives 4. A value outside the Integer range throws
                    ' OverflowException, which reaches the general handler.
                    m_Master = CInt(Reader.GetValue(Reader.GetOrdinal("Master")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("MasterCode")) Then
                    m_MasterCode = CStr(Reader.GetValue(Reader.GetOrdinal("MasterCode")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("EventCode")) Then
                    m_EventCode = CInt(Reader.GetValue(Reader.GetOrdinal("EventCode")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterCode")) Then
                    m_ParameterCode = CInt(Reader.GetValue(Reader.GetOrdinal("ParameterCode")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterValue")) Then
                    m_ParameterValue = CStr(Reader.GetValue(Reader.GetOrdinal("ParameterValue")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("Createddate")) Then
                    m_Createddate = CDate(Reader.GetValue(Reader.GetOrdinal("Createddate")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByuser")) Then
                    m_CreatedByuser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedByuser")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                    m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then
                    m_ModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleCode")) Then
                    m_ScheduleCode = CInt(Reader.GetValue(Reader.GetOrdinal("ScheduleCode")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("EnableStatus")) Then
                    ' CBool turns a numeric column into False for 0 and True for any other value,
                    ' such as 1 or -1.
                    m_EnableStatus = CBool(Reader.GetValue(Reader.GetOrdinal("EnableStatus")))
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("LastSentDate")) Then
                    m_LastSentDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastSentDate")))
                End If

            Catch ex As IndexOutOfRangeException
                ' The reader is closed before the exception leaves, so a failed fill does not hand
                ' an open reader back to the caller.
                Reader.Close()
                ' GetOrdinal raises IndexOutOfRangeException for a column name the reader lacks;
                ' its message is placed in the new text next to the Table name.
                Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
            Catch ex As Exception
                ' Any other failure, such as an InvalidCastException or OverflowException from a
                ' conversion, also closes the reader and then rethrows the same exception object.
                Reader.Close()
                Throw ex
            End Try
        End Sub

    End Class
