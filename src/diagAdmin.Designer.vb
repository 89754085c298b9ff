<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class diagAdmin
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
        Me.lblAsterisk = New System.Windows.Forms.Label
        Me.btnSetLimits = New System.Windows.Forms.Button
        Me.btnRemLimits = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblAsterisk
        '
        Me.lblAsterisk.AutoSize = True
        Me.lblAsterisk.Location = New System.Drawing.Point(170, 220)
        Me.lblAsterisk.Name = "lblAsterisk"
        Me.lblAsterisk.Size = New System.Drawing.Size(290, 13)
        Me.lblAsterisk.TabIndex = 3
        Me.lblAsterisk.Text = "Accounts in red with * have PC Sitter limits. Select an account."
        '
        'btnSetLimits
        '
        Me.btnSetLimits.Enabled = False
        Me.btnSetLimits.Location = New System.Drawing.Point(170, 293)
        Me.btnSetLimits.Name = "btnSetLimits"
        Me.btnSetLimits.Size = New System.Drawing.Size(90, 26)
        Me.btnSetLimits.TabIndex = 0
        Me.btnSetLimits.Text = "Set Limits"
        Me.btnSetLimits.UseVisualStyleBackColor = True
        '
        'btnRemLimits
        '
        Me.btnRemLimits.Enabled = False
        Me.btnRemLimits.Location = New System.Drawing.Point(266, 293)
        Me.btnRemLimits.Name = "btnRemLimits"
        Me.btnRemLimits.Size = New System.Drawing.Size(100, 26)
        Me.btnRemLimits.TabIndex = 1
        Me.btnRemLimits.Text = "Remove Limits"
        Me.btnRemLimits.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(395, 293)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 26)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'diagAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 331)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRemLimits)
        Me.Controls.Add(Me.btnSetLimits)
        Me.Controls.Add(Me.lblAsterisk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "diagAdmin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PC Sitter Administration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAsterisk As System.Windows.Forms.Label
    Friend WithEvents btnSetLimits As System.Windows.Forms.Button
    Friend WithEvents btnRemLimits As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

End Class
