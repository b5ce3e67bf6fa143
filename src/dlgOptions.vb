Imports System.Windows.Forms

''' <summary>
''' The plug-in's options: log folder, debug level and clearing the log at each run. The licence is
''' reached from here.
''' </summary>
Public Class dlgOptions

    ''' <summary>
    ''' Copies the three controls into My.Settings and saves at once, so the values persist before
    ''' the form closes. DebugLevel takes the combo box's Text, so whatever the box shows is stored.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        My.Settings.LogFileFolderV2 = txtLogFolder.Text
        My.Settings.DebugLevel = cboDebugLevel.Text
        My.Settings.ClearLogFile = chkClearLogFile.Checked
        My.Settings.Save()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing anything, so edits made in the form are dropped and the saved
    ''' settings stay as they were.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The licence dialog is modal and its result is ignored, so the options form stays open behind
    ''' it.
    ''' </summary>
    Private Sub btnLicence_Click(sender As Object, e As EventArgs) Handles btnLicence.Click
        Dim frmLicence As New dlgLicence
        frmLicence.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills the controls from the saved settings each time the form loads, so a reopened dialog
    ''' shows what OK last saved.
    ''' </summary>
    Private Sub dlgOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = sysvars.APP_NAME & " Options"

        txtLogFolder.Text = My.Settings.LogFileFolderV2
        cboDebugLevel.SelectedItem = My.Settings.DebugLevel
        chkClearLogFile.Checked = My.Settings.ClearLogFile
    End Sub

End Class
