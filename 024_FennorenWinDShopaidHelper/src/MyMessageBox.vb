' Sends a message to a DevExpress XtraMessageBox dialog, to spoken output through the SAPI SpVoice
' object, to both, or to neither. Every overload of Show runs the same sequence. It creates a
' voice, then picks two on/off flags from either the caller's optional arguments or the shared
' Globe settings, then speaks the text, shows the dialog, or both. The overloads differ only in
' which dialog arguments they pass on: owner window, caption, buttons, icon and default button. An
' exception raised inside that sequence is caught and reported in a separate error dialog instead
' of reaching the caller.
Imports SpeechLib
Imports DevExpress.XtraEditors
''' <summary>
''' All members are Shared, so callers use MyMessageBox.Show directly without an instance, and no
''' state is kept between calls.
''' </summary>
Public Class MyMessageBox

    ''' <summary>
    ''' This is the widest overload without an owner: caption, buttons, icon and default button go
    ''' to XtraMessageBox. Because this is a Sub, the DialogResult from the dialog is discarded, so
    ''' callers cannot learn which button the user pressed.
    ''' </summary>
    Public Shared Sub Show(ByVal text As String, _
                   ByVal Caption As String, _
                   ByVal buttons As MessageBoxButtons, _
                   ByVal icon As MessageBoxIcon, _
                   ByVal defaultbutton As MessageBoxDefaultButton, _
                   ByVal options As MessageBoxOptions, _
                   Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        ' A new SpVoice is made on every call, even when speech ends up off. It is created before
        ' the Try, so a failure creating it reaches the caller rather than the Catch below.
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            ' The two optional arguments override the global settings only as a pair: if either
            ' one is True, both are taken from the caller. For example, passing
            ' ShowMessagebox:=True while Globe.TextAsSpeech is True still gives no speech, because
            ' TextAsSpeech defaults to False and is used as passed. When both are left False, the
            ' Globe values apply, so a call cannot force both outputs off.
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                ' Globe is read on each call, so a change to these application-wide settings takes
                ' effect on the next message.
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            ' Speech comes first. SpVoice.Speak with its default flags returns only after the text
            ' has been spoken, so the dialog appears once the voice finishes. If neither flag is
            ' True, no branch runs and the message is dropped silently.
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                XtraMessageBox.Show(text, Caption, buttons, icon, defaultbutton)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(text, Caption, buttons, icon, defaultbutton)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            ' Errors from speaking or showing are reported as a detailed message built by
            ' Util.FormatErrorMessage, under the modFTP.msgheader caption. If this dialog itself
            ' throws, the exception leaves the method.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the overload above but without the options argument; caption, buttons, icon and
    ''' default button are forwarded unchanged.
    ''' </summary>
    Public Shared Sub Show(ByVal text As String, _
                    ByVal Caption As String, _
                    ByVal buttons As MessageBoxButtons, _
                    ByVal icon As MessageBoxIcon, _
                    ByVal defaultbutton As MessageBoxDefaultButton, _
                    Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            ' Or on two Booleans evaluates both sides; here that gives the same result as OrElse,
            ' since both operands are plain parameters.
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                XtraMessageBox.Show(text, Caption, buttons, icon, defaultbutton)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(text, Caption, buttons, icon, defaultbutton)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try

    End Sub
    ''' <summary>
    ''' Takes no caption. The dialog title is always modFTP.msgheader, the same header the Catch
    ''' blocks use for error reports.
    ''' </summary>
    Public Shared Sub Show(ByVal text As String, _
                   ByVal buttons As MessageBoxButtons, _
                   ByVal icon As MessageBoxIcon, _
                   Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            ' Only the message body is spoken; caption, buttons and icon are never read aloud.
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                XtraMessageBox.Show(text, modFTP.msgheader, buttons, icon)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(text, modFTP.msgheader, buttons, icon)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Passes caption and buttons only, leaving icon and default button to XtraMessageBox.
    ''' </summary>
    Public Shared Sub Show(ByVal text As String, _
                   ByVal Caption As String, _
                   ByVal buttons As MessageBoxButtons, _
                   Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            If ShowMessagebox Or TextAsSpeech Then
                ' The caller's pair is used verbatim, so passing (False, True) always gives speech
                ' with no dialog, and (True, True) always gives both, whatever Globe holds.
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                XtraMessageBox.Show(text, Caption, buttons)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(text, Caption, buttons)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' Passes caption only, leaving buttons and icon to XtraMessageBox's own defaults.
    ''' </summary>
    Public Shared Sub Show(ByVal text As String, _
                   ByVal Caption As String, _
                   Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                XtraMessageBox.Show(text, Caption)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(text, Caption)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' This is the text-only form. Show("Saved") consults Globe for both flags. Show("Saved",
    ''' False, True) speaks without a dialog. Show("Saved", True) shows the dialog without speaking.
    ''' </summary>
    Public Shared Sub Show(ByVal text As String, _
           Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                ' No caption is passed here, unlike the overload that takes buttons and icon
                ' without a caption, which supplies modFTP.msgheader.
                XtraMessageBox.Show(text)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(text)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try

    End Sub
    ''' <summary>
    ''' The overloads from here on pass the owner window to XtraMessageBox so the dialog is tied to
    ''' that window. The error report in the Catch is still shown without an owner.
    ''' </summary>
    Public Shared Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, _
                           ByVal text As String, _
                           ByVal Caption As String, _
                           ByVal buttons As MessageBoxButtons, _
                           ByVal icon As MessageBoxIcon, _
                           ByVal defaultbutton As MessageBoxDefaultButton, _
                           ByVal options As MessageBoxOptions, _
                           Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)


        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                ' The owner is given only to the main dialog; speech does not depend on it.
                XtraMessageBox.Show(owner, text, Caption, buttons, icon, defaultbutton)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(owner, text, Caption, buttons, icon, defaultbutton)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Owner version of the caption, buttons, icon and default button overload, without options.
    ''' </summary>
    Public Shared Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, _
                           ByVal text As String, _
                           ByVal Caption As String, _
                           ByVal buttons As MessageBoxButtons, _
                           ByVal icon As MessageBoxIcon, _
                           ByVal defaultbutton As MessageBoxDefaultButton, _
                           Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                XtraMessageBox.Show(owner, text, Caption, buttons, icon, defaultbutton)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(owner, text, Caption, buttons, icon, defaultbutton)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try

    End Sub
    ''' <summary>
    ''' Takes an owner with caption, buttons and icon; XtraMessageBox chooses the default button.
    ''' </summary>
    Public Shared Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, _
                   ByVal text As String, _
                   ByVal Caption As String, _
                   ByVal buttons As MessageBoxButtons, _
                   ByVal icon As MessageBoxIcon, _
                   Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                XtraMessageBox.Show(owner, text, Caption, buttons, icon)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(owner, text, Caption, buttons, icon)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Takes an owner with caption and buttons; icon and default button are left to XtraMessageBox.
    ''' </summary>
    Public Shared Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, _
           ByVal text As String, _
           ByVal Caption As String, _
           ByVal buttons As MessageBoxButtons, _
           Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                XtraMessageBox.Show(owner, text, Caption, buttons)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(owner, text, Caption, buttons)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Takes an owner with caption; buttons and icon are left to XtraMessageBox.
    ''' </summary>
    Public Shared Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, _
          ByVal text As String, _
          ByVal Caption As String, _
          Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                XtraMessageBox.Show(owner, text, Caption)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(owner, text, Caption)
            ElseIf blnTextAsSpeech Then
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Takes an owner and text only. No caption is supplied, so the title is left to XtraMessageBox
    ''' rather than set to modFTP.msgheader.
    ''' </summary>
    Public Shared Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, _
          ByVal text As String, _
          Optional ByVal ShowMessagebox As Boolean = False, Optional ByVal TextAsSpeech As Boolean = False)
        Dim voice = New SpVoice
        Dim blnShowMessagebox, blnTextAsSpeech As Boolean
        Try
            If ShowMessagebox Or TextAsSpeech Then
                blnShowMessagebox = ShowMessagebox
                blnTextAsSpeech = TextAsSpeech
            Else
                blnShowMessagebox = Globe.ShowMessageBox
                blnTextAsSpeech = Globe.TextAsSpeech
            End If
            If blnShowMessagebox And blnTextAsSpeech Then
                voice.Speak(text)
                XtraMessageBox.Show(owner, text)
            ElseIf blnShowMessagebox Then
                XtraMessageBox.Show(owner, text)
            ElseIf blnTextAsSpeech Then
                ' In this speech-only branch the owner argument goes unused, since no dialog is
                ' shown.
                voice.Speak(text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), modFTP.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
End Class
