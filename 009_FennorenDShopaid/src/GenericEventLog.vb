' Maps one row of the EventLog table onto typed members and records which of them a caller
' changes, following the same rules as GenericEventDetails. Each getter and setter refuses to work
' while the inherited IsAffected flag is True, throwing NoCurrentEventLogException. A setter also
' refuses a field whose @param_ key is already in ExpressionParams; otherwise it updates the
' member and enters the field in DirtyFields and the value in AssignmentParams.
' SetFieldValuesToFieldMembers fills the members straight from a reader row without touching those
' collections, and the constructors fix the table name to EventLog.
Option Strict On

Imports System.Data

''' <summary>
''' Being MustInherit, the class is instantiated only through a subclass, which reaches
''' GenericWrapper through the protected constructors.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericEventLog
    Inherits GenericWrapper

#Region "Member Variables"

    ''' <summary>
    ''' Private stores behind the properties. Integer members start at 0, String members at Nothing,
    ''' and Date members at 1 Jan 0001 until a setter or a loaded row changes them.
    ''' </summary>
    Private m_EventID As Integer
    Private m_EventType As String
    Private m_EventDate As Date
    Private m_EventTime As Date
    Private m_Master As Integer
    Private m_MasterCode As String
    Private m_MasterName As String
    Private m_TransID As Integer
    Private m_TransNo As String
    Private m_TransDate As Date
    Private m_UserName As String
    Private m_Description As String
    Private m_SystemName As String
    Private m_Status As String

#End Region

#Region "Properties"

#Region "Public Properties"
    Public Property EventID() As Integer
        Get
            ' The getter throws rather than return a stale member while IsAffected is True.
            If Not IsAffected Then
                Return m_EventID
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check runs first, so NoCurrentEventLogException takes priority over
            ' ExpressionFoundException when both apply.
            If Not IsAffected Then
                Dim FieldName As String = "EventID"
                ' When the field is already driven by an expression parameter, no plain value may
                ' be added. Nothing is modified before this throw.
                If ExpressionParams.ContainsKey("@param_EventID") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    ' Example: setting EventID to 12 leaves m_EventID = 12, DirtyFields("EventID")
                    ' = "EventID" and AssignmentParams("@param_EventID") = 12. Setting it again
                    ' rewrites those same keys, so there is still one entry per field, holding the
                    ' latest value.
                    m_EventID = Value
                    DirtyFields.Item("EventID") = FieldName
                    AssignmentParams.Item("@param_EventID") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    ''' <summary>
    ''' EventType is a String here, unlike the Integer Type in GenericEventDetails, so event kinds
    ''' are stored as text.
    ''' </summary>
    Public Property EventType() As String
        Get
            If Not IsAffected Then
                Return m_EventType
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "EventType"
                If ExpressionParams.ContainsKey("@param_EventType") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_EventType = Value
                    DirtyFields.Item("EventType") = FieldName
                    AssignmentParams.Item("@param_EventType") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    ''' <summary>
    ''' EventDate and EventTime are both full Date values. The setters keep whatever date and time
    ''' parts the caller supplies.
    ''' </summary>
    Public Property EventDate() As Date
        Get
            If Not IsAffected Then
                Return m_EventDate
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                Dim FieldName As String = "EventDate"
                If ExpressionParams.ContainsKey("@param_EventDate") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_EventDate = Value
                    DirtyFields.Item("EventDate") = FieldName
                    AssignmentParams.Item("@param_EventDate") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    Public Property EventTime() As Date
        Get
            If Not IsAffected Then
                Return m_EventTime
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                Dim FieldName As String = "EventTime"
                If ExpressionParams.ContainsKey("@param_EventTime") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_EventTime = Value
                    DirtyFields.Item("EventTime") = FieldName
                    AssignmentParams.Item("@param_EventTime") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Master is an Integer, while MasterCode and MasterName are Strings. Each of the three is set
    ''' and tracked separately, with no check that they agree.
    ''' </summary>
    Public Property Master() As Integer
        Get
            If Not IsAffected Then
                Return m_Master
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                Dim FieldName As String = "Master"
                If ExpressionParams.ContainsKey("@param_Master") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_Master = Value
                    DirtyFields.Item("Master") = FieldName
                    AssignmentParams.Item("@param_Master") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    Public Property MasterCode() As String
        Get
            If Not IsAffected Then
                Return m_MasterCode
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "MasterCode"
                If ExpressionParams.ContainsKey("@param_MasterCode") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_MasterCode = Value
                    DirtyFields.Item("MasterCode") = FieldName
                    AssignmentParams.Item("@param_MasterCode") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    Public Property MasterName() As String
        Get
            If Not IsAffected Then
                Return m_MasterName
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "MasterName"
                If ExpressionParams.ContainsKey("@param_MasterName") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_MasterName = Value
                    DirtyFields.Item("MasterName") = FieldName
                    AssignmentParams.Item("@param_MasterName") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransID, TransNo and TransDate are likewise independent: nothing here ties the number or
    ''' date to the ID.
    ''' </summary>
    Public Property TransID() As Integer
        Get
            If Not IsAffected Then
                Return m_TransID
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                Dim FieldName As String = "TransID"
                If ExpressionParams.ContainsKey("@param_TransID") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_TransID = Value
                    DirtyFields.Item("TransID") = FieldName
                    AssignmentParams.Item("@param_TransID") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "TransNo"
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_TransNo = Value
                    DirtyFields.Item("TransNo") = FieldName
                    AssignmentParams.Item("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    Public Property TransDate() As Date
        Get
            If Not IsAffected Then
                Return m_TransDate
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                Dim FieldName As String = "TransDate"
                If ExpressionParams.ContainsKey("@param_TransDate") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_TransDate = Value
                    DirtyFields.Item("TransDate") = FieldName
                    AssignmentParams.Item("@param_TransDate") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Strings, including Nothing, are accepted unchecked: no length limit or trimming is applied
    ''' before the value is queued.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "UserName"
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_UserName = Value
                    DirtyFields.Item("UserName") = FieldName
                    AssignmentParams.Item("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    Public Property Description() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "Description"
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_Description = Value
                    DirtyFields.Item("Description") = FieldName
                    AssignmentParams.Item("@param_Description") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    Public Property SystemName() As String
        Get
            If Not IsAffected Then
                Return m_SystemName
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "SystemName"
                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_SystemName = Value
                    DirtyFields.Item("SystemName") = FieldName
                    AssignmentParams.Item("@param_SystemName") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Status is free text. The setter does not restrict it to any set of values.
    ''' </summary>
    Public Property Status() As String
        Get
            If Not IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentEventLogException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "Status"
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_Status = Value
                    DirtyFields.Item("Status") = FieldName
                    AssignmentParams.Item("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentEventLogException
            End If
        End Set
    End Property
#End Region

#Region "Protected Properties"
#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The table name is written after MyBase.New completes. Any code inside the base constructor
    ''' runs before it is set.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "EventLog"
    End Sub
    ''' <summary>
    ''' Condition, the transaction and IsLockRequired are forwarded as given, and their use is left
    ''' to GenericWrapper.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "EventLog"
    End Sub


#End Region

#Region "Private Methods"
#End Region

#Region "Protected Methods"


    ''' <summary>
    ''' Reads the reader's current row, so the caller must have advanced it first. Columns are found
    ''' by name, so their order is free, but all 14 must exist or GetOrdinal throws.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' NULL columns are skipped. A member then keeps what it had before, which after an
            ' earlier load on the same instance is the previous row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("EventID")) Then
                ' Assigning the field directly skips the setter's checks and leaves DirtyFields
                ' and AssignmentParams unchanged.
                m_EventID = CType(Reader.GetValue(Reader.GetOrdinal("EventID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EventType")) Then
                ' A non-string column value is converted to its text form by CType instead of
                ' failing, so a numeric EventType column would still load.
                m_EventType = CType(Reader.GetValue(Reader.GetOrdinal("EventType")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EventDate")) Then
                ' CType accepts a DateTime, or a string it can parse as a date. Any other type
                ' throws InvalidCastException.
                m_EventDate = CType(Reader.GetValue(Reader.GetOrdinal("EventDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EventTime")) Then
                m_EventTime = CType(Reader.GetValue(Reader.GetOrdinal("EventTime")), Date)
            End If
            ' An Int64 or Int16 value is converted to Integer. A value outside Integer's range
            ' throws OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Master")) Then
                m_Master = CType(Reader.GetValue(Reader.GetOrdinal("Master")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterCode")) Then
                m_MasterCode = CType(Reader.GetValue(Reader.GetOrdinal("MasterCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterName")) Then
                m_MasterName = CType(Reader.GetValue(Reader.GetOrdinal("MasterName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransID")) Then
                m_TransID = CType(Reader.GetValue(Reader.GetOrdinal("TransID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransDate")) Then
                m_TransDate = CType(Reader.GetValue(Reader.GetOrdinal("TransDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), String)
            End If
        Catch E As Exception
            ' Any failure is rethrown to the caller. Columns read before the failing one have
            ' already been stored, so the object may hold a mix of new and old values.
            Throw E
        End Try
    End Sub
#End Region

#Region "Shared Methods"

#End Region

End Class
