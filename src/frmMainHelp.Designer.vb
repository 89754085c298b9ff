<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainHelp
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
        Me.lstTopics = New System.Windows.Forms.ListBox
        Me.txtTopic = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstTopics
        '
        Me.lstTopics.FormattingEnabled = True
        Me.lstTopics.Items.AddRange(New Object() {"Administration", "Logon Wizard", "Shutdown Wizard", "Report Writer", "Logs"})
        Me.lstTopics.Location = New System.Drawing.Point(12, 10)
        Me.lstTopics.Name = "lstTopics"
        Me.lstTopics.Size = New System.Drawing.Size(150, 264)
        Me.lstTopics.TabIndex = 0
        '
        'txtTopic
        '
        Me.txtTopic.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopic.Location = New System.Drawing.Point(170, 10)
        Me.txtTopic.Multiline = True
        Me.txtTopic.Name = "txtTopic"
        Me.txtTopic.ReadOnly = True
        Me.txtTopic.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTopic.Size = New System.Drawing.Size(300, 270)
        Me.txtTopic.TabIndex = 2
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(395, 293)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 26)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmMainHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 331)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtTopic)
        Me.Controls.Add(Me.lstTopics)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMainHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PC Sitter User Guides"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstTopics As System.Windows.Forms.ListBox
    Friend WithEvents txtTopic As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button

End Class
