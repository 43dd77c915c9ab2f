''' <summary>
''' The catch-all DailyStockDetail exception. Acts as the superclass for all the more specific DailyStockDetail exceptions.
''' </summary>
<Serializable()> Public Class DailyStockDetailException : Inherits DShopaidException
  ''' <summary>
  ''' Instantiates a DailyStockDetailException with a message.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    ' A handler for this class also receives the not found, overflow and no current exceptions
    ' below, since all of them hand their fixed text to this constructor.
    MyBase.new(Message)
  End Sub
End Class

''' <summary>
''' This exception is thrown when locating a specific DailyStockDetail with an condition fails.
''' </summary>
<Serializable()> Public Class DailyStockDetailNotFoundException : Inherits DailyStockDetailException
  ''' <summary>
  ''' Holds the condition which failed.
  ''' </summary>
  Private m_Condition As String
  ''' <summary>
  ''' This property returns the text of the condition which failed in the DailyStockDetail not found exception.
  ''' </summary>
  Public ReadOnly Property FailedCondition() As String
    Get
      ' Under Visual Basic string comparison, Nothing equals "", so a missing condition and an
      ' empty one both produce the default text.
      If m_Condition <> "" Then Return m_Condition
      Return "Condition not specified in the exception"
    End Get
  End Property

  ''' <summary>
  ''' This constructor accepts the condition which failed to locate a DailyStockDetail.
  ''' </summary>
  Public Sub New(ByVal DailyStockDetailCondition As String)
    ' The message does not include the condition, so code that reports only Message cannot tell
    ' which lookup failed. It must read FailedCondition.
    MyBase.New("DailyStockDetail Not Found")
    m_Condition = DailyStockDetailCondition
  End Sub
End Class

''' <summary>
''' This exception is thrown when attempting to insert more records than what the @{T:Fennoren.DShopaid.DailyStockDetailDB} database can accomodate.
''' </summary>
<Serializable()> Public Class DailyStockDetailOverflowException : Inherits DailyStockDetailException
  ''' <summary>
  ''' Indicates the reason for the thrown overflow exception.
  ''' </summary>
  Private m_Condition As String
  ''' <summary>
  ''' Returns the reason for the occurrence of the overflow exception.
  ''' </summary>
  Public ReadOnly Property OverflowCondition() As String
    Get
      ' Nothing or an empty reason falls back to the default text, the same as FailedCondition.
      If m_Condition <> "" Then Return m_Condition
      Return "Condition not specified in the exception"
    End Get
  End Property

  ''' <summary>
  ''' This constructor accepts the reason for the overflow
  ''' </summary>
  Public Sub New(ByVal DailyStockDetailCondition As String)
    ' The overflow reason never reaches Message and is available only through OverflowCondition.
    MyBase.New("DailyStockDetail Overflow")
    m_Condition = DailyStockDetailCondition
  End Sub
End Class

''' <summary>
''' This exception is thrown when operations are called that require a current @{T:Fennoren.DShopaid.DailyStockDetail} when none could be found.
''' </summary>
<Serializable()> Public Class NoCurrentDailyStockDetailException : Inherits DailyStockDetailException
  ''' <summary>
  ''' This constructor does not require any arguments to raise the exception. The general message in this constructor is fixed.
  ''' </summary>
  Public Sub New()
    MyBase.New("No Current DailyStockDetail")
  End Sub
End Class
