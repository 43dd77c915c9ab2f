''' <summary>
''' Settings of the file-transfer screens that the message boxes of this library share: the
''' caption of their message boxes, the program's own message header.
''' </summary>
Public NotInheritable Class modFTP
    Public Shared msgheader As String = Util.MsgHeader
End Class
