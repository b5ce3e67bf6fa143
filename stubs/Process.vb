' Stand-in for the process modules of the .NET run-time, compiled into the plug-in: under this
' machine's Mono every module's FileName is the mono binary, so General.CheckAuthorItVersion can
' never find the host's executable. Under Mono the modules are the loaded assemblies, each with its
' own file; elsewhere they are the real process's modules, as before. Only the members the plug-in
' calls; Process.Start (Shell.vb) is the run-time's own.
Friend Class Process
    Inherits Diagnostics.Process

    Public Shadows ReadOnly Property Modules As New List(Of ProcessModule)

    Public Shared Shadows Function GetCurrentProcess() As Process
        Dim current As New Process
        If Type.GetType("Mono.Runtime") Is Nothing Then
            For Each found As Diagnostics.ProcessModule In Diagnostics.Process.GetCurrentProcess().Modules
                current.Modules.Add(New ProcessModule With {.FileName = found.FileName})
            Next
        Else
            For Each loaded In AppDomain.CurrentDomain.GetAssemblies().Where(Function(assembly) Not assembly.IsDynamic)
                current.Modules.Add(New ProcessModule With {.FileName = loaded.Location})
            Next
        End If
        Return current
    End Function

End Class

Friend Class ProcessModule

    Public Property FileName As String

End Class
