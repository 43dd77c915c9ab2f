' Base for the shown exception families, passing its message straight to
' FennorenApplicationException.
#Region " PNetException "

<Serializable()> _
Public Class PNetException
    Inherits FennorenApplicationException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region
