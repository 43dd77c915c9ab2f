Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' Base Object Shell for SmsUpdatedStatus object
''' </summary>
''' <remarks>
''' Add to this class any business rule that should be applied to all SmsUpdatedStatuss'
''' properties. For business logic that should be applied to a specific SmsUpdatedStatuss'
''' property, see SmsUpdatedStatus class instead.
''' </remarks>
<Serializable()>
Public MustInherit Class GenericSmsUpdatedStatus
    Inherits GenericWrapper
#Region " Class Members "
    Private m_EntryDate As Date
    Private m_EventCode As Integer
#End Region

#Region " Class Properties "
    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SmsUpdatedStatus.CurrentSmsUpdatedStatus.EntryDate = Value
    ''' If the intention is to update the CurrentSmsUpdatedStatuss', then only do:
    ''' SmsUpdatedStatus.CurrentSmsUpdatedStatus.Update()
    ''' If the intention is modify a specific SmsUpdatedStatuss', then do:
    ''' Dim SmsUpdatedStatus As New SmsUpdatedStatus("SmsUpdatedStatusCode = " & Value ...)
    ''' SmsUpdatedStatus.EntryDate = NewValue
    ''' SmsUpdatedStatus.Update()
    ''' </remarks>
    Public Property EntryDate() As Date
        Get
            ' Reads and writes throw NoCurrentSMSUpdatedStatusException while IsAffected is True.
            If Not IsAffected Then Return m_EntryDate

            Throw New NoCurrentSMSUpdatedStatusException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                ' A column that already has an expression rejects a plain value before anything is
                ' written.
                If ExpressionParams.ContainsKey("@param_EntryDate") Then _
                    Throw New ExpressionFoundException("EntryDate")

                ' Example: setting EntryDate stores it here, in DirtyFields("EntryDate") and in
                ' AssignmentParams("@param_EntryDate").
                m_EntryDate = Value
                DirtyFields("EntryDate") = "EntryDate"
                AssignmentParams("@param_EntryDate") = Value

                Return
            End If

            Throw New NoCurrentSMSUpdatedStatusException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SmsUpdatedStatus.CurrentSmsUpdatedStatus.EventCode = Value
    ''' If the intention is to update the CurrentSmsUpdatedStatuss', then only do:
    ''' SmsUpdatedStatus.CurrentSmsUpdatedStatus.Update()
    ''' If the intention is modify a specific SmsUpdatedStatuss', then do:
    ''' Dim SmsUpdatedStatus As New SmsUpdatedStatus("SmsUpdatedStatusCode = " & Value ...)
    ''' SmsUpdatedStatus.EventCode = NewValue
    ''' SmsUpdatedStatus.Update()
    ''' </remarks>
    Public Property EventCode() As Integer
        Get
            If Not IsAffected Then Return m_EventCode

            Throw New NoCurrentSMSUpdatedStatusException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EventCode") Then _
                    Throw New ExpressionFoundException("EventCode")

                m_EventCode = Value
                DirtyFields("EventCode") = "EventCode"
                AssignmentParams("@param_EventCode") = Value

                Return
            End If

            Throw New NoCurrentSMSUpdatedStatusException
        End Set
    End Property

#End Region

#Region " Business Logic "

#End Region

#Region " Constructors "
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set only after the base constructor returns.
        Table = "SmsUpdatedStatus"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SmsUpdatedStatus"
    End Sub
#End Region

#Region " Enums "
#End Region

#Region " Overridable Methods "
    ''' <summary>
    ''' Loads both columns straight into the fields, skipping dirty tracking. Both columns must be
    ''' in the result set or GetOrdinal throws IndexOutOfRangeException, and a NULL column leaves
    ''' its field unchanged.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("EntryDate")) Then _
                m_EntryDate = Reader.GetValue(Reader.GetOrdinal("EntryDate"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("EventCode")) Then _
                m_EventCode = Reader.GetValue(Reader.GetOrdinal("EventCode"))

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
#End Region

End Class
