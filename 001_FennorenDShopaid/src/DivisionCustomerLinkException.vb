''' <summary>
''' The catch-all DivisionCustomerLink exception. Acts as the superclass for all the more specific DivisionCustomerLink exceptions.
''' </summary>
<Serializable()> Public Class DivisionCustomerLinkException : Inherits DShopaidException
  ''' <summary>
  ''' Instantiates a DivisionCustomerLinkException with a message.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    ' Catching this class also catches DivisionCustomerLinkNotFoundException below, which passes
    ' its fixed text up through here.
    MyBase.new(Message)
  End Sub
End Class

''' <summary>
''' This exception is thrown when locating a specific DivisionCustomerLink with an condition fails.
''' </summary>
<Serializable()> Public Class DivisionCustomerLinkNotFoundException : Inherits DivisionCustomerLinkException
  ''' <summary>
  ''' Holds the condition which failed.
  ''' </summary>
  Private m_Condition As String
  ''' <summary>
  ''' This property returns the text of the condition which failed in the DivisionCustomerLink not found exception.
  ''' </summary>
  Public ReadOnly Property FailedCondition() As String
    Get
      ' Nothing and an empty string both compare equal to "" in Visual Basic, so either one
      ' yields the default text below.
      If m_Condition <> "" Then Return m_Condition
      Return "Condition not specified in the exception"
    End Get
  End Property

  ''' <summary>
  ''' This constructor accepts the condition which failed to locate a DivisionCustomerLink.
  ''' </summary>
  Public Sub New(ByVal DivisionCustomerLinkCondition As String)
    ' Message is fixed for every not found case. The condition survives only in FailedCondition,
    ' so logging Message alone drops it.
    MyBase.New("DivisionCustomerLink Not Found")
    m_Condition = DivisionCustomerLinkCondition
  End Sub
End Class
