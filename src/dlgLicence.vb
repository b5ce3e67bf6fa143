' Edits the licence details kept in the application's user settings: Load copies company, email
' and key into the text boxes, Apply or OK writes them back and saves them, and Cancel closes
' without writing anything.
Imports System.Windows.Forms

Public Class dlgLicence

    Public dlgApplicationLicence As Licence

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' DialogResult is set and the form closed only when ApplyChanges reports success, and here
        ' it returns True after saving.
        If ApplyChanges() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' Saves the fields but leaves the dialog open.
        ApplyChanges()
    End Sub

    Private Sub btnClearSettings_Click(sender As Object, e As EventArgs) Handles btnClearSettings.Click
        CommonSysVars.ClearPluginSettings()
        ' DialogResult is not set here before closing.
        Me.Close()
    End Sub

    Private Sub dlgLicence_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = sysvars.APP_NAME & " Licence"

        txtRegisteredCompany.Text = My.Settings.RegisteredCompany
        txtRegisteredEmail.Text = My.Settings.RegisteredEmail
        txtKey.Text = My.Settings.Key

        txtRegisteredCompany.Select()
        btnClearSettings.Visible = True
    End Sub

    Public Function ApplyChanges() As Boolean

        My.Settings.Key = txtKey.Text
        My.Settings.RegisteredCompany = txtRegisteredCompany.Text
        My.Settings.RegisteredEmail = txtRegisteredEmail.Text

        ' Without Save, the new values would last only for the current session.
        My.Settings.Save()

        Return True
    End Function

End Class
