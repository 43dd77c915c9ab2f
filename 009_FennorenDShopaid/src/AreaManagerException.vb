''' <summary>
''' Base exception for area-manager errors; it passes the caller's message to DShopaidException.
''' </summary>
<Serializable()> _
Public Class AreaManagerException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
