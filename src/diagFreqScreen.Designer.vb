<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class diagFreqScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(diagFreqScreen))
        Me.btnNext = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.lblFreqUser = New System.Windows.Forms.Label()
        Me.txtTaskName = New System.Windows.Forms.TextBox()
        Me.lblTaskName = New System.Windows.Forms.Label()
        Me.rbtDaily = New System.Windows.Forms.RadioButton()
        Me.rbtWeekly = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNext.Location = New System.Drawing.Point(282, 293)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(67, 23)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(153, 294)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnBack.Location = New System.Drawing.Point(363, 293)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(67, 23)
        Me.btnBack.TabIndex = 4
        Me.btnBack.Text = "Back"
        '
        'lblFreqUser
        '
        Me.lblFreqUser.AutoSize = True
        Me.lblFreqUser.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblFreqUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFreqUser.Location = New System.Drawing.Point(175, 9)
        Me.lblFreqUser.Name = "lblFreqUser"
        Me.lblFreqUser.Size = New System.Drawing.Size(123, 15)
        Me.lblFreqUser.TabIndex = 5
        Me.lblFreqUser.Text = "Set Frequency for "
        '
        'txtTaskName
        '
        Me.txtTaskName.Enabled = False
        Me.txtTaskName.Location = New System.Drawing.Point(178, 63)
        Me.txtTaskName.Name = "txtTaskName"
        Me.txtTaskName.Size = New System.Drawing.Size(219, 20)
        Me.txtTaskName.TabIndex = 6
        '
        'lblTaskName
        '
        Me.lblTaskName.AutoSize = True
        Me.lblTaskName.Location = New System.Drawing.Point(175, 48)
        Me.lblTaskName.Name = "lblTaskName"
        Me.lblTaskName.Size = New System.Drawing.Size(62, 13)
        Me.lblTaskName.TabIndex = 7
        Me.lblTaskName.Text = "Task Name"
        '
        'rbtDaily
        '
        Me.rbtDaily.AutoSize = True
        Me.rbtDaily.Location = New System.Drawing.Point(178, 136)
        Me.rbtDaily.Name = "rbtDaily"
        Me.rbtDaily.Size = New System.Drawing.Size(218, 17)
        Me.rbtDaily.TabIndex = 8
        Me.rbtDaily.TabStop = True
        Me.rbtDaily.Text = "Daily. Every day, but let me select a time."
        Me.rbtDaily.UseVisualStyleBackColor = True
        '
        'rbtWeekly
        '
        Me.rbtWeekly.AutoSize = True
        Me.rbtWeekly.Enabled = False
        Me.rbtWeekly.Location = New System.Drawing.Point(178, 159)
        Me.rbtWeekly.Name = "rbtWeekly"
        Me.rbtWeekly.Size = New System.Drawing.Size(225, 17)
        Me.rbtWeekly.TabIndex = 9
        Me.rbtWeekly.TabStop = True
        Me.rbtWeekly.Text = "Weekly. Let me select the day(s) and time."
        Me.rbtWeekly.UseVisualStyleBackColor = True
        Me.rbtWeekly.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(177, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Perform This Task:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(64, 300)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(29, 13)
        Me.LinkLabel1.TabIndex = 21
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Help"
        '
        'diagFreqScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 331)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rbtWeekly)
        Me.Controls.Add(Me.rbtDaily)
        Me.Controls.Add(Me.lblTaskName)
        Me.Controls.Add(Me.txtTaskName)
        Me.Controls.Add(Me.lblFreqUser)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "diagFreqScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PC Sitter Shutdown Scheduler - Step 2"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblFreqUser As System.Windows.Forms.Label
    Friend WithEvents txtTaskName As System.Windows.Forms.TextBox
    Friend WithEvents lblTaskName As System.Windows.Forms.Label
    Friend WithEvents rbtDaily As System.Windows.Forms.RadioButton
    Friend WithEvents rbtWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
