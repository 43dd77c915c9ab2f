' Writes a copy of Debian's xsp4.exe whose Mono.Security.Protocol.Tls type references point at
' XspTlsShim (beside it), with its strong name dropped, so that it loads on Mono 6.8.
' Usage: XspPatch.exe <xsp4.exe> <output folder>
Imports System.IO
Imports Mono.Cecil

Module XspPatch
    Function Main(args As String()) As Integer
        Dim asm = AssemblyDefinition.ReadAssembly(args(0))
        Dim shim As New AssemblyNameReference("XspTlsShim", New Version(0, 0, 0, 0))
        asm.MainModule.AssemblyReferences.Add(shim)
        For Each t In asm.MainModule.GetTypeReferences()
            If t.Namespace = "Mono.Security.Protocol.Tls" Then t.Scope = shim
        Next
        asm.Name.PublicKey = New Byte() {}
        asm.Name.HasPublicKey = False
        asm.MainModule.Attributes = asm.MainModule.Attributes And Not ModuleAttributes.StrongNameSigned
        asm.Write(Path.Combine(args(1), Path.GetFileName(args(0))))
        Return 0
    End Function
End Module
