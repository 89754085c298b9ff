' Fills ListView controls with local user accounts read through clsUserInfo, and reacts to clicks
' on those lists by updating sibling controls on the parent form. createUserList either builds
' three-column rows, where accounts whose description holds the marker text get a trailing
' asterisk and red text, or returns "name|fullname" strings for marked accounts only. In GUI mode
' it also keeps the info object and hooks ClickListItem to the list. ClickListItem branches on the
' list's control name: getUserTasks tells it whether a scheduled task exists for the chosen
' account, and clsSettingsFile supplies that account's logon hours. getFile writes a "net user"
' report to a text file when none exists, then parses it into a text control, and curSelectedUser
' holds the last logon-list choice for getSelectedUser.
Option Explicit On
Imports System.IO
Imports System.Diagnostics

Public Module m_dynUserList

    ''' <summary>
    ''' Replaced by the object passed to createUserList each time that function builds a list.
    ''' </summary>
    Private cls_UserInfo As New clsUserInfo
    Private cls_GroupInfo As New clsGroupInfo
    Public cls_ModifyUserAcct As New cls_ModifyUserAcct


    ''' <summary>
    ''' Read once when the module is first used and handed to getUserProperties on every
    ''' createUserList call.
    ''' </summary>
    Private lMachineName = System.Environment.MachineName
    ''' <summary>
    ''' Set only by the LogonUserListBox branch of ClickListItem, trimmed and without the asterisk
    ''' marker.
    ''' </summary>
    Private curSelectedUser As String

    ''' <summary>
    ''' NameList, FullNameList and DescList are read as parallel lists at the same index as
    ''' UserList, so a list shorter than UserList throws inside the loop. In GUI mode the function
    ''' value is never assigned, so callers get Nothing.
    ''' </summary>
    Public Function createUserList(ByVal inClass As clsUserInfo, _
                        ByVal inCreateGui As Boolean, _
                        ByVal inListBox As ListView, ByVal inAllUsers As Boolean) As ArrayList


        Dim x, itemLST As Object
        Dim tempUserList, tempFullNameList, tempDescList As ArrayList

        ' Must run first so the three lists read below are filled for this machine.
        inClass.getUserProperties(lMachineName)

        tempUserList = inClass.NameList
        tempFullNameList = inClass.FullNameList
        tempDescList = inClass.DescList

        If inCreateGui = True Then


            For itemLST = 0 To inClass.UserList.Count - 1
                ' Taken before Add, so x is the index the new row will get; with 3 rows already
                ' present, x = 3 and the SubItems land on that row.
                x = inListBox.Items.Count


                ' With an empty name list no rows are added, though the columns are still resized
                ' and the handler attached.
                If tempUserList.Count > 0 Then
                    'check to see if we want to overwrite current users with dynamic
                    If inAllUsers = True Then

                        'find the created Pcs users
                        'only change account name... not description
                        If tempDescList(itemLST).ToString.Contains("PC Sitter") = True Then
                            ' Column order depends on the osName setting: under "XP Home" the full
                            ' name comes first and the account name second, otherwise the reverse.
                            ' ClickListItem reads SubItems(1) on the same assumption.
                            If My.MySettings.Default.osName = "XP Home" Then
                                ' The asterisk marks the account for ClickListItem, which looks
                                ' for it in the row text; "Kid" becomes "Kid*".
                                tempFullNameList(itemLST) &= "*"

                                ' Marked rows use image index 0 and red text so they stand out
                                ' from ordinary accounts.
                                inListBox.Items.Add(CStr(tempFullNameList(itemLST)), 0).ForeColor = Color.Red
                                inListBox.Items.Item(x).SubItems.Add(tempUserList(itemLST))
                                inListBox.Items.Item(x).SubItems.Add(tempDescList(itemLST))
                            Else
                                tempUserList(itemLST) &= "*"

                                inListBox.Items.Add(CStr(tempUserList(itemLST)), 0).ForeColor = Color.Red
                                inListBox.Items.Item(x).SubItems.Add(tempFullNameList(itemLST))
                                inListBox.Items.Item(x).SubItems.Add(tempDescList(itemLST))
                            End If
                        Else
                            ' Unmarked accounts follow the same column layout in the default
                            ' colour.
                            If My.MySettings.Default.osName = "XP Home" Then
                                inListBox.Items.Add(CStr(tempFullNameList(itemLST)), 0)
                                inListBox.Items.Item(x).SubItems.Add(tempUserList(itemLST))
                                inListBox.Items.Item(x).SubItems.Add(tempDescList(itemLST))
                            Else
                                inListBox.Items.Add(CStr(tempUserList(itemLST)), 0)
                                inListBox.Items.Item(x).SubItems.Add(tempFullNameList(itemLST))
                                inListBox.Items.Item(x).SubItems.Add(tempDescList(itemLST))
                            End If
                        End If
                    Else

                        'find the created Pcs users
                        If My.MySettings.Default.osName = "XP Home" Then
                            ' When inAllUsers is False only marked accounts are listed, and no
                            ' asterisk is appended to them.
                            If tempDescList(itemLST).ToString.Contains("PC Sitter") = True Then
                                tempFullNameList(itemLST).ToString.Replace("*", "")
                                inListBox.Items.Add(CStr(tempFullNameList(itemLST)), 0)
                                inListBox.Items.Item(x).SubItems.Add(tempUserList(itemLST))
                                inListBox.Items.Item(x).SubItems.Add(tempDescList(itemLST))
                            End If
                        Else
                            If tempDescList(itemLST).ToString.Contains("PC Sitter") = True Then
                                tempUserList(itemLST).ToString.Replace("*", "")
                                inListBox.Items.Add(CStr(tempUserList(itemLST)), 0)
                                inListBox.Items.Item(x).SubItems.Add(tempFullNameList(itemLST))
                                inListBox.Items.Item(x).SubItems.Add(tempDescList(itemLST))
                            End If
                        End If
                    End If
                End If

            Next
            ' Assumes the ListView already has at least three columns; fewer throws here.
            With inListBox
                'now auto resize all of the columns
                .Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
                .Columns(1).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
                .Columns(2).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            End With

            ' Each GUI call adds one more handler, so building the same ListView twice runs
            ' ClickListItem twice per click.
            AddHandler inListBox.Click, AddressOf ClickListItem

            cls_UserInfo = inClass ' save the class for future use

        Else
            ' Non-GUI mode returns only marked accounts, each as account and full name joined by
            ' "|", e.g. "kid|Kid Smith".
            Dim tempArrayList As New ArrayList
            For itemLST = 0 To inClass.UserList.Count - 1
                If tempFullNameList.Count > 0 Then
                    If tempDescList(itemLST).ToString.Contains("PC Sitter") = True Then
                        tempArrayList.Add(tempUserList(itemLST) + "|" + tempFullNameList(itemLST))
                    End If
                End If
            Next
            createUserList = tempArrayList

        End If

    End Function

    ''' <summary>
    ''' Late-bound: sender must be a ListView with a selected row, since SelectedItems(0) throws
    ''' otherwise. Its Parent must expose the members used below (currentUserSel, xpHomeSelUser,
    ''' currentSelUser, enableButtons, disableButtons).
    ''' </summary>
    Private Sub ClickListItem(ByVal sender As Object, ByVal e As EventArgs)

        Dim x As Object
        Dim selectedUser = Nothing
        Dim selectedUser2 = Nothing
        Dim xpHomeSelUser As Object = Nothing
        Dim parent As Object
        Dim xpHome = False


        ' In both layouts selectedUser2 ends up as the account name without its asterisk; under
        ' "XP Home" that comes from the second column, and xpHomeSelUser holds the full name
        ' without the asterisk.
        If My.MySettings.Default.osName = "XP Home" Then
            xpHome = True
            selectedUser = sender.SelectedItems(0).Text
            selectedUser2 = sender.SelectedItems(0).SubItems(1).text.ToString.Replace("*", "")
            xpHomeSelUser = sender.SelectedItems(0).Text.replace("*", "")
        Else
            selectedUser = sender.SelectedItems(0).Text
            selectedUser2 = sender.SelectedItems(0).Text.replace("*", "")
        End If

        parent = sender.parent
        ' Set when btnNext switches to "Edit", meaning a task already exists for the account.
        Dim foundEdit As Boolean = False ' control if we found a settings page with edit in the next button field.
        ' this is to control the objects at the bottom of the below if/else clause
        ' whether to show a delete update button
        If sender.name.ToString.Contains("ShutdownUserListBox") = True Then

            ' Controls are found by name on the parent form, so renaming a control there silently
            ' skips its update.
            For x = 0 To parent.controls.count - 1
                If parent.controls.item(x).name.Equals("lblSettings") Then
                    parent.controls.item(x).visible = True
                    If xpHome = True Then
                        parent.controls.item(x).text = parent.controls.item(x).text + xpHomeSelUser
                        parent.xpHomeSelUser = xpHomeSelUser
                        parent.currentUserSel = selectedUser2
                    Else
                        parent.controls.item(x).text = selectedUser2
                        parent.currentUserSel = selectedUser2
                    End If

                    If xpHome = True Then
                        ' getUserTasks returns "New" when no task matches, otherwise the task's
                        ' frequency, which the label shows after "SHUTDOWN: ".
                        If getUserTasks(CStr(xpHomeSelUser)).Contains("New") = False Then
                            parent.controls.item(x).text = "SHUTDOWN: " & getUserTasks(CStr(xpHomeSelUser))
                        Else
                            parent.controls.item(x).text = Nothing
                        End If
                    Else
                        If getUserTasks(CStr(selectedUser2)).Contains("New") = False Then
                            parent.controls.item(x).text = "SHUTDOWN: " & getUserTasks(CStr(selectedUser2))
                        Else
                            parent.controls.item(x).text = Nothing
                        End If
                    End If

                ElseIf xpHome = True Then
                    ' btnNext reads "New" when no task exists, else "Edit".
                    If parent.controls.item(x).name.Equals("btnNext") Then
                        If getUserTasks(CStr(xpHomeSelUser)).Contains("New") = True Then
                            parent.controls.item(x).text = getUserTasks(CStr(xpHomeSelUser))
                        Else
                            parent.controls.item(x).text = "Edit"
                            foundEdit = True
                        End If
                    End If
                Else
                    If parent.controls.item(x).name.Equals("btnNext") Then
                        If getUserTasks(CStr(selectedUser2)).Contains("New") = True Then
                            parent.controls.item(x).text = getUserTasks(CStr(selectedUser2))
                        Else
                            parent.controls.item(x).text = "Edit"
                            foundEdit = True
                        End If
                    End If
                End If
            Next

            ' A separate pass after the first, so btnDelete sees the final foundEdit whatever
            ' order the controls are in.
            For x = 0 To parent.controls.count - 1
                If parent.controls.item(x).name.Equals("btnDelete") Then
                    If foundEdit = True Then
                        parent.controls.item(x).visible = True
                    Else
                        parent.controls.item(x).visible = False
                    End If
                End If
            Next
        End If

        ' Here an asterisk in the row text marks the account. Unmarked accounts call
        ' disableButtons with "btnRemLimits"; marked ones enable all buttons, then turn off
        ' btnSetLimits.
        If sender.name.ToString.Contains("AdminUserListBox") = True Then
            parent.currentUserSel = selectedUser2

            ' enable the button if appropriate\ check for limits
            If Not selectedUser.contains("*") Then
                parent.disableButtons("btnRemLimits", True)
            Else

                parent.enableButtons()

                For x = 0 To parent.controls.count - 1

                    If parent.controls.item(x).name.Equals("btnSetLimits") Then
                        parent.controls.item(x).enabled = False ' if we selected the limits user (*) then disable set limits button!
                    End If
                Next

            End If
        End If

        ' Matched with Equals, so the name must be exact, unlike the Contains checks above.
        If sender.name.ToString.Equals("LogonUserListBox") = True Then

            Dim mySettings As New clsSettingsFile

            diagLogonSelUser.xpHomeSelUser = CStr(xpHomeSelUser)
            curSelectedUser = Trim(CStr(selectedUser2))

            parent.currentSelUser = curSelectedUser
            ' The settings file is named after the account, e.g. "kid.txt". When opening fails the
            ' message shows, but the hours loop below still runs on whatever LogonHrsAllowed
            ' holds.
            If mySettings.openFile(curSelectedUser & ".txt", curSelectedUser) = True Then

                mySettings.readFile()

            Else
                MsgBox("Problem getting user hours. Try setting hours first.")
            End If

            For x = 0 To parent.controls.count - 1
                If parent.controls.item(x).name.Equals("txtHours") Then
                    parent.controls.item(x).visible = True
                    parent.controls.item(x).Text = Nothing

                    Dim r As Object
                    ' tempText is captured before each change, so every pass appends a line;
                    ' entries "A" and "B" give "-->A", a line feed, then "-->B".
                    For r = 0 To mySettings.LogonHrsAllowed.Count - 1
                        Dim tempText = parent.controls.item(x).Text
                        If r = 0 Then
                            changeLabel(parent.controls.item(x), "-->" & Trim(CStr(mySettings.LogonHrsAllowed(r))))
                        Else

                            changeLabel(parent.controls.item(x), tempText & ControlChars.Lf & "-->" & Trim(CStr(mySettings.LogonHrsAllowed(r))))
                        End If


                    Next
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' A non-empty argument is used as is. Since an empty string equals Nothing for VB strings, ""
    ''' also falls back to the second column of the selected row, which throws when no row is
    ''' selected.
    ''' </summary>
    Public Function isPcSitter(ByVal inDynColName As String, ByVal inListboxName As ListView) As Boolean

        Dim dynName As String
        If inDynColName <> Nothing Then
            dynName = inDynColName
        Else
            dynName = inListboxName.SelectedItems.Item(0).SubItems.Item(1).Text
        End If

        isPcSitter = dynName.Contains("PC Sitter")


    End Function

    ''' <summary>
    ''' Late-bound Visible assignment; any failure is shown in a message box instead of being raised
    ''' to the caller.
    ''' </summary>
    Public Sub showHideControl(ByVal inControl As Object, ByVal inShow As Object)

        Try

            inControl.Visible = inShow

        Catch ex As Exception
            MsgBox("Problem with m_dynUserList.showHideControl()" & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as showHideControl, but for the Text property.
    ''' </summary>
    Private Sub changeLabel(ByVal inControl As Object, ByVal inMessage As Object)

        Try
            inControl.Text = inMessage
        Catch ex As Exception
            MsgBox("Problem with m_dynUserList.changeLabel()" & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns Nothing until a row in a LogonUserListBox has been clicked.
    ''' </summary>
    Public ReadOnly Property getSelectedUser()
        Get
            getSelectedUser = curSelectedUser
        End Get
    End Property

    ''' <summary>
    ''' Splits on "-" and drops empty pieces, so "A--B" yields "A" and "B".
    ''' </summary>
    Private Sub setHours(ByVal inHours As Object)

        Dim myArray As Array
        Dim returnArray As New ArrayList
        Dim u As Object


        myArray = inHours.ToString.Split("-") 'divide the lists

        For u = 0 To UBound(myArray)
            If myArray(u).ToString <> "" Then
                returnArray.Add(myArray(u))
            End If

        Next
    End Sub


    ''' <summary>
    ''' Each search result is assigned to the parameter in turn; being ByVal, the caller's variable
    ''' is not changed.
    ''' </summary>
    Public Sub createOptionButtons(ByVal inUserAcct As Management.ManagementObject, ByVal inObj As Management.ManagementObjectSearcher)

        Dim name As String, objItem
        For Each objItem In inObj.Get

            inUserAcct = objItem
            name = inUserAcct("name").ToString

        Next


    End Sub

    ''' <summary>
    ''' Expects an account name plus ".txt". The control is filled only when its Text is empty;
    ''' otherwise the result stays False. A missing file is created through "net user", then read by
    ''' one recursive call.
    ''' </summary>
    Public Function getFile(ByVal inFileName As String, ByVal inObject As Object) As Boolean

        Dim cmd, accountName As String
        Dim valuePos As Integer
        Dim sr As StreamReader
        Dim TextLine As String
        Dim logonHrs = New ArrayList

        Dim objType = inObject.Name

        accountName = Trim(inFileName.Replace(".txt", ""))
        ' For "kid.txt" this gives net user "kid" > "kid.txt", redirecting the report into the
        ' file read below.
        cmd = "net user """ & accountName & """ > """ & inFileName & """"

        Try

            ' If the file exists on the system then you can parse accordingly.
            If File.Exists(inFileName) = True Then
                ' Hands the file name to m_runBatch_old before any parsing.
                m_runBatch_old.setFileData(inFileName)

                If inObject.Text = Nothing Then

                    sr = New StreamReader(inFileName)
                    Do While sr.Peek() <> -1

                        If objType = "rtbReport" Then

                            ' Only pairs of spaces are replaced, so a run of four spaces becomes
                            ' "..".
                            TextLine = sr.ReadLine().Replace("  ", ".") ' Something produces 2 spaces between date and time (below)
                            If TextLine.Contains("completed") = False And TextLine.Contains("successfully") = False Then
                                inObject.Text &= TextLine & vbLf
                            End If

                            ' Now, we are trying to find the "logon hours" of the given user

                        Else
                            ' Turning space pairs into commas lets LastIndexOf(",") find where the
                            ' value column starts; "Logon hours allowed      All" leaves "All"
                            ' after the last comma.
                            TextLine = sr.ReadLine().Replace("  ", ",") ' Something produces 2 spaces between date and time (below)

                            ' And binds tighter than Or, so this matches the "Logon hours" line or
                            ' any line holding both "PM" and "-". InStr returns 0 when absent,
                            ' which equals Nothing.
                            If InStr(TextLine, "Logon hours") <> Nothing Or TextLine.Contains("PM") = True And TextLine.Contains("-") Then
                                valuePos = TextLine.LastIndexOf(",") + 1
                                TextLine = Trim((TextLine).Substring(valuePos))
                                Dim box As Object = TextLine.Replace(" ", "|")
                                logonHrs.Add(box)
                                If TextLine.Contains("All") = True Then
                                    TextLine = "This user can login anytime."
                                End If
                                inObject.text &= TextLine & vbLf
                            End If
                        End If
                    Loop
                    sr.Close()
                    getFile = True
                Else

                End If
            Else  ' Create the user file via a "net user %name%" command

                ' Runs the redirected net user command built above.
                m_systemHours.getSystemUserHours(cmd)
                ' The second call reads the file that the net user command has just written; when
                ' the command wrote none, there is nothing to read and the result stays False.
                If File.Exists(inFileName) = True Then
                    getFile = getFile(inFileName, inObject)
                End If

            End If
        Catch ex As System.Exception
            ' Errors, including a failed read, end up here; the message box shows them and the
            ' result stays False.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' The task name is "PCSit_" plus the account with spaces removed. Above 10 characters it keeps
    ''' only the first third of the original length, rounded by CInt: "johnny" gives 12 characters,
    ''' so Left(…, 2) makes "PCSit_jo", while "kid" stays "PCSit_kid".
    ''' </summary>
    Public Function getUserTasks(ByVal inUser As String) As String

        Dim task As New clsTasks
        Dim x
        Dim tempArray As ArrayList = task.taskNames
        Dim tempFreq = Nothing
        Dim foundTask As Boolean = False

        ' To fix the long taskNames problem
        Dim tempTaskName = "PCSit_" & inUser.Replace(" ", "")
        If tempTaskName.Length > 10 Then
            tempTaskName = "PCSit_" & Left(inUser.Replace(" ", ""), CInt((inUser.Length) / 3))
        End If

        For x = 0 To tempArray.Count - 1

            ' The log-off task and its "_text" task match, not another account's task whose name
            ' starts the same; the last one found sets the frequency.
            If UCase(tempArray(x).ToString) = UCase(tempTaskName & ".job") Or UCase(tempArray(x).ToString) = UCase(tempTaskName & "_text.job") Then
                task.getSettings(CStr(tempArray(x)))
                tempFreq = task.freq
                foundTask = True
            End If
        Next

        ' Callers test the result for "New" to decide between creating and editing a task.
        If foundTask = True Then
            getUserTasks = CStr(tempFreq)
        Else
            getUserTasks = "New"
        End If
        task = Nothing
    End Function


End Module
