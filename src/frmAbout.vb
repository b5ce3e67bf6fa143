''' <summary>
''' Load fills every label from shared constants, so the designer texts are never shown.
''' </summary>
Public NotInheritable Class frmAbout

#Region "Form Load"

    Private Sub frmAbout_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Set the form title
        Me.Text = String.Format("About {0}", APP_NAME)

        ' Initialize all of the text displayed on the About Box.

        ' Change it to the application's title, stored in the sysvars module. 
        Me.LabelProductName.Text = APP_NAME

        ' Add the version number of the plug-in
        Me.LabelPluginVersion.Text = String.Format("Version {0} ({1})", PLUGIN_VERSION, BASE_VERSION)

        ' Add the version of Author-it that the plug-in is built for. The text differs depending on the type of Author-it version
        If CLOUD_VERSION Then
            Me.LabelAuthoritVersion.Text = "Built for Author-it Cloud"
        Else
            ' On-premises builds show both version constants; the cloud build shows neither.
            Me.LabelAuthoritVersion.Text = "Built for Author-it On Premises " & AIT_ITIL_VERSION & " (" & AIT_VERSION & ")"
        End If

        ' Add the copyright appropriate to the year when this build of the plug-in was released
        Me.LabelCopyright.Text = COPYRIGHT

        ' Add the URLs for the Feedback links
        linkWebsite.Text = WEBSITE
        ' The click handler sends EMAIL, not this text, so editing the label does not change the
        ' target.
        linkEmail.Text = EMAIL
    End Sub

#End Region

#Region "Button Click"

    Private Sub OKButton_Click(sender As Object, e As System.EventArgs) Handles OKButton.Click
        ' OKButton is also the CancelButton, so Escape closes the form too.
        Me.Close()
    End Sub

    Private Sub linkWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkWebsite.LinkClicked
        Help.LaunchHelp(WEBSITE, "Visit our website:")
    End Sub

    Private Sub linkEmail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkEmail.LinkClicked
        Help.LaunchEmail(EMAIL, "Contact us using this email addres:")
    End Sub

#End Region

End Class
