' Dialog that gathers table-width and row-height options, validates them, saves them to
' My.Settings and then opens ProgressForm. Load restores the saved values, and each checkbox
' change calls SetFields so a text box is editable only while its option is ticked. The OK handler
' accepts the input only after ValidateForm passes and the user confirms. Otherwise it clears
' DialogResult, which keeps the dialog open. Units are saved as the strings "cm" or "inches" from
' the radio buttons.
Imports System.Windows.Forms
Imports aitextraspi_table_tools.General

Public Class frmSetTableWidth

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If ValidateForm() = True Then

            ' Answering No clears DialogResult so the dialog stays open. No settings are saved in
            ' that case.
            If MsgBox("Update all tables in all selected topics?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, APP_NAME) <> MsgBoxResult.Yes Then
                Me.DialogResult = DialogResult.None
                Exit Sub
            End If

            ' Load only tests for "cm". Any other saved value selects inches.
            If rdoCm.Checked = True Then
                My.Settings.DefUnits = "cm"
            Else
                My.Settings.DefUnits = "inches"
            End If

            My.Settings.DefAdjustRowHeight = Me.chkAdjustRowHeight.Checked
            ' Both text boxes are saved as raw text even when their option is unticked. Such text
            ' was not checked by ValidateForm.
            My.Settings.DefRowHeight = Me.txtRowHeight.Text
            My.Settings.DefAdjustTableWidth = Me.chkAdjustWidth.Checked
            My.Settings.DefTableWidth = txtTableWidth.Text
            My.Settings.Save()

            ' ProgressForm is shown modelessly. This handler returns without waiting for it.
            ProgressForm.btnClose.Enabled = False
            ProgressForm.Show()
            ProgressForm.Focus()
        Else
            Me.DialogResult = DialogResult.None
        End If

    End Sub


    Private Function ValidateForm() As Boolean

        ValidateForm = False
        ' Checks run in order and only the first failure is reported. With both boxes ticked and
        ' both fields non-numeric, only the width message appears. IsNumeric accepts values such
        ' as "17.5".
        If chkAdjustWidth.Checked = False And Me.chkAdjustRowHeight.Checked = False Then

            MsgBox("You must select either table width or row height to adjust.", MsgBoxStyle.Exclamation, APP_NAME)

        ElseIf chkAdjustWidth.Checked = True AndAlso Not IsNumeric(txtTableWidth.Text) Then

            MsgBox("Table Width must be a number.", MsgBoxStyle.Exclamation, APP_NAME)

        ElseIf chkAdjustRowHeight.Checked = True AndAlso Not IsNumeric(txtRowHeight.Text) Then

            MsgBox("Row height must be a number.", MsgBoxStyle.Exclamation, APP_NAME)

        Else

            ValidateForm = True

        End If

    End Function

    ''' <summary>
    ''' Keeps each text box enabled exactly when its checkbox is ticked.
    ''' </summary>
    Private Sub SetFields()

        If Me.chkAdjustWidth.Checked = True Then
            Me.txtTableWidth.Enabled = True
        Else
            Me.txtTableWidth.Enabled = False
        End If

        If Me.chkAdjustRowHeight.Checked = True Then
            Me.txtRowHeight.Enabled = True
        Else
            Me.txtRowHeight.Enabled = False
        End If

    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim objAbout As New frmAbout
        objAbout.ShowDialog()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Help.LaunchHelp(CommonSysVars.WEBSITE & "author-it-plug-ins/bespoke-author-it-plug-ins/", "Go to this page to find out how bespoke plug-ins can work for you.")
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Help.LaunchHelp(CommonSysVars.HELP_URL & "aitextrapi-tabletools", "")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    End Sub

    Private Sub chkAdjustWidth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdjustWidth.CheckedChanged
        SetFields()
    End Sub

    Private Sub chkAdjustRowHeight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdjustRowHeight.CheckedChanged
        SetFields()
    End Sub

    Private Sub frmSetTableWidth_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting Checked raises CheckedChanged and so SetFields, but only when the value actually
        ' changes.
        chkAdjustRowHeight.Checked = My.Settings.DefAdjustRowHeight
        chkAdjustWidth.Checked = My.Settings.DefAdjustTableWidth
        Me.txtRowHeight.Text = My.Settings.DefRowHeight
        Me.txtTableWidth.Text = My.Settings.DefTableWidth
        If My.Settings.DefUnits = "cm" Then
            rdoCm.Checked = True
        Else
            rdoInches.Checked = True
        End If

        ' Covers checkboxes whose saved value matched the designer default, where no
        ' CheckedChanged event fired.
        SetFields()
    End Sub
End Class
