Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' Base Object Shell for SMSEventsScheduler object
''' </summary>
''' <remarks>
''' Add to this class any business rule that should be applied to all SMSEventsSchedulers'
''' properties. For business logic that should be applied to a specific SMSEventsSchedulers'
''' property, see SMSEventsScheduler class instead.
''' </remarks>
<Serializable()>
Public MustInherit Class GenericSMSEventsScheduler
    Inherits GenericWrapper
#Region " Class Members "
    Private m_Master As Integer
    Private m_MasterCode As String
    Private m_EventCode As Integer
    Private m_ParameterCode As Integer
    Private m_ParameterValue As String
    Private m_Createddate As Date
    Private m_CreatedByuser As String
    Private m_ModifiedDate As Date
    Private m_ModifiedUser As String
    Private m_ScheduleCode As Integer
    Private m_EnableStatus As Boolean
    Private m_LastSentDate As Date
#End Region

#Region " Class Properties "
    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Master = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.Master = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property Master() As Integer
        Get
            ' Reads succeed only while IsAffected is False; otherwise
            ' NoCurrentSMSEventsSchedulerException is thrown, even for a read.
            If Not IsAffected Then Return m_Master

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' Checked before any write, so an assignment to a column that already has an
                ' expression changes nothing.
                If ExpressionParams.ContainsKey("@param_Master") Then _
                    Throw New ExpressionFoundException("Master")

                ' Example: setting Master to 12 stores 12 here, sets DirtyFields("Master") =
                ' "Master" and sets AssignmentParams("@param_Master") = 12. No equality test is
                ' made, so assigning the current value still marks the column dirty.
                m_Master = Value
                DirtyFields("Master") = "Master"
                AssignmentParams("@param_Master") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.MasterCode = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.MasterCode = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property MasterCode() As String
        Get
            ' Throws while IsAffected is True.
            If Not IsAffected Then Return m_MasterCode

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterCode") Then _
                    Throw New ExpressionFoundException("MasterCode")

                ' Master and MasterCode are separate columns set one at a time, and nothing here
                ' keeps them consistent.
                m_MasterCode = Value
                DirtyFields("MasterCode") = "MasterCode"
                AssignmentParams("@param_MasterCode") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.EventCode = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.EventCode = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property EventCode() As Integer
        Get
            ' Returns 0 until loaded or set.
            If Not IsAffected Then Return m_EventCode

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EventCode") Then _
                    Throw New ExpressionFoundException("EventCode")

                ' Any Integer is accepted; nothing here checks that the code exists.
                m_EventCode = Value
                DirtyFields("EventCode") = "EventCode"
                AssignmentParams("@param_EventCode") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.ParameterCode = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.ParameterCode = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property ParameterCode() As Integer
        Get
            ' Throws while IsAffected is True.
            If Not IsAffected Then Return m_ParameterCode

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParameterCode") Then _
                    Throw New ExpressionFoundException("ParameterCode")

                m_ParameterCode = Value
                DirtyFields("ParameterCode") = "ParameterCode"
                AssignmentParams("@param_ParameterCode") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.ParameterValue = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.ParameterValue = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property ParameterValue() As String
        Get
            If Not IsAffected Then Return m_ParameterValue

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParameterValue") Then _
                    Throw New ExpressionFoundException("ParameterValue")

                ' Stored as given, Nothing included. ParameterCode is not touched, so the two are
                ' kept in step only by the caller.
                m_ParameterValue = Value
                DirtyFields("ParameterValue") = "ParameterValue"
                AssignmentParams("@param_ParameterValue") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Createddate = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.Createddate = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property Createddate() As Date
        Get
            ' Returns Date.MinValue until loaded or set, since a Date field starts there.
            If Not IsAffected Then Return m_Createddate

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Createddate") Then _
                    Throw New ExpressionFoundException("Createddate")

                ' Not filled in automatically. The caller supplies the value, and a Date.MinValue
                ' passed here is recorded like any other.
                m_Createddate = Value
                DirtyFields("Createddate") = "Createddate"
                AssignmentParams("@param_Createddate") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.CreatedByuser = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.CreatedByuser = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property CreatedByuser() As String
        Get
            If Not IsAffected Then Return m_CreatedByuser

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedByuser") Then _
                    Throw New ExpressionFoundException("CreatedByuser")

                ' Like Createddate, supplied by the caller; no setter here fills it.
                m_CreatedByuser = Value
                DirtyFields("CreatedByuser") = "CreatedByuser"
                AssignmentParams("@param_CreatedByuser") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.ModifiedDate = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.ModifiedDate = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then Return m_ModifiedDate

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then _
                    Throw New ExpressionFoundException("ModifiedDate")

                ' Nothing in this class stamps ModifiedDate when other columns change; it changes
                ' only when assigned.
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.ModifiedUser = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.ModifiedUser = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property ModifiedUser() As String
        Get
            If Not IsAffected Then Return m_ModifiedUser

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedUser") Then _
                    Throw New ExpressionFoundException("ModifiedUser")

                ' Changes only when assigned, like ModifiedDate; the two are not set together.
                m_ModifiedUser = Value
                DirtyFields("ModifiedUser") = "ModifiedUser"
                AssignmentParams("@param_ModifiedUser") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.ScheduleCode = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.ScheduleCode = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property ScheduleCode() As Integer
        Get
            ' Throws while IsAffected is True.
            If Not IsAffected Then Return m_ScheduleCode

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ScheduleCode") Then _
                    Throw New ExpressionFoundException("ScheduleCode")

                m_ScheduleCode = Value
                DirtyFields("ScheduleCode") = "ScheduleCode"
                AssignmentParams("@param_ScheduleCode") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.EnableStatus = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.EnableStatus = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property EnableStatus() As Boolean
        Get
            ' Returns False until loaded or set.
            If Not IsAffected Then Return m_EnableStatus

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EnableStatus") Then _
                    Throw New ExpressionFoundException("EnableStatus")

                m_EnableStatus = Value
                DirtyFields("EnableStatus") = "EnableStatus"
                AssignmentParams("@param_EnableStatus") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.LastSentDate = Value
    ''' If the intention is to update the CurrentSMSEventsSchedulers', then only do:
    ''' SMSEventsScheduler.CurrentSMSEventsScheduler.Update()
    ''' If the intention is modify a specific SMSEventsSchedulers', then do:
    ''' Dim SMSEventsScheduler As New SMSEventsScheduler("SMSEventsSchedulerCode = " & Value ...)
    ''' SMSEventsScheduler.LastSentDate = NewValue
    ''' SMSEventsScheduler.Update()
    ''' </remarks>
    Public Property LastSentDate() As Date
        Get
            ' Returns Date.MinValue when never loaded or set, and also after a new object loads a
            ' row whose LastSentDate is NULL.
            If Not IsAffected Then Return m_LastSentDate

            Throw New NoCurrentSMSEventsSchedulerException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastSentDate") Then _
                    Throw New ExpressionFoundException("LastSentDate")

                ' Any Date is accepted, with no check against Createddate or the current time.
                m_LastSentDate = Value
                DirtyFields("LastSentDate") = "LastSentDate"
                AssignmentParams("@param_LastSentDate") = Value

                Return
            End If

            Throw New NoCurrentSMSEventsSchedulerException
        End Set
    End Property

#End Region

#Region " Business Logic "

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Table is set only after the base constructor returns, and from then on it reads
    ''' "SMSEventsScheduler".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "SMSEventsScheduler"
    End Sub

    ''' <summary>
    ''' Condition is passed to the base constructor unchanged. IsLockRequired is False unless the
    ''' caller passes True.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SMSEventsScheduler"
    End Sub
#End Region

#Region " Enums "
#End Region

#Region " Overridable Methods "
    ''' <summary>
    ''' Copies one row straight into the fields, so loading marks nothing dirty and skips the
    ''' IsAffected and ExpressionParams checks. All twelve columns must be in the result set,
    ''' because GetOrdinal throws IndexOutOfRangeException for a missing name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped, leaving the field as it was.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Master")) Then _
                m_Master = Reader.GetValue(Reader.GetOrdinal("Master"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterCode")) Then _
                m_MasterCode = Reader.GetValue(Reader.GetOrdinal("MasterCode"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("EventCode")) Then _
                m_EventCode = Reader.GetValue(Reader.GetOrdinal("EventCode"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterCode")) Then _
                m_ParameterCode = Reader.GetValue(Reader.GetOrdinal("ParameterCode"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterValue")) Then _
                m_ParameterValue = Reader.GetValue(Reader.GetOrdinal("ParameterValue"))

            ' Example: a NULL Createddate on a freshly built object leaves Createddate at
            ' Date.MinValue.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Createddate")) Then _
                m_Createddate = Reader.GetValue(Reader.GetOrdinal("Createddate"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByuser")) Then _
                m_CreatedByuser = Reader.GetValue(Reader.GetOrdinal("CreatedByuser"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then _
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then _
                m_ModifiedUser = Reader.GetValue(Reader.GetOrdinal("ModifiedUser"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleCode")) Then _
                m_ScheduleCode = Reader.GetValue(Reader.GetOrdinal("ScheduleCode"))

            ' GetValue returns Object. The implicit conversion to Boolean throws
            ' InvalidCastException for a value it cannot convert.
            If Not Reader.IsDBNull(Reader.GetOrdinal("EnableStatus")) Then _
                m_EnableStatus = Reader.GetValue(Reader.GetOrdinal("EnableStatus"))

            ' A NULL LastSentDate keeps any earlier value instead of resetting it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastSentDate")) Then _
                m_LastSentDate = Reader.GetValue(Reader.GetOrdinal("LastSentDate"))

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
#End Region

End Class
