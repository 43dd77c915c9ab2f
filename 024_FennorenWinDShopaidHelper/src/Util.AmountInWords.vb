' Converts an amount given as text into words, using either Indian grouping (lakh and crore) or
' western grouping (million and billion), chosen by a stored option. Each format works in two
' passes. The first pass splits the input at the decimal point and breaks the whole part and the
' two-digit fraction into group counts written as numerals. Each count is followed by its unit
' name, with tens, units and "And" already in words. The second pass splits that mixed string at
' spaces, spells each numeric token and copies word tokens unchanged. A stored prefix and the word
' "Only" wrap the result, and stored options are read through GetOptionParameter.
Imports System.Web

Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient

Partial Public Class Util

#Region " Helper functions for Numbers to Text"

    ''' <summary>
    ''' Returns Nothing in two cases: when the whole part is above the format's cap (1,000,000,000
    ''' Indian, 1,000,000,000,000 western), or when an exception is caught. Returns just "Zero" when
    ''' the whole part reads as zero, even if a fraction follows. Val reads only the leading numeric
    ''' characters of each part, so "1,234" is read as 1.
    ''' </summary>
    Public Shared Function AmountInWords(ByVal szInput As String) As String
        'Convert into words
        Try
            Dim strDisplayFormat As String
            Dim intFormat As Integer
            ' Set once a tens word is written and never reset, so it also holds while the
            ' fractional part is spelled. In the Indian format it stops the units step from adding
            ' a second "And".
            Dim blnFlagIndian As Boolean
            Dim cDescription As String
            ' Number is the part still to be spelled. Divisor is the current group size. Position
            ' is the count of trailing digits left once that group's count is taken off.
            Dim Number, Divisor, Remainder As Double
            Dim intii, Quotient, HundredDigit, Position As Integer
            Dim StrNumber, Temp, Sys_Term As String
            ' Reused: first it holds the input split at ".", then the space-separated tokens of
            ' the intermediate description.
            Dim ValAvail As Object
            Dim Hundred_Term As String

            ' Only the exact text "Lakh And Crore" selects the Indian format; any other value,
            ' including empty, selects western.
            strDisplayFormat = GetOptionParameter(1, "AmountInWordsFormat", False, False, Nothing, Nothing, Nothing)

            If strDisplayFormat = "Lakh And Crore" Then intFormat = 0 Else intFormat = 1

            If intFormat = 0 Then
                ValAvail = Split(szInput, ".")
                For intii = 0 To UBound(ValAvail)

                    Temp = ""
                    ' Index 1 is the fraction. A zero fraction ends the loop, so no "And" or
                    ' denomination is written. Otherwise the fraction is cut to two digits without
                    ' rounding, or padded, so ".5" is read as 50.
                    If intii = 1 Then
                        If Val(ValAvail(intii)) = 0 Then Exit For
                        Temp = Temp & " And"
                        If Len(ValAvail(intii)) > 2 Then
                            ValAvail(intii) = Left(ValAvail(intii), 2)
                        ElseIf Len(ValAvail(1)) < 2 Then
                            ValAvail(intii) = ValAvail(intii) & "0"
                        End If

                    Else
                        ' Covers the whole part and also any part after a second "." in the input.
                        If Val(ValAvail(intii)) = 0 Then
                            AmountInWords = "Zero"
                            Exit Function
                        End If
                    End If

                    Number = Val(ValAvail(intii))

                    ' Leaving here keeps the function's return value at Nothing, discarding
                    ' anything built so far.
                    If Number > 1000000000 Then Exit Function

                    ' Each pass takes the largest group off the front of Number. The group count
                    ' stays as digits (for example "12") for the second pass to spell, and Number
                    ' becomes the digits after it.
                    While Number > 0

                        Select Case Number

                            ' Both crore cases use the same divisor and crore is the largest unit,
                            ' so the largest allowed amount gives the count "100 Crore".
                            Case Is >= 100000000
                                Divisor = 10000000
                                Position = 7
                                Sys_Term = "Crore"

                            Case Is >= 10000000
                                Divisor = 10000000
                                Position = 7
                                Sys_Term = "Crore"

                            Case Is >= 100000
                                Divisor = 100000
                                Position = 5
                                Sys_Term = "Lakh"

                            Case Is >= 1000
                                Divisor = 1000
                                Position = 3
                                Sys_Term = "Thousand"

                            Case Is >= 100
                                Divisor = 100
                                Position = 2
                                Sys_Term = "Hundred"

                            ' Writes "And" before the tens word when earlier groups exist, unless
                            ' Temp holds only the fractional " And". Either way it sets the flag.
                            ' The last digit is then kept, so 67 becomes "Sixty" followed by 7.
                            Case Is >= 20
                                If Temp <> "" And Trim(UCase(Temp)) <> "AND" Then
                                    Temp = Temp & " And"
                                    blnFlagIndian = True
                                End If
                                If Temp = "" Or Trim(UCase(Temp)) = "AND" Then blnFlagIndian = True

                                Select Case Number
                                    Case Is >= 90

                                        Temp = Temp & " Ninety"
                                    Case Is >= 80

                                        Temp = Temp & " Eighty"
                                    Case Is >= 70

                                        Temp = Temp & " Seventy"
                                    Case Is >= 60

                                        Temp = Temp & " Sixty"
                                    Case Is >= 50

                                        Temp = Temp & " Fifty"
                                    Case Is >= 40

                                        Temp = Temp & " Forty"
                                    Case Is >= 30

                                        Temp = Temp & " Thirty"
                                    Case Is >= 20

                                        Temp = Temp & " Twenty"
                                End Select

                                'Update the number.  Check if there is a remainder to obtain units.
                                Number = Val(Right(Number, 1))
                                Continue While

                            Case Else
                                ' For 1 to 19, "And" is added only when something comes before, no
                                ' tens word has set the flag, and Temp does not already end in
                                ' "And". For example, 105 becomes "1 Hundred And Five".
                                If Temp <> "" And Not blnFlagIndian Then
                                    If UCase(Right(RTrim(Temp), 4)) <> " AND" Then
                                        Temp = Temp & " And"
                                    End If
                                End If
                                Temp = Temp & " " & Choose(Number, "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen")
                                Number = 0
                                Continue While

                        End Select

                        'Update the quotient and remainder.
                        Quotient = Int(Number / Divisor)
                        ' The "Fixed" string is converted back to Double; only its zero test
                        ' matters here.
                        Remainder = Format(Number Mod Divisor, "Fixed")

                        'If No Remainder, this is last term in the sterng
                        If Remainder = 0 Then
                            ' An exact division ends the part. In this format it is joined with "
                            ' And ", so 105000 gives " 1 Lakh And 5 Thousand".
                            Temp = (Temp & IIf(Temp = "", "", " And ")) & Quotient & " " & Sys_Term
                            Exit While
                        End If

                        'Concatenate number of full units with the terminology.
                        Temp = Temp & " " & Quotient & " " & Sys_Term

                        'Update the number.  Check if there is a remainder to obtain units.
                        Number = Val(Right(Number, Position))

                    End While

                    ' The denomination label follows only a nonzero fractional part.
                    If intii = 1 Then Temp = Temp & " " & GetOptionParameter(1, "Denomination", False, False, Nothing, Nothing, Nothing)

                    ' For "1234567.5" the text gathered here is " 12 Lakh 34 Thousand 5 Hundred
                    ' And Sixty Seven And Fifty" followed by the denomination.
                    cDescription = cDescription + Temp

                Next intii

                Sys_Term = ""

                Temp = ""

                StrNumber = ""

                'Break up the string and display the results.
                cDescription = Trim(cDescription)
                ' Split with no delimiter splits on spaces. The Trim above stops a leading empty
                ' token from adding an extra space.
                ValAvail = Split(cDescription)

                For intii = 0 To UBound(ValAvail)
                    Temp = ""
                    ' Tokens with a nonzero value are group counts. Because of the cap, crore
                    ' counts reach at most 100 and the other counts stay below 100. Tokens such as
                    ' "Lakh" or "And" read as zero and are copied as they are.
                    If Val(ValAvail(intii)) <> 0 Then
                        Quotient = Val(ValAvail(intii))

                        While Quotient > 0

                            ' Traced: "12" gives "Twelve", "34" gives "Thirty" then "Four", making
                            ' "Thirty Four", and "100" gives "One Hundred" with no "And" because
                            ' the remainder is zero.
                            If Quotient >= 100 Then
                                HundredDigit = Int(Quotient / 100)
                                Sys_Term = Choose(HundredDigit, "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen")
                                Temp = Temp & Sys_Term & " Hundred"
                                If (Quotient Mod 100) <> 0 Then Temp = Temp & " And "
                                Quotient = Val(Right(Quotient, 2))

                            ElseIf Quotient >= 20 Then
                                If Temp <> "" Then Temp = Temp & " "
                                Temp = Choose(Int(Quotient / 10), "", "Twenty", "Thirty", "Fourty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety")
                                Quotient = Val(Right(Quotient, 1))

                            Else
                                If Temp <> "" Then Temp = Temp & " "
                                Temp = Temp & Choose(Quotient, "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen")
                                Quotient = 0

                            End If

                        End While

                        Sys_Term = Temp
                        StrNumber = StrNumber & Sys_Term & " "
                    Else
                        ' Words from the first pass and the denomination label go through
                        ' unchanged, each followed by one space.
                        StrNumber = StrNumber & ValAvail(intii) & " "

                    End If

                Next intii
            Else

                ' The western format parses the input the same way, with the same fraction and
                ' zero rules.
                ValAvail = Split(szInput, ".")
                For intii = 0 To UBound(ValAvail)

                    Temp = ""
                    If intii = 1 Then
                        If Val(ValAvail(intii)) = 0 Then Exit For
                        Temp = Temp & " And"
                        If Len(ValAvail(intii)) > 2 Then
                            ValAvail(intii) = Left(ValAvail(intii), 2)
                        ElseIf Len(ValAvail(1)) < 2 Then
                            ValAvail(intii) = ValAvail(intii) & "0"
                        End If

                    Else
                        If Val(ValAvail(intii)) = 0 Then
                            AmountInWords = "Zero"
                            Exit Function
                        End If
                    End If

                    Number = Val(ValAvail(intii))
                    ' A larger cap than the Indian format; leaving here returns Nothing.
                    If Number > 1000000000000 Then Exit Function

                    While Number > 0

                        Select Case Number

                            ' Both cases give billions. Billion is the largest unit, so a billion
                            ' count can be as large as 1000.
                            Case Is >= 1000000000
                                Divisor = 1000000000
                                Position = 9
                                Sys_Term = "Billion"

                            Case Is >= 1000000000
                                Divisor = 1000000000
                                Position = 9
                                Sys_Term = "Billion"

                            Case Is >= 1000000
                                Divisor = 1000000
                                Position = 6
                                Sys_Term = "Million"

                            Case Is >= 1000
                                Divisor = 1000
                                Position = 3
                                Sys_Term = "Thousand"

                            Case Is >= 100
                                Divisor = 100
                                Position = 2
                                Sys_Term = "Hundred"

                            ' In this format only a space comes before the tens word, so the whole
                            ' part gets no "And". The only "And" is the one before the fraction.
                            Case Is >= 20
                                If Temp <> "" And Trim(UCase(Temp)) <> "AND" Then
                                    Temp = Temp & " "
                                    blnFlagIndian = True
                                End If
                                If Temp = "" Or Trim(UCase(Temp)) = "AND" Then blnFlagIndian = True

                                Select Case Number
                                    Case Is >= 90

                                        Temp = Temp & " Ninety"
                                    Case Is >= 80

                                        Temp = Temp & " Eighty"
                                    Case Is >= 70

                                        Temp = Temp & " Seventy"
                                    Case Is >= 60

                                        Temp = Temp & " Sixty"
                                    Case Is >= 50

                                        Temp = Temp & " Fifty"
                                    Case Is >= 40

                                        Temp = Temp & " Forty"
                                    Case Is >= 30

                                        Temp = Temp & " Thirty"
                                    Case Is >= 20

                                        Temp = Temp & " Twenty"
                                End Select

                                'Update the number.  Check if there is a remainder to obtain units.
                                Number = Val(Right(Number, 1))
                                Continue While

                            Case Else
                                If Temp <> "" And Not blnFlagIndian Then
                                    If UCase(Right(RTrim(Temp), 4)) <> " AND" Then
                                        Temp = Temp & ""
                                    End If
                                End If
                                ' A units word is joined with a hyphen whenever Temp already holds
                                ' text other than a lone "And". So 45 gives " Forty-Five", and
                                ' 1005 gives " 1 Thousand-Five". At the start of a part, a space
                                ' is used instead.
                                Temp = Temp & IIf(Temp = "" Or Trim(UCase(Temp)) = "AND", " ", "-") & Choose(Number, "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen")
                                Number = 0
                                Continue While

                        End Select

                        'Update the quotient and remainder.
                        Quotient = Int(Number / Divisor)
                        ' As in the Indian branch, only whether this is zero decides if this group
                        ' ends the part.
                        Remainder = Format(Number Mod Divisor, "Fixed")

                        'If No Remainder, this is last term in the sterng
                        If Remainder = 0 Then
                            ' Exact division is joined with a plain space, so 2000000 gives "2
                            ' Million" and 3005000 gives " 3 Million 5 Thousand".
                            Temp = (Temp & IIf(Temp = "", "", " ")) & Quotient & " " & Sys_Term
                            Exit While

                        End If

                        'Concatenate number of full units with the terminology.
                        Temp = Temp & " " & Quotient & " " & Sys_Term

                        'Update the number.  Check if there is a remainder to obtain units.
                        Number = Val(Right(Number, Position))

                    End While

                    If intii = 1 Then Temp = Temp & " " & GetOptionParameter(1, "Denomination", False, False, Nothing, Nothing, Nothing)

                    cDescription = cDescription + Temp

                Next intii

                Sys_Term = ""

                Temp = ""

                StrNumber = ""

                Hundred_Term = ""

                'Break up the string and display the results.
                cDescription = Trim(cDescription)
                ' This second pass spells the western numeric tokens, with different joining rules
                ' from the Indian pass.
                ValAvail = Split(cDescription)

                For intii = 0 To UBound(ValAvail)
                    Temp = ""

                    If Val(ValAvail(intii)) <> 0 Then
                        Quotient = Val(ValAvail(intii))

                        While Quotient > 0

                            If Quotient >= 100 Then
                                HundredDigit = Int(Quotient / 100)
                                Hundred_Term = Choose(HundredDigit, "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen")
                                ' Temp is still empty when this runs, so the hundreds word starts
                                ' the token and no "And" follows it. For example, 325 begins as
                                ' "Three Hundred".
                                Temp = Hundred_Term & Temp & " Hundred"
                                Quotient = Val(Right(Quotient, 2))

                            ElseIf Quotient >= 20 Then
                                If Temp <> "" Then Temp = Temp & " "
                                Temp = Temp & Choose(Int(Quotient / 10), "", "Twenty", "Thirty", "Fourty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety")
                                Quotient = Val(Right(Quotient, 1))
                                ' A trailing " -" is added before the units, so 325 ends up as
                                ' "Three Hundred Twenty - Five" once the units branch adds its
                                ' space and word.
                                If Quotient > 0 Then Temp = Temp & " -"

                            Else
                                If Temp <> "" Then Temp = Temp & " "
                                Temp = Temp & Choose(Quotient, "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen")
                                Quotient = 0

                            End If

                        End While

                        Sys_Term = Temp
                        StrNumber = StrNumber & Sys_Term & " "
                    Else
                        StrNumber = StrNumber & ValAvail(intii) & " "

                    End If

                Next intii
            End If

            ' The result is the stored prefix, a space, the spelled tokens each followed by a
            ' space, and then "Only".
            AmountInWords = GetOptionParameter(1, "Descripion", False, False, Nothing, Nothing, Nothing)
            AmountInWords = AmountInWords & " " & StrNumber & "Only"

        Catch exp As Exception
            ' Any exception is shown to the user instead of being thrown, and the function then
            ' returns Nothing.
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(exp, ErrorMsgFormat.Detailed), Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

#End Region

End Class
