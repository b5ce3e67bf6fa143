''' <summary>
''' Constants shared by the plug-ins of this family, and the reset of their common settings. This
''' is the On Premises build. The addresses are placeholders.
''' </summary>
Module CommonSysVars
    Public Const LIBRARY_ALIAS As String = "AuthoritLibrary"
    Public Const HELP_URL As String = "https://help.example.com/"
    Public Const WEBSITE As String = "https://www.example.com/"
    Public Const EMAIL As String = "mailto:support@example.com"
    Public Const BUILD_DATE As Date = #12/16/2026#
    Public Const BASE_VERSION As String = "3.6.0.0"
    Public Const CLOUD_VERSION As Boolean = False
    Public Const COPYRIGHT As String = "Copyright © 2026 Example Ltd"
    ''' <summary>
    ''' The host's product version must start with AIT_VERSION. AIT_ITIL_VERSION is the name it is
    ''' shown under.
    ''' </summary>
    Public Const AIT_VERSION As String = "6.5"
    Public Const AIT_ITIL_VERSION As String = "2024"

    ''' <summary>
    ''' Resets the licence and option settings common to the plug-ins, then this plug-in's own.
    ''' </summary>
    Public Sub ClearPluginSettings()
        With My.Settings
            .Key = ""
            .RegisteredEmail = ""
            .RegisteredCompany = ""
            .LogFileFolderV2 = ""
            .DebugLevel = "1"
            .ClearLogFile = False
            .Save()
        End With
        sysvars.ClearPluginSettingsThisPlugin()
    End Sub
End Module
