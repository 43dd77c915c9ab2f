''' <summary>
''' An item of a combo box: the text shown (Text) and the code it stands for (Value).
''' </summary>
Public Class NameValuePair
    Public Text As String
    Public Value As Object

    Public Sub New(ByVal Text As String, ByVal Value As Object)
        Me.Text = Text
        Me.Value = Value
    End Sub

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class
