''' <summary>
''' The catch-all Customerreminder exception. Acts as the superclass for all the more specific Customerreminder exceptions.
''' </summary>
<Serializable()> Public Class CustomerreminderException : Inherits DShopaidException
  ''' <summary>
  ''' Instantiates a CustomerreminderException with a message.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    ' Catching this class also catches the not found, overflow and no current exceptions below,
    ' because each passes its fixed text up through here.
    MyBase.new(Message)
  End Sub
End Class

''' <summary>
''' This exception is thrown when locating a specific Customerreminder with an condition fails.
''' </summary>
<Serializable()> Public Class CustomerreminderNotFoundException : Inherits CustomerreminderException
  ''' <summary>
  ''' Holds the condition which failed.
  ''' </summary>
  Private m_Condition As String
  ''' <summary>
  ''' This property returns the text of the condition which failed in the Customerreminder not found exception.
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
  ''' This constructor accepts the condition which failed to locate a Customerreminder.
  ''' </summary>
  Public Sub New(ByVal CustomerreminderCondition As String)
    ' Message is fixed for every not found case. The condition survives only in FailedCondition,
    ' so logging Message alone drops it.
    MyBase.New("Customerreminder Not Found")
    m_Condition = CustomerreminderCondition
  End Sub
End Class

''' <summary>
''' This exception is thrown when attempting to insert more records than what the @{T:Fennoren.DShopaid.CustomerreminderDB} database can accomodate.
''' </summary>
<Serializable()> Public Class CustomerreminderOverflowException : Inherits CustomerreminderException
  ''' <summary>
  ''' Indicates the reason for the thrown overflow exception.
  ''' </summary>
  Private m_Condition As String
  ''' <summary>
  ''' Returns the reason for the occurrence of the overflow exception.
  ''' </summary>
  Public ReadOnly Property OverflowCondition() As String
    Get
      ' Nothing or an empty reason gives the default text, as in FailedCondition.
      If m_Condition <> "" Then Return m_Condition
      Return "Condition not specified in the exception"
    End Get
  End Property

  ''' <summary>
  ''' This constructor accepts the reason for the overflow
  ''' </summary>
  Public Sub New(ByVal CustomerreminderCondition As String)
    ' The reason is kept apart from the fixed message and can be read back only through
    ' OverflowCondition.
    MyBase.New("Customerreminder Overflow")
    m_Condition = CustomerreminderCondition
  End Sub
End Class

''' <summary>
''' This exception is thrown when operations are called that require a current @{T:Fennoren.DShopaid.Customerreminder} when none could be found.
''' </summary>
<Serializable()> Public Class NoCurrentCustomerreminderException : Inherits CustomerreminderException
  ''' <summary>
  ''' This constructor does not require any arguments to raise the exception. The general message in this constructor is fixed.
  ''' </summary>
  Public Sub New()
    MyBase.New("No Current Customerreminder")
  End Sub
End Class
