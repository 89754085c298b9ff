
''' <summary>
''' The Shutdown Wizard's tasks, through clsTasks as the wizard screens call it.
''' </summary>
Public Class ShutdownTests

    ''' <summary>
    ''' Fixed date so every expected start time is exact, for example Day.AddHours(17) is 5:00 PM on
    ''' 12/20/2026.
    ''' </summary>
    Private Shared ReadOnly Day As Date = #12/20/2026#

    ''' <summary>
    ''' getSettings must run first because it loads the named job's values into the instance, and
    ''' nextRunTime is read from that loaded state.
    ''' </summary>
    Private Shared Function StartOf(ByVal tasks As clsTasks, ByVal name As String) As Date
        tasks.getSettings(name)
        Return CDate(tasks.nextRunTime)
    End Function

    <Fact>
    Public Sub DailyShutdownIsCreatedMovedAndDeletedWithItsWarning()
        Using m As New Machine
            Dim tasks As New clsTasks
            ' The warning task gets the same account name plus "_text" in its job name, and its
            ' start is one minute before the shutdown's, so 5:00 PM becomes 4:59 PM.
            Assert.True(tasks.createTask("kid", Nothing, "Daily", Day, #5:00:00 PM#, True))
            Assert.True(tasks.createTextTask("kid", Nothing, "Daily", Day, #5:00:00 PM#, True))
            Assert.Equal({"PCSit_kid.job", "PCSit_kid_text.job"}, m.TaskFiles())

            ' A second clsTasks instance reads the jobs back, so these checks come from the stored
            ' jobs and not from values held in tasks.
            Dim shown As New clsTasks
            Assert.Equal(Day.AddHours(17), StartOf(shown, "PCSit_kid.job"))
            Assert.EndsWith("\Program Files\PC Sitter\run_shutdown.bat", shown.appName)
            Assert.Equal(Day.AddHours(17).AddMinutes(-1), StartOf(shown, "PCSit_kid_text.job"))
            Assert.EndsWith("run_text.bat", shown.appName)
            Assert.Contains("every day, starting 12/20/2026", m_dynUserList.getUserTasks("kid"))

            ' The last argument picks the job: Nothing edits the shutdown job and "text" edits the
            ' warning job. Moving to 6:30 PM puts the warning at 6:29 PM, still one minute
            ' earlier.
            Assert.True(tasks.editTask("kid", Nothing, "Daily", Day, #6:30:00 PM#, Nothing))
            Assert.True(tasks.editTask("kid", Nothing, "Daily", Day, #6:30:00 PM#, "text"))
            Assert.Equal(Day.AddHours(18.5), StartOf(shown, "PCSit_kid.job"))
            Assert.Equal(Day.AddHours(18.5).AddMinutes(-1), StartOf(shown, "PCSit_kid_text.job"))

            ' Once both jobs are deleted, no job files are left and the account's task summary
            ' falls back to "New".
            Assert.True(tasks.deleteTask("kid", Nothing))
            Assert.True(tasks.deleteTask("kid", "text"))
            Assert.Empty(m.TaskFiles())
            Assert.Equal("New", m_dynUserList.getUserTasks("kid"))
        End Using
    End Sub

    <Fact>
    Public Sub AdvancedShowsTheAccountsTasksAndTellsTheyWereFound()
        Using m As New Machine
            Dim tasks As New clsTasks
            tasks.createTask("kid", Nothing, "Daily", Day, #5:00:00 PM#, True)
            tasks.createTask("zed", Nothing, "Daily", Day, #5:00:00 PM#, True)
            Dim shown As New List(Of String)
            ' getPropPages blocks while its modal dialog is open. This timer ticks every 50 ms
            ' during that modal loop, and it closes each modal form the first time it sees that
            ' form's title. The recorded titles show which dialogs were opened.
            Using closer As New Timer With {.Interval = 50}
                AddHandler closer.Tick, Sub()
                                            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal AndAlso Not shown.Contains(d.Text)).ToList()
                                                shown.Add(f.Text)
                                                f.Close()
                                            Next
                                        End Sub
                closer.Start()
                tasks.getPropPages("kid", Nothing)
            End Using
            ' Only the dialog for the named account's job opens, even though "zed" also has a job.
            Assert.Equal({"PCSit_kid"}, shown)
            Assert.True(tasks.taskFound)
        End Using
    End Sub

    <Fact>
    Public Sub LongAccountNamesAreShortenedAlikeEverywhere()
        Using m As New Machine
            Dim tasks As New clsTasks
            ' Job names keep only the first four letters of a long account name, so "Christopher"
            ' becomes "Chri". Edit and delete still take the full name and reach the same
            ' shortened jobs.
            tasks.createTask("Christopher", Nothing, "Daily", Day, #5:00:00 PM#, True)
            tasks.createTextTask("Christopher", Nothing, "Daily", Day, #5:00:00 PM#, True)
            Assert.Equal({"PCSit_Chri.job", "PCSit_Chri_text.job"}, m.TaskFiles())
            Assert.Contains("every day", m_dynUserList.getUserTasks("Christopher"))
            Assert.True(tasks.editTask("Christopher", Nothing, "Daily", Day, #8:00:00 PM#, Nothing))
            Assert.Equal(Day.AddHours(20), StartOf(New clsTasks, "PCSit_Chri.job"))
            tasks.deleteTask("Christopher", Nothing)
            tasks.deleteTask("Christopher", "text")
            Assert.Empty(m.TaskFiles())
        End Using
    End Sub
End Class
