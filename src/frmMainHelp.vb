''' <summary>
''' The user guides: a topic per screen in lstTopics, the chosen topic's text in txtTopic.
''' </summary>
Public Class frmMainHelp

    ''' <summary>
    ''' Setting the index raises lstTopics_SelectedIndexChanged, so the first topic's guide text is
    ''' already shown when the form opens; lstTopics must hold at least one item, or this index is
    ''' out of range.
    ''' </summary>
    Private Sub frmMainHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstTopics.SelectedIndex = 0
    End Sub

    Private Sub lstTopics_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTopics.SelectedIndexChanged
        ' When the selection is cleared, SelectedItem is Nothing and CStr gives Nothing, which
        ' matches no Case, so getTopicText returns the empty string and txtTopic is emptied.
        txtTopic.Text = getTopicText(CStr(lstTopics.SelectedItem))
    End Sub

    ''' <summary>
    ''' The guide text of one topic of lstTopics.
    ''' </summary>
    Private Function getTopicText(ByVal inTopic As String) As String
        ' Each Case string must equal an item's text in lstTopics exactly; an item that is
        ' renamed, or added without a Case, falls to Case Else and shows a blank guide.
        Select Case inTopic
            Case "Administration"
                ' Each vbCrLf & vbCrLf pair leaves a blank line between paragraphs in txtTopic;
                ' the one string is built with line continuations and returned whole.
                Return "Administration lists the accounts of this computer, except the one you are using. " & _
                    "Accounts that PC Sitter limits are shown in red with a *." & vbCrLf & vbCrLf & _
                    "Set Limits: select an account that is not limited and click Set Limits. After you confirm, " & _
                    "the account is taken out of its groups (Administrators included), put in the Users group and " & _
                    "marked as modified by PC Sitter. It then appears in the Logon Wizard, the Shutdown Wizard " & _
                    "and the Report Writer." & vbCrLf & vbCrLf & _
                    "Remove Limits: select a limited account and click Remove Limits. Its scheduled shutdown is " & _
                    "deleted, it is made a member of Administrators again, and it may log on at any hour." & vbCrLf & vbCrLf & _
                    "Close returns to the main screen."
            ' The prompts this text mentions for all or no marked hours belong to the hours step
            ' of the Logon Wizard, so this text must change with that screen.
            Case "Logon Wizard"
                Return "The Logon Wizard sets the hours when a PC Sitter account may log on to this computer." & vbCrLf & vbCrLf & _
                    "Step 1: select a PC Sitter account. Its present logon hours are shown below the list. Click Next." & vbCrLf & vbCrLf & _
                    "Step 2: the grid has a row per day and a column per hour. Click or drag over the hours when " & _
                    "the account may log on: marked hours are allowed, the others are denied. Click Save Hours. " & _
                    "If every hour is marked you are asked whether to allow the account at any time; if none is " & _
                    "marked, whether never to allow it. Back returns to step 1."
            ' Only the Daily frequency is described, matching the daily shutdown that
            ' diagDailySuccess confirms.
            Case "Shutdown Wizard"
                Return "The Shutdown Wizard schedules when the computer automatically shuts down for a PC Sitter account." & vbCrLf & vbCrLf & _
                    "Step 1: select a PC Sitter account. If it already has a shutdown, the shutdown is shown, " & _
                    "the Next button reads Edit, and Delete removes the shutdown." & vbCrLf & vbCrLf & _
                    "Step 2: choose Daily (every day, at a time you select)." & vbCrLf & vbCrLf & _
                    "Step 3: choose the start date and the time, and click Save. Every day at that time the " & _
                    "account's user gets a warning to save their work, and a minute later the computer shuts down." & vbCrLf & vbCrLf & _
                    "Edit shows the saved time; change it and click Update. Make sure the shutdown comes after " & _
                    "the account's logon hours: the Report Writer shows them."
            ' Matches frmHelpMain, where clicking an account fills rtbReport and the two buttons
            ' write and open a web page.
            Case "Report Writer"
                Return "The Report Writer lists the PC Sitter accounts. Click an account to see its present " & _
                    "settings, including its logon hours." & vbCrLf & vbCrLf & _
                    "Settings Report writes the account's settings and scheduled shutdown as a web page and opens it." & vbCrLf & vbCrLf & _
                    "Logon/Logoff Report writes the account's logon and logoff events from the Windows Security " & _
                    "log as a web page and opens it." & vbCrLf & vbCrLf & _
                    "Print a report from the page that opens."
            ' Describes the Logs menu of frmMainScreen, which has no other topic of its own.
            Case "Logs"
                Return "The Logs menu of the main screen opens PC Sitter's records." & vbCrLf & vbCrLf & _
                    "View Application Logs opens the folder of PC Sitter's log, which records each change " & _
                    "PC Sitter makes to the accounts, with a new file every day." & vbCrLf & vbCrLf & _
                    "View PC Sitter Shutdown Log opens the Windows Task Scheduler log (SchedLgU.Txt), which " & _
                    "records when the scheduled shutdowns ran."
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' No FormClosed handler shows frmMainScreen here, so closing leaves the form that opened the
    ''' guide, such as diagLogonSelUser, as it was.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
