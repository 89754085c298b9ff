''' <summary>
''' Report Writer: lists the PC Sitter accounts, shows the selected account's present settings in
''' rtbReport, and writes its settings report or logon/logoff report as a web page that is opened to
''' be read and printed.
''' </summary>
Public Class frmHelpMain

    Private Sub frmHelpMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lstBox As New clsUserListBox()
        reportUserListBox = lstBox.initBox(Me, 12, 10, 300, 200, "ReportUserListBox")
        Dim info As New clsUserInfo
        info.getSystemLists(Environment.MachineName)
        Call createUserList(info, True, reportUserListBox, False)
    End Sub

    ''' <summary>
    ''' Account name of the selected row. On XP Home the row's text is the full name and sub-item 1
    ''' the account name; elsewhere the other way round.
    ''' </summary>
    Private Function selectedName() As String
        Dim item As ListViewItem = reportUserListBox.SelectedItems(0)
        If My.Settings.osName = "XP Home" Then
            Return Trim(item.SubItems(1).Text.Replace("*", ""))
        Else
            Return Trim(item.Text.Replace("*", ""))
        End If
    End Function

    ''' <summary>
    ''' Full name of the selected row.
    ''' </summary>
    Private Function selectedFullName() As String
        Dim item As ListViewItem = reportUserListBox.SelectedItems(0)
        If My.Settings.osName = "XP Home" Then
            Return Trim(item.Text.Replace("*", ""))
        Else
            Return Trim(item.SubItems(1).Text.Replace("*", ""))
        End If
    End Function

    Private Function isSelected() As Boolean
        If reportUserListBox Is Nothing OrElse reportUserListBox.SelectedItems.Count = 0 Then
            MsgBox("Please select a user.", MsgBoxStyle.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Shows the selected account's present settings: the old NAME.txt is deleted so that getFile
    ''' writes a new one with net user.
    ''' </summary>
    Private Sub reportUserListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles reportUserListBox.SelectedIndexChanged
        If reportUserListBox.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim name As String = selectedName()
        rtbReport.Clear()
        If System.IO.File.Exists(name & ".txt") Then
            System.IO.File.Delete(name & ".txt")
        End If
        m_dynUserList.getFile(name & ".txt", rtbReport)
    End Sub

    Private Sub btnSettingsReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettingsReport.Click
        If Not isSelected() Then
            Exit Sub
        End If
        Dim name As String = selectedName()
        Dim file As String = CurDir() & "\" & name & "_settings.htm"
        Dim html As New clsHTMLGen
        html.writeFile(name, selectedFullName(), file)
        openFile(file)
    End Sub

    Private Sub btnLogonReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogonReport.Click
        If Not isSelected() Then
            Exit Sub
        End If
        Dim name As String = selectedName()
        Dim fullName As String = selectedFullName()
        Dim file As String = CurDir() & "\" & name & "_logon.htm"
        Dim evtLog As New clsEventLog
        Dim events As ArrayList = evtLog.getEventLog(name, fullName)
        Dim html As New clsHTMLGenEvtLog
        html.writeFile(name, fullName, file, events)
        openFile(file)
    End Sub

    ''' <summary>
    ''' Opens the report as the program opens files, with explorer.
    ''' </summary>
    Private Sub openFile(ByVal inFile As String)
        Shell("explorer """ & inFile & """", vbNormalFocus)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmHelpMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMainScreen.Show()
    End Sub
End Class
