<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHelpMain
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
        Me.rtbReport = New System.Windows.Forms.RichTextBox
        Me.lblSelect = New System.Windows.Forms.Label
        Me.btnSettingsReport = New System.Windows.Forms.Button
        Me.btnLogonReport = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'rtbReport
        '
        Me.rtbReport.Location = New System.Drawing.Point(324, 10)
        Me.rtbReport.Name = "rtbReport"
        Me.rtbReport.ReadOnly = True
        Me.rtbReport.Size = New System.Drawing.Size(300, 270)
        Me.rtbReport.TabIndex = 4
        Me.rtbReport.Text = ""
        '
        'lblSelect
        '
        Me.lblSelect.AutoSize = True
        Me.lblSelect.Location = New System.Drawing.Point(12, 220)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(280, 13)
        Me.lblSelect.TabIndex = 3
        Me.lblSelect.Text = "Select a PC Sitter account to see its present settings."
        '
        'btnSettingsReport
        '
        Me.btnSettingsReport.Location = New System.Drawing.Point(12, 293)
        Me.btnSettingsReport.Name = "btnSettingsReport"
        Me.btnSettingsReport.Size = New System.Drawing.Size(110, 26)
        Me.btnSettingsReport.TabIndex = 0
        Me.btnSettingsReport.Text = "Settings Report"
        Me.btnSettingsReport.UseVisualStyleBackColor = True
        '
        'btnLogonReport
        '
        Me.btnLogonReport.Location = New System.Drawing.Point(128, 293)
        Me.btnLogonReport.Name = "btnLogonReport"
        Me.btnLogonReport.Size = New System.Drawing.Size(130, 26)
        Me.btnLogonReport.TabIndex = 1
        Me.btnLogonReport.Text = "Logon/Logoff Report"
        Me.btnLogonReport.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(549, 293)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 26)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmHelpMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(636, 331)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnLogonReport)
        Me.Controls.Add(Me.btnSettingsReport)
        Me.Controls.Add(Me.lblSelect)
        Me.Controls.Add(Me.rtbReport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHelpMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PC Sitter Report Writer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbReport As System.Windows.Forms.RichTextBox
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents btnSettingsReport As System.Windows.Forms.Button
    Friend WithEvents btnLogonReport As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents reportUserListBox As System.Windows.Forms.ListView

End Class
