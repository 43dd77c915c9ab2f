''' <summary>
''' This exception is thrown when locating a specific CustomerAckHeader with an condition fails.
''' </summary>
<Serializable()> Public Class CustomerAckHeaderNotFoundException : Inherits CustomerAckHeaderException
  ''' <summary>
  ''' Holds the condition which failed.
  ''' </summary>
  Private m_Condition As String
  ''' <summary>
  ''' This property returns the text of the condition which failed in the CustomerAckHeader not found exception.
  ''' </summary>
  Public ReadOnly Property FailedCondition() As String
    Get
      ' A condition passed as Nothing and one passed as an empty string both compare equal to ""
      ' in Visual Basic, so either yields the default text below.
      If m_Condition <> "" Then Return m_Condition
      Return "Condition not specified in the exception"
    End Get
  End Property

  ''' <summary>
  ''' This constructor accepts the condition which failed to locate a CustomerAckHeader.
  ''' </summary>
  Public Sub New(ByVal CustomerAckHeaderCondition As String)
    ' Every not found case gets the same Message. The caller's condition is kept only in
    ' FailedCondition, so a handler that logs Message alone loses it.
    MyBase.New("CustomerAckHeader Not Found")
    ' The condition is stored exactly as passed, so one made only of spaces is returned as it
    ' is.
    m_Condition = CustomerAckHeaderCondition
  End Sub
End Class

''' <summary>
''' This exception is thrown when attempting to insert more records than what the @{T:Fennoren.DShopaid.CustomerAckHeaderDB} database can accomodate.
''' </summary>
<Serializable()> Public Class CustomerAckHeaderOverflowException : Inherits CustomerAckHeaderException
  ''' <summary>
  ''' Indicates the reason for the thrown overflow exception.
  ''' </summary>
  Private m_Condition As String
  ''' <summary>
  ''' Returns the reason for the occurrence of the overflow exception.
  ''' </summary>
  Public ReadOnly Property OverflowCondition() As String
    Get
      ' Nothing and an empty reason both give the default text, as in FailedCondition.
      If m_Condition <> "" Then Return m_Condition
      Return "Condition not specified in the exception"
    End Get
  End Property

  ''' <summary>
  ''' This constructor accepts the reason for the overflow
  ''' </summary>
  Public Sub New(ByVal CustomerAckHeaderCondition As String)
    MyBase.New("CustomerAckHeader Overflow")
    m_Condition = CustomerAckHeaderCondition
  End Sub
End Class

''' <summary>
''' This exception is thrown when operations are called that require a current @{T:Fennoren.DShopaid.CustomerAckHeader} when none could be found.
''' </summary>
<Serializable()> Public Class NoCurrentCustomerAckHeaderException : Inherits CustomerAckHeaderException
  ''' <summary>
  ''' This constructor does not require any arguments to raise the exception. The general message in this constructor is fixed.
  ''' </summary>
  Public Sub New()
    ' No condition is stored here, so Message is the only detail a handler gets.
    MyBase.New("No Current CustomerAckHeader")
  End Sub
End Class
