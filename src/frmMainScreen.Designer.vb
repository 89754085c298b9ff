<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainScreen))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.helpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HowToStartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrderProVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewPCSitterShutdownLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.btnAdmin = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnReporting = New System.Windows.Forms.Button()
        Me.btnShutdown = New System.Windows.Forms.Button()
        Me.btnLogon = New System.Windows.Forms.Button()
        Dim ViewLogToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ViewLogToolStripMenuItem1
        '
        ViewLogToolStripMenuItem1.Name = "ViewLogToolStripMenuItem"
        ViewLogToolStripMenuItem1.Size = New System.Drawing.Size(223, 22)
        ViewLogToolStripMenuItem1.Tag = ""
        ViewLogToolStripMenuItem1.Text = "View Application Logs"
        AddHandler ViewLogToolStripMenuItem1.Click, AddressOf Me.ViewLogToolStripMenuItem_Click_1
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Silver
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.helpMenu, Me.UpdateToolStripMenuItem, Me.LogsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(749, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'helpMenu
        '
        Me.helpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HowToStartToolStripMenuItem, Me.AboutToolStripMenuItem, Me.CheckUpdatesToolStripMenuItem})
        Me.helpMenu.Name = "helpMenu"
        Me.helpMenu.Size = New System.Drawing.Size(40, 20)
        Me.helpMenu.Text = "Help"
        '
        'HowToStartToolStripMenuItem
        '
        Me.HowToStartToolStripMenuItem.Name = "HowToStartToolStripMenuItem"
        Me.HowToStartToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.HowToStartToolStripMenuItem.Text = "User Guides"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'CheckUpdatesToolStripMenuItem
        '
        Me.CheckUpdatesToolStripMenuItem.Name = "CheckUpdatesToolStripMenuItem"
        Me.CheckUpdatesToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.CheckUpdatesToolStripMenuItem.Text = "Check Updates"
        Me.CheckUpdatesToolStripMenuItem.Visible = False
        '
        'UpdateToolStripMenuItem
        '
        Me.UpdateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrderProVersionToolStripMenuItem})
        Me.UpdateToolStripMenuItem.Name = "UpdateToolStripMenuItem"
        Me.UpdateToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.UpdateToolStripMenuItem.Text = "Update"
        '
        'OrderProVersionToolStripMenuItem
        '
        Me.OrderProVersionToolStripMenuItem.Name = "OrderProVersionToolStripMenuItem"
        Me.OrderProVersionToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.OrderProVersionToolStripMenuItem.Text = "Check for Updates"
        '
        'LogsToolStripMenuItem
        '
        Me.LogsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {ViewLogToolStripMenuItem1, Me.ViewPCSitterShutdownLogToolStripMenuItem})
        Me.LogsToolStripMenuItem.Name = "LogsToolStripMenuItem"
        Me.LogsToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.LogsToolStripMenuItem.Text = "Logs"
        '
        'ViewPCSitterShutdownLogToolStripMenuItem
        '
        Me.ViewPCSitterShutdownLogToolStripMenuItem.Name = "ViewPCSitterShutdownLogToolStripMenuItem"
        Me.ViewPCSitterShutdownLogToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ViewPCSitterShutdownLogToolStripMenuItem.Text = "View PC Sitter Shutdown Log"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.btnAdmin)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.btnReporting)
        Me.Panel1.Controls.Add(Me.btnShutdown)
        Me.Panel1.Controls.Add(Me.btnLogon)
        Me.Panel1.Location = New System.Drawing.Point(12, 41)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 201)
        Me.Panel1.TabIndex = 7
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox5.Location = New System.Drawing.Point(13, 130)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(129, 51)
        Me.TextBox5.TabIndex = 20
        Me.TextBox5.TabStop = False
        Me.TextBox5.Text = "Start here to learn how to use PC Sitter."
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(8, 17)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(134, 111)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "Intro"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Location = New System.Drawing.Point(154, 128)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(134, 53)
        Me.TextBox4.TabIndex = 18
        Me.TextBox4.TabStop = False
        Me.TextBox4.Text = "Manage user accounts. Create/Delete PC Sitter Accounts."
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnAdmin
        '
        Me.btnAdmin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAdmin.BackgroundImage = CType(resources.GetObject("btnAdmin.BackgroundImage"), System.Drawing.Image)
        Me.btnAdmin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAdmin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdmin.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnAdmin.FlatAppearance.BorderSize = 0
        Me.btnAdmin.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnAdmin.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnAdmin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdmin.Location = New System.Drawing.Point(154, 16)
        Me.btnAdmin.Name = "btnAdmin"
        Me.btnAdmin.Size = New System.Drawing.Size(134, 111)
        Me.btnAdmin.TabIndex = 11
        Me.btnAdmin.Text = "Administration"
        Me.btnAdmin.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAdmin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAdmin.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Location = New System.Drawing.Point(585, 128)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(132, 53)
        Me.TextBox3.TabIndex = 16
        Me.TextBox3.TabStop = False
        Me.TextBox3.Text = "View and Print user PC Sitter settings and logon/logoff events."
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Location = New System.Drawing.Point(441, 128)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(132, 53)
        Me.TextBox2.TabIndex = 15
        Me.TextBox2.TabStop = False
        Me.TextBox2.Text = "Schedule when computer will automatically shutdown."
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Location = New System.Drawing.Point(298, 128)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(132, 53)
        Me.TextBox1.TabIndex = 17
        Me.TextBox1.TabStop = False
        Me.TextBox1.Text = "Manage user login hours. Select day and hour when user can log into this computer" & _
            "."
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnReporting
        '
        Me.btnReporting.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnReporting.BackgroundImage = CType(resources.GetObject("btnReporting.BackgroundImage"), System.Drawing.Image)
        Me.btnReporting.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnReporting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReporting.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnReporting.FlatAppearance.BorderSize = 0
        Me.btnReporting.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnReporting.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnReporting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReporting.Location = New System.Drawing.Point(585, 15)
        Me.btnReporting.Name = "btnReporting"
        Me.btnReporting.Size = New System.Drawing.Size(132, 111)
        Me.btnReporting.TabIndex = 14
        Me.btnReporting.Text = "Report Writer"
        Me.btnReporting.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnReporting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnReporting.UseVisualStyleBackColor = True
        '
        'btnShutdown
        '
        Me.btnShutdown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnShutdown.BackgroundImage = CType(resources.GetObject("btnShutdown.BackgroundImage"), System.Drawing.Image)
        Me.btnShutdown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnShutdown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnShutdown.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnShutdown.FlatAppearance.BorderSize = 0
        Me.btnShutdown.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnShutdown.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnShutdown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShutdown.Location = New System.Drawing.Point(441, 15)
        Me.btnShutdown.Name = "btnShutdown"
        Me.btnShutdown.Size = New System.Drawing.Size(132, 111)
        Me.btnShutdown.TabIndex = 13
        Me.btnShutdown.Text = "Shutdown Wizard"
        Me.btnShutdown.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnShutdown.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnShutdown.UseVisualStyleBackColor = True
        '
        'btnLogon
        '
        Me.btnLogon.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnLogon.BackgroundImage = CType(resources.GetObject("btnLogon.BackgroundImage"), System.Drawing.Image)
        Me.btnLogon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnLogon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLogon.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnLogon.FlatAppearance.BorderSize = 0
        Me.btnLogon.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnLogon.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnLogon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogon.Location = New System.Drawing.Point(298, 16)
        Me.btnLogon.Name = "btnLogon"
        Me.btnLogon.Size = New System.Drawing.Size(132, 111)
        Me.btnLogon.TabIndex = 12
        Me.btnLogon.Text = "Logon Wizard"
        Me.btnLogon.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLogon.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnLogon.UseVisualStyleBackColor = True
        '
        'frmMainScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(749, 254)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmMainScreen"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PC Sitter Lite Main Screen"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents helpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HowToStartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrderProVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents btnAdmin As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnReporting As System.Windows.Forms.Button
    Friend WithEvents btnShutdown As System.Windows.Forms.Button
    Friend WithEvents btnLogon As System.Windows.Forms.Button
    Friend WithEvents LogsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewPCSitterShutdownLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
