' Stand-in for the Plutus card-payment terminal service (WsCreditCardValidator4Plutus). There is
' no terminal here: every request is answered "not valid" (a reply whose status field is
' "NOT VALID") unless a test has set the terminal's reply in TerminalReply.
Namespace WsCreditCardValidator4Plutus
    Public Class CreditCardUtil
        ''' <summary>
        ''' The reply the terminal gives: comma-separated quoted fields, the status in field 2 and
        ''' a message in field 11. Nothing means no card was accepted.
        ''' </summary>
        Public Shared TerminalReply As String = Nothing

        ''' <summary>The last request sent ("bill,amount in hundredths").</summary>
        Public Shared LastRequest As String

        Public Shared Function ProcessCreditCard_Trans_Plutus(ByVal Request As String) As String
            LastRequest = Request
            If TerminalReply IsNot Nothing Then Return TerminalReply
            Dim Fields(12) As String
            For i As Integer = 0 To Fields.Length - 1
                Fields(i) = """"""
            Next
            Fields(2) = """NOT VALID"""
            Fields(11) = """No card terminal"""
            Return String.Join(",", Fields)
        End Function
    End Class
End Namespace
