Imports System.Reflection
Imports aitextraspi_table_tools

''' <summary>
''' Each test shows its form modelessly so that it can keep going, then drives it through
''' PerformClick. AnswerModals answers any modal windows the clicks open, and OpenedAddress catches
''' the addresses handed to the shell.
''' </summary>
Public Class FormsTests

    ''' <summary>
    ''' LinkLabel has no public way to click it, so the protected OnLinkClicked is invoked through
    ''' reflection with the first link. This raises LinkClicked as a real click would.
    ''' </summary>
    Private Shared Sub ClickLink(ByVal Link As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Link, {New LinkLabelLinkClickedEventArgs(Link.Links(0))})
    End Sub

    ''' <summary>
    ''' The Def settings are written before the dialog is created, because the form shows them when
    ''' it loads. A fresh progress window is assigned because a confirmed OK shows that window.
    ''' </summary>
    Private Shared Function TableDialog(ByVal AdjustWidth As Boolean, ByVal Width As String, ByVal AdjustHeight As Boolean, ByVal Height As String, ByVal Units As String) As frmSetTableWidth
        Settings.DefAdjustTableWidth = AdjustWidth
        Settings.DefTableWidth = Width
        Settings.DefAdjustRowHeight = AdjustHeight
        Settings.DefRowHeight = Height
        Settings.DefUnits = Units
        General.ProgressForm = New frmProgress
        Dim Dialog As New frmSetTableWidth
        Dialog.Show()
        Return Dialog
    End Function

    <Fact>
    Public Sub TableDialog_LoadsTheDefaultsEnablesTickedBoxesAndSavesThemOnGo()
        ' AdjustWidth True and AdjustHeight False enable only the width box, and "inches" ticks
        ' rdoInches.
        Dim Dialog As frmSetTableWidth = TableDialog(True, "15", False, "0.5", "inches")
        Assert.True(Dialog.rdoInches.Checked)
        Assert.Equal("15", Dialog.txtTableWidth.Text)
        Assert.True(Dialog.txtTableWidth.Enabled)
        Assert.False(Dialog.txtRowHeight.Enabled)

        Dialog.chkAdjustRowHeight.Checked = True
        Dialog.txtRowHeight.Text = "0.25"
        Dialog.rdoCm.Checked = True
        ' The single confirmation is answered Yes. The height box, its value and cm then become
        ' the new defaults, and the progress window opens with Close disabled.
        Dim Shown As List(Of String) = AnswerModals(Sub() Dialog.btnOK.PerformClick(), Function(f) DialogResult.Yes)

        Assert.Equal({sysvars.APP_NAME & ": Update all tables in all selected topics?"}, Shown)
        Assert.Equal(DialogResult.OK, Dialog.DialogResult)
        Assert.True(Settings.DefAdjustRowHeight)
        Assert.Equal("0.25", Settings.DefRowHeight)
        Assert.Equal("cm", Settings.DefUnits)
        Assert.True(General.ProgressForm.Visible)
        Assert.False(General.ProgressForm.btnClose.Enabled)
        Dialog.Close()
        General.ProgressForm.Close()
    End Sub

    <Fact>
    Public Sub TableDialog_KeepsGoBackUntilTheFormIsValidAndConfirmed()
        Dim Dialog As frmSetTableWidth = TableDialog(False, "abc", False, "x", "cm")
        ' Go clicks OK, answers the one window it opens with Answer, and returns that window's
        ' caption and text. Single fails when no window opens or when more than one does.
        Dim Go = Function(Answer As DialogResult) AnswerModals(Sub() Dialog.btnOK.PerformClick(), Function(f) Answer).Single()

        ' The checks run in turn, and each reply below shows which one failed. With nothing ticked
        ' the first check fails. Once width is ticked, "abc" fails the number check. With width 12
        ' and height ticked, "x" fails. With height unticked again, the form is valid and reaches
        ' the confirmation.
        Assert.EndsWith("You must select either table width or row height to adjust.", Go(DialogResult.OK))
        Dialog.chkAdjustWidth.Checked = True
        Assert.EndsWith("Table Width must be a number.", Go(DialogResult.OK))
        Dialog.txtTableWidth.Text = "12"
        Dialog.chkAdjustRowHeight.Checked = True
        Assert.EndsWith("Row height must be a number.", Go(DialogResult.OK))
        Dialog.chkAdjustRowHeight.Checked = False
        Assert.EndsWith("Update all tables in all selected topics?", Go(DialogResult.No))

        ' Answering No leaves DialogResult at None and saves nothing. DefAdjustTableWidth stays
        ' False even though its box was ticked.
        Assert.Equal(DialogResult.None, Dialog.DialogResult)
        Assert.False(Settings.DefAdjustTableWidth)
        Dialog.Close()
    End Sub

    <Fact>
    Public Sub AboutBoxAndLinks_ShowTheProductAndOpenTheirAddresses()
        Dim About As New frmAbout
        About.Show()
        Assert.Equal(sysvars.APP_NAME, About.LabelProductName.Text)
        Assert.Equal("Version 3.6.0.0 (" & CommonSysVars.BASE_VERSION & ")", About.LabelPluginVersion.Text)
        Assert.Equal("Built for Author-it On Premises " & CommonSysVars.AIT_ITIL_VERSION & " (" & CommonSysVars.AIT_VERSION & ")", About.LabelAuthoritVersion.Text)
        Assert.Equal(CommonSysVars.COPYRIGHT, About.LabelCopyright.Text)
        Assert.Equal(CommonSysVars.WEBSITE, OpenedAddress(Sub() ClickLink(About.linkWebsite)))
        Assert.Equal(CommonSysVars.EMAIL, OpenedAddress(Sub() ClickLink(About.linkEmail)))
        About.OKButton.PerformClick()
        Assert.False(About.Visible)

        Dim Dialog As frmSetTableWidth = TableDialog(True, "17", False, "0", "cm")
        ' The help link opens HELP_URL followed by this plug-in's page, and the other link opens a
        ' page under WEBSITE.
        Assert.Equal(CommonSysVars.HELP_URL & "aitextrapi-tabletools", OpenedAddress(Sub() ClickLink(Dialog.LinkLabel2)))
        Assert.Equal(CommonSysVars.WEBSITE & "author-it-plug-ins/bespoke-author-it-plug-ins/", OpenedAddress(Sub() ClickLink(Dialog.LinkLabel1)))
        Assert.Equal({"frmAbout"}, AnswerModals(Sub() Dialog.btnAbout.PerformClick(), Function(f) DialogResult.Cancel))
        Dialog.Close()
    End Sub

    <Fact>
    Public Sub ProgressWindow_ShowsTheLogOpensItAndTheOptionsAndClosesWhenEnabled()
        ' NewLog clears the progress window, so a new one is assigned afterwards. WriteLogDebug
        ' then writes to both the log file and txtLog.
        Dim Log As String = NewLog()
        General.ProgressForm = New frmProgress
        General.ProgressForm.Show()

        Logs.WriteLogDebug(1, "Topic Object ID: 101")

        Assert.Contains("Topic Object ID: 101", General.ProgressForm.txtLog.Text)
        Assert.Equal(Log, OpenedAddress(Sub() General.ProgressForm.btnOpenLogFile.PerformClick()))
        Assert.Equal({"dlgOptions"}, AnswerModals(Sub() General.ProgressForm.btnOptions.PerformClick(), Function(f) DialogResult.Cancel))
        ' PerformClick on a disabled button raises no click, so the window stays open. Once the
        ' button is enabled, Close disposes the window.
        General.ProgressForm.btnClose.PerformClick()
        Assert.True(General.ProgressForm.Visible)
        General.ProgressForm.btnClose.Enabled = True
        General.ProgressForm.btnClose.PerformClick()
        Assert.True(General.ProgressForm.IsDisposed)
    End Sub

    <Fact>
    Public Sub OptionsDialog_ShowsTheSettingsSavesThemOnOKAndOpensTheLicence()
        ' These settings are set before the dialog is created so that its Load shows them.
        Settings.LogFileFolderV2 = "/tmp/logs"
        Settings.DebugLevel = "1"
        Settings.ClearLogFile = False
        Dim Options As New dlgOptions
        Options.Show()
        Assert.Equal("/tmp/logs", Options.txtLogFolder.Text)
        Assert.Equal("1", Options.cboDebugLevel.Text)
        Assert.False(Options.chkClearLogFile.Checked)

        Assert.Equal({"dlgLicence"}, AnswerModals(Sub() Options.btnLicence.PerformClick(), Function(f) DialogResult.Cancel))
        Options.txtLogFolder.Text = "/tmp/other"
        Options.cboDebugLevel.SelectedItem = "3"
        Options.chkClearLogFile.Checked = True
        ' OK saves and closes. A form shown without ShowDialog is disposed on Close, which the
        ' next check relies on.
        Options.OK_Button.PerformClick()

        Assert.True(Options.IsDisposed)
        Assert.Equal("/tmp/other", Settings.LogFileFolderV2)
        Assert.Equal("3", Settings.DebugLevel)
        Assert.True(Settings.ClearLogFile)

        Dim Cancelled As New dlgOptions
        Cancelled.Show()
        Cancelled.txtLogFolder.Text = "/tmp/cancelled"
        Cancelled.Cancel_Button.PerformClick()
        Assert.Equal("/tmp/other", Settings.LogFileFolderV2)
    End Sub

    <Fact>
    Public Sub LicenceDialog_AppliesAndSavesTheLicenceAndClearsEverySetting()
        Dim Licence As New dlgLicence
        Licence.Show()
        Licence.txtRegisteredCompany.Text = "Example Ltd"
        Licence.txtRegisteredEmail.Text = "writer@example.com"
        Licence.txtKey.Text = "KEY"
        ' Apply stores the key without closing the dialog. OK then stores it again together with
        ' the e-mail and disposes the dialog.
        Licence.btnApply.PerformClick()
        Assert.Equal("KEY", Settings.Key)
        Licence.txtKey.Text = "OTHER KEY"
        Licence.OK_Button.PerformClick()
        Assert.Equal("OTHER KEY", Settings.Key)
        Assert.Equal("writer@example.com", Settings.RegisteredEmail)
        Assert.True(Licence.IsDisposed)

        ' Values that differ from the defaults are set first, so that the clear visibly resets
        ' both the common settings and the table settings to empty, "1", "17", "0", cm and False.
        Settings.LogFileFolderV2 = "/tmp/logs"
        Settings.ClearLogFile = True
        Settings.DefAdjustTableWidth = True
        Settings.DefUnits = "inches"
        Dim Clearing As New dlgLicence
        Clearing.Show()
        Clearing.btnClearSettings.PerformClick()
        Assert.Equal({"", "", "", "", "1", "17", "0", "cm"}, {Settings.Key, Settings.RegisteredEmail, Settings.RegisteredCompany, Settings.LogFileFolderV2, Settings.DebugLevel, Settings.DefTableWidth, Settings.DefRowHeight, Settings.DefUnits})
        Assert.False(Settings.ClearLogFile Or Settings.DefAdjustTableWidth Or Settings.DefAdjustRowHeight)
    End Sub

End Class
