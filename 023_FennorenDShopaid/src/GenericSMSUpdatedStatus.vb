' Maps a row of the SmsUpdatedStatus table onto two members, EntryDate and EventCode, in the same
' way as GenericSMSEventsScheduler. It has getters and setters guarded by IsAffected, setters that
' record changes in DirtyFields and AssignmentParams, constructors that set Table, and a fill from
' a data reader.
Imports System
Imports System.Data
Imports Fennoren
<Serializable()> _
    Public MustInherit Class GenericSmsUpdatedStatus
        Inherits GenericWrapper


        'field members}
        Private m_EntryDate As DateTime
        Private m_EventCode As Integer

        'field properties}
        Public Property EntryDate() As DateTime
            Get
                ' Reads and writes alike throw NoCurrentSMSUpdatedStatusException while IsAffected
                ' is True.
                If Not IsAffected Then
                    Return m_EntryDate
                Else
                    Throw New NoCurrentSMSUpdatedStatusException
                End If
            End Get
            Set(ByVal Value As DateTime)
                If Not IsAffected Then
                    ' An expression already queued under "@param_EntryDate" conflicts with a
                    ' direct value, so the setter throws before touching any state.
                    If ExpressionParams.ContainsKey("@param_EntryDate") Then
                        Throw New ExpressionFoundException("EntryDate")
                    End If
                    m_EntryDate = Value
                    DirtyFields("EntryDate") = "EntryDate"
                    AssignmentParams("@param_EntryDate") = Value
                Else
                    Throw New NoCurrentSMSUpdatedStatusException
                End If
            End Set
        End Property

        Public Property EventCode() As Integer
            Get
                If Not IsAffected Then
                    Return m_EventCode
                Else
                    Throw New NoCurrentSMSUpdatedStatusException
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
                    Throw New NoCurrentSMSUpdatedStatusException
                End If
            End Set
        End Property

        'Constructor for multiple fetches
        Protected Sub New( _
            ByVal Connection As IDbConnection, _
                Optional ByVal Transaction As IDbTransaction = Nothing _
        )
            MyBase.New(Connection, Transaction)
            ' This casing of the table name is the one that appears in the missing-field message
            ' built during the fill.
            Table = "SmsUpdatedStatus"
        End Sub

        'Constructor for single fetch
        Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Table = "SmsUpdatedStatus"
        End Sub

        'Method to set the field values to 
        Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            ' Both columns must be present in the reader; GetOrdinal runs twice per column, once
            ' for the null test and once for the read.
            Try

                ' A DBNull column sets the member to DateTime.MinValue or 0, so an object filled
                ' again never keeps the earlier row's value.
                If Not Reader.IsDBNull(Reader.GetOrdinal("EntryDate")) Then
                    m_EntryDate = CDate(Reader.GetValue(Reader.GetOrdinal("EntryDate")))
                Else
                    m_EntryDate = DateTime.MinValue
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("EventCode")) Then
                    m_EventCode = CInt(Reader.GetValue(Reader.GetOrdinal("EventCode")))
                Else
                    m_EventCode = 0
                End If

            Catch ex As IndexOutOfRangeException
                ' The reader is closed here, so a caller catching the ApplicationException cannot
                ' read further rows from it.
                Reader.Close()
                Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
            Catch ex As Exception
                ' Other failures, such as a cast error from CDate or CInt, also close the reader
                ' before the same exception object is rethrown.
                Reader.Close()
                Throw ex
            End Try
        End Sub

    End Class
