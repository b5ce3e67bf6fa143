' Stand-in for the host program's plug-in SDK (namespace AuthorIT.Extensibility), which cannot be
' had here. It holds only the types and members that the plug-in calls.
Namespace AuthorIT.Extensibility

    ''' <summary>
    ''' Marks a class that the host creates as a plug-in.
    ''' </summary>
    Public Interface IPlugin
    End Interface

    Public Enum ObjectType
        Topic
    End Enum

    Public Enum RefreshType
        Modified
    End Enum

    ''' <summary>
    ''' What the host hands to a menu item's click: the user's login, the selected objects and the
    ''' library file they were selected in.
    ''' </summary>
    Public Class AuthoritEventArgs
        Inherits EventArgs
        Public Property Username As String
        Public Property Password As String
        Public Property SelectedObjectIDs As New List(Of Integer)
        Public Property LibraryPath As String
    End Class

    ''' <summary>
    ''' A context-menu item and the selection it is offered for.
    ''' </summary>
    Public Class ContextMenuAddArgs
        Public Property PluginName As String
        Public Property SelectedObjectsMin As Integer
        Public Property SelectedObjectsTypes As ObjectType()
        Public Property SelectedObjectsSameType As Boolean
        Public Property OnClick As EventHandler(Of AuthoritEventArgs)
    End Class

    Public Class ObjectRefreshArgs
        Public Property ObjectID As Integer
        Public Property Reason As RefreshType
    End Class

    ''' <summary>
    ''' The host's side of a plug-in. It keeps each context-menu item added, so that a caller can
    ''' find it by name and invoke its OnClick as the host's menu would.
    ''' </summary>
    Public Class AitApplicationProxy
        Public ReadOnly ContextMenuItems As New List(Of ContextMenuAddArgs)

        Public Sub AddPluginToObjectContextMenu(ByVal Args As ContextMenuAddArgs)
            ContextMenuItems.Add(Args)
        End Sub

        ''' <summary>
        ''' The stand-in shows no object views, so there is nothing to redraw.
        ''' </summary>
        Public Sub RefreshObject(ByVal Args As ObjectRefreshArgs)
        End Sub
    End Class

End Namespace
