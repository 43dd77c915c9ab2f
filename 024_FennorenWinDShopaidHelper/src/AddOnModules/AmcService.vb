' A SOAP client for one remote operation, IsValidService, which sends a service name and a licence
' number and gets back a string, either by blocking or asynchronously through an event. The
' constructor reads the endpoint address from application settings. Url and UseDefaultCredentials
' shadow the base properties and share one flag that records whether the caller chose the
' credentials. While that flag is unset, moving the address away from a local high-port host turns
' default credentials back off. The async path gives the base class one cached callback, which
' wraps the raw results in IsValidServiceCompletedEventArgs before raising the completion event.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AddOnModules
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.6387"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="AmcServiceSoap", [Namespace]:="http://vendorcrm.example/")>  _
    Public Class AmcService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first async call and reused for every later one, so the base class always
        ''' gets the same callback instance.
        ''' </summary>
        Private IsValidServiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while the constructor switched default credentials on for a local address;
        ''' any assignment through UseDefaultCredentials sets it True and stops Url from changing
        ''' the credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' This goes through the shadowing Url setter; the base address is still unset at this
            ' point, so the setter leaves the credentials alone.
            Me.Url = My.MySettings.Default.Fennoren_Win_DShopaid_Helper_AddOnModules_AmcService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the line above, because that assignment goes through the
                ' shadowing property and sets the flag True; resetting it here marks the
                ' credentials as automatic.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are switched off only when all three hold: the old address is local,
                ' the caller never set credentials, and the new address is not local; e.g. moving
                ' from localhost on port 8080 to a remote host turns them off, while localhost to
                ' localhost leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event IsValidServiceCompleted As IsValidServiceCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://vendorcrm.example/IsValidService", RequestNamespace:="http://vendorcrm.example/", ResponseNamespace:="http://vendorcrm.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsValidService(ByVal SerName As String, ByVal LicenseNo As String) As String
            ' Blocks until the reply arrives; a SOAP fault comes back as an exception from Invoke,
            ' and on success the first result element is the string returned.
            Dim results() As Object = Me.Invoke("IsValidService", New Object() {SerName, LicenseNo})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub IsValidServiceAsync(ByVal SerName As String, ByVal LicenseNo As String)
            Me.IsValidServiceAsync(SerName, LicenseNo, Nothing)
        End Sub
        
        Public Overloads Sub IsValidServiceAsync(ByVal SerName As String, ByVal LicenseNo As String, ByVal userState As Object)
            If (Me.IsValidServiceOperationCompleted Is Nothing) Then
                Me.IsValidServiceOperationCompleted = AddressOf Me.OnIsValidServiceOperationCompleted
            End If
            Me.InvokeAsync("IsValidService", New Object() {SerName, LicenseNo}, Me.IsValidServiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsValidServiceOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the completed result is silently dropped.
            If (Not (Me.IsValidServiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsValidServiceCompleted(Me, New IsValidServiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A malformed address throws UriFormatException here instead of returning False.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only localhost on port 1024 or higher counts as local; e.g. port 8080 gives True,
            ' while the default HTTP port 80 gives False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.6387")>  _
    Public Delegate Sub IsValidServiceCompletedEventHandler(ByVal sender As Object, ByVal e As IsValidServiceCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.6387"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IsValidServiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed or was cancelled, so check Error and Cancelled before
                ' reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
