' Stand-in for the five Mono.Security.Protocol.Tls types that Debian's xsp4.exe names and Mono 6.8
' no longer has. The start script points xsp4's references at this assembly (see XspPatch);
' HTTPS is refused: the site is served on plain HTTP at 127.0.0.1 only.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Namespace Mono.Security.Protocol.Tls

    Public Enum SecurityProtocolType
        [Default] = -1073741824
        Ssl2 = 12
        Ssl3 = 48
        Tls = 192
    End Enum

    Public Delegate Function PrivateKeySelectionCallback(certificate As X509Certificate, targetHost As String) As AsymmetricAlgorithm

    Public Delegate Function CertificateValidationCallback(certificate As X509Certificate, certificateErrors As Integer()) As Boolean

    Public MustInherit Class SslStreamBase
        Inherits MemoryStream

        Public ReadOnly Property CipherStrength As Integer
        Public ReadOnly Property KeyExchangeStrength As Integer
    End Class

    Public Class SslServerStream
        Inherits SslStreamBase

        Public Property PrivateKeyCertSelectionDelegate As PrivateKeySelectionCallback
        Public Property ClientCertValidationDelegate As CertificateValidationCallback

        Public Sub New(stream As Stream, serverCertificate As X509Certificate, clientCertificateRequired As Boolean, ownsStream As Boolean)
            Throw New NotSupportedException("HTTPS is not served: use plain HTTP on 127.0.0.1")
        End Sub
    End Class

End Namespace
