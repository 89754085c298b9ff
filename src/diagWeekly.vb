' A weekly shutdown dialog whose title names the user taken from diagUserScreen.currentUserSel. OK
' and Cancel set the DialogResult and close, and FormClosed then shows frmMainScreen.
Imports System.reflection

Public Class diagWeekly

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
        frmMainScreen.Show()
    End Sub

    Private Sub diagWeekly_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        frmMainScreen.Show()
    End Sub

    Private Sub diagWeekly_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The vbLf places the user's name at the start of the second line.
        lblWeeklyTitle.Text = "Select day and time when " & vbLf & diagUserScreen.currentUserSel & "’s computer will automatically shut down."
    End Sub
End Class
