' Builds a per-user HTML report page and writes it to a given path. writeFile opens and reads the
' user's settings file through the shared clsUserSettings field, then writes a styled table in
' three parts. The first part is logon details from those settings, the second is the
' scheduled-task summary text from m_dynUserList, and the third is details for each scheduled task
' whose name matches the user, taken from clsTasks and TaskScheduler. The settings file must open
' before readFile runs and before any of its properties are read. writeBlankFile writes only an
' empty gray page to the same kind of path.
Imports System.IO
Imports System.IO.File

Public Class clsHTMLGen
    Dim fileObject As StreamReader
    Dim fileWriters As StreamWriter
    ''' <summary>
    ''' One settings object serves every call on this instance, so each writeFile call reopens and
    ''' rereads it for the requested user before using its properties.
    ''' </summary>
    Dim clsUserSettings As New clsSettingsFile

    ''' <summary>
    ''' The target file is created or truncated before the settings file is checked, so a failed
    ''' lookup still leaves an empty file at inFileName.
    ''' </summary>
    Public Function writeFile(ByVal inUser As String, ByVal inUserTag As String, ByVal inFileName As String) As Boolean
        '//reads info from pc sitters folder, ands writes that info into inFileName
        '//enter filename as c:\some\path\filename.htm


        Dim htmlFile As New FileStream(inFileName, FileMode.Create, FileAccess.Write)
        Dim taskHandler As New clsTasks
        Dim counter
        Dim displayBG As Object
        Dim tasks As ArrayList
        Dim htmlWriter As StreamWriter
        Dim neverRun As Object
        Dim userFullTask As Object
        Dim userPartTask As String
        Dim gsScheduler As TaskScheduler.ScheduledTasks


        ' The watermark is referenced by a local file path under the startup folder, so the report
        ' only shows it when viewed on a machine that has that folder.
        displayBG = Application.StartupPath & "\Resources\pc_sitter_watermark.gif"
        ' The task name list is taken once and then scanned twice below, first for shutdown tasks
        ' and then for warning tasks.
        tasks = taskHandler.taskNames
        neverRun = False


        ' The settings file name is the user name plus ".txt". readFile and every property read
        ' below depend on this call succeeding.
        If clsUserSettings.openFile(inUser & ".txt", inUser) Then

            '//read user's settings
            clsUserSettings.readFile()

            ' Closing this writer later also closes htmlFile, so only one Close is needed on the
            ' success path.
            htmlWriter = New StreamWriter(htmlFile)

            ' FileMode.Create has just emptied the file, so the end is position 0 and writing
            ' starts at the beginning.
            htmlWriter.BaseStream.Seek(0, SeekOrigin.End)

            '//write html tags, layout, background, footer
            htmlWriter.WriteLine("<HTML>")
            htmlWriter.WriteLine("<TITLE>PC Sitter Report</TITLE>")
            htmlWriter.WriteLine("<STYLE>")
            htmlWriter.WriteLine("body{margin: 8%;")
            htmlWriter.WriteLine("background-color: gray;}")
            htmlWriter.WriteLine("table{")
            htmlWriter.WriteLine("background-repeat: repeat-x;")
            htmlWriter.WriteLine("background-position: center right;")
            htmlWriter.WriteLine("background-image:")
            htmlWriter.WriteLine("url('" & displayBG & "')")
            htmlWriter.WriteLine("}")
            htmlWriter.WriteLine("</STYLE>")
            htmlWriter.WriteLine("<BODY>")
            htmlWriter.WriteLine("<TABLE border=0 width=100% bgcolor=white >")
            htmlWriter.WriteLine("<!--Header-->")
            htmlWriter.WriteLine("<THEAD height=10%>")
            htmlWriter.WriteLine("<TR>")
            '//write pc sitter header info
            If My.Settings.osName = "XP Home" Then
                htmlWriter.WriteLine("<TD colspan=8><H2>Report For " & UCase(inUserTag) & " </H2><HR></TD>")
            Else
                htmlWriter.WriteLine("<TD colspan=8><H2>Report For " & UCase(inUser) & " </H2><HR></TD>")
            End If

            htmlWriter.WriteLine("</TR>")
            htmlWriter.WriteLine("</THEAD>")
            htmlWriter.WriteLine("<!--Col Header-->")
            htmlWriter.WriteLine("<!--Data-->")
            htmlWriter.WriteLine("<TBODY>")
            htmlWriter.WriteLine("<TR>")
            htmlWriter.WriteLine("<TH align=left style='FONT-WEIGHT: bold' >Logon Information</TH>")
            htmlWriter.WriteLine("</TR>")
            htmlWriter.WriteLine("<TR>")
            '//write logon info
            htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Comment</TH>" _
            & "<TD>" & clsUserSettings.Comment & "</TD></TR>")
            htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Last Logon</TH>" _
            & "<TD>" & clsUserSettings.LastLogon & "</TD></TR>")
            htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Logon Hours Allowed</TH><TD>")
            ' Each allowed-hours entry goes on its own line inside a single table cell.
            For counter = 0 To clsUserSettings.LogonHrsAllowed.Count - 1
                htmlWriter.WriteLine(clsUserSettings.LogonHrsAllowed(counter).ToString & "<BR>")
            Next
            htmlWriter.WriteLine("</TD></TR>")
            htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Groups Belong To</TH><TD>")
            ' Element 0 is never written. Every later group is trimmed and followed by a comma,
            ' the last one included, so ("x", " Users ", " Admins ") gives "Users," and "Admins,".
            For counter = 0 To clsUserSettings.GroupsBelongArr.Length - 1
                If counter > 0 Then
                    htmlWriter.WriteLine(Trim(clsUserSettings.GroupsBelongArr(counter)) & ",")
                End If
            Next
            htmlWriter.WriteLine("</TD></TR>")
            htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Password Last Set</TH>" _
            & "<TD>" & clsUserSettings.PwLastSet & "</TD></TR>")
            htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >May Change Password</TH>" _
            & "<TD>" & clsUserSettings.PwMayChange & "</TD></TR>")
            htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Account Active</TH>" _
            & "<TD>" & clsUserSettings.AccActive & "</TD></TR>")
            ' Empty rows act only as vertical spacing before the shutdown section.
            htmlWriter.WriteLine("<TR></TR>")
            htmlWriter.WriteLine("<TR></TR>")
            htmlWriter.WriteLine("<TR></TR>")
            htmlWriter.WriteLine("<TR></TR>")
            htmlWriter.WriteLine("<TR></TR>")
            htmlWriter.WriteLine("<TH align=left style='FONT-WEIGHT: bold' >Shutdown Information</TH>")
            htmlWriter.WriteLine("</TR>")
            '//write shutdown info
            htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Shutdown Scheduled</TH><TD>")

            '//look up the user's tasks in the dynamic list (user scope task)
            If My.Settings.osName = "XP Home" Then
                ' Spaces are removed so the name can be matched against task names built without
                ' them.
                userPartTask = inUserTag.Replace(" ", "")
                ' Every "New" in the task list text is replaced, not just a whole entry. The name
                ' goes with its spaces, as the tasks were named from it.
                htmlWriter.WriteLine(m_dynUserList.getUserTasks(inUserTag).Replace("New", "None Scheduled"))
            Else
                userPartTask = inUser.Replace(" ", "")
                htmlWriter.WriteLine(m_dynUserList.getUserTasks(inUser).Replace("New", "None Scheduled"))
            End If

            htmlWriter.WriteLine("</TD></TR>")

            ' Task names are matched on a short key. "Ann" gives "PCSit_Ann" (9 chars), so
            ' userPartTask stays "Ann". "JohnSmith" gives "PCSit_JohnSmith" (15 chars), which is
            ' longer than 10, so it becomes "PCSit_" plus Left(name, 9/3 = 3), which is
            ' "PCSit_Joh". Matching then uses that whole prefixed string.
            userFullTask = "PCSit_" & userPartTask.Replace(" ", "")
            If userFullTask.Length > 10 Then
                ' Length / 3 is a Double and is converted to an Integer for Left, so 10 / 3
                ' becomes 3 characters.
                userFullTask = "PCSit_" & Left(userPartTask.Replace(" ", ""), userPartTask.Length / 3)
                userPartTask = userFullTask
            End If

            '//iterate through my created task list for shutdown and set shutdown times according to the tasks
            '//if the username is in a task name then it will open it and log info
            '//only opens shutdown schedule (exe), not warning message scheds (msgs)
            If tasks.Count > 0 Then
                For counter = 0 To tasks.Count - 1
                    ' Shutdown tasks are the matching names that do not contain "text". Because
                    ' And does not short-circuit, both Contains calls always run.
                    If tasks(counter).ToString.Contains(userPartTask) And Not tasks(counter).ToString.Contains("text") Then
                        ' A separate scheduler object is used only to read the task's exit code
                        ' for the Last Result row.
                        gsScheduler = New TaskScheduler.ScheduledTasks
                        ' getSettings fills nextRunTime, lastRunTime, status, hidden, appName and
                        ' creator for this task, and every row written below reads them.
                        taskHandler.getSettings(tasks(counter))
                        htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Next Run Time</TH>" _
                        & "<TD>")
                        htmlWriter.WriteLine(taskHandler.nextRunTime)

                        htmlWriter.WriteLine("</TD></TR>")
                        htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Last Run Time</TH>" _
                        & "<TD>")
                        ' A last run time containing "/0001" is a year-1 date, so the task is
                        ' reported as never run. neverRun carries that fact to the Last Result
                        ' row.
                        If taskHandler.lastRunTime.Contains("/0001") Then
                            htmlWriter.WriteLine("Never")
                            neverRun = True
                        Else
                            htmlWriter.WriteLine(taskHandler.lastRunTime)
                            neverRun = False
                        End If
                        htmlWriter.WriteLine("</TD></TR>")
                        htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Status</TH>" _
                        & "<TD>")
                        htmlWriter.WriteLine(taskHandler.status)
                        htmlWriter.WriteLine("</TD></TR>")
                        htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Hidden Task</TH>" _
                        & "<TD>")
                        If taskHandler.hidden = True Then
                            htmlWriter.WriteLine("Yes")
                        Else
                            htmlWriter.WriteLine("No")
                        End If
                        htmlWriter.WriteLine("</TD></TR>")
                        htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Application Name</TH>" _
                        & "<TD>")
                        htmlWriter.WriteLine(taskHandler.appName)
                        htmlWriter.WriteLine("</TD></TR>")
                        htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Last Result</TH>" _
                        & "<TD>")
                        ' Exit code 0 reads as success unless the task never ran. A nonzero code
                        ' opens the task a second time to print the code.
                        If gsScheduler.OpenTask(tasks(counter).ToString).ExitCode = 0 Then
                            If neverRun = True Then
                                htmlWriter.WriteLine("Shutdown Never Run")
                            Else
                                htmlWriter.WriteLine("Successfull Shutdown")
                            End If
                        Else
                            htmlWriter.WriteLine("Unsuccessfull Shutdown. See " & _
                            "shutdown logs. Exit Code = " & gsScheduler.OpenTask(tasks(counter).ToString).ExitCode)
                        End If

                        htmlWriter.WriteLine("</TD></TR>")
                        htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Creator</TH>" _
                        & "<TD>")
                        htmlWriter.WriteLine(taskHandler.creator)
                        htmlWriter.WriteLine("</TD></TR>")

                    End If
                Next

                ' The second pass picks the warning-message tasks, whose names contain "text", and
                ' reports only when each will next run.
                For counter = 0 To tasks.Count - 1
                    If tasks(counter).ToString.Contains(userPartTask) And tasks(counter).ToString.Contains("text") Then
                        taskHandler.getSettings(tasks(counter))
                        htmlWriter.WriteLine("<TH width=35% align=left style='font-weight:bold;' bgcolor=#DADADA >Warning Message will run on </TH>" _
                        & "<TD>")
                        htmlWriter.WriteLine(taskHandler.nextRunTime)

                        htmlWriter.WriteLine("</TD></TR>")

                    End If
                Next
            End If
            htmlWriter.WriteLine("</TBODY>")
            htmlWriter.WriteLine("<!--Footer-->")
            htmlWriter.WriteLine("<TFOOT align=center height=5% style='font-size: smaller;'>")
            htmlWriter.WriteLine("<TR>")
            ' The creation time uses Now in the current culture's default format.
            htmlWriter.WriteLine("<TD colspan=8><hr>Created: " & Now & "<BR>" _
            & "(c) PC Sitter</a> Report Generator 2006<hr></TD>")
            htmlWriter.WriteLine("</TR>")
            htmlWriter.WriteLine("</TFOOT>")
            htmlWriter.WriteLine("</TABLE>")
            htmlWriter.WriteLine("</BODY>")
            htmlWriter.WriteLine("</HTML>")

            ' Close flushes the buffered HTML before the file is released.
            htmlWriter.Close()
        Else
            ' Only the raw stream exists here, so closing it releases the empty file before the
            ' user is told.
            htmlFile.Close()
            MsgBox("File doesn't exist")
        End If
    End Function
    ''' <summary>
    ''' Truncates or creates the file and writes a page with the gray body style and no content.
    ''' </summary>
    Public Function writeBlankFile(ByVal inFileName As String) As Boolean
        Dim htmlFile As New FileStream(inFileName, FileMode.Create, FileAccess.Write)
        Dim htmlWriter As StreamWriter

        htmlWriter = New StreamWriter(htmlFile)

        ' The file was just emptied, so this seek leaves the position at 0.
        htmlWriter.BaseStream.Seek(0, SeekOrigin.End)

        '//write html tags, layout, background, footer
        htmlWriter.WriteLine("<HTML>")
        htmlWriter.WriteLine("<TITLE>PC Sitter Report</TITLE>")
        htmlWriter.WriteLine("<STYLE>")
        htmlWriter.WriteLine("body{margin: 8%;")
        htmlWriter.WriteLine("background-color: gray;}")
        htmlWriter.WriteLine("</STYLE>")
        htmlWriter.WriteLine("<BODY>")
        htmlWriter.WriteLine("</BODY>")
        htmlWriter.WriteLine("</HTML>")
        htmlWriter.Close()
    End Function
    Public Sub getAll()

    End Sub

End Class
