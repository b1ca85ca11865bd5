<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddIn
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
        Me.rdoFile = New System.Windows.Forms.RadioButton()
        Me.rdoClaim = New System.Windows.Forms.RadioButton()
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.chkIncludeAttachments = New System.Windows.Forms.CheckBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.btnUpload = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rdoFile
        '
        Me.rdoFile.Location = New System.Drawing.Point(15, 15)
        Me.rdoFile.Name = "rdoFile"
        Me.rdoFile.Size = New System.Drawing.Size(70, 20)
        Me.rdoFile.TabIndex = 0
        Me.rdoFile.Text = "File"
        Me.rdoFile.Checked = True
        '
        'rdoClaim
        '
        Me.rdoClaim.Location = New System.Drawing.Point(95, 15)
        Me.rdoClaim.Name = "rdoClaim"
        Me.rdoClaim.Size = New System.Drawing.Size(70, 20)
        Me.rdoClaim.TabIndex = 1
        Me.rdoClaim.Text = "Claim"
        '
        'lblNumber
        '
        Me.lblNumber.Location = New System.Drawing.Point(15, 50)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(60, 16)
        Me.lblNumber.TabIndex = 2
        Me.lblNumber.Text = "Number"
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(95, 47)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(220, 20)
        Me.txtNumber.TabIndex = 3
        '
        'chkIncludeAttachments
        '
        Me.chkIncludeAttachments.Location = New System.Drawing.Point(15, 80)
        Me.chkIncludeAttachments.Name = "chkIncludeAttachments"
        Me.chkIncludeAttachments.Size = New System.Drawing.Size(200, 20)
        Me.chkIncludeAttachments.TabIndex = 4
        Me.chkIncludeAttachments.Text = "Include attachments"
        Me.chkIncludeAttachments.Checked = True
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(15, 115)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(200, 16)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = ""
        '
        'btnUpload
        '
        Me.btnUpload.Location = New System.Drawing.Point(145, 145)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(80, 28)
        Me.btnUpload.TabIndex = 6
        Me.btnUpload.Text = "Upload"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(235, 145)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 28)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'frmAddIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 190)
        Me.Controls.Add(Me.rdoFile)
        Me.Controls.Add(Me.rdoClaim)
        Me.Controls.Add(Me.lblNumber)
        Me.Controls.Add(Me.txtNumber)
        Me.Controls.Add(Me.chkIncludeAttachments)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btnUpload)
        Me.Controls.Add(Me.btnCancel)
        Me.AcceptButton = Me.btnUpload
        Me.CancelButton = Me.btnCancel
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddIn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Upload"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoFile As System.Windows.Forms.RadioButton
    Friend WithEvents rdoClaim As System.Windows.Forms.RadioButton
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents chkIncludeAttachments As System.Windows.Forms.CheckBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

End Class
