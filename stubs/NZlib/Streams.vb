' Stand-in for the NZlib library (NZlib.Streams): the deflate streams that 024 (Crypt,
' ImportExportUtil) and 007 (StockNSale) construct, over SharpZipLib's implementation.
Namespace NZlib.Streams
    ''' <summary>Compresses what is written to it (zlib format) into the base stream.</summary>
    Public Class DeflaterOutputStream
        Inherits ICSharpCode.SharpZipLib.Zip.Compression.Streams.DeflaterOutputStream
        Public Sub New(ByVal BaseOutputStream As System.IO.Stream)
            MyBase.New(BaseOutputStream)
        End Sub
    End Class

    ''' <summary>Decompresses the zlib data of the base stream as it is read.</summary>
    Public Class InflaterInputStream
        Inherits ICSharpCode.SharpZipLib.Zip.Compression.Streams.InflaterInputStream
        Public Sub New(ByVal BaseInputStream As System.IO.Stream)
            MyBase.New(BaseInputStream)
        End Sub
    End Class
End Namespace
