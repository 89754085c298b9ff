''' <summary>
''' Limits or restores a local Windows account by running net commands through the shell. runCommand
''' reads CurUser, OldGroups and isPcSitter, so these must be set first; it asks the user for
''' confirmation where needed and then calls modifyUserAccount. Limiting moves the user from
''' OldGroups into NewGroup, stamps a dated comment and sets a CD burning value in the registry.
''' Restoring deletes the user's scheduled tasks, adds the user back to Administrators, clears the
''' comment and allows all logon hours. Every command goes through runBatchCommands, and
''' blnProbModifyingAcct and isSaveHours record the outcome for the caller.
''' </summary>
Public Class cls_ModifyUserAcct
    Dim clsLogger As New clsLog
    Private curUserValue As String
    Private sentenceWriterValue As String
    Private netComdP1Value As String = "net localgroup users"
    Private netComdP2Value As String
    Private netComdValue As String
    Private blnProbModifyingAcctValue As Boolean
    Private newGroupValue As String = "Users"
    Private oldGroupsValue As New ArrayList
    Private newCommentValue As String = "Modified by PC Sitter: " & Now
    Private newUserCommentValue As String = "Comment by PC Sitter"
    Private isPcSitterValue As Boolean
    Private isSaveHoursValue As Boolean

    'Property to hold current user of computer
    Public Property CurUser() As String
        Get
            Return curUserValue
        End Get
        Set(ByVal value As String)
            ' Asterisks and double quotes are stripped and the result trimmed, because every net
            ' command wraps the name in double quotes; for example, a value of  *ann"  becomes
            ' ann.
            curUserValue = Trim(value.Replace("*", "").Replace("""", ""))
        End Set
    End Property

    Public Sub runCommand(ByVal inMakeAccount As Boolean)
        Dim i
        ' Only ever holds True or False, marking whether any old group was Administrators.
        Dim found As Object = False
        clsLogger.writeLine("in cls_ModifyUserAcct. inMakeAccount = " & inMakeAccount)
        If inMakeAccount Then
            ' Accounts not flagged as PC Sitter accounts need confirmation, while a PC Sitter
            ' account is limited without asking.
            If isPcSitter = False Then 'get groups and see if user is admin
                ' With no known groups nothing is changed, and isSaveHours keeps whatever value it
                ' had before.
                If OldGroups.Count = 0 Then
                    MsgBox("NO GROUPS OBTAINED - for this user")
                    clsLogger.writeLine("NO GROUPS OBTAINED - Get groups for " & CurUser)
                Else
                    ' Each entry equal to Administrators (case-sensitive) raises its own prompt,
                    ' so a duplicate entry would prompt and modify twice.
                    For i = 0 To OldGroups.Count - 1 Step 1
                        If OldGroups(i).Equals("Administrators") Then
                            If MsgBox(UCase(CurUser) & " is part of the ADMINISTRATORS group." & vbLf & vbLf & "PLEASE make sure this is not your account! " & vbLf & vbLf & "Set limitations?" & vbLf, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                modifyUserAccount(True)
                                isSaveHoursValue = True
                            Else
                                isSaveHoursValue = False
                            End If
                            found = True
                        End If
                    Next i
                    ' Accounts outside Administrators get a different prompt; declining leaves the
                    ' account untouched.
                    If found = False Then
                        If MsgBox("This user is not a PC Sitter account." & vbLf & vbLf & "Are you sure you want to set limitations?" & vbLf, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            modifyUserAccount(True)
                            isSaveHoursValue = True
                        Else
                            isSaveHoursValue = False
                        End If
                    End If
                End If
            Else
                'we have a PC Sitter account
                isSaveHoursValue = True
                modifyUserAccount(True)
            End If
        Else
            'we are not making account
            isSaveHoursValue = False
            ' Restoring runs without any prompt.
            modifyUserAccount(False)
        End If

    End Sub

    ''' <summary>
    ''' Both modes first remove the user from every group in OldGroups. The first failed removal
    ''' ends that loop but not the method, so the commands after the loop still run.
    ''' </summary>
    Public Sub modifyUserAccount(ByVal inMakeAccount As Boolean)
        Dim cmdString As String
        Dim i

        'remove user from groups listed in arraylist
        For i = 0 To Me.OldGroups.Count - 1 Step 1
            ' For example, group Power Users and user ann give: net localgroup "Power Users"
            ' /delete "ann".
            cmdString = "net localgroup " & """" & OldGroups(i) & """" & " /delete " & """" & Me.CurUser & """"
            'run shell here
            clsLogger.writeLine("Removing " & OldGroups(i) & " from " & Me.CurUser & "'s account")
            If runBatchCommands(cmdString) Then
                blnProbModifyingAcct = True
            Else
                MsgBox("Problem modifying " & Me.CurUser & "'s account. See logs.")
                blnProbModifyingAcct = False
                Exit For
            End If
        Next i

        ' In limiting mode each later step exits on failure, so enableCDBurning runs only after
        ' the group and comment commands succeed. NewGroup is inserted without quotes, so it has
        ' to be a single-word name such as the default Users.
        If inMakeAccount Then
            'add user to group
            cmdString = "net localgroup " & NewGroup & " /ADD """ & Me.CurUser & """"
            'run shell here
            clsLogger.writeLine("Addding the USER group:" & cmdString)
            If runBatchCommands(cmdString) Then
                blnProbModifyingAcct = True
            Else
                MsgBox("Problem modifying " & Me.CurUser & "'s account. See logs.")
                blnProbModifyingAcct = False
                Exit Sub
            End If

            'add comment for user 
            NewComment = "Modified by PC Sitter: " & Now
            ' The comment is rebuilt here so that its timestamp records when this change ran, not
            ' when the object was created.
            cmdString = "net user """ & Me.CurUser & """ /COMMENT:""" & NewComment & """"
            'run shell here
            clsLogger.writeLine("Addding PC Sitter comment:" & cmdString)
            If runBatchCommands(cmdString) Then
                blnProbModifyingAcct = True
            Else
                MsgBox("Problem modifying " & Me.CurUser & "'s account. See logs.")
                blnProbModifyingAcct = False
                Exit Sub
            End If

            'enable CD burning by Lower Priv. User
            enableCDBurning()
        Else
            'we are not making account
            'remove Tasks scheduled to run from Task Scheduler for this user.

            'remove task from clsTasks.vb 
            Dim clsTasks As New clsTasks
            ' Both tasks (the log-off task and the "text" warning task) are removed before any group
            ' change. A failing net command further down still leaves the tasks removed.
            Call clsTasks.deleteTask(Me.CurUser, Nothing)
            clsTasks = Nothing

            Dim clsTasks2 As New clsTasks
            Call clsTasks2.deleteTask(Me.CurUser, "text")
            clsTasks2 = Nothing


            'give current user back admin privs.
            clsLogger.writeLine("Remove user group to current user account")
            ' Administrators is added back before USERS is removed, so a failure between the two
            ' leaves the user in both groups rather than in neither.
            cmdString = "net localgroup Administrators /ADD """ & Me.CurUser & """"
            'run shell here
            If runBatchCommands(cmdString) Then
                blnProbModifyingAcct = True
            Else
                MsgBox("Problem modifying " & Me.CurUser & "'s account. See logs.")
                blnProbModifyingAcct = False
                Exit Sub
            End If

            'remove User from USERS group
            cmdString = "net localgroup USERS /delete """ & Me.CurUser & """"
            'run shell here
            If runBatchCommands(cmdString) Then
                blnProbModifyingAcct = True
            Else
                MsgBox("Problem modifying " & Me.CurUser & "'s account. See logs.")
                blnProbModifyingAcct = False
                Exit Sub
            End If
            clsLogger.writeLine("Removing USER group:" & cmdString)

            'remove NEW comment to user 
            NewComment = Nothing
            ' NewComment is Nothing here and concatenates as an empty string, so the command sends
            ' /COMMENT:"" and clears the comment.
            cmdString = "net user """ & Me.CurUser & """ /COMMENT:""" & NewComment & """"
            'run shell here
            clsLogger.writeLine("Removing PC Sitter comment:" & cmdString)
            If runBatchCommands(cmdString) Then
                blnProbModifyingAcct = True
            Else
                MsgBox("Problem modifying " & Me.CurUser & "'s account. See logs.")
                blnProbModifyingAcct = False
                Exit Sub
            End If

            'remove Hour Limitations from user account.
            cmdString = "net user """ & Me.CurUser & """ /time:all"
            'run shell here
            clsLogger.writeLine("Removing PC Sitter limiations. Retoring All hours:" & cmdString)
            ' /time:all lifts any logon-hour restriction on the account.
            If runBatchCommands(cmdString) Then
                blnProbModifyingAcct = True
            Else
                MsgBox("Problem modifying " & Me.CurUser & "'s account. See logs.")
                blnProbModifyingAcct = False
                Exit Sub
            End If
        End If
        'Write end of log
        clsLogger.writeLine("Done modifying " & Me.CurUser & "'s account")
    End Sub

    ''' <summary>
    ''' Opens CurrentVersion for writing and sets the Winlogon value allocatedasd to 2 only when the
    ''' value read is not already 2, logging each outcome. The Nothing returned converts to False
    ''' for a Boolean, and modifyUserAccount does not use the result.
    ''' </summary>
    Public Function enableCDBurning() As Boolean
        Dim clsReg As New clsRegistry
        Dim valueName As Object = "allocatedasd"
        Dim subKeyName As Object = "Winlogon"
        Dim currentVersionKey As Microsoft.Win32.RegistryKey
        Dim blnValueWritten
        Dim readValue
        currentVersionKey = clsReg.HKeyLocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\", True)

        If clsReg.ReadValue(currentVersionKey, subKeyName, valueName, "2") Then
            clsLogger.writeLine("Successfully read from HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon in registry.")
            readValue = clsReg.ValueRead
            If readValue.ToString.Equals("2") Then
                clsLogger.writeLine("CD Burning is already enabled on this machine.")
            Else 'current is disabled
                clsLogger.writeLine("Enabling CD Burning.")
                blnValueWritten = clsReg.WriteValue(currentVersionKey, subKeyName, valueName, "2")
                If blnValueWritten Then
                    clsLogger.writeLine("Successfully Enabled CD Burning on this machine.")
                Else
                    clsLogger.writeLine("Failed to enable CD burning. Problem writing allocatedasd=2 to HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon in registry.")
                End If
            End If
        Else
            clsLogger.writeLine("Failed. Problem reading from HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon in registry.")
        End If
        ' The key is closed whether the read or the write succeeded or not.
        If currentVersionKey IsNot Nothing Then currentVersionKey.Close()
        Return Nothing
    End Function


    ''' <summary>
    ''' Runs a command with a hidden window and waits up to 5000 ms. Shell returns 0 if the process
    ''' ended within that time and otherwise its process ID, which is only logged. True means the
    ''' process started, whatever net reported. Only an exception from Shell gives False, after a
    ''' message box and a log line.
    ''' </summary>
    Public Function runBatchCommands(ByVal inCmdString As String) As Boolean
        Dim result
        Try
            clsLogger.writeLine("In cls_ModifyUserAcct.runBatchCommands running: " & inCmdString)
            result = Shell(inCmdString, AppWinStyle.Hide, True, 5000)
            clsLogger.writeLine("Shell value returned:" & result)
            Return True
        Catch ex As Exception
            runBatchCommands = False
            MsgBox("Problem executing shell command: " & inCmdString & vbLf & ex.Message)
            clsLogger.writeLine("Problem executing shell command for:" & inCmdString)
        End Try

    End Function


    'Property to hold sentence write object
    Public Property SentenceWriter() As String
        Get
            Return sentenceWriterValue
        End Get
        Set(ByVal value As String)
            sentenceWriterValue = value
        End Set
    End Property

    'Property to hold net command string
    Public Property NetComd() As String
        Get
            Return netComdValue
        End Get
        Set(ByVal value As String)
            netComdValue = value
        End Set
    End Property



    'Property to hold the name of the group to assign to user
    Public Property NewGroup() As String
        Get
            Return newGroupValue
        End Get
        Set(ByVal value As String)
            newGroupValue = value
        End Set
    End Property

    'Property to hold name of groups already assigned to user
    Public Property OldGroups() As System.Collections.ArrayList
        Get
            Return oldGroupsValue
        End Get
        Set(ByVal value As System.Collections.ArrayList)
            oldGroupsValue = value
        End Set
    End Property

    'Property to hold comment to assign to full name of user
    Public Property NewComment() As String
        Get
            Return newCommentValue
        End Get
        Set(ByVal value As String)
            newCommentValue = value
        End Set
    End Property

    'Property to hold meaningful comment to assign user
    Public Property NewUserComment() As String
        Get
            Return newUserCommentValue
        End Get
        Set(ByVal value As String)
            newUserCommentValue = value
        End Set
    End Property

    Public Property isPcSitter() As Boolean
        Get
            Return isPcSitterValue
        End Get
        Set(ByVal value As Boolean)
            isPcSitterValue = value
        End Set
    End Property

    ''' <summary>
    ''' runCommand sets this to True when limits went ahead, and to False when the user declined or
    ''' the account was restored.
    ''' </summary>
    Public Property isSaveHours() As Boolean
        Get
            Return isSaveHoursValue
        End Get
        Set(ByVal value As Boolean)
            isSaveHoursValue = value
        End Set
    End Property


    ''' <summary>
    ''' True after the last command that ran succeeded and False after a failure. It is not reset at
    ''' the start of a run.
    ''' </summary>
    Public Property blnProbModifyingAcct() As Boolean
        Get
            Return blnProbModifyingAcctValue
        End Get
        Set(ByVal value As Boolean)
            blnProbModifyingAcctValue = value
        End Set
    End Property


End Class
