''' <summary>
''' Second step of a wizard that schedules a task for the user picked on diagUserScreen. On load it
''' shows that user and proposes a task name. It then sends the user on to diagDaily or diagWeekly.
''' It reads the selection from diagUserScreen's isXPHome flag and its two name fields. It hides
''' itself rather than closing when moving between steps, and closing it returns to frmMainScreen.
''' </summary>
Public Class diagFreqScreen

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If rbtDaily.Checked = True Then
            Me.Hide()
            diagDaily.Show()
        End If

        ' Weekly is reached only through this button, since its CheckedChanged handler does
        ' nothing.
        If rbtWeekly.Checked = True Then
            Me.Hide()
            diagWeekly.Show()
        End If


    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmMainScreen.Show()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        diagUserScreen.Show()
        Me.Hide()

    End Sub

    ''' <summary>
    ''' However this form is closed, control goes back to the main screen.
    ''' </summary>
    Private Sub diagFreqScreen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMainScreen.Show()
    End Sub

    Private Sub diagFreqScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The XP Home flag picks which of diagUserScreen's two name fields holds the selection;
        ' the name is uppercased and appended on a new line under the label's existing text.
        If diagUserScreen.isXPHome Then
            lblFreqUser.Text &= "" & vbLf & UCase(diagUserScreen.xpHomeSelUser)
        Else
            lblFreqUser.Text &= "" & vbLf & UCase(diagUserScreen.currentUserSel)
        End If
        'User Selected

        If diagUserScreen.isXPHome Then
            ' Spaces become underscores, so a user "Home User" gives the proposed name
            ' PC_Sitter_Home_User.
            txtTaskName.Text = "PC_Sitter_" & diagUserScreen.xpHomeSelUser.Replace(" ", "_")
        Else

            txtTaskName.Text = "PC_Sitter_" & diagUserScreen.currentUserSel.Replace(" ", "_")
        End If
        ' Both options start cleared; unchecking raises CheckedChanged, but the handlers act only
        ' when the sender is checked, so this does not navigate.
        rbtDaily.Checked = False
        rbtWeekly.Checked = False

    End Sub

    Private Sub rbtDaily_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtDaily.CheckedChanged
        ' Selecting Daily moves on at once, without waiting for Next.
        If sender.checked = True Then
            Me.Hide()
            diagDaily.Show()
        End If
    End Sub

    Private Sub rbtWeekly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtWeekly.CheckedChanged
        If sender.checked = True Then

        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        frmMainHelp.Show()

    End Sub
End Class
