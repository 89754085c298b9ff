''' <summary>
''' Administration: lists every account of this computer (the ones PC Sitter limits in red with "*")
''' and sets or removes PC Sitter limits on the selected one.
''' </summary>
Public Class diagAdmin

    ''' <summary>
    ''' Account name of the selected row, set by m_dynUserList.ClickListItem.
    ''' </summary>
    Public currentUserSel As String

    Private adminUserListBox As ListView
    Private info As clsUserInfo

    Private Sub diagAdmin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        createList()
    End Sub

    ''' <summary>
    ''' Builds the account list and fills it with every account. Both limit buttons stay disabled
    ''' until an account is clicked.
    ''' </summary>
    Private Sub createList()
        Dim lstBox As New clsUserListBox()
        adminUserListBox = lstBox.initBox(Me, 170, 10, 300, 200, "AdminUserListBox")
        info = New clsUserInfo
        info.getSystemLists(Environment.MachineName)
        Call createUserList(info, True, adminUserListBox, True)
        currentUserSel = Nothing
        btnSetLimits.Enabled = False
        btnRemLimits.Enabled = False
    End Sub

    ''' <summary>
    ''' Replaces the list with a fresh one, so that it shows the accounts' present state. A fresh
    ''' ListView is used because createUserList hooks ClickListItem to the list it fills.
    ''' </summary>
    Private Sub refreshList()
        Me.Controls.Remove(adminUserListBox)
        adminUserListBox.Dispose()
        adminUserListBox = Nothing
        createList()
    End Sub

    ''' <summary>
    ''' Disables the limit button named inButtonName; with inEnableOthers True the other limit
    ''' button is enabled.
    ''' </summary>
    Public Sub disableButtons(ByVal inButtonName As String, ByVal inEnableOthers As Boolean)
        For Each btn As Button In New Button() {btnSetLimits, btnRemLimits}
            If btn.Name.Equals(inButtonName) Then
                btn.Enabled = False
            ElseIf inEnableOthers Then
                btn.Enabled = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enables both limit buttons.
    ''' </summary>
    Public Sub enableButtons()
        btnSetLimits.Enabled = True
        btnRemLimits.Enabled = True
    End Sub

    Private Sub btnSetLimits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetLimits.Click
        modifyAccount(True)
    End Sub

    Private Sub btnRemLimits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemLimits.Click
        modifyAccount(False)
    End Sub

    ''' <summary>
    ''' Sets (inMakeAccount True) or removes the limits of the selected account with the shared
    ''' cls_ModifyUserAcct, then shows the list again.
    ''' </summary>
    Private Sub modifyAccount(ByVal inMakeAccount As Boolean)
        If currentUserSel = Nothing Or adminUserListBox.SelectedItems.Count = 0 Then
            MsgBox("Please select a user.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim groupInfo As New clsGroupInfo
        Dim acct As cls_ModifyUserAcct = m_dynUserList.cls_ModifyUserAcct

        acct.CurUser = currentUserSel
        acct.OldGroups = groupInfo.getGroups(info, Environment.MachineName, currentUserSel)
        acct.isPcSitter = m_dynUserList.isPcSitter(adminUserListBox.SelectedItems(0).SubItems(2).Text, adminUserListBox)
        acct.runCommand(inMakeAccount)

        refreshList()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub diagAdmin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMainScreen.Show()
    End Sub
End Class
