' Answers the program's modal dialogs (message boxes, the remarks box) while a test runs, as a
' user would: each one's text is noted and it is closed with the given answer.
Public Class Dialogs
    Implements IDisposable
    Private ReadOnly _timer As New Windows.Forms.Timer With {.Interval = 100}
    Public ReadOnly Seen As New List(Of String)()
    Public Answer As Windows.Forms.DialogResult

    Public Sub New(Optional answer As Windows.Forms.DialogResult = Windows.Forms.DialogResult.OK)
        Me.Answer = answer
        AddHandler _timer.Tick, AddressOf Tick
        _timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().ToList()
            If f.Modal AndAlso f.Visible Then
                Dim msg = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Seen.Add(f.Text & ": " & If(msg IsNot Nothing, CStr(msg.GetValue(f)), String.Join(" ", Texts(f))))
                f.DialogResult = Answer
            End If
        Next
    End Sub

    Private Shared Function Texts(c As Windows.Forms.Control) As IEnumerable(Of String)
        Dim r As New List(Of String)()
        For Each k As Windows.Forms.Control In c.Controls
            If TypeOf k Is Windows.Forms.Label Then r.Add(k.Text)
            r.AddRange(Texts(k))
        Next
        Return r
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub
End Class
