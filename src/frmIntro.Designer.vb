<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIntro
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
        Me.txtIntro = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtIntro
        '
        Me.txtIntro.BackColor = System.Drawing.SystemColors.Window
        Me.txtIntro.Location = New System.Drawing.Point(12, 12)
        Me.txtIntro.Multiline = True
        Me.txtIntro.Name = "txtIntro"
        Me.txtIntro.ReadOnly = True
        Me.txtIntro.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtIntro.Size = New System.Drawing.Size(458, 270)
        Me.txtIntro.TabIndex = 1
        Me.txtIntro.TabStop = False
        Me.txtIntro.Text = "Welcome to PC Sitter. Start here to learn how to use PC Sitter." & vbCrLf & vbCrLf & _
            "The main screen has four tools:" & vbCrLf & vbCrLf & _
            "Administration - Manage user accounts. Create/Delete PC Sitter Accounts." & vbCrLf & vbCrLf & _
            "Logon Wizard - Manage user login hours. Select day and hour when user can log into this computer." & vbCrLf & vbCrLf & _
            "Shutdown Wizard - Schedule when computer will automatically shutdown." & vbCrLf & vbCrLf & _
            "Report Writer - View and Print user PC Sitter settings and logon/logoff events." & vbCrLf & vbCrLf & _
            "Begin with Administration to make an account a PC Sitter account, then set its hours with the " & _
            "Logon Wizard and its shutdown with the Shutdown Wizard. Help > User Guides describes each screen."
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(395, 293)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 26)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmIntro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 331)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtIntro)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIntro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PC Sitter Intro"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtIntro As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button

End Class
