''' <summary>
''' Step one of the Logon Wizard: choose the PC Sitter account whose logon hours are set in
''' diagLogonSelHours.
''' </summary>
Public Class diagLogonSelUser

    ''' <summary>
    ''' Account name of the selected account, set by m_dynUserList.ClickListItem.
    ''' </summary>
    Public currentSelUser As String
    ''' <summary>
    ''' On XP Home the full name of the selected account, set by m_dynUserList.ClickListItem.
    ''' </summary>
    Public xpHomeSelUser As String

    Private Sub diagLogonSelUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lstBox As New clsUserListBox()
        logonUserListBox = lstBox.initBox(Me, 170, 10, 300, 200, "LogonUserListBox")
        Dim info As New clsUserInfo
        info.getSystemLists(Environment.MachineName)
        Call createUserList(info, True, logonUserListBox, False)
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If logonUserListBox.SelectedItems.Count > 0 Then
            Me.Hide()
            diagLogonSelHours.Show()
        Else
            MsgBox("Please select a user.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' However this dialog closes, the main screen is shown again.
    ''' </summary>
    Private Sub diagLogonSelUser_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMainScreen.Show()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        frmMainHelp.Show()
    End Sub
End Class
