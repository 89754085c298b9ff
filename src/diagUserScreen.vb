' A dialog that builds a user list box at load time and offers four actions on it: continue to an
' edit or frequency dialog, delete a user's scheduled shutdown, open help, or sort by column.
' Which stored name counts as the selection is chosen by isXPHome, which Load sets from
' My.Settings.osName. selectedUserName applies that choice for the delete actions. currentUserSel
' is also read by diagWeekly and passed to diagDaily_Edit. Every way of closing returns to
' frmMainScreen through FormClosed.
Imports System.reflection


Public Class diagUserScreen

    ''' <summary>
    ''' The title in diagWeekly and the call to diagDaily_Edit.editMode both read this name.
    ''' </summary>
    Public currentUserSel As String
    Dim clsLogger As New clsLog
    Public xpHomeSelUser As String
    Public isXPHome As Boolean = False
    ''' <summary>
    ''' The header currently sorted on; its text carries a "&gt; " or "&lt; " prefix that
    ''' ColumnClick strips before moving or flipping it.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        'User selects Cancel
        frmMainScreen.Show()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
        frmMainScreen.Show()
    End Sub
   
    ''' <summary>
    ''' This runs however the form closes, so the main screen reappears even when the title-bar
    ''' close is used.
    ''' </summary>
    Private Sub diagUserScreen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        frmMainScreen.Show()
    End Sub

    Private Sub diagUserScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the exact text "XP Home" switches selectedUserName over to xpHomeSelUser.
        If My.Settings.osName = "XP Home" Then
            isXPHome = True
        End If

        Dim lstX As Integer = 200
        Dim lstY As Integer = 10
        Dim lstWidth As Integer = 200
        Dim lstHeight As Integer = 200

        Dim lstBox As New clsUserListBox()
        ' This box is 200 by 200 at position 200,10 and becomes the form's shutdownUserListBox,
        ' whose ColumnClick is handled below.
        shutdownUserListBox = lstBox.initBox(Me, lstX, lstY, lstWidth, lstHeight, "ShutdownUserListBox")
        Dim info As New clsUserInfo
        info.getSystemLists(Environment.MachineName)

        Call createUserList(info, True, shutdownUserListBox, False)
        lblAsterisk.Text = "To configure shutdowns, " & vbLf & " select PC Sitter Account"
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' Moving on needs at least one selected row; otherwise the user only gets a prompt.
        If shutdownUserListBox.SelectedItems.Count > 0 Then
            ' One handler serves both captions: a caption containing "Edit" opens diagDaily_Edit
            ' for currentUserSel, and any other caption opens diagFreqScreen.
            If (sender.text.contains("Edit")) Then
                Me.Hide()
                diagDaily_Edit.Show()
                diagDaily_Edit.editMode(currentUserSel)
            Else
                diagFreqScreen.Show()
                Me.Hide()
            End If
        Else
            MsgBox("Please select a user.", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If MsgBox("Delete " & selectedUserName() & " 's scheduled shutdown?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim shut As New clsTasks()
            ' Two tasks are removed, the first with Nothing and the second with "text". The second
            ' is tried only if the first succeeds, and a failure at either step shows the same
            ' message.
            Dim ret As Boolean = shut.deleteTask(selectedUserName(), Nothing)
            shut = Nothing
            If ret Then
                shut = Nothing
                Dim shutText As New clsTasks()
                ret = shutText.deleteTask(selectedUserName(), "text")
                shutText = Nothing
                If ret Then
                    MsgBox("Successfully deleted " & selectedUserName() & "'s scheduled shutdown")
                Else
                    MsgBox("Problem deleting " & selectedUserName() & "'s scheduled shutdown." & vbLf & vbLf & "Please try again.")
                End If
            Else
                MsgBox("Problem deleting " & selectedUserName() & "'s scheduled shutdown." & vbLf & vbLf & "Please try again.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both deletions run without checking their results, and the success message follows.
    ''' </summary>
    Private Sub lnkDelete_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        If MsgBox("Delete " & currentUserSel & " 's scheduled shutdown?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim shutOne As New clsTasks()
            shutOne.deleteTask(selectedUserName(), Nothing)
            shutOne = Nothing

            Dim shutText As New clsTasks()
            shutText.deleteTask(selectedUserName(), "text")
            shutText = Nothing
            MsgBox("Successfully deleted " & currentUserSel & "'s scheduled shutdown")
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        frmMainHelp.Show()
    End Sub

    Private Function selectedUserName() As String
        Dim str As String
        If isXPHome Then
            str = xpHomeSelUser
        Else
            str = currentUserSel
        End If
        Return str
    End Function

    ''' <summary>
    ''' Worked example: a first click on "Name" sorts ascending and shows "&gt; Name". A second
    ''' click sees "&gt; ", so it sorts descending and shows "&lt; Name". A third click sorts
    ''' ascending again. A click on another column restores the old header text and sorts the new
    ''' column ascending.
    ''' </summary>
    Private Sub shutdownUserListBox_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles shutdownUserListBox.ColumnClick
        Dim new_sorting_column As ColumnHeader = shutdownUserListBox.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then
            sort_order = SortOrder.Ascending
        Else
            If new_sorting_column.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If
            ' Substring(2) works because every earlier click added a two-character prefix.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = new_sorting_column

        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' The comparer gets the column index and the order; Sort then reorders the items with it.
        Me.shutdownUserListBox.ListViewItemSorter = New clsListViewComparer(e.Column, sort_order)
        Me.shutdownUserListBox.Sort()

    End Sub
End Class
