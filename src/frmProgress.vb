''' <summary>
''' Close starts disabled and is the CancelButton, so neither it nor Escape closes the form until it
''' is enabled.
''' </summary>
Public Class frmProgress

    ''' <summary>
    ''' Close the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Hides the form
        Me.Hide()
        ' Hide alone would leave the form open; Close ends it.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the log file when it is invoked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_OpenLogFile(sender As Object, e As EventArgs) Handles btnOpenLogFile.Click
        Help.LaunchHelp(FullLogFileName(strLogFileName), "The log file is in the following location:")
    End Sub

    ''' <summary>
    ''' Opens the option form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOptions_Click(sender As Object, e As EventArgs) Handles btnOptions.Click
        ' Set up the main Options dialog
        Dim frmOptionsDialog As New dlgOptions

        ' Launch the dialog
        frmOptionsDialog.ShowDialog()
        frmOptionsDialog.Dispose()
    End Sub
End Class
