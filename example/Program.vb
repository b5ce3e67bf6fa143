Imports System.IO
Imports AuthorIT.Extensibility

''' <summary>
''' Does the host's part: creates the plug-in with the stand-in proxy, as the host does, and clicks
''' the menu item it registered for the topics named on the command line.
''' </summary>
Module Program

    Sub Main(ByVal Args As String())
        If Args.Length < 4 Then
            Console.WriteLine("Usage: Authorit.exe LibraryFile User Password TopicID [TopicID ...]")
            Return
        End If

        Dim Proxy As New AitApplicationProxy
        Dim Plugin As New aitextraspi_table_tools.aitextrap_table_toolsi(Proxy)

        Dim ClickArgs As New AuthoritEventArgs With {.LibraryPath = Path.GetFullPath(Args(0)),
            .Username = Args(1), .Password = Args(2),
            .SelectedObjectIDs = Args.Skip(3).Select(AddressOf Integer.Parse).ToList()}
        Proxy.ContextMenuItems.Find(Function(Item) Item.PluginName = "Adjust Table Width...").OnClick.Invoke(Proxy, ClickArgs)

        ' The progress window stays open after the click; the program ends when it is closed.
        If Application.OpenForms.Count > 0 Then Application.Run(New ApplicationContext(Application.OpenForms(0)))
    End Sub

End Module
