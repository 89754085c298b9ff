' Acts as the application's main menu. On load it asks clsSystemInfo whether the current user is
' an administrator; for anyone else it writes an access-violation line through clsLog and exits.
' Each button hides this form and shows another form through that form's default instance, so
' moving between screens hands control from one form to the next rather than closing this one.
' Menu items open the About and help forms, open a web page through explorer, and open the general
' or shutdown logs through a new clsLog each time.
Imports PC_Sitter_Lite.clsLog

Public Class frmMainScreen

    Private Sub helpMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles helpMenu.Click

        Dim x As System.Windows.Forms.ToolStripItemCollection

        ' The drop-down collection is read through late binding on sender, so the member is
        ' resolved at run time instead of being checked by the compiler.
        x = sender.dropdownitems

    End Sub

    Private Sub CheckUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUpdatesToolStripMenuItem.Click

        MsgBox("you clicked check updates")

    End Sub

    Private Sub cc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Hide()

        diagLogonSelUser.Show()

    End Sub

    Private Sub btnShutdown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        diagUserScreen.Show()

        Me.Hide()

    End Sub

    Private Sub frmMainScreen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub frmMainScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim log As New clsLog
        Dim sysInfo As clsSystemInfo = New clsSystemInfo()

        ' Administrators need no action here; only the Else branch does anything.
        If sysInfo.isAdmin() Then


        Else
            'not an admin: log the attempt, then end application
            log.writeLine("PC Sitter Access violation. User " & System.Environment.UserName & " who is not an Administrator attempted to access PC Sitter!")

            ' Application.Exit returns to this handler, so the remaining line below still runs
            ' before the application shuts down.
            Application.Exit()

        End If


        log = Nothing


    End Sub

    Private Sub ViewLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim openLog As New clsLog
        ' A new clsLog is made for each click and released straight after, so the form keeps no
        ' log object between clicks.
        openLog.getLogs()
        openLog = Nothing

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click

        About.Visible = True

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub HowToStartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HowToStartToolStripMenuItem.Click

        'when clicked show the main Help form to
        'allow user to select topic
        frmMainHelp.Show()

    End Sub

    Private Sub OrderProVersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrderProVersionToolStripMenuItem.Click

        ' The address goes in double quotes so that explorer receives it as a single argument.
        Shell("explorer " & ControlChars.Quote & "http://www.softwarevendor.example/products.htm" & ControlChars.Quote, AppWinStyle.NormalFocus)

    End Sub

    Private Sub btnLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogon.Click

        ' Hide leaves this form loaded, so the same instance can be shown again later instead of
        ' being rebuilt.
        Me.Hide()

        diagLogonSelUser.Show()


    End Sub

    Private Sub btnAdmin_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdmin.Click

        diagAdmin.Show()

        Me.Hide()

    End Sub

    Private Sub btnShutdown_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShutdown.Click

        Me.Hide()

        diagUserScreen.Show()


    End Sub

    Private Sub btnReporting_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReporting.Click

        Me.Hide()

        frmHelpMain.Show()


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Hide()
        frmIntro.Show()

    End Sub

    Private Sub ViewLogToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim openLog As New clsLog
        openLog.getLogs()
        openLog = Nothing
    End Sub

    Private Sub ViewPCSitterShutdownLogToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewPCSitterShutdownLogToolStripMenuItem.Click

        Dim openShutdownLog As New clsLog
        ' The shutdown log is opened through its own method, getShutdownLogs, separate from the
        ' general log that getLogs opens.
        openShutdownLog.getShutdownLogs()
        openShutdownLog = Nothing

    End Sub
End Class
