''' <summary>
''' Converts strings to and from zlib-deflated UTF-8 bytes using the NZlib streams, and serialises a
''' DataSet to XML text. Compress and DeCompress are inverses of each other. Errors raised inside
''' their Try blocks produce Nothing rather than an exception.
''' </summary>
Public Class Crypt
    Public Shared Function Compress(ByVal strInput As String) As Byte()
        Dim bytInput, bytOutput As Byte()
        Try
            bytInput = System.Text.Encoding.UTF8.GetBytes(strInput)
            Dim outStream As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim compressStream As System.IO.Stream = New NZlib.Streams.DeflaterOutputStream(outStream)

            compressStream.Write(bytInput, 0, bytInput.Length)
            ' Closing the deflater flushes its final block into outStream. Calling ToArray before
            ' this would return truncated data.
            compressStream.Close()
            bytOutput = outStream.ToArray()

            Return bytOutput
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Shared Function DeCompress(ByVal bytInput As Byte()) As String
        Dim strOutput As String = ""
        Dim intTotalBytesRead As Integer = 0

        Dim inputDecomStream As System.IO.Stream
        ' Output is read in 4096-byte chunks. The UTF-8 Decoder keeps its state between calls, so
        ' a multibyte character split across two chunks is still decoded whole.
        Dim bytOutput As Byte() = New Byte(4096 - 1) {}
        Dim chrOutput As Char() = New Char(4096) {}
        Dim utf8 As System.Text.Decoder = System.Text.Encoding.UTF8.GetDecoder()

        inputDecomStream = New NZlib.Streams.InflaterInputStream(New System.IO.MemoryStream(bytInput))

        Try
            While (True)
                Dim intTempBytesRead As Integer = inputDecomStream.Read(bytOutput, 0, bytOutput.Length)
                If intTempBytesRead > 0 Then
                    intTotalBytesRead += intTempBytesRead
                    ' Each pass rebuilds strOutput by appending the characters decoded from the
                    ' current chunk. intTotalBytesRead counts the decompressed bytes.
                    strOutput = String.Concat(strOutput, New String(chrOutput, 0, utf8.GetChars(bytOutput, 0, intTempBytesRead, chrOutput, 0)))
                Else
                    Exit While
                End If
            End While

            inputDecomStream.Close()
            Return strOutput
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Shared Function ConvertDataSetToXml(ByVal DS As DataSet) As String
        Try
            ' A null DataSet raises an error inside the Try, so the result is Nothing.
            Return DS.GetXml
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
