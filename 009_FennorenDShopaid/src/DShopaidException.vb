''' <summary>
''' Root exception of this family; it passes its message on to FennorenApplicationException.
''' </summary>
<Serializable()> _
Public Class DShopaidException
    Inherits FennorenApplicationException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
