''' <summary>
''' Close only hides the form, so one instance and its address can be shown again.
''' </summary>
Public Class frmHelp

    ''' <summary>
    ''' Handles the copying of the help URL to the Clipboard
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCopyURL_Click(sender As Object, e As EventArgs) Handles btnCopyURL.Click
        ' Get the text from the textbox and copy it to the Clipboard
        txtHelpURL.SelectAll()
        ' Copy takes only the selected text in the box.
        txtHelpURL.Copy()
    End Sub

    ''' <summary>
    ''' Close the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Hides the form
        Me.Hide()
    End Sub
End Class
