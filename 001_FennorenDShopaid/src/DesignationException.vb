''' <summary>
''' The catch-all Designation exception. Acts as the superclass for all the more specific Designation exceptions.
''' </summary>
<Serializable()> Public Class DesignationException : Inherits DShopaidException
  ''' <summary>
  ''' Instantiates a DesignationException with a message.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    ' Catching this class also catches the not found, overflow and no current exceptions below,
    ' because each passes its fixed text up through here.
    MyBase.new(Message)
  End Sub
End Class

''' <summary>
''' This exception is thrown when locating a specific Designation with an condition fails.
''' </summary>
<Serializable()> Public Class DesignationNotFoundException : Inherits DesignationException
  ''' <summary>
  ''' Holds the condition which failed.
  ''' </summary>
  Private m_Condition As String
  ''' <summary>
  ''' This property returns the text of the condition which failed in the Designation not found exception.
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
  ''' This constructor accepts the condition which failed to locate a Designation.
  ''' </summary>
  Public Sub New(ByVal DesignationCondition As String)
    ' Message is fixed for every not found case. The condition survives only in FailedCondition,
    ' so logging Message alone drops it.
    MyBase.New("Designation Not Found")
    m_Condition = DesignationCondition
  End Sub
End Class

''' <summary>
''' This exception is thrown when attempting to insert more records than what the @{T:Fennoren.DShopaid.DesignationDB} database can accomodate.
''' </summary>
<Serializable()> Public Class DesignationOverflowException : Inherits DesignationException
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
  Public Sub New(ByVal DesignationCondition As String)
    ' The reason is kept apart from the fixed message and can be read back only through
    ' OverflowCondition.
    MyBase.New("Designation Overflow")
    m_Condition = DesignationCondition
  End Sub
End Class

''' <summary>
''' This exception is thrown when operations are called that require a current @{T:Fennoren.DShopaid.Designation} when none could be found.
''' </summary>
<Serializable()> Public Class NoCurrentDesignationException : Inherits DesignationException
  ''' <summary>
  ''' This constructor does not require any arguments to raise the exception. The general message in this constructor is fixed.
  ''' </summary>
  Public Sub New()
    MyBase.New("No Current Designation")
  End Sub
End Class
