
''' <summary>
''' Administration's Set Limits and Remove Limits, and the Report Writer, through the screens.
''' </summary>
Public Class AdminTests

    <Fact>
    Public Sub SetLimitsMovesTheAccountToUsersAndMarksIt()
        Using m As New Machine
            ' The account is made without AddAccount, so it has no comment from the program and is
            ' in Administrators. Its row therefore shows as unlimited, and Remove Limits is
            ' disabled.
            m.Net("user kid /add /fullname:""Kid Account""")
            m.Net("localgroup Administrators kid /add")
            Dim admin = My.MyProject.Forms.diagAdmin
            admin.Show()
            Machine.ClickRow(admin, "AdminUserListBox", "kid")
            Assert.False(admin.btnRemLimits.Enabled)
            ' Yes accepts the warning, which names the account and group in capitals, and Set
            ' Limits then goes ahead.
            Using boxes As New MsgBoxes(DialogResult.Yes)
                admin.btnSetLimits.PerformClick()
                Assert.StartsWith("KID is part of the ADMINISTRATORS group.", boxes.Texts.Single())
            End Using
            ' net now shows the program's comment and Users as the only group, and the list row is
            ' redrawn as kid* in red.
            Dim shown = m.Net("user kid")
            Assert.Matches("Comment +Modified by PC Sitter: ", shown)
            Assert.Matches("Local Group Memberships +\*Users *\n", shown)
            Dim row = CType(admin.Controls("AdminUserListBox"), ListView).Items.Cast(Of ListViewItem)().Single(Function(r) r.Text.StartsWith("kid"))
            Assert.Equal("kid*", row.Text)
            Assert.Equal(Color.Red, row.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveLimitsRestoresTheAccountAndDeletesItsShutdown()
        Using m As New Machine
            ' The test starts from a limited account with hours and two scheduled tasks, so Remove
            ' Limits has a comment, hours and task files to undo.
            m.AddAccount("kid", "Kid Account", limited:=True)
            m.Net("user kid /time:M,08:00-12:00")
            Dim tasks As New clsTasks
            tasks.createTask("kid", Nothing, "Daily", Today, #5:00:00 PM#, True)
            tasks.createTextTask("kid", Nothing, "Daily", Today, #5:00:00 PM#, True)
            Dim admin = My.MyProject.Forms.diagAdmin
            admin.Show()
            Machine.ClickRow(admin, "AdminUserListBox", "kid*")
            Assert.False(admin.btnSetLimits.Enabled)
            Using boxes As New MsgBoxes
                admin.btnRemLimits.PerformClick()
                Assert.Empty(boxes.Texts)
            End Using
            ' The comment is emptied, hours go back to All, Administrators is the only group, no
            ' task file is left, and the row loses its asterisk.
            Dim shown = m.Net("user kid")
            Assert.Matches("Comment +\n", shown)
            Assert.Matches("Logon hours allowed +All", shown)
            Assert.Matches("Local Group Memberships +\*Administrators *\n", shown)
            Assert.Empty(m.TaskFiles())
            Assert.Equal("kid", CType(admin.Controls("AdminUserListBox"), ListView).Items.Cast(Of ListViewItem)().Single().Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReportWriterShowsTheAccountAndWritesItsSettingsReport()
        Using m As New Machine
            m.AddAccount("kid", "Kid Account", limited:=True)
            Call New clsMakeBatchs().makeFiles()
            Call New clsTasks().createTask("kid", Nothing, "Daily", Today, #5:00:00 PM#, True)
            ' A task whose name starts the same, that ran after kid's never did.
            Call New clsTasks().createTask("kiddo", Nothing, "Daily", Today, #6:00:00 PM#, True)
            ' Only kiddo's job file gets a last-run line, so kid's task keeps no run time while a
            ' task whose name starts the same does.
            File.AppendAllText(Path.Combine(m.WinDir, "Tasks", "PCSit_kiddo.job"), "MostRecentRunTime=2026-12-15 18:00:00" & vbLf)
            Dim writer = My.MyProject.Forms.frmHelpMain
            writer.Show()
            ' Clicking the row fills the report box with the account's summary, opening with the
            ' user name label.
            Machine.ClickRow(writer, "ReportUserListBox", "kid")
            Assert.StartsWith("User name...", writer.rtbReport.Text)
            Assert.Contains("Kid Account", writer.rtbReport.Text)

            ' The settings report is written as kid_settings.htm in the install folder. It has the
            ' account in capitals and the trigger in DailyTrigger's wording, which en-US formats
            ' as 5:00 PM.
            writer.btnSettingsReport.PerformClick()
            Dim report = m.Install & "\kid_settings.htm"
            Dim html = File.ReadAllText(report)
            Assert.Contains("Report For KID", html)
            Assert.Contains("At 5:00 PM every day", html)
            Assert.Contains("Never", html)
            Assert.Contains("Successfull Shutdown", html)
            ' The report's Windows-style path is what reaches explorer, and ExplorerLog waits for
            ' it because the program does not.
            Assert.Equal(report, m.ExplorerLog())
        End Using
    End Sub

    <Fact>
    Public Sub ReportWriterWritesTheAccountsLogonEvents()
        Using m As New Machine
            m.AddAccount("kid", "", limited:=True)
            ' Registers the Winlogon source in the Security log of this test's own event store,
            ' then writes kid's logon and logoff and one logon of bob.
            Diagnostics.EventLog.CreateEventSource(New Diagnostics.EventSourceCreationData("Winlogon", "Security"))
            ' The workstation name carries markup, which the report has to escape as HTML
            ' entities.
            Diagnostics.EventLog.WriteEntry("Winlogon", "Successful Logon:" & vbLf & "User Name: kid" & vbLf & "Workstation Name: <b>PC1</b>", Diagnostics.EventLogEntryType.SuccessAudit, 528)
            Diagnostics.EventLog.WriteEntry("Winlogon", "Successful Logon:" & vbLf & "User Name: bob" & vbLf & "Logon Type: 2", Diagnostics.EventLogEntryType.SuccessAudit, 528)
            Diagnostics.EventLog.WriteEntry("Winlogon", "User Logoff:" & vbLf & "User Name: kid" & vbLf & "Logon Type: 2", Diagnostics.EventLogEntryType.SuccessAudit, 538)
            Dim writer = My.MyProject.Forms.frmHelpMain
            writer.Show()
            Machine.ClickRow(writer, "ReportUserListBox", "kid")
            ' The logon report keeps only kid's entries and is read by its bare name from the
            ' install folder, the working directory.
            writer.btnLogonReport.PerformClick()
            Dim html = File.ReadAllText("kid_logon.htm")
            Assert.Contains("Successful Logon", html)
            Assert.Contains("User Logoff", html)
            Assert.DoesNotContain("bob", html)
            Assert.Contains("&lt;b&gt;PC1&lt;/b&gt;", html)
            Assert.Equal(m.Install & "\kid_logon.htm", m.ExplorerLog())
        End Using
    End Sub
End Class
