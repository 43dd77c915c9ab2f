' Declares a set of exception types for a series of named entities, so code can raise and catch
' failures by entity and by case. Within an entity's region, a general exception type passes the
' caller's message to DShopaidException. Its NoCurrent, NotFound and Overflow subclasses pass
' fixed messages instead. NotFound and Overflow also keep a caller-supplied condition string,
' returned by a read-only property that substitutes a placeholder sentence when the string is
' empty or Nothing. A Catch on an entity's general type takes its subclasses, and a Catch on
' DShopaidException takes the types in this file; there is no shared state and no required call
' order.
Imports System

#Region "ReportsSetting(System.Exception)"
''' <summary>
''' Inherits ReportsSettingException rather than DShopaidException directly, so a Catch for
''' ReportsSettingException also takes this overflow case. The fixed text "ReportsSetting Overflow"
''' goes to the base constructor and the caller's detail is kept apart.
''' </summary>
<Serializable()> Public Class ReportsSettingOverflowException : Inherits ReportsSettingException
    ''' <summary>
    ''' Holds the constructor argument unchanged; nothing else in the class writes it, so its value
    ''' is fixed once the object is built.
    ''' </summary>
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' VB string comparison treats Nothing as equal to an empty string, so this test sends
            ' both a Nothing and a "" condition to the fallback text below.
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Example: New ReportsSettingOverflowException("") yields this sentence from
            ' OverflowCondition, while New ReportsSettingOverflowException("Qty > 10") yields "Qty
            ' > 10".
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal ReportsSettingCondition As String)
        ' A call to the base constructor must be the first statement of a VB constructor, so the
        ' message is set before the condition is stored; the condition never becomes part of that
        ' message.
        MyBase.New("ReportsSetting Overflow")
        m_Condition = ReportsSettingCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "ResetNumber(System.Exception)"
''' <summary>
''' Declared ahead of its base, ResetNumberException; VB resolves types regardless of their order in
''' a file, so reordering these classes changes nothing. Takes no argument, so it carries the fixed
''' text "No Current ResetNumber" and no condition.
''' </summary>
<Serializable()> Public Class NoCurrentResetNumberException : Inherits ResetNumberException
#Region "New"
    Public Sub New()
        MyBase.New("No Current ResetNumber")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Common parent of the three ResetNumber subclasses below. A Catch for this type takes any of
''' them, so it must follow more specific Catch blocks in the same Try, or those blocks are never
''' reached.
''' </summary>
<Serializable()> Public Class ResetNumberException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        ' Passes the caller's text through as given, so unlike its subclasses this type has no
        ' fixed message; a Nothing or "" argument is handed on unchanged.
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
<Serializable()> Public Class ResetNumberNotFoundException : Inherits ResetNumberException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    ''' <summary>
    ''' Returns the stored condition when it is non-empty. For example, New
    ''' ResetNumberNotFoundException("Code = 7").FailedCondition is "Code = 7".
    ''' </summary>
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Reached when the constructor received Nothing or "", since the <> "" test above
            ' treats the two alike.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal ResetNumberCondition As String)
        ' The message is "ResetNumber Not Found" whatever condition is passed. Handlers that need
        ' the detail must read FailedCondition, not the message.
        MyBase.New("ResetNumber Not Found")
        m_Condition = ResetNumberCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Same shape as the NotFound class, but its property is named OverflowCondition. Code handling
''' both must read the property of the concrete type it caught, or cast from ResetNumberException
''' first.
''' </summary>
<Serializable()> Public Class ResetNumberOverflowException : Inherits ResetNumberException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal ResetNumberCondition As String)
        ' Fixed text "ResetNumber Overflow"; two overflows with different conditions share this
        ' message and differ only in OverflowCondition.
        MyBase.New("ResetNumber Overflow")
        m_Condition = ResetNumberCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "Role(System.Exception)"
''' <summary>
''' Carries the fixed message "No Current Role" and no condition, so a handler learns the entity and
''' the case only from the type.
''' </summary>
<Serializable()> Public Class NoCurrentRoleException : Inherits RoleException
#Region "New"
    Public Sub New()
        MyBase.New("No Current Role")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the Role subclasses and child of DShopaidException. Catching it handles the NoCurrent,
''' NotFound and Overflow Role cases alike.
''' </summary>
<Serializable()> Public Class RoleException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
<Serializable()> Public Class RoleNotFoundException : Inherits RoleException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    ''' <summary>
    ''' Read-only with no setter, and m_Condition is written only in the constructor, so the
    ''' condition cannot change after the exception is created.
    ''' </summary>
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                ' New RoleNotFoundException("RoleID = 3") reaches this line and returns "RoleID =
                ' 3".
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal RoleCondition As String)
        ' The base gets the fixed text "Role Not Found"; the condition argument is stored on the
        ' next line, not merged into it.
        MyBase.New("Role Not Found")
        m_Condition = RoleCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for Role, taken by a Catch on RoleException as well as by one on
''' RoleOverflowException.
''' </summary>
<Serializable()> Public Class RoleOverflowException : Inherits RoleException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' With New RoleOverflowException(Nothing), m_Condition is Nothing, the <> "" test is
            ' False, and this fallback is returned instead of Nothing.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal RoleCondition As String)
        MyBase.New("Role Overflow")
        m_Condition = RoleCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SaleInformation(System.Exception)"
''' <summary>
''' Parameterless, so it cannot report a condition; the message is fixed to "No Current
''' SaleInformation".
''' </summary>
<Serializable()> Public Class NoCurrentSaleInformationException : Inherits SaleInformationException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SaleInformation")
    End Sub
#End Region 'New
End Class
''' <summary>
''' A general SaleInformation exception whose message is chosen by the caller. It is also the type
''' through which the three SaleInformation subclasses reach DShopaidException.
''' </summary>
<Serializable()> Public Class SaleInformationException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SaleInformation. The type identifies the case and FailedCondition gives the
''' caller's detail.
''' </summary>
<Serializable()> Public Class SaleInformationNotFoundException : Inherits SaleInformationException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A whitespace-only condition such as " " is not equal to "" and is returned as it is;
            ' only Nothing and "" fall through to the placeholder.
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SaleInformationCondition As String)
        ' Fixed text "SaleInformation Not Found" goes to SaleInformationException, which forwards
        ' it to DShopaidException.
        MyBase.New("SaleInformation Not Found")
        m_Condition = SaleInformationCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SaleInformation. OverflowCondition behaves like FailedCondition in the
''' NotFound sibling, including the placeholder.
''' </summary>
<Serializable()> Public Class SaleInformationOverflowException : Inherits SaleInformationException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Returned for New SaleInformationOverflowException(""); New
            ' SaleInformationOverflowException("Lines > 50") would return "Lines > 50" instead.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SaleInformationCondition As String)
        ' Stores the argument as passed, without trimming or checking, so any text the caller
        ' supplies is what OverflowCondition later returns.
        MyBase.New("SaleInformation Overflow")
        m_Condition = SaleInformationCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SaleModifiedInformation(System.Exception)"
''' <summary>
''' Fixed message "No Current SaleModifiedInformation"; unlike the NotFound and Overflow siblings it
''' has no condition field.
''' </summary>
<Serializable()> Public Class NoCurrentSaleModifiedInformationException : Inherits SaleModifiedInformationException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SaleModifiedInformation")
    End Sub
#End Region 'New
End Class
''' <summary>
''' The only constructor takes a message, so a SaleModifiedInformationException cannot be created
''' without supplying one, though Nothing is accepted as an argument.
''' </summary>
<Serializable()> Public Class SaleModifiedInformationException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Declares its own m_Condition; the field is not inherited from SaleModifiedInformationException,
''' which holds none.
''' </summary>
<Serializable()> Public Class SaleModifiedInformationNotFoundException : Inherits SaleModifiedInformationException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Placeholder for an empty or Nothing condition, so FailedCondition never returns
            ' Nothing or "".
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SaleModifiedInformationCondition As String)
        ' Message "SaleModifiedInformation Not Found" is set in the base chain before m_Condition
        ' is assigned on the next line.
        MyBase.New("SaleModifiedInformation Not Found")
        m_Condition = SaleModifiedInformationCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow subclass for SaleModifiedInformation. A Catch on SaleModifiedInformationException also
''' takes it, so order Catch blocks from this type outward.
''' </summary>
<Serializable()> Public Class SaleModifiedInformationOverflowException : Inherits SaleModifiedInformationException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Example: New SaleModifiedInformationOverflowException(Nothing).OverflowCondition
            ' returns this sentence, because VB compares Nothing and "" as equal.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SaleModifiedInformationCondition As String)
        MyBase.New("SaleModifiedInformation Overflow")
        ' The condition is kept separately from the fixed overflow text; a handler that logs only
        ' the message loses it.
        m_Condition = SaleModifiedInformationCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SalesCreditDebitInfo(System.Exception)"
''' <summary>
''' No constructor argument, so each instance has the same message, "No Current
''' SalesCreditDebitInfo".
''' </summary>
<Serializable()> Public Class NoCurrentSalesCreditDebitInfoException : Inherits SalesCreditDebitInfoException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SalesCreditDebitInfo")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent type for the SalesCreditDebitInfo cases; it forwards the caller's text to
''' DShopaidException without changing it.
''' </summary>
<Serializable()> Public Class SalesCreditDebitInfoException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SalesCreditDebitInfo, with the caller's detail held in m_Condition.
''' </summary>
<Serializable()> Public Class SalesCreditDebitInfoNotFoundException : Inherits SalesCreditDebitInfoException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' The non-empty branch above returns first, so this line runs only when m_Condition is
            ' Nothing or "".
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SalesCreditDebitInfoCondition As String)
        ' The fixed text "SalesCreditDebitInfo Not Found" does not vary with the condition
        ' argument.
        MyBase.New("SalesCreditDebitInfo Not Found")
        m_Condition = SalesCreditDebitInfoCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SalesCreditDebitInfo; its property is named OverflowCondition, not
''' FailedCondition.
''' </summary>
<Serializable()> Public Class SalesCreditDebitInfoOverflowException : Inherits SalesCreditDebitInfoException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' For a condition "Amount > 999" the test is True and that text is returned; for "" it
            ' is False and the fallback follows.
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SalesCreditDebitInfoCondition As String)
        ' The base receives "SalesCreditDebitInfo Overflow" before the condition is recorded.
        MyBase.New("SalesCreditDebitInfo Overflow")
        m_Condition = SalesCreditDebitInfoCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SalesOrderDetail(System.Exception)"
''' <summary>
''' Fixed message "No Current SalesOrderDetail" with no further data.
''' </summary>
<Serializable()> Public Class NoCurrentSalesOrderDetailException : Inherits SalesOrderDetailException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SalesOrderDetail")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Common parent of the SalesOrderDetail subclasses; catching it covers the NoCurrent, NotFound and
''' Overflow cases for SalesOrderDetail.
''' </summary>
<Serializable()> Public Class SalesOrderDetailException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SalesOrderDetail; it keeps the caller's condition for FailedCondition.
''' </summary>
<Serializable()> Public Class SalesOrderDetailNotFoundException : Inherits SalesOrderDetailException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Compares against "" instead of calling String.IsNullOrEmpty; with VB's = and <> on
            ' strings the effect is the same for Nothing and "".
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SalesOrderDetailCondition As String)
        ' Fixed message "SalesOrderDetail Not Found"; for example, with condition "LineNo = 4" the
        ' message stays the same and only FailedCondition returns "LineNo = 4".
        MyBase.New("SalesOrderDetail Not Found")
        m_Condition = SalesOrderDetailCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SalesOrderDetail, also caught through SalesOrderDetailException and
''' DShopaidException.
''' </summary>
<Serializable()> Public Class SalesOrderDetailOverflowException : Inherits SalesOrderDetailException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Placeholder for an absent condition, so callers can show OverflowCondition without a
            ' Nothing check.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SalesOrderDetailCondition As String)
        ' Sets the fixed "SalesOrderDetail Overflow" message and then stores the caller's
        ' condition.
        MyBase.New("SalesOrderDetail Overflow")
        m_Condition = SalesOrderDetailCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SalesOrderHeader(System.Exception)"
''' <summary>
''' Parameterless; the message is fixed to "No Current SalesOrderHeader".
''' </summary>
<Serializable()> Public Class NoCurrentSalesOrderHeaderException : Inherits SalesOrderHeaderException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SalesOrderHeader")
    End Sub
#End Region 'New
End Class
''' <summary>
''' A SalesOrderHeader exception with a caller-chosen message. It is the parent of the three
''' SalesOrderHeader subclasses.
''' </summary>
<Serializable()> Public Class SalesOrderHeaderException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SalesOrderHeader. Its m_Condition is private, so it can be read only through
''' FailedCondition.
''' </summary>
<Serializable()> Public Class SalesOrderHeaderNotFoundException : Inherits SalesOrderHeaderException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            ' For New SalesOrderHeaderNotFoundException("OrderNo = 12") the test is True and
            ' "OrderNo = 12" is returned.
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SalesOrderHeaderCondition As String)
        ' The fixed text "SalesOrderHeader Not Found" is passed to the base, and the condition is
        ' stored only in this class.
        MyBase.New("SalesOrderHeader Not Found")
        m_Condition = SalesOrderHeaderCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SalesOrderHeader, with the same structure as the NotFound case but a different
''' property name.
''' </summary>
<Serializable()> Public Class SalesOrderHeaderOverflowException : Inherits SalesOrderHeaderException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Fallback text shared with the other condition properties in this file, so a handler
            ' cannot tell from it which entity raised the exception.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SalesOrderHeaderCondition As String)
        ' The message is fixed to "SalesOrderHeader Overflow"; the argument goes only to
        ' m_Condition.
        MyBase.New("SalesOrderHeader Overflow")
        m_Condition = SalesOrderHeaderCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SalesRep(System.Exception)"
''' <summary>
''' No condition: only the fixed message "No Current SalesRep" is set.
''' </summary>
<Serializable()> Public Class NoCurrentSalesRepException : Inherits SalesRepException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SalesRep")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SalesRep cases. A single Catch on it handles NoCurrent, NotFound and Overflow for
''' SalesRep.
''' </summary>
<Serializable()> Public Class SalesRepException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SalesRep, holding the caller's condition.
''' </summary>
<Serializable()> Public Class SalesRepNotFoundException : Inherits SalesRepException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Example: New SalesRepNotFoundException("").FailedCondition returns this sentence,
            ' not an empty string.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SalesRepCondition As String)
        ' Fixed message "SalesRep Not Found"; the condition is assigned afterwards and is
        ' independent of it.
        MyBase.New("SalesRep Not Found")
        m_Condition = SalesRepCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SalesRep, reachable through a Catch on SalesRepException.
''' </summary>
<Serializable()> Public Class SalesRepOverflowException : Inherits SalesRepException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Only a non-empty condition passes; Nothing and "" both go to the fallback on the
            ' next return.
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SalesRepCondition As String)
        ' The base gets "SalesRep Overflow" and the argument is stored unchanged.
        MyBase.New("SalesRep Overflow")
        m_Condition = SalesRepCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SalesRepTrans(System.Exception)"
''' <summary>
''' Fixed message "No Current SalesRepTrans" and no condition data.
''' </summary>
<Serializable()> Public Class NoCurrentSalesRepTransException : Inherits SalesRepTransException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SalesRepTrans")
    End Sub
#End Region 'New
End Class
''' <summary>
''' A SalesRepTrans exception with a caller-chosen message, and the parent of the SalesRepTrans
''' subclasses below.
''' </summary>
<Serializable()> Public Class SalesRepTransException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SalesRepTrans, with FailedCondition exposing the stored text.
''' </summary>
<Serializable()> Public Class SalesRepTransNotFoundException : Inherits SalesRepTransException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            ' With condition "TransID = 21" this branch returns "TransID = 21".
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SalesRepTransCondition As String)
        ' Message "SalesRepTrans Not Found" is the same for every condition.
        MyBase.New("SalesRepTrans Not Found")
        m_Condition = SalesRepTransCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SalesRepTrans. A Catch on SalesRepTransException takes it as well.
''' </summary>
<Serializable()> Public Class SalesRepTransOverflowException : Inherits SalesRepTransException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Fallback returned when the constructor received Nothing or "".
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SalesRepTransCondition As String)
        ' Sets "SalesRepTrans Overflow" as the message, then records the condition.
        MyBase.New("SalesRepTrans Overflow")
        m_Condition = SalesRepTransCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SavedQueries4Masters(System.Exception)"
''' <summary>
''' Parameterless; the message is fixed to "No Current SavedQueries4Masters".
''' </summary>
<Serializable()> Public Class NoCurrentSavedQueries4MastersException : Inherits SavedQueries4MastersException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SavedQueries4Masters")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SavedQueries4Masters cases. It passes the caller's text to DShopaidException.
''' </summary>
<Serializable()> Public Class SavedQueries4MastersException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SavedQueries4Masters, with the caller's condition kept for FailedCondition.
''' </summary>
<Serializable()> Public Class SavedQueries4MastersNotFoundException : Inherits SavedQueries4MastersException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Returned for an empty or Nothing condition, because VB's <> "" treats Nothing as "".
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SavedQueries4MastersCondition As String)
        ' Fixed message "SavedQueries4Masters Not Found"; the condition argument does not change
        ' it.
        MyBase.New("SavedQueries4Masters Not Found")
        m_Condition = SavedQueries4MastersCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SavedQueries4Masters. Read OverflowCondition for its detail.
''' </summary>
<Serializable()> Public Class SavedQueries4MastersOverflowException : Inherits SavedQueries4MastersException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Example: New SavedQueries4MastersOverflowException("").OverflowCondition gives this
            ' sentence.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SavedQueries4MastersCondition As String)
        ' Sets the fixed "SavedQueries4Masters Overflow" text, then stores the argument as given.
        MyBase.New("SavedQueries4Masters Overflow")
        m_Condition = SavedQueries4MastersCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SCheque(System.Exception)"
''' <summary>
''' No argument and a fixed message, "No Current SCheque".
''' </summary>
<Serializable()> Public Class NoCurrentSChequeException : Inherits SChequeException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SCheque")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SCheque cases, so catching it also takes SChequeNotFoundException and
''' SChequeOverflowException.
''' </summary>
<Serializable()> Public Class SChequeException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SCheque, holding the caller's condition.
''' </summary>
<Serializable()> Public Class SChequeNotFoundException : Inherits SChequeException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            ' For condition "ChequeNo = 8" the test passes and "ChequeNo = 8" is returned.
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SChequeCondition As String)
        ' The message is fixed to "SCheque Not Found" no matter which condition is passed.
        MyBase.New("SCheque Not Found")
        m_Condition = SChequeCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SCheque, with its detail read through OverflowCondition.
''' </summary>
<Serializable()> Public Class SChequeOverflowException : Inherits SChequeException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Reached only when m_Condition is Nothing or "".
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SChequeCondition As String)
        ' Passes "SCheque Overflow" to the base, then keeps the argument in m_Condition.
        MyBase.New("SCheque Overflow")
        m_Condition = SChequeCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SCreditDebitNote(System.Exception)"
''' <summary>
''' Fixed message "No Current SCreditDebitNote"; it has no condition property.
''' </summary>
<Serializable()> Public Class NoCurrentSCreditDebitNoteException : Inherits SCreditDebitNoteException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SCreditDebitNote")
    End Sub
#End Region 'New
End Class
''' <summary>
''' A general SCreditDebitNote exception whose message is supplied by the caller. It is the parent
''' of the SCreditDebitNote subclasses.
''' </summary>
<Serializable()> Public Class SCreditDebitNoteException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SCreditDebitNote. FailedCondition never returns Nothing.
''' </summary>
<Serializable()> Public Class SCreditDebitNoteNotFoundException : Inherits SCreditDebitNoteException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Placeholder returned, for example, by New
            ' SCreditDebitNoteNotFoundException(Nothing).FailedCondition.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SCreditDebitNoteCondition As String)
        ' Message "SCreditDebitNote Not Found" is fixed; the detail lives only in m_Condition.
        MyBase.New("SCreditDebitNote Not Found")
        m_Condition = SCreditDebitNoteCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SCreditDebitNote, caught through SCreditDebitNoteException or
''' DShopaidException.
''' </summary>
<Serializable()> Public Class SCreditDebitNoteOverflowException : Inherits SCreditDebitNoteException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' A non-empty condition such as "NoteNo = 2" is returned as is.
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SCreditDebitNoteCondition As String)
        ' Sets the fixed "SCreditDebitNote Overflow" message before storing the condition.
        MyBase.New("SCreditDebitNote Overflow")
        m_Condition = SCreditDebitNoteCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SeriesSetting4Division(System.Exception)"
''' <summary>
''' Parameterless, with the fixed message "No Current SeriesSetting4Division".
''' </summary>
<Serializable()> Public Class NoCurrentSeriesSetting4DivisionException : Inherits SeriesSetting4DivisionException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SeriesSetting4Division")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SeriesSetting4Division cases, with a caller-chosen message.
''' </summary>
<Serializable()> Public Class SeriesSetting4DivisionException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SeriesSetting4Division, holding the caller's condition.
''' </summary>
<Serializable()> Public Class SeriesSetting4DivisionNotFoundException : Inherits SeriesSetting4DivisionException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Fallback for a Nothing or "" condition.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SeriesSetting4DivisionCondition As String)
        ' Fixed message "SeriesSetting4Division Not Found"; the condition is stored separately.
        MyBase.New("SeriesSetting4Division Not Found")
        m_Condition = SeriesSetting4DivisionCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SeriesSetting4Division, also matched by a Catch on
''' SeriesSetting4DivisionException.
''' </summary>
<Serializable()> Public Class SeriesSetting4DivisionOverflowException : Inherits SeriesSetting4DivisionException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Example: New SeriesSetting4DivisionOverflowException("").OverflowCondition returns
            ' this sentence.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SeriesSetting4DivisionCondition As String)
        ' Passes "SeriesSetting4Division Overflow" to the base, then stores the argument.
        MyBase.New("SeriesSetting4Division Overflow")
        m_Condition = SeriesSetting4DivisionCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SeriesSetting4Role(System.Exception)"
''' <summary>
''' Fixed message "No Current SeriesSetting4Role" and no condition.
''' </summary>
<Serializable()> Public Class NoCurrentSeriesSetting4RoleException : Inherits SeriesSetting4RoleException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SeriesSetting4Role")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SeriesSetting4Role cases. It is separate from SeriesSettingException, so a Catch
''' on one does not take the other's subclasses.
''' </summary>
<Serializable()> Public Class SeriesSetting4RoleException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SeriesSetting4Role, with its detail exposed through FailedCondition.
''' </summary>
<Serializable()> Public Class SeriesSetting4RoleNotFoundException : Inherits SeriesSetting4RoleException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            ' The <> "" test lets through any text except Nothing and "".
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SeriesSetting4RoleCondition As String)
        ' Message "SeriesSetting4Role Not Found" does not depend on the argument.
        MyBase.New("SeriesSetting4Role Not Found")
        m_Condition = SeriesSetting4RoleCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SeriesSetting4Role.
''' </summary>
<Serializable()> Public Class SeriesSetting4RoleOverflowException : Inherits SeriesSetting4RoleException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Placeholder returned when no condition text was given.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SeriesSetting4RoleCondition As String)
        ' Sets "SeriesSetting4Role Overflow" and then records the caller's condition.
        MyBase.New("SeriesSetting4Role Overflow")
        m_Condition = SeriesSetting4RoleCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SeriesSetting(System.Exception)"
''' <summary>
''' Parameterless; the message is fixed to "No Current SeriesSetting".
''' </summary>
<Serializable()> Public Class NoCurrentSeriesSettingException : Inherits SeriesSettingException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SeriesSetting")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SeriesSetting cases only. The SeriesSetting4Division and SeriesSetting4Role types
''' derive from their own parents, not from this one.
''' </summary>
<Serializable()> Public Class SeriesSettingException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SeriesSetting, with the caller's condition kept.
''' </summary>
<Serializable()> Public Class SeriesSettingNotFoundException : Inherits SeriesSettingException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            ' For condition "Series = 1" this returns "Series = 1".
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SeriesSettingCondition As String)
        ' Fixed message "SeriesSetting Not Found".
        MyBase.New("SeriesSetting Not Found")
        m_Condition = SeriesSettingCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SeriesSetting, caught through SeriesSettingException.
''' </summary>
<Serializable()> Public Class SeriesSettingOverflowException : Inherits SeriesSettingException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Returned when the constructor got Nothing or "".
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SeriesSettingCondition As String)
        ' Passes "SeriesSetting Overflow" to the base and stores the argument unchanged.
        MyBase.New("SeriesSetting Overflow")
        m_Condition = SeriesSettingCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "Setting4Shortcutkey(System.Exception)"
''' <summary>
''' Fixed message "No Current Setting4Shortcutkey" and no condition data.
''' </summary>
<Serializable()> Public Class NoCurrentSetting4ShortcutkeyException : Inherits Setting4ShortcutkeyException
#Region "New"
    Public Sub New()
        MyBase.New("No Current Setting4Shortcutkey")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the Setting4Shortcutkey cases. It forwards the caller's message to DShopaidException.
''' </summary>
<Serializable()> Public Class Setting4ShortcutkeyException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for Setting4Shortcutkey, holding the caller's condition.
''' </summary>
<Serializable()> Public Class Setting4ShortcutkeyNotFoundException : Inherits Setting4ShortcutkeyException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Example: New Setting4ShortcutkeyNotFoundException("").FailedCondition returns this
            ' sentence.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal Setting4ShortcutkeyCondition As String)
        ' Message "Setting4Shortcutkey Not Found" is fixed for any condition.
        MyBase.New("Setting4Shortcutkey Not Found")
        m_Condition = Setting4ShortcutkeyCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for Setting4Shortcutkey, read through OverflowCondition.
''' </summary>
<Serializable()> Public Class Setting4ShortcutkeyOverflowException : Inherits Setting4ShortcutkeyException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Fallback for a missing condition, so the property never returns Nothing.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal Setting4ShortcutkeyCondition As String)
        ' Sets "Setting4Shortcutkey Overflow" before the condition is stored.
        MyBase.New("Setting4Shortcutkey Overflow")
        m_Condition = Setting4ShortcutkeyCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "Skin(System.Exception)"
''' <summary>
''' Parameterless, with the fixed message "No Current Skin".
''' </summary>
<Serializable()> Public Class NoCurrentSkinException : Inherits SkinException
#Region "New"
    Public Sub New()
        MyBase.New("No Current Skin")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the Skin cases. Catching it takes NoCurrent, NotFound and Overflow for Skin.
''' </summary>
<Serializable()> Public Class SkinException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for Skin, with the caller's detail held privately.
''' </summary>
<Serializable()> Public Class SkinNotFoundException : Inherits SkinException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            ' With condition "SkinName = Blue" this branch returns "SkinName = Blue".
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SkinCondition As String)
        ' Fixed message "Skin Not Found"; the detail is kept apart from it.
        MyBase.New("Skin Not Found")
        m_Condition = SkinCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for Skin.
''' </summary>
<Serializable()> Public Class SkinOverflowException : Inherits SkinException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Placeholder returned for a Nothing or "" condition.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SkinCondition As String)
        ' Passes "Skin Overflow" to the base, then stores the argument.
        MyBase.New("Skin Overflow")
        m_Condition = SkinCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SMSEvent(System.Exception)"
''' <summary>
''' Fixed message "No Current SMSEvent" with no condition.
''' </summary>
<Serializable()> Public Class NoCurrentSMSEventException : Inherits SMSEventException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SMSEvent")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SMSEvent cases. It is not a parent of the SMSEventsScheduler types, which have
''' their own base.
''' </summary>
<Serializable()> Public Class SMSEventException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SMSEvent, holding the caller's condition.
''' </summary>
<Serializable()> Public Class SMSEventNotFoundException : Inherits SMSEventException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Returned for New SMSEventNotFoundException(Nothing), because Nothing compares equal
            ' to "".
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SMSEventCondition As String)
        ' Message "SMSEvent Not Found" does not change with the argument.
        MyBase.New("SMSEvent Not Found")
        m_Condition = SMSEventCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SMSEvent, caught through SMSEventException as well.
''' </summary>
<Serializable()> Public Class SMSEventOverflowException : Inherits SMSEventException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Fallback when no condition text was supplied.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SMSEventCondition As String)
        ' Sets "SMSEvent Overflow" and then records the condition.
        MyBase.New("SMSEvent Overflow")
        m_Condition = SMSEventCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SMSEventsScheduler(System.Exception)"
''' <summary>
''' Parameterless, with the fixed message "No Current SMSEventsScheduler".
''' </summary>
<Serializable()> Public Class NoCurrentSMSEventsSchedulerException : Inherits SMSEventsSchedulerException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SMSEventsScheduler")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SMSEventsScheduler cases, with a caller-chosen message.
''' </summary>
<Serializable()> Public Class SMSEventsSchedulerException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SMSEventsScheduler, with FailedCondition exposing its detail.
''' </summary>
<Serializable()> Public Class SMSEventsSchedulerNotFoundException : Inherits SMSEventsSchedulerException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            ' For condition "JobID = 5" the test passes and "JobID = 5" is returned.
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SMSEventsSchedulerCondition As String)
        ' Fixed message "SMSEventsScheduler Not Found".
        MyBase.New("SMSEventsScheduler Not Found")
        m_Condition = SMSEventsSchedulerCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SMSEventsScheduler.
''' </summary>
<Serializable()> Public Class SMSEventsSchedulerOverflowException : Inherits SMSEventsSchedulerException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Placeholder for an empty or Nothing condition.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SMSEventsSchedulerCondition As String)
        ' Passes "SMSEventsScheduler Overflow" to the base, then stores the argument.
        MyBase.New("SMSEventsScheduler Overflow")
        m_Condition = SMSEventsSchedulerCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SMSUpdatedStatus(System.Exception)"
''' <summary>
''' Fixed message "No Current SMSUpdatedStatus" and no condition.
''' </summary>
<Serializable()> Public Class NoCurrentSMSUpdatedStatusException : Inherits SMSUpdatedStatusException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SMSUpdatedStatus")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SMSUpdatedStatus cases. It forwards the caller's text unchanged.
''' </summary>
<Serializable()> Public Class SMSUpdatedStatusException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SMSUpdatedStatus, holding the caller's condition.
''' </summary>
<Serializable()> Public Class SMSUpdatedStatusNotFoundException : Inherits SMSUpdatedStatusException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Example: New SMSUpdatedStatusNotFoundException("").FailedCondition returns this
            ' sentence.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SMSUpdatedStatusCondition As String)
        ' Message "SMSUpdatedStatus Not Found" is fixed whatever the condition.
        MyBase.New("SMSUpdatedStatus Not Found")
        m_Condition = SMSUpdatedStatusCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SMSUpdatedStatus, also matched by a Catch on SMSUpdatedStatusException.
''' </summary>
<Serializable()> Public Class SMSUpdatedStatusOverflowException : Inherits SMSUpdatedStatusException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Fallback returned when the condition is Nothing or "".
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SMSUpdatedStatusCondition As String)
        ' Sets "SMSUpdatedStatus Overflow" before storing the caller's condition.
        MyBase.New("SMSUpdatedStatus Overflow")
        m_Condition = SMSUpdatedStatusCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SPaymentAdjustment(System.Exception)"
''' <summary>
''' Parameterless, with the fixed message "No Current SPaymentAdjustment".
''' </summary>
<Serializable()> Public Class NoCurrentSPaymentAdjustmentException : Inherits SPaymentAdjustmentException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SPaymentAdjustment")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SPaymentAdjustment cases, with a caller-chosen message.
''' </summary>
<Serializable()> Public Class SPaymentAdjustmentException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SPaymentAdjustment, with the caller's detail kept.
''' </summary>
<Serializable()> Public Class SPaymentAdjustmentNotFoundException : Inherits SPaymentAdjustmentException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            ' With condition "AdjNo = 30" this returns "AdjNo = 30".
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SPaymentAdjustmentCondition As String)
        ' Fixed message "SPaymentAdjustment Not Found".
        MyBase.New("SPaymentAdjustment Not Found")
        m_Condition = SPaymentAdjustmentCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SPaymentAdjustment, caught through SPaymentAdjustmentException.
''' </summary>
<Serializable()> Public Class SPaymentAdjustmentOverflowException : Inherits SPaymentAdjustmentException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Placeholder for a missing condition.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SPaymentAdjustmentCondition As String)
        ' Passes "SPaymentAdjustment Overflow" to the base and stores the argument unchanged.
        MyBase.New("SPaymentAdjustment Overflow")
        m_Condition = SPaymentAdjustmentCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SPaymentInformation(System.Exception)"
''' <summary>
''' Fixed message "No Current SPaymentInformation" with no condition data.
''' </summary>
<Serializable()> Public Class NoCurrentSPaymentInformationException : Inherits SPaymentInformationException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SPaymentInformation")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of the SPaymentInformation cases. It forwards the caller's message to DShopaidException.
''' </summary>
<Serializable()> Public Class SPaymentInformationException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
''' <summary>
''' Not-found case for SPaymentInformation, holding the caller's condition.
''' </summary>
<Serializable()> Public Class SPaymentInformationNotFoundException : Inherits SPaymentInformationException
    Private m_Condition As String
#Region "Public ReadOnly Property FailedCondition() As String"
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Returned for New SPaymentInformationNotFoundException(Nothing).FailedCondition.
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SPaymentInformationCondition As String)
        ' Message "SPaymentInformation Not Found" is the same for any condition.
        MyBase.New("SPaymentInformation Not Found")
        m_Condition = SPaymentInformationCondition
    End Sub
#End Region 'New
End Class
''' <summary>
''' Overflow case for SPaymentInformation, read through OverflowCondition.
''' </summary>
<Serializable()> Public Class SPaymentInformationOverflowException : Inherits SPaymentInformationException
    Private m_Condition As String
#Region "Public ReadOnly Property OverflowCondition() As String"
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return (m_Condition)
            End If
            ' Fallback when the condition is Nothing or "".
            Return ("Condition not specified in the exception")
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal SPaymentInformationCondition As String)
        ' Sets "SPaymentInformation Overflow" and then stores the caller's condition.
        MyBase.New("SPaymentInformation Overflow")
        m_Condition = SPaymentInformationCondition
    End Sub
#End Region 'New
End Class
#End Region
#Region "SPendingCheque(System.Exception)"
''' <summary>
''' Parameterless, with the fixed message "No Current SPendingCheque". It is the only SPendingCheque
''' subclass declared in this region.
''' </summary>
<Serializable()> Public Class NoCurrentSPendingChequeException : Inherits SPendingChequeException
#Region "New"
    Public Sub New()
        MyBase.New("No Current SPendingCheque")
    End Sub
#End Region 'New
End Class
''' <summary>
''' Parent of NoCurrentSPendingChequeException. It passes the caller's text to DShopaidException, so
''' a Catch on DShopaidException takes it too.
''' </summary>
<Serializable()> Public Class SPendingChequeException : Inherits DShopaidException
#Region "New"
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
#End Region 'New
End Class
#End Region
