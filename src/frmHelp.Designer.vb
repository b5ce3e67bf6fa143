<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHelp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHelp))
        Me.lblHelpMessage = New System.Windows.Forms.Label()
        Me.btnCopyURL = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtHelpURL = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblHelpMessage
        '
        Me.lblHelpMessage.AutoSize = True
        Me.lblHelpMessage.Location = New System.Drawing.Point(12, 9)
        Me.lblHelpMessage.Name = "lblHelpMessage"
        Me.lblHelpMessage.Size = New System.Drawing.Size(197, 13)
        Me.lblHelpMessage.TabIndex = 0
        Me.lblHelpMessage.Text = "For help, visit the following web address:"
        '
        'btnCopyURL
        '
        Me.btnCopyURL.Location = New System.Drawing.Point(295, 86)
        Me.btnCopyURL.Name = "btnCopyURL"
        Me.btnCopyURL.Size = New System.Drawing.Size(155, 23)
        Me.btnCopyURL.TabIndex = 2
        Me.btnCopyURL.Text = "Copy address to clipboard"
        Me.btnCopyURL.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(456, 86)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtHelpURL
        '
        Me.txtHelpURL.Location = New System.Drawing.Point(12, 25)
        Me.txtHelpURL.Name = "txtHelpURL"
        Me.txtHelpURL.Size = New System.Drawing.Size(519, 20)
        Me.txtHelpURL.TabIndex = 4
        '
        'frmHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(543, 132)
        Me.Controls.Add(Me.txtHelpURL)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnCopyURL)
        Me.Controls.Add(Me.lblHelpMessage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(559, 171)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(559, 171)
        Me.Name = "frmHelp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Help"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHelpMessage As System.Windows.Forms.Label
    Friend WithEvents btnCopyURL As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtHelpURL As System.Windows.Forms.TextBox
End Class
