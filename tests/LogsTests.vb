Imports System.IO
Imports aitextraspi_table_tools
Imports AuthorIT.API
Imports AuthorIT.API.Dto

Public Class LogsTests

    <Fact>
    Public Sub WriteLogDebug_WritesUpToTheDebugLevelAndCountsErrorsAndWarnings()
        Dim Log As String = NewLog()
        Logs.ErrorCount = 0
        Logs.WarningCount = 0

        ' With DEBUG_LEVEL at 1, a level 2 line is dropped, and because it is never written it is
        ' not counted either.
        Logs.WriteLogDebug(2, "Error: too detailed")
        ' Counting looks at the start of the line, ignoring case. "ERROR:" adds an error and
        ' "warning:" adds a warning. "No error: third" is written but counts as neither, so each
        ' count ends at 1.
        Logs.WriteLogDebug(1, "ERROR: first")
        Logs.WriteLogDebug(1, "warning: second")
        Logs.WriteLogDebug(1, "No error: third")

        Dim Written As String = File.ReadAllText(Log)
        Assert.DoesNotContain("too detailed", Written)
        Assert.Contains("ERROR: first", Written)
        Assert.Contains("No error: third", Written)
        Assert.Equal(1, Logs.ErrorCount)
        Assert.Equal(1, Logs.WarningCount)

        ' At level 0 nothing goes to the file, but level 1 lines still reach the progress window.
        General.ProgressForm = New frmProgress
        Logs.DEBUG_LEVEL = 0
        ' The error count still rises, from 1 to 2, even though the line skips the file.
        Logs.WriteLogDebug(1, "Error: on screen")
        Assert.DoesNotContain("on screen", File.ReadAllText(Log))
        Assert.Contains("Error: on screen", General.ProgressForm.txtLog.Text)
        Assert.Equal(2, Logs.ErrorCount)
        ' DEBUG_LEVEL is shared state, so it is set back to 1 for the other tests.
        Logs.DEBUG_LEVEL = 1
    End Sub

    <Fact>
    Public Sub SetLogFile_EscapesTheUserNameAndRestartsTheCounts()
        NewLog()
        Logs.ErrorCount = 3
        Settings.LogFileFolderV2 = NewFolder()

        ' In the expected name "/" becomes "%002F" and "%" itself becomes "%0025", so an escape
        ' cannot be mistaken for a literal percent sign. The name joins the base name, user and
        ' date with underscores. The call returns True and zeroes ErrorCount, which was 3.
        Assert.True(General.SetLogFile("aitextrapi_table_tools.log", New AuthorIT.Extensibility.AuthoritEventArgs With {.Username = "a/b%c"}))

        Assert.Equal(Settings.LogFileFolderV2, Logs.LogDir)
        Assert.Equal("\aitextrapi_table_tools_a%002Fb%0025c_" & Now.ToString("yyyy-MM-dd") & ".log", Logs.strLogFileName)
        Assert.Equal(0, Logs.ErrorCount)
    End Sub

    <Fact>
    Public Sub SetLogFile_TakesTheFolderFromTheConfigFileBesideTheDllFirst()
        Dim ConfigFile As String = Path.Combine(General.GetDLLPath(), "plugin.config")
        Dim ConfigFolder As String = NewFolder()
        Settings.LogFileFolderV2 = NewFolder()
        Dim Args As New AuthorIT.Extensibility.AuthoritEventArgs With {.Username = "writer"}
        Try
            ' The LogPath entry is found among other appSettings keys and takes precedence over
            ' Settings.LogFileFolderV2. The Finally block deletes the file, so the later call
            ' falls back to the setting.
            File.WriteAllText(ConfigFile, "<configuration><appSettings><add key=""Other"" value=""x"" /><add key=""LogPath"" value=""" & ConfigFolder & """ /></appSettings></configuration>")
            General.SetLogFile("aitextrapi_table_tools.log", Args)
            Assert.Equal(ConfigFolder, Logs.LogDir)
        Finally
            File.Delete(ConfigFile)
        End Try

        General.SetLogFile("aitextrapi_table_tools.log", Args)
        Assert.Equal(Settings.LogFileFolderV2, Logs.LogDir)
    End Sub

    <Fact>
    Public Sub ReAuthenticate_LogsInAgainOnlyWhenTheSessionHasEndedOrIsAboutTo()
        NewLog()
        Dim Library As String = NewLibrary()
        Dim Context As ApplicationContext = LoggedIn(Library)
        Dim Service As Services.Authentication = Context.GetServiceInstance(Of Services.Authentication)()
        Dim Authentication As New AuthoritAuthentication(Context, Service, CommonSysVars.LIBRARY_ALIAS, "writer", "secret")

        Dim Lasting As New LoginResponse With {.Result = LoginResult.Success, .SessionExpires = Now.AddMinutes(20)}
        Dim Kept As LoginResponse = Lasting
        ' A session 20 minutes from its end is left alone, and the ByRef argument still refers to
        ' the same response object.
        Authentication.ReAuthenticateIfNecessary(Kept)
        Assert.Same(Lasting, Kept)

        Dim Ending As New LoginResponse With {.Result = LoginResult.Success, .SessionExpires = Now.AddMinutes(2)}
        Dim Renewed As LoginResponse = Ending
        ' A session 2 minutes from its end causes a new login, and the new response's session runs
        ' past 20 minutes from now.
        Authentication.ReAuthenticateIfNecessary(Renewed)
        Assert.Equal(LoginResult.Success, Renewed.Result)
        Assert.True(Renewed.SessionExpires > Now.AddMinutes(20))

        ' The renewal ended the old session, so after a logout none is left in the library.
        Service.Logout()
        Assert.Empty(XDocument.Load(Library).Root.Elements("Session"))
    End Sub

End Class
