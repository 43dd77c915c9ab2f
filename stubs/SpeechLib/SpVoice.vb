' Stand-in for SpeechLib.SpVoice, the SAPI text-to-speech voice (a sound device). Speak hands
' the text to the speech program of this machine (espeak) when there is one and returns when it
' has been spoken; without one nothing is heard.
Namespace SpeechLib
    Public Class SpVoice
        ''' <summary>Speaks Text and returns when done; the number of the request is returned.</summary>
        Public Function Speak(ByVal Text As String, Optional ByVal Flags As Integer = 0) As Integer
            Try
                Dim Start As New System.Diagnostics.ProcessStartInfo("espeak")
                Start.UseShellExecute = False
                Start.RedirectStandardInput = True
                Start.CreateNoWindow = True
                Using Speaker As System.Diagnostics.Process = System.Diagnostics.Process.Start(Start)
                    Speaker.StandardInput.Write(Text)
                    Speaker.StandardInput.Close()
                    Speaker.WaitForExit()
                End Using
            Catch ex As System.ComponentModel.Win32Exception
            End Try
            Return 1
        End Function
    End Class
End Namespace
