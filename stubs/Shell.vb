' Stand-in for one member of the .NET run-time, compiled into the plug-in: this machine's Mono
' (Debian's 6.8) finds xdg-open for Process.Start(address) but never starts it, and throws
' Win32Exception. Under Mono the address goes to xdg-open directly, with the backslashes that
' MONO_IOMAP maps inside Mono turned into slashes; elsewhere it goes to Process.Start as before.
Module ShellStandIn

    Public Sub Start(ByVal Address As String)
        If Type.GetType("Mono.Runtime") Is Nothing Then
            Process.Start(Address)
        Else
            Process.Start(New ProcessStartInfo("xdg-open", """" & Address.Replace("\", "/") & """") With {.UseShellExecute = False})
        End If
    End Sub

End Module
