' Reads the "Column=Value, Column=Value" lists that 025's ProductGroup hands to Update(String)
' of its rows (GenericProductLocationLink, GenericProductOrderAttributeMaster/Link).
Imports System.Globalization

Friend Module RowAssignments

    ''' <summary>
    ''' Splits the list at the commas outside single quotes. A value in single quotes is text (''
    ''' stands for one quote), True/False a Boolean, a number in invariant form a Decimal; any other
    ''' value stays text. A part without "=" is refused.
    ''' </summary>
    Friend Function Parse(ByVal Assignments As String) As List(Of KeyValuePair(Of String, Object))
        Dim Parts As New List(Of String)
        Dim Current As New System.Text.StringBuilder
        Dim InQuote As Boolean
        For Each Ch As Char In Assignments
            If Ch = "'"c Then InQuote = Not InQuote
            If Ch = ","c AndAlso Not InQuote Then
                Parts.Add(Current.ToString())
                Current.Length = 0
            Else
                Current.Append(Ch)
            End If
        Next
        Parts.Add(Current.ToString())

        Dim Result As New List(Of KeyValuePair(Of String, Object))
        For Each Part As String In Parts
            Dim Eq As Integer = Part.IndexOf("="c)
            If Eq <= 0 Then Throw New ArgumentException("Not a Column=Value assignment: " & Part, "Assignments")
            Dim Text As String = Part.Substring(Eq + 1).Trim()
            Dim Value As Object
            Dim Flag As Boolean
            Dim Number As Decimal
            If Text.Length >= 2 AndAlso Text.StartsWith("'") AndAlso Text.EndsWith("'") Then
                Value = Text.Substring(1, Text.Length - 2).Replace("''", "'")
            ElseIf Boolean.TryParse(Text, Flag) Then
                Value = Flag
            ElseIf Decimal.TryParse(Text, NumberStyles.Float, CultureInfo.InvariantCulture, Number) Then
                Value = Number
            Else
                Value = Text
            End If
            Result.Add(New KeyValuePair(Of String, Object)(Part.Substring(0, Eq).Trim(), Value))
        Next
        Return Result
    End Function

End Module
