' Stand-in for one member of the VB run-time, compiled into the plug-in: under Mono,
' My.Computer.FileSystem.DeleteFile(file, UIOption, RecycleOption) calls DeleteDirectory and throws
' DirectoryNotFoundException on a file that exists. My.Computer.FileSystem here hands every member
' the plug-in calls on to the run-time's FileIO.FileSystem, whose DeleteFile works.
Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property FileSystem As New FileSystemStandIn
    End Class

    Friend Class FileSystemStandIn
        Public Sub DeleteFile(ByVal file As String, ByVal showUI As FileIO.UIOption, ByVal recycle As FileIO.RecycleOption)
            FileIO.FileSystem.DeleteFile(file, showUI, recycle)
        End Sub

        Public Function FileExists(ByVal file As String) As Boolean
            Return FileIO.FileSystem.FileExists(file)
        End Function

        Public Function DirectoryExists(ByVal directory As String) As Boolean
            Return FileIO.FileSystem.DirectoryExists(directory)
        End Function

        Public Sub CreateDirectory(ByVal directory As String)
            FileIO.FileSystem.CreateDirectory(directory)
        End Sub

        Public Sub WriteAllText(ByVal file As String, ByVal text As String, ByVal append As Boolean)
            FileIO.FileSystem.WriteAllText(file, text, append)
        End Sub
    End Class

End Namespace
