' Creates, edits, deletes and displays Windows scheduled tasks through the TaskScheduler library's
' ScheduledTasks, Task and DailyTrigger types: one task runs run_shutdown.bat to log a user off,
' and a "_text" task runs run_text.bat to warn that user first. Most methods build the task name
' the same way: "PCSit_" plus the name with its spaces removed, cut short when longer than ten
' characters. createTask and createTextTask make the pair, editTask moves their daily start, and
' deleteTask removes one. getPropPages and getSettings show or read existing tasks. Each method
' opens and disposes its own ScheduledTasks, while the constructor records every task name in
' taskNames.
#Region " Imports "

Imports TaskScheduler
#End Region

Public Class clsTasks

#Region " Class-level Variables "
    ''' <summary>
    ''' Holds every task name the scheduler listed when the object was built; getnames fills it, and
    ''' nothing here refreshes it after a create or delete.
    ''' </summary>
    Private taskNamesValue As New ArrayList
    ''' <summary>
    ''' Set by getPropPages: True once at least one matching task was opened for editing, and left
    ''' unchanged when the scheduler lists no tasks at all.
    ''' </summary>
    Private taskFoundValue As Boolean
    ''' <summary>
    ''' Receives the failure lines from editing, deleting and creating, and the outcome of each
    ''' deletion.
    ''' </summary>
    Private lLogger As New clsLog
    ''' <summary>
    ''' This field and the setting fields below it are filled by getSettings from a single task, all
    ''' as text.
    ''' </summary>
    Private freqValue As String
    Private nextRunTimeValue As String
    Private lastRunTimeValue As String
    Private maxRunTimeValue As String
    Private creatorValue As String
    Private hiddenValue As Boolean
    Private statusValue As String
    Private workDirValue As String
    Private appNameValue As String

#End Region

    Public Sub New()
        ' Reading the task list here means taskNames is populated as soon as the object exists,
        ' with no separate load call.
        getnames()
    End Sub

#Region " Class-level Properties "

    Public Property appName() As String
        Get
            Return appNameValue
        End Get
        Set(ByVal Value As String)
            appNameValue = Value
        End Set

    End Property
    Public Property workDir() As String
        Get
            Return workDirValue
        End Get
        Set(ByVal Value As String)
            workDirValue = Value
        End Set

    End Property
    Public Property lastRunTime() As String
        Get
            Return lastRunTimeValue
        End Get
        Set(ByVal Value As String)
            lastRunTimeValue = Value
        End Set

    End Property
    Public Property status() As String
        Get
            Return statusValue
        End Get
        Set(ByVal Value As String)
            statusValue = Value
        End Set

    End Property

    Public Property hidden() As Boolean
        Get
            Return hiddenValue
        End Get
        Set(ByVal Value As Boolean)
            hiddenValue = Value
        End Set

    End Property

    Public Property creator() As String
        Get
            Return creatorValue
        End Get
        Set(ByVal Value As String)
            creatorValue = Value
        End Set

    End Property

    Public Property maxRunTime() As String
        Get
            Return maxRunTimeValue
        End Get
        Set(ByVal Value As String)
            maxRunTimeValue = Value
        End Set

    End Property

    Public Property nextRunTime() As String
        Get
            Return nextRunTimeValue
        End Get
        Set(ByVal Value As String)
            nextRunTimeValue = Value
        End Set

    End Property

    Public Property freq() As String
        Get
            Return freqValue
        End Get
        Set(ByVal Value As String)
            freqValue = Value
        End Set

    End Property

    Public Property taskNames() As ArrayList
        Get
            ' Returns the object's own list, not a copy, so a caller that changes it changes this
            ' object's record of names.
            Return taskNamesValue
        End Get
        Set(ByVal Value As ArrayList)
            taskNamesValue = Value
        End Set

    End Property

    Public Property taskFound() As Boolean
        Get
            Return taskFoundValue
        End Get
        Set(ByVal Value As Boolean)
            taskFoundValue = Value
        End Set

    End Property

#End Region

#Region " Methods "
    ''' <summary>
    ''' For a Daily trigger, finds the task matching the name built from the user's names and
    ''' inTaskType, then moves its begin date and start time. Returns True if at least one matching
    ''' task was saved. Any other inTrigger value saves nothing and returns False.
    ''' </summary>
    Public Function editTask(ByVal inUserName As String, ByVal inXPFullName As String, _
     ByVal inTrigger As String, ByVal inDate As Date, ByVal inTime As Date, ByVal inTaskType As String) As Boolean
        Dim lCounter
        Dim revisedName As String
        Dim taskSuccess As Boolean
        Dim lSTS As New ScheduledTasks
        Dim lDailyTrigger As DailyTrigger
        Dim fullTaskNames() As String = lSTS.GetTaskNames

        For lCounter = 0 To fullTaskNames.Length - 1
            If inXPFullName <> Nothing Then
                revisedName = "PCSit_" & inXPFullName.Replace(" ", "")
                ' Worked example: "John Smith" gives "PCSit_JohnSmith" (15 characters), so it is
                ' cut to Left("JohnSmith", 10 / 3), where the Double 3.33 is converted to Integer
                ' 3, giving "PCSit_Joh". The third is taken of the original length, spaces
                ' included.
                If revisedName.Length > 10 Then
                    revisedName = "PCSit_" & Left(inXPFullName.Replace(" ", ""), (inXPFullName.Length / 3))
                End If
                ' Log-off tasks end in ".job" and warning tasks in "_text.job", so "PCSit_Joh"
                ' looks for "PCSit_Joh.job" or "PCSit_Joh_text.job". A listed name must carry that
                ' suffix to match.
                If inTaskType <> "text" Then
                    revisedName = Trim(revisedName.Replace(" ", "_") & ".job")
                Else
                    revisedName = Trim(revisedName.Replace(" ", "_") & "_text.job")
                End If
            Else
                revisedName = "PCSit_" & inUserName.Replace(" ", "")
                If revisedName.Length > 10 Then
                    revisedName = "PCSit_" & Left(inUserName.Replace(" ", ""), (inUserName.Length / 3))
                End If
                If inTaskType <> "text" Then
                    revisedName = Trim(revisedName.Replace(" ", "_") & ".job")
                Else
                    revisedName = Trim(revisedName.Replace(" ", "_") & "_text.job")
                End If
            End If
           

            ' Both sides are upper-cased, so the match ignores case.
            If UCase(fullTaskNames(lCounter)) = UCase(revisedName) Then
                Dim lTask As TaskScheduler.Task = lSTS.OpenTask(fullTaskNames(lCounter))
                Try
                    If inTrigger.Equals("Daily") Then
                        ' Only a task with a single trigger is edited here; with more, the user is
                        ' sent to the advanced pages and the loop moves on without saving.
                        If lTask.Triggers.Count > 1 Then
                            MsgBox("Too many triggers(" & lTask.Triggers.Count & "). Use the Advanced button below.")
                            Continue For
                        End If
                        ' The first trigger is used as a DailyTrigger; if it is another kind, or
                        ' missing, the exception is logged below and the task is not saved.
                        lDailyTrigger = lTask.Triggers(0)
                        lDailyTrigger.BeginDate = inDate
                        ' Warning tasks start one minute before inTime, matching createTextTask.
                        ' At 00:00, AddMinutes(-1) rolls back to 23:59, so hour 23 and minute 59
                        ' are stored.
                        If fullTaskNames(lCounter).Contains("_text") Then
                            lDailyTrigger.StartHour = inTime.AddMinutes(-1).Hour
                            lDailyTrigger.StartMinute = inTime.AddMinutes(-1).Minute
                        Else
                            lDailyTrigger.StartHour = inTime.Hour
                            lDailyTrigger.StartMinute = inTime.Minute
                        End If

                        ' A timestamp is appended on each edit, so the comment grows with every
                        ' update.
                        lTask.Comment = lTask.Comment & " Updated by PC Sitter:" & Now
                        lTask.Save()
                        taskSuccess = True
                        Continue For
                    End If

                Catch ex As Exception
                    ' Failures are only logged, and taskSuccess keeps whatever an earlier match
                    ' set.
                    lLogger.writeLine("Problem updating a task for " & inUserName & "-" & ex.StackTrace)
                End Try
            End If
        Next lCounter
        lSTS.Dispose()
        Return taskSuccess
    End Function

    ''' <summary>
    ''' Deletes the log-off task, or with inTaskType "text" the warning task, named from the account
    ''' name alone. The result starts True and each matching deletion sets it from DeleteTask's
    ''' answer, so a name with no task returns True. An exception is logged without changing it.
    ''' </summary>
    Public Function deleteTask(ByVal inUserName As String, ByVal inTaskType As String) As Boolean
        Dim lCounter
        Dim revisedName As String
        Dim inReturnVal As Boolean
        Dim lSTS As New ScheduledTasks
        inReturnVal = True
        ' Worked example: "Amy" gives "PCSit_Amy" (9 characters), which is kept whole and becomes
        ' "PCSit_Amy.job" or "PCSit_Amy_text.job".
        revisedName = "PCSit_" & inUserName.Replace(" ", "")
        If revisedName.Length > 10 Then
            revisedName = "PCSit_" & Left(inUserName.Replace(" ", ""), (inUserName.Length / 3))
        End If
        If inTaskType <> "text" Then
            revisedName = Trim(revisedName.Replace(" ", "_") & ".job")
        Else
            revisedName = Trim(revisedName.Replace(" ", "_") & "_text.job")
        End If

        Dim fullTaskNames() As String = lSTS.GetTaskNames
        For lCounter = 0 To fullTaskNames.Length - 1
            If UCase(fullTaskNames(lCounter)) = UCase(revisedName) Then
                Try
                    Dim result = lSTS.DeleteTask(fullTaskNames(lCounter))
                    If result = True Then
                        lLogger.writeLine("Successfully deleted this task: " & revisedName)
                        inReturnVal = True
                    Else
                        lLogger.writeLine("Problem deleting this task: " & revisedName)
                        inReturnVal = False
                    End If


                Catch ex As Exception
                    lLogger.writeLine("Problem deleting a task " & revisedName & "-" & ex.StackTrace)
                End Try
            End If
        Next lCounter

        lSTS.Dispose()
        Return inReturnVal
    End Function

    ''' <summary>
    ''' Creates the log-off task under the short name with no suffix. For a Daily trigger it adds
    ''' the trigger, program, account and comment before saving; any other trigger value saves the
    ''' task without them. It then runs copy_bat.bat.
    ''' </summary>
    Public Function createTask(ByVal inUserName As String, ByVal inXPFullName As String, _
    ByVal inTrigger As String, ByVal inDate As Date, ByVal inTime As Date, ByVal inHideTask As Boolean) As Boolean
        Dim lSTS As New ScheduledTasks
        ' Built with the time already; the begin date and start fields are set again below once
        ' the trigger is known to be Daily.
        Dim lDailyTrigger As New DailyTrigger(inTime.Hour, inTime.Minute)
        Dim revisedName
        Dim logOffTask As TaskScheduler.Task
        Dim applicationName

        Try
            If inXPFullName <> Nothing Then
                revisedName = "PCSit_" & inXPFullName.Replace(" ", "")
                If revisedName.Length > 10 Then
                    revisedName = "PCSit_" & Left(inXPFullName.Replace(" ", ""), (inXPFullName.Length / 3))
                End If
            Else
                revisedName = "PCSit_" & inUserName.Replace(" ", "")
                If revisedName.Length > 10 Then
                    revisedName = "PCSit_" & Left(inUserName.Replace(" ", ""), (inUserName.Length / 3))
                End If
            End If

            logOffTask = lSTS.CreateTask(revisedName)
            If inTrigger.Equals("Daily") Then
                lDailyTrigger.BeginDate = inDate
                lDailyTrigger.StartHour = inTime.Hour
                lDailyTrigger.StartMinute = inTime.Minute
                logOffTask.Triggers.Add(lDailyTrigger)

                logOffTask.NextRunTimeAfter(Now.Date)

                Dim lSysInfo As New clsSystemInfo
                Dim sysDriveResult = lSysInfo.getSystemDrive
                ' With a known system drive the batch file gets a full path, for example
                ' "C:\Program Files\PC Sitter\run_shutdown.bat" when getSystemDrive returns "C";
                ' otherwise only the bare file name is used.
                If sysDriveResult <> "" Then
                    applicationName = sysDriveResult + ":\Program Files\PC Sitter\" & "run_shutdown.bat"
                Else
                    applicationName = "run_shutdown.bat"
                End If
                logOffTask.ApplicationName = applicationName
                ' The batch file always receives the account name, even when the task is named
                ' from the full name.
                logOffTask.Parameters = inUserName
                logOffTask.Flags = TaskFlags.RunOnlyIfLoggedOn
                ' Runs as the local account MachineName\inUserName with no password, alongside the
                ' run-only-if-logged-on flag set above.
                logOffTask.SetAccountInformation(Environment.MachineName & "\" & inUserName, Nothing)
                logOffTask.Hidden = inHideTask
                If inXPFullName <> Nothing Then
                    logOffTask.Comment = "PC Sitter Shutdown Task. This task will log off " & inXPFullName & "."
                Else
                    logOffTask.Comment = "PC Sitter Shutdown Task. This task will log off " & inUserName & "."
                End If

            End If
            logOffTask.Save()
        Catch ex As Exception
            If inXPFullName <> Nothing Then
                MsgBox("Problem creating a task for " & inXPFullName & vbLf & vbLf & ex.Message)
            Else
                MsgBox("Problem creating a task for " & inUserName & vbLf & vbLf & ex.Message)
            End If

            lLogger.writeLine("Problem creating a task for " & inUserName & "-" & ex.StackTrace)
            createTask = False
        End Try
        'Create the locked out and message batch files.

        Try
            ' This step runs even when task creation failed, and its outcome alone sets the value
            ' returned: True only when runBatchCommands reports success.
            Dim lAcctMod As cls_ModifyUserAcct = m_dynUserList.cls_ModifyUserAcct
            If lAcctMod.runBatchCommands("copy_bat.bat") Then
                createTask = True
            Else
                createTask = False
            End If

        Catch ex As Exception
            lLogger.writeLine("Problem copy shutdown batch files for " & inUserName & "-" & ex.StackTrace)
            createTask = False
        End Try
        lSTS.Dispose()
        Return createTask

    End Function

    ''' <summary>
    ''' Creates the warning task, named like the log-off task plus "_text" and set to start one
    ''' minute earlier. Returns True once saved, and False after any exception, which is both shown
    ''' and logged.
    ''' </summary>
    Public Function createTextTask(ByVal inUserName As String, ByVal inXPFullName As String, _
ByVal inTrigger As String, ByVal inDate As Date, ByVal inTime As Date, ByVal inHideTask As Boolean) As Boolean
        Dim lSTS As New ScheduledTasks
        Dim lDailyTrigger As New DailyTrigger(inTime.Hour, inTime.Minute)
        Dim revisedName
        Dim autoMsgTask As TaskScheduler.Task
        Dim applicationName

        Try
            If inXPFullName <> Nothing Then
                revisedName = "PCSit_" & inXPFullName.Replace(" ", "")
                If revisedName.Length > 10 Then
                    ' The length test is made before "_text" is added, so "John Smith" gives
                    ' "PCSit_Joh_text" and "Amy" gives "PCSit_Amy_text" even though that is 14
                    ' characters.
                    revisedName = "PCSit_" & Left(inXPFullName.Replace(" ", ""), (inXPFullName.Length / 3)) & "_text"
                Else
                    revisedName = "PCSit_" & inXPFullName.Replace(" ", "") & "_text"
                End If
            Else
                revisedName = "PCSit_" & inUserName.Replace(" ", "")
                If revisedName.Length > 10 Then
                    revisedName = "PCSit_" & Left(inUserName.Replace(" ", ""), (inUserName.Length / 3)) & "_text"
                Else
                    revisedName = "PCSit_" & inUserName.Replace(" ", "") & "_text"
                End If
            End If

            autoMsgTask = lSTS.CreateTask(revisedName)
            If inTrigger.Equals("Daily") Then
                lDailyTrigger.BeginDate = inDate
                ' One minute before inTime, so 18:00 becomes 17:59; editTask applies the same
                ' offset to names containing "_text".
                lDailyTrigger.StartHour = inTime.AddMinutes(-1).Hour
                lDailyTrigger.StartMinute = inTime.AddMinutes(-1).Minute
                autoMsgTask.Triggers.Add(lDailyTrigger)

                autoMsgTask.NextRunTimeAfter(Now.Date)

                Dim lSysInfo As New clsSystemInfo
                Dim sysDriveResult = lSysInfo.getSystemDrive
                If sysDriveResult <> "" Then
                    applicationName = sysDriveResult + ":\Program Files\PC Sitter\" & "run_text.bat"
                Else
                    applicationName = "run_text.bat"
                End If
                autoMsgTask.ApplicationName = applicationName
                autoMsgTask.Parameters = inUserName
                autoMsgTask.Flags = TaskFlags.RunOnlyIfLoggedOn
                autoMsgTask.SetAccountInformation(Environment.MachineName & "\" & inUserName, Nothing)
                autoMsgTask.Hidden = inHideTask
                If inXPFullName <> Nothing Then
                    autoMsgTask.Comment = "PC Sitter Task. This task will display a message alerting " & inXPFullName & " to save all work before PC Sitter shuts down."
                Else
                    autoMsgTask.Comment = "PC Sitter Task. This task will display a message alerting " & inUserName & " to save all work before PC Sitter shuts down."
                End If

            End If
            autoMsgTask.Save()
            createTextTask = True
        Catch ex As Exception
            If inXPFullName <> Nothing Then
                MsgBox("Problem creating a MESSAGE task for " & inXPFullName & vbLf & vbLf & ex.Message)
            Else
                MsgBox("Problem creating a MESSAGE task for " & inUserName & vbLf & vbLf & ex.Message)
            End If

            lLogger.writeLine("Problem creating a MESSAGE task for " & inUserName & "-" & ex.StackTrace)
            createTextTask = False
        End Try
        lSTS.Dispose()
        Return createTextTask

    End Function

    Private Function getShortName(ByVal inUserName As String) As String
        'Trim the task name so it can be used in longer bat file names.
        Dim revisedName
        ' Same shortening as the task methods, without a suffix: "John Smith" gives "PCSit_Joh".
        revisedName = "PCSit_" & inUserName.Replace(" ", "")
        If revisedName.Length > 10 Then
            revisedName = "PCSit_" & Left(inUserName.Replace(" ", ""), (inUserName.Length / 3))
        End If
        Return revisedName
    End Function

    ''' <summary>
    ''' Appends every scheduler task name to taskNames. Because the constructor calls it on a
    ''' freshly created list, each name appears once.
    ''' </summary>
    Private Sub getnames()
        Dim lCounter As Integer
        Dim upperBound As Integer
        Dim lSTS As New ScheduledTasks

        Dim fullList() As String = lSTS.GetTaskNames
        upperBound = fullList.Length
        If upperBound <> 0 Then
            For lCounter = 0 To fullList.Length - 1
                taskNames.Add(fullList(lCounter))
            Next
        End If
        lSTS.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the scheduler's property pages for the tasks named after the shortened name: the log-off
    ''' task and its "_text" task. taskFound tells whether any was found.
    ''' </summary>
    Public Sub getPropPages(ByVal inUserName As String, ByVal inXPFullName As String)
        Dim lCounter As Integer
        Dim revisedName As String
        Dim upperBound As Integer
        Dim lSTS As New ScheduledTasks

        Dim fullList() As String = lSTS.GetTaskNames
        upperBound = fullList.Length
        ' With no tasks at all only a message is shown, and taskFound keeps its previous value.
        If upperBound = 0 Then
            MsgBox("No tasks have been created.")
        Else

            'Create the task name by removing extra blanks and the username
            If inXPFullName <> Nothing Then
                revisedName = "PCSit_" & inXPFullName.Replace(" ", "")
                If revisedName.Length > 10 Then
                    revisedName = "PCSit_" & Left(inXPFullName.Replace(" ", ""), (inXPFullName.Length / 3))
                End If
            Else
                revisedName = "PCSit_" & inUserName.Replace(" ", "")
                If revisedName.Length > 10 Then
                    revisedName = "PCSit_" & Left(inUserName.Replace(" ", ""), (inUserName.Length / 3))
                End If
            End If

            taskFound = False
            For lCounter = 0 To fullList.Length - 1
                ' An exact match, as in editTask and deleteTask, so that another account's task
                ' whose name starts the same is left alone.
                If UCase(fullList(lCounter)) = UCase(revisedName & ".job") Or UCase(fullList(lCounter)) = UCase(revisedName & "_text.job") Then
                    ' Each match opens its own property pages, so a user with both tasks gets the
                    ' pages for each one in turn, in list order.
                    Dim lTask As TaskScheduler.Task = lSTS.OpenTask(fullList(lCounter))
                    lTask.DisplayForEdit()
                    taskFound = True
                End If
            Next
        End If

        lSTS.Dispose()
    End Sub

    ''' <summary>
    ''' Copies the named task's settings into the properties as text, opening the task afresh for
    ''' each value.
    ''' </summary>
    Public Sub getSettings(ByVal inTaskName As String)
        Dim lCounter = 0
        Dim lSTS As New ScheduledTasks
        Dim taskTriggers = lSTS.OpenTask(inTaskName).Triggers

        nextRunTime = lSTS.OpenTask(inTaskName).NextRunTime.ToString
        maxRunTime = lSTS.OpenTask(inTaskName).MaxRunTime.ToString
        creator = lSTS.OpenTask(inTaskName).Creator
        hidden = lSTS.OpenTask(inTaskName).Hidden
        lastRunTime = lSTS.OpenTask(inTaskName).MostRecentRunTime.ToString
        status = lSTS.OpenTask(inTaskName).Status.ToString
        workDir = lSTS.OpenTask(inTaskName).WorkingDirectory.ToString
        appName = lSTS.OpenTask(inTaskName).ApplicationName.ToString
        ' Each trigger overwrites freq, so it ends with the last trigger's text; a task with no
        ' triggers leaves freq unchanged.
        For lCounter = 0 To taskTriggers.count - 1
            freq = taskTriggers(lCounter).ToString
        Next
    End Sub
#End Region

End Class
