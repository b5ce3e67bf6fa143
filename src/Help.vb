''' <summary>
''' Opens help URLs and email addresses through ShellStandIn.Start, and holds the edition name that
''' plugin logging compares against.
''' </summary>
Module Help 

    Public AUTHORIT_EDITION = "On Premises"
    Public Sub LaunchHelp(ByVal HelpURL As String, ByVal HelpMessage As String)
        ShellStandIn.Start(HelpURL)
    End Sub

    Public Sub LaunchEmail(ByVal EmailAddress As String, ByVal HelpMessage As String)
        LaunchHelp(EmailAddress, HelpMessage)
    End Sub


End Module
