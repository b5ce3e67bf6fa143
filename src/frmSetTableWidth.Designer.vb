<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetTableWidth
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetTableWidth))
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblTableWidth = New System.Windows.Forms.Label
        Me.btnAbout = New System.Windows.Forms.Button
        Me.txtTableWidth = New System.Windows.Forms.TextBox
        Me.rdoCm = New System.Windows.Forms.RadioButton
        Me.rdoInches = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkAdjustWidth = New System.Windows.Forms.CheckBox
        Me.chkAdjustRowHeight = New System.Windows.Forms.CheckBox
        Me.txtRowHeight = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "AuthorIT Objects.xml"
        Me.dlgOpen.Filter = "AuthorIT XML (*.xml)|*.xml|All files (*.*)|*.*"
        '
        'dlgSave
        '
        Me.dlgSave.DefaultExt = "xml"
        Me.dlgSave.Filter = "AuthorIT XML (*.xml)|*.xml|All files (*.*)|*.*"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(214, 308)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "&Go"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(295, 308)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblTableWidth
        '
        Me.lblTableWidth.AutoSize = True
        Me.lblTableWidth.Location = New System.Drawing.Point(14, 75)
        Me.lblTableWidth.Name = "lblTableWidth"
        Me.lblTableWidth.Size = New System.Drawing.Size(80, 13)
        Me.lblTableWidth.TabIndex = 17
        Me.lblTableWidth.Text = "Set table width:"
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(19, 308)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(75, 23)
        Me.btnAbout.TabIndex = 19
        Me.btnAbout.Text = "About"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'txtTableWidth
        '
        Me.txtTableWidth.Location = New System.Drawing.Point(116, 72)
        Me.txtTableWidth.Name = "txtTableWidth"
        Me.txtTableWidth.Size = New System.Drawing.Size(65, 20)
        Me.txtTableWidth.TabIndex = 21
        Me.txtTableWidth.Text = "17"
        '
        'rdoCm
        '
        Me.rdoCm.AutoSize = True
        Me.rdoCm.Location = New System.Drawing.Point(52, 42)
        Me.rdoCm.Name = "rdoCm"
        Me.rdoCm.Size = New System.Drawing.Size(39, 17)
        Me.rdoCm.TabIndex = 22
        Me.rdoCm.TabStop = True
        Me.rdoCm.Text = "cm"
        Me.rdoCm.UseVisualStyleBackColor = True
        '
        'rdoInches
        '
        Me.rdoInches.AutoSize = True
        Me.rdoInches.Location = New System.Drawing.Point(97, 42)
        Me.rdoInches.Name = "rdoInches"
        Me.rdoInches.Size = New System.Drawing.Size(56, 17)
        Me.rdoInches.TabIndex = 23
        Me.rdoInches.TabStop = True
        Me.rdoInches.Text = "inches"
        Me.rdoInches.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(187, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 24
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Location = New System.Drawing.Point(17, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(359, 24)
        Me.TextBox1.TabIndex = 25
        Me.TextBox1.Text = "Note: This plug-in adjusts all tables in all selected topics"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(16, 280)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(176, 13)
        Me.LinkLabel1.TabIndex = 26
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Need a custom plug-in? Contact us."
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(16, 254)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(29, 13)
        Me.LinkLabel2.TabIndex = 27
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Help"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Units:"
        '
        'chkAdjustWidth
        '
        Me.chkAdjustWidth.AutoSize = True
        Me.chkAdjustWidth.Location = New System.Drawing.Point(97, 75)
        Me.chkAdjustWidth.Name = "chkAdjustWidth"
        Me.chkAdjustWidth.Size = New System.Drawing.Size(15, 14)
        Me.chkAdjustWidth.TabIndex = 29
        Me.chkAdjustWidth.UseVisualStyleBackColor = True
        '
        'chkAdjustRowHeight
        '
        Me.chkAdjustRowHeight.AutoSize = True
        Me.chkAdjustRowHeight.Location = New System.Drawing.Point(97, 101)
        Me.chkAdjustRowHeight.Name = "chkAdjustRowHeight"
        Me.chkAdjustRowHeight.Size = New System.Drawing.Size(15, 14)
        Me.chkAdjustRowHeight.TabIndex = 32
        Me.chkAdjustRowHeight.UseVisualStyleBackColor = True
        '
        'txtRowHeight
        '
        Me.txtRowHeight.Location = New System.Drawing.Point(116, 98)
        Me.txtRowHeight.Name = "txtRowHeight"
        Me.txtRowHeight.Size = New System.Drawing.Size(65, 20)
        Me.txtRowHeight.TabIndex = 31
        Me.txtRowHeight.Text = "17"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Set row height:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(187, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(186, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "The last column width is adjusted to fit"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(187, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 13)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "Set to 0 for auto height"
        '
        'frmSetTableWidth
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 342)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkAdjustRowHeight)
        Me.Controls.Add(Me.txtRowHeight)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkAdjustWidth)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rdoInches)
        Me.Controls.Add(Me.rdoCm)
        Me.Controls.Add(Me.txtTableWidth)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.lblTableWidth)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(400, 381)
        Me.MinimumSize = New System.Drawing.Size(400, 381)
        Me.Name = "frmSetTableWidth"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Table Width and Row Height"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblTableWidth As System.Windows.Forms.Label
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents txtTableWidth As System.Windows.Forms.TextBox
    Friend WithEvents rdoCm As System.Windows.Forms.RadioButton
    Friend WithEvents rdoInches As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAdjustWidth As System.Windows.Forms.CheckBox
    Friend WithEvents chkAdjustRowHeight As System.Windows.Forms.CheckBox
    Friend WithEvents txtRowHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
