''' <summary>
''' Defines the exceptions for Area problems. The base type forwards any message to
''' DShopaidException. Three subclasses supply a fixed message. The not-found and overflow
''' subclasses also keep the condition string they are given and return it from a read-only
''' property.
''' </summary>
<Serializable()> _
Public Class AreaException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class AreaNotFoundException
    Inherits AreaException
    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing compares equal to an empty string in VB, so both give the fallback text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    Public Sub New(ByVal AreaCondition As String)
        MyBase.New("Area Not Found")
        m_Condition = AreaCondition
    End Sub
End Class

<Serializable()> _
Public Class AreaOverflowException
    Inherits AreaException
    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    Public Sub New(ByVal AreaCondition As String)
        MyBase.New("Area Overflow")
        m_Condition = AreaCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentAreaException
    Inherits AreaException
    Public Sub New()
        MyBase.New("No Current Area")
    End Sub
End Class
