Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' Base Object Shell for SMSEvent object
''' </summary>
''' <remarks>
''' Add to this class any business rule that should be applied to all SMSEvents'
''' properties. For business logic that should be applied to a specific SMSEvents'
''' property, see SMSEvent class instead.
''' </remarks>
<Serializable()>
Public MustInherit Class GenericSMSEvent
    Inherits GenericWrapper
#Region " Class Members "
    Private m_EventCode As Integer
    Private m_EventAbbrevation As String
    Private m_DefaultEventMessage As String
    Private m_StoredProcedure4Events As String
    Private m_HasInputParameter As Boolean
    Private m_QueryParameter As String
    Private m_EventMessages As String
    Private m_EventType As Integer
    Private m_HeaderControls As String
    Private m_HeaderProperties As String
    Private m_HeaderValues As String
    Private m_DefaultHeaderControls As String
    Private m_DefaultHeaderProperties As String
    Private m_DefaultHeaderValues As String
    Private m_AffectsAll As Boolean
    Private m_StoredProcedure4Trigger As String
#End Region

#Region " Class Properties "
    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.EventCode = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.EventCode = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property EventCode() As Integer
        Get
            ' Reads succeed only while IsAffected is False. Once it is True even a read throws
            ' NoCurrentSMSEventException, so reading a property cannot serve as a probe of that
            ' state.
            If Not IsAffected Then Return m_EventCode

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As Integer)
            ' Same IsAffected guard as the getter. When it is True nothing below runs, so the
            ' field, DirtyFields and AssignmentParams all keep their earlier contents.
            If Not IsAffected Then
                ' A column already holding an expression in ExpressionParams cannot also take a
                ' plain value. The check runs before any write, so a rejected assignment changes
                ' nothing.
                If ExpressionParams.ContainsKey("@param_EventCode") Then _
                    Throw New ExpressionFoundException("EventCode")

                ' Example: setting EventCode to 5 stores 5 here, sets DirtyFields("EventCode") =
                ' "EventCode" and sets AssignmentParams("@param_EventCode") = 5. Setting it again
                ' to 7 writes the same keys again with 7.
                m_EventCode = Value
                ' Key and value are both the column name, spelled as in
                ' SetFieldValuesToFieldMembers.
                DirtyFields("EventCode") = "EventCode"
                ' The parameter name is "@param_" followed by the column name, the same name the
                ' ExpressionParams check above looks for.
                AssignmentParams("@param_EventCode") = Value

                ' Returning here leaves the throw below for the IsAffected case only.
                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.EventAbbrevation = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.EventAbbrevation = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property EventAbbrevation() As String
        Get
            ' Same rule as EventCode: no read while IsAffected is True.
            If Not IsAffected Then Return m_EventAbbrevation

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Rejected when the column already has an expression, and nothing is written then.
                If ExpressionParams.ContainsKey("@param_EventAbbrevation") Then _
                    Throw New ExpressionFoundException("EventAbbrevation")

                ' Stored as given. Nothing and an empty string both pass, with no length or
                ' content check here.
                m_EventAbbrevation = Value
                DirtyFields("EventAbbrevation") = "EventAbbrevation"
                AssignmentParams("@param_EventAbbrevation") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.DefaultEventMessage = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.DefaultEventMessage = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property DefaultEventMessage() As String
        Get
            ' Throws NoCurrentSMSEventException while IsAffected is True.
            If Not IsAffected Then Return m_DefaultEventMessage

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Expression and plain value are exclusive for this column, as for every other
                ' column here.
                If ExpressionParams.ContainsKey("@param_DefaultEventMessage") Then _
                    Throw New ExpressionFoundException("DefaultEventMessage")

                ' No check on content; the string goes into AssignmentParams unchanged.
                m_DefaultEventMessage = Value
                DirtyFields("DefaultEventMessage") = "DefaultEventMessage"
                AssignmentParams("@param_DefaultEventMessage") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.StoredProcedure4Events = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.StoredProcedure4Events = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property StoredProcedure4Events() As String
        Get
            ' Throws while IsAffected is True, like every property in this class.
            If Not IsAffected Then Return m_StoredProcedure4Events

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StoredProcedure4Events") Then _
                    Throw New ExpressionFoundException("StoredProcedure4Events")

                ' Held as plain text; nothing in this class checks its content.
                m_StoredProcedure4Events = Value
                DirtyFields("StoredProcedure4Events") = "StoredProcedure4Events"
                AssignmentParams("@param_StoredProcedure4Events") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.HasInputParameter = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.HasInputParameter = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property HasInputParameter() As Boolean
        Get
            ' Returns False until a value is loaded or set, since a Boolean field starts False.
            If Not IsAffected Then Return m_HasInputParameter

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HasInputParameter") Then _
                    Throw New ExpressionFoundException("HasInputParameter")

                ' No equality test is made, so assigning the current value still marks the column
                ' dirty.
                m_HasInputParameter = Value
                DirtyFields("HasInputParameter") = "HasInputParameter"
                AssignmentParams("@param_HasInputParameter") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.QueryParameter = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.QueryParameter = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property QueryParameter() As String
        Get
            ' Throws while IsAffected is True.
            If Not IsAffected Then Return m_QueryParameter

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_QueryParameter") Then _
                    Throw New ExpressionFoundException("QueryParameter")

                ' Stored as given, Nothing included.
                m_QueryParameter = Value
                DirtyFields("QueryParameter") = "QueryParameter"
                AssignmentParams("@param_QueryParameter") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.EventMessages = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.EventMessages = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property EventMessages() As String
        Get
            ' Throws while IsAffected is True.
            If Not IsAffected Then Return m_EventMessages

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EventMessages") Then _
                    Throw New ExpressionFoundException("EventMessages")

                ' Stored as given; no format or length is enforced here.
                m_EventMessages = Value
                DirtyFields("EventMessages") = "EventMessages"
                AssignmentParams("@param_EventMessages") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.EventType = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.EventType = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property EventType() As Integer
        Get
            ' Returns 0 until loaded or set.
            If Not IsAffected Then Return m_EventType

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EventType") Then _
                    Throw New ExpressionFoundException("EventType")

                ' Any Integer is accepted; there is no range check here.
                m_EventType = Value
                DirtyFields("EventType") = "EventType"
                AssignmentParams("@param_EventType") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.HeaderControls = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.HeaderControls = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property HeaderControls() As String
        Get
            ' Throws while IsAffected is True.
            If Not IsAffected Then Return m_HeaderControls

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderControls") Then _
                    Throw New ExpressionFoundException("HeaderControls")

                ' HeaderControls, HeaderProperties and HeaderValues are set one at a time. Nothing
                ' here keeps the three in step, so a caller changing one has to set the others
                ' itself.
                m_HeaderControls = Value
                DirtyFields("HeaderControls") = "HeaderControls"
                AssignmentParams("@param_HeaderControls") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.HeaderProperties = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.HeaderProperties = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property HeaderProperties() As String
        Get
            If Not IsAffected Then Return m_HeaderProperties

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderProperties") Then _
                    Throw New ExpressionFoundException("HeaderProperties")

                ' Changing this field leaves HeaderControls and HeaderValues as they were.
                m_HeaderProperties = Value
                DirtyFields("HeaderProperties") = "HeaderProperties"
                AssignmentParams("@param_HeaderProperties") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.HeaderValues = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.HeaderValues = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property HeaderValues() As String
        Get
            If Not IsAffected Then Return m_HeaderValues

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderValues") Then _
                    Throw New ExpressionFoundException("HeaderValues")

                ' Changing this field leaves HeaderControls and HeaderProperties as they were.
                m_HeaderValues = Value
                DirtyFields("HeaderValues") = "HeaderValues"
                AssignmentParams("@param_HeaderValues") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.DefaultHeaderControls = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.DefaultHeaderControls = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property DefaultHeaderControls() As String
        Get
            If Not IsAffected Then Return m_DefaultHeaderControls

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultHeaderControls") Then _
                    Throw New ExpressionFoundException("DefaultHeaderControls")

                ' The Default header fields are separate from HeaderControls, HeaderProperties and
                ' HeaderValues; setting one group never changes the other.
                m_DefaultHeaderControls = Value
                DirtyFields("DefaultHeaderControls") = "DefaultHeaderControls"
                AssignmentParams("@param_DefaultHeaderControls") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.DefaultHeaderProperties = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.DefaultHeaderProperties = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property DefaultHeaderProperties() As String
        Get
            If Not IsAffected Then Return m_DefaultHeaderProperties

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultHeaderProperties") Then _
                    Throw New ExpressionFoundException("DefaultHeaderProperties")

                m_DefaultHeaderProperties = Value
                DirtyFields("DefaultHeaderProperties") = "DefaultHeaderProperties"
                AssignmentParams("@param_DefaultHeaderProperties") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.DefaultHeaderValues = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.DefaultHeaderValues = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property DefaultHeaderValues() As String
        Get
            If Not IsAffected Then Return m_DefaultHeaderValues

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultHeaderValues") Then _
                    Throw New ExpressionFoundException("DefaultHeaderValues")

                m_DefaultHeaderValues = Value
                DirtyFields("DefaultHeaderValues") = "DefaultHeaderValues"
                AssignmentParams("@param_DefaultHeaderValues") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.AffectsAll = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.AffectsAll = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property AffectsAll() As Boolean
        Get
            ' Returns False until loaded or set.
            If Not IsAffected Then Return m_AffectsAll

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AffectsAll") Then _
                    Throw New ExpressionFoundException("AffectsAll")

                ' Recorded like every other column; no other field changes when AffectsAll
                ' changes.
                m_AffectsAll = Value
                DirtyFields("AffectsAll") = "AffectsAll"
                AssignmentParams("@param_AffectsAll") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' The ff. is NOT safe in a multi-threaded/multi-user applications.
    ''' SMSEvent.CurrentSMSEvent.StoredProcedure4Trigger = Value
    ''' If the intention is to update the CurrentSMSEvents', then only do:
    ''' SMSEvent.CurrentSMSEvent.Update()
    ''' If the intention is modify a specific SMSEvents', then do:
    ''' Dim SMSEvent As New SMSEvent("SMSEventCode = " & Value ...)
    ''' SMSEvent.StoredProcedure4Trigger = NewValue
    ''' SMSEvent.Update()
    ''' </remarks>
    Public Property StoredProcedure4Trigger() As String
        Get
            ' Throws while IsAffected is True.
            If Not IsAffected Then Return m_StoredProcedure4Trigger

            Throw New NoCurrentSMSEventException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StoredProcedure4Trigger") Then _
                    Throw New ExpressionFoundException("StoredProcedure4Trigger")

                ' Stored as given, Nothing included.
                m_StoredProcedure4Trigger = Value
                DirtyFields("StoredProcedure4Trigger") = "StoredProcedure4Trigger"
                AssignmentParams("@param_StoredProcedure4Trigger") = Value

                Return
            End If

            Throw New NoCurrentSMSEventException
        End Set
    End Property

#End Region

#Region " Business Logic "

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Table is set only after the base constructor returns, and from then on it reads "SMSEvent"
    ''' for every later call on this object.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "SMSEvent"
    End Sub

    ''' <summary>
    ''' Condition is passed to the base constructor unchanged. IsLockRequired is False unless the
    ''' caller passes True.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SMSEvent"
    End Sub
#End Region

#Region " Enums "
#End Region

#Region " Overridable Methods "
    ''' <summary>
    ''' Copies one row of Reader straight into the fields, skipping the setters. Loading therefore
    ''' marks nothing dirty, adds no AssignmentParams entry and bypasses the IsAffected and
    ''' ExpressionParams checks. Every column named below must be in the result set, because
    ''' GetOrdinal throws IndexOutOfRangeException for a missing name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped, so the field keeps its earlier value rather than being
            ' cleared.
            If Not Reader.IsDBNull(Reader.GetOrdinal("EventCode")) Then _
                m_EventCode = Reader.GetValue(Reader.GetOrdinal("EventCode"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("EventAbbrevation")) Then _
                m_EventAbbrevation = Reader.GetValue(Reader.GetOrdinal("EventAbbrevation"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultEventMessage")) Then _
                m_DefaultEventMessage = Reader.GetValue(Reader.GetOrdinal("DefaultEventMessage"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("StoredProcedure4Events")) Then _
                m_StoredProcedure4Events = Reader.GetValue(Reader.GetOrdinal("StoredProcedure4Events"))

            ' GetValue returns Object, which is converted implicitly to Boolean. A value that
            ' cannot convert throws InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("HasInputParameter")) Then _
                m_HasInputParameter = Reader.GetValue(Reader.GetOrdinal("HasInputParameter"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("QueryParameter")) Then _
                m_QueryParameter = Reader.GetValue(Reader.GetOrdinal("QueryParameter"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("EventMessages")) Then _
                m_EventMessages = Reader.GetValue(Reader.GetOrdinal("EventMessages"))

            ' Example: if m_EventType is 3 and the row's EventType is NULL, EventType still
            ' returns 3 after loading. A number outside Integer's range throws OverflowException
            ' on conversion.
            If Not Reader.IsDBNull(Reader.GetOrdinal("EventType")) Then _
                m_EventType = Reader.GetValue(Reader.GetOrdinal("EventType"))

            ' Each header column loads on its own. A NULL in one leaves that field alone while the
            ' other two are replaced.
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderControls")) Then _
                m_HeaderControls = Reader.GetValue(Reader.GetOrdinal("HeaderControls"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderProperties")) Then _
                m_HeaderProperties = Reader.GetValue(Reader.GetOrdinal("HeaderProperties"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderValues")) Then _
                m_HeaderValues = Reader.GetValue(Reader.GetOrdinal("HeaderValues"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultHeaderControls")) Then _
                m_DefaultHeaderControls = Reader.GetValue(Reader.GetOrdinal("DefaultHeaderControls"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultHeaderProperties")) Then _
                m_DefaultHeaderProperties = Reader.GetValue(Reader.GetOrdinal("DefaultHeaderProperties"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultHeaderValues")) Then _
                m_DefaultHeaderValues = Reader.GetValue(Reader.GetOrdinal("DefaultHeaderValues"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("AffectsAll")) Then _
                m_AffectsAll = Reader.GetValue(Reader.GetOrdinal("AffectsAll"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("StoredProcedure4Trigger")) Then _
                m_StoredProcedure4Trigger = Reader.GetValue(Reader.GetOrdinal("StoredProcedure4Trigger"))

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
#End Region

End Class
