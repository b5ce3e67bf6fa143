Imports System.IO
Imports aitextraspi_table_tools
Imports AuthorIT.API
Imports AuthorIT.Extensibility

Public Class PluginTests

    ''' <summary>
    ''' Base of each log file name this plug-in writes, in the form base_user_yyyy-MM-dd.log.
    ''' </summary>
    Const LogBaseName As String = "aitextrapi_table_tools"

    ''' <summary>
    ''' Builds a host proxy and the plug-in, whose constructor registers a single context menu item,
    ''' then runs that item's click handler. Each modal window the run opens is passed to Answer,
    ''' which defaults to OK. The list AnswerModals collects, message texts and form names, is
    ''' returned.
    ''' </summary>
    Private Shared Function Click(ByVal Args As AuthoritEventArgs, Optional ByVal Answer As Func(Of Form, DialogResult) = Nothing) As List(Of String)
        Dim Proxy As New AitApplicationProxy
        Dim Plugin As New aitextrap_table_toolsi(Proxy)
        Return AnswerModals(Sub() Proxy.ContextMenuItems.Single().OnClick.Invoke(Proxy, Args), If(Answer, Function(f) DialogResult.OK))
    End Function

    ''' <summary>
    ''' Points the log at a new empty folder, sets whether the log is cleared at start, sets the
    ''' debug level, and returns the folder.
    ''' </summary>
    Private Shared Function LogFolderSetting(ByVal ClearLogFile As Boolean) As String
        Settings.LogFileFolderV2 = NewFolder()
        Settings.ClearLogFile = ClearLogFile
        Settings.DebugLevel = "1"
        ' Saved, as the plug-in reloads the settings when it upgrades them.
        Settings.Save()
        Return Settings.LogFileFolderV2
    End Function

    <Fact>
    Public Sub Load_OnAFreshSettingsFile_RegistersTheMenuItemUpgradesOnceAndKeepsTheDefaults()
        ' Only the settings provider knows its file's place, so the file that a save writes is looked up.
        Settings.Save()
        ' Deleting the test assembly's user.config files and reloading leaves the settings at
        ' their defaults, as on a first run.
        For Each UserConfig As String In Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", SearchOption.AllDirectories).Where(Function(f) f.Contains("aitextraspitabletools.Tests_"))
            File.Delete(UserConfig)
        Next
        Settings.Reload()
        Dim Proxy As New AitApplicationProxy

        Dim Plugin As New aitextrap_table_toolsi(Proxy)

        Dim Item As ContextMenuAddArgs = Proxy.ContextMenuItems.Single()
        Assert.Equal("Adjust Table Width...", Item.PluginName)
        Assert.Equal(1, Item.SelectedObjectsMin)
        ' The item is offered only for a selection of one or more topics, all of the same type.
        Assert.Equal({ObjectType.Topic}, Item.SelectedObjectsTypes)
        Assert.True(Item.SelectedObjectsSameType)
        Assert.NotNull(Item.OnClick)
        ' The upgrade clears UpgradeSettings, so loading again does not upgrade a second time.
        Assert.False(Settings.UpgradeSettings)
        ' The upgrade saved the settings; the dialogs still show their defaults.
        Dim Dialog As New frmSetTableWidth
        Dialog.Show()
        Assert.True(Dialog.rdoCm.Checked)
        Assert.Equal("17", Dialog.txtTableWidth.Text)
        Assert.Equal("0", Dialog.txtRowHeight.Text)
        Dialog.Close()
        Dim Options As New dlgOptions
        Options.Show()
        Assert.Equal("1", Options.cboDebugLevel.Text)
        Options.Close()
    End Sub

    <Fact>
    Public Sub Click_WithAWrongPassword_IsReportedAndNothingElseRuns()
        Dim Library As String = NewLibrary()
        Dim LogFolder As String = LogFolderSetting(False)

        ' Only the error message appears and the log folder stays empty, so the failed login stops
        ' the run before any log is set up.
        Dim Shown As List(Of String) = Click(ClickArgs(Library, "wrong", 101))

        Assert.Equal({"Plugin Error: Cannot connect: InvalidCredentials"}, Shown)
        Assert.Empty(Directory.GetFiles(LogFolder))
    End Sub

    <Fact>
    Public Sub Click_LogsPerUserAndDayShowsProgressAndStopsAtTheHostVersionCheck()
        Dim Library As String = NewLibrary()
        Dim LogFolder As String = LogFolderSetting(False)
        Dim LogFile As String = Path.Combine(LogFolder, LogBaseName & "_writer_" & Now.ToString("yyyy-MM-dd") & ".log")
        File.WriteAllText(LogFile, "An earlier run" & vbNewLine)
        Dim OldLog As String = Path.Combine(LogFolder, LogBaseName & "_writer_2020-01-01.log")
        Dim RecentLog As String = Path.Combine(LogFolder, LogBaseName & "_editor_2020-01-02.log")
        Dim OtherPluginLog As String = Path.Combine(LogFolder, "other_writer_2020-01-01.log")
        ' Three files are aged 31 days: one of this plug-in for the same user, one of this plug-in
        ' for another user, and one of another plug-in.
        For Each OldFile As String In {OldLog, RecentLog, OtherPluginLog}
            File.WriteAllText(OldFile, "")
            File.SetLastWriteTime(OldFile, Now.AddDays(-31))
        Next
        ' The second file is moved back to 29 days. The run must therefore delete this plug-in's
        ' logs past an age between 29 and 31 days, for any user, and leave other plug-ins' files
        ' alone.
        File.SetLastWriteTime(RecentLog, Now.AddDays(-29))

        ' Login and log setup succeed, then the checks fail because the proxy supplies no host
        ' version number.
        Dim Shown As List(Of String) = Click(ClickArgs(Library, "secret", 101))

        Assert.Equal({sysvars.APP_NAME & ": ERROR: Plug-in checks failed. "}, Shown)
        Dim Log As String = File.ReadAllText(LogFile)
        ' Without ClearLogFile the day's log is appended to, after a separator line containing ":
        ' =====".
        Assert.StartsWith("An earlier run", Log)
        Assert.Contains(": =====", Log)
        Assert.Contains("Plugin Name: " & sysvars.APP_NAME, Log)
        Assert.Contains("ERROR: Could not get Author-it version number.", Log)
        Assert.False(File.Exists(OldLog))
        Assert.True(File.Exists(RecentLog))
        Assert.True(File.Exists(OtherPluginLog))
        Assert.True(General.ProgressForm.Visible)
        Assert.Contains("Plugin Name: " & sysvars.APP_NAME, General.ProgressForm.txtLog.Text)
        ' After the failure the progress window stays open with its Close button enabled, showing
        ' the same lines as the file.
        Assert.True(General.ProgressForm.btnClose.Enabled)
        ' Logged out: only the new login below is active.
        Assert.Equal(1, CommonAuthorITProcs.GetNumberOfActiveUsers(LoggedIn(Library), False))
        General.ProgressForm.Close()
    End Sub

    <Fact>
    Public Sub Click_WithClearLogFileSet_EmptiesTheLogFirst()
        Dim LogFolder As String = LogFolderSetting(True)
        Dim LogFile As String = Path.Combine(LogFolder, LogBaseName & "_writer_" & Now.ToString("yyyy-MM-dd") & ".log")
        File.WriteAllText(LogFile, "An earlier run" & vbNewLine)

        Click(ClickArgs(NewLibrary(), "secret", 101))

        Dim Log As String = File.ReadAllText(LogFile)
        Assert.DoesNotContain("An earlier run", Log)
        ' The earlier text is gone, and unlike the appending case no ": =====" separator is
        ' written.
        Assert.DoesNotContain(": =====", Log)
        Assert.Contains("Plugin Name: " & sysvars.APP_NAME, Log)
        General.ProgressForm.Close()
    End Sub

    <Fact>
    Public Sub Click_WithNoLogFolder_AsksForItInTheOptionsAndGoesOn()
        LogFolderSetting(False)
        Settings.LogFileFolderV2 = ""
        Settings.Save()
        Dim LogFolder As String = NewFolder()

        ' With the folder setting blank, the run shows a message and then the options dialog.
        ' Answer fills in a new folder and presses OK, and the run carries on to the failing
        ' checks.
        Dim Shown As List(Of String) = Click(ClickArgs(NewLibrary(), "secret", 101),
            Function(f)
                If TypeOf f Is dlgOptions Then
                    CType(f, dlgOptions).txtLogFolder.Text = LogFolder
                    CType(f, dlgOptions).OK_Button.PerformClick()
                End If
                Return DialogResult.OK
            End Function)

        Assert.Equal({sysvars.APP_NAME & ": Please set the log folder location in the Plug-in options.", "dlgOptions", sysvars.APP_NAME & ": ERROR: Plug-in checks failed. "}, Shown)
        Assert.Equal(LogFolder, Settings.LogFileFolderV2)
        ' The chosen folder is saved to the settings and holds the single log file of this run.
        Assert.Single(Directory.GetFiles(LogFolder))
        General.ProgressForm.Close()
    End Sub

    <Fact>
    Public Sub GoSetTableWidth_RewritesWidthsAndRowHeightsOfASampleTopicAndSavesIt()
        NewLog()
        Dim Context As ApplicationContext = LoggedIn(NewLibrary())
        Dim Topics As Services.Topic = Context.GetServiceInstance(Of Services.Topic)()
        Dim Objects As Services.ObjectCommon = Context.GetServiceInstance(Of Services.ObjectCommon)()

        ' Topic 102 has a cell of 2000 merged down over two rows; 3000 stands beside it in each.
        Call New aitextrap_table_toolsi(New AitApplicationProxy).GoSetTableWidth(Objects, Topics, Objects.GetObjectBrief(102), True, 10000, True, 400, "")

        Dim Rows As List(Of XElement) = XElement.Parse(Topics.GetTopicTextXml(102)).Descendants("tr").ToList()
        ' The merged cell's 2000 counts in both rows. Each row's last cell therefore gets 10000 −
        ' 2000 − 3000 = 5000, including the second row, where the merged cell has no td of its
        ' own.
        Assert.Equal({"2000", "3000", "5000"}, Rows(0).Elements("td").Select(Function(td) td.@width))
        Assert.Equal({"3000", "5000"}, Rows(1).Elements("td").Select(Function(td) td.@width))
        ' Every row, including the one under the merge, gets the new height of 400.
        Assert.All(Rows, Sub(tr) Assert.Equal("400", tr.@rowheight))
    End Sub

End Class
