<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTest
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.dgAttachments = New System.Windows.Forms.DataGrid()
        CType(Me.dgAttachments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(76, 687)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'dgAttachments
        '
        Me.dgAttachments.BackColor = System.Drawing.Color.White
        Me.dgAttachments.BackgroundColor = System.Drawing.Color.White
        Me.dgAttachments.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgAttachments.CaptionBackColor = System.Drawing.Color.White
        Me.dgAttachments.CaptionFont = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgAttachments.CaptionForeColor = System.Drawing.Color.White
        Me.dgAttachments.CaptionVisible = False
        Me.dgAttachments.DataMember = ""
        Me.dgAttachments.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgAttachments.ForeColor = System.Drawing.Color.White
        Me.dgAttachments.GridLineColor = System.Drawing.Color.DarkGray
        Me.dgAttachments.HeaderBackColor = System.Drawing.Color.White
        Me.dgAttachments.HeaderFont = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgAttachments.HeaderForeColor = System.Drawing.Color.White
        Me.dgAttachments.LinkColor = System.Drawing.Color.White
        Me.dgAttachments.Location = New System.Drawing.Point(0, 0)
        Me.dgAttachments.Name = "dgAttachments"
        Me.dgAttachments.ParentRowsBackColor = System.Drawing.Color.White
        Me.dgAttachments.ParentRowsForeColor = System.Drawing.Color.White
        Me.dgAttachments.SelectionBackColor = System.Drawing.Color.White
        Me.dgAttachments.SelectionForeColor = System.Drawing.Color.White
        Me.dgAttachments.Size = New System.Drawing.Size(893, 130)
        Me.dgAttachments.TabIndex = 26
        '
        'frmTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(893, 742)
        Me.Controls.Add(Me.dgAttachments)
        Me.Controls.Add(Me.Button1)
        Me.Name = "frmTest"
        Me.Text = "frmTest"
        CType(Me.dgAttachments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents dgAttachments As System.Windows.Forms.DataGrid
End Class
