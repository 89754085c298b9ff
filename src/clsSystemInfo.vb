Imports System.Management
Imports Microsoft.Win32

Public Class clsSystemInfo
    Public lUsers As String

    Public Sub getUserList()
        'WQL query to retrieve local users accounts
        Dim userAcctWQL As ManagementObjectSearcher
        Dim aUserAcct As ManagementObject = Nothing
        ' Only accounts local to this machine are returned. Domain accounts are left out.
        userAcctWQL = New ManagementObjectSearcher("SELECT * FROM Win32_UserAccount WHERE localaccount = true")

        'uses WQL search enum to pass in object of users
        lUsers = m_dynControls.createUserList(aUserAcct, userAcctWQL)

    End Sub

    ''' <summary>
    ''' Returns True only when one of the current user's groups is named exactly "Administrators".
    ''' Each stage has its own Try, so a failure leaves the list short and the result False. The
    ''' non-admin message is only shown here; closing is up to the caller.
    ''' </summary>
    Public Function isAdmin() As Boolean
        'determine the execution permissions for a given environment...run on init to determine if default groups available

        Dim groupInfo As New clsGroupInfo
        Dim userInfo As New clsUserInfo
        Dim groupObjList As Object
        Dim itemR As Object
        Dim adminBool As Boolean
        Dim grpsArray As New ArrayList
        Dim grpString As String = Nothing

        Dim clsLog As New clsLog
        'load sys info data
        Try
            userInfo.getSystemLists(Environment.MachineName)
        Catch eSys As Exception
            MsgBox("Problem accessing systems user and group lists: logging.")
            clsLog.writeLine("Problem accessing systems user and group lists in clsSystemInfo.vb: " + eSys.StackTrace)
        End Try

        'put all groups the user is a member of into an arraylist for inspection
        Try
            ' groupObjList is late-bound, so Count and the indexer are resolved at run time.
            groupObjList = groupInfo.getGroups(userInfo, Environment.MachineName, Environment.UserName)

            'add group member info for display
            itemR = 0
            If groupObjList.Count > 0 Then
                For itemR = 0 To groupObjList.Count - 1
                    grpsArray.Add(groupObjList(itemR))
                Next
            End If
        Catch eGroupObj As Exception
            MsgBox("Problem accessing groups logged on user belongs to: logging")
            clsLog.writeLine("Problem accessing groups logged on user belongs to in clsSystemInfo.vb: " + eGroupObj.StackTrace)
        End Try

        'inspect users membership list for administrators to determine if user is an admin
        Try
            For itemR = 0 To grpsArray.Count - 1
                If grpsArray(itemR) = ("Administrators") Then
                    adminBool = True
                ElseIf grpString = Nothing Then
                    grpString = grpsArray(itemR)
                Else
                    grpString = grpString + "," + grpsArray(itemR)
                End If
            Next
            If adminBool = False Then

                MsgBox("You are a member of the following Windows groups: " + vbLf + grpString + vbLf + vbLf + _
                       "You are not an Administrator. Only Windows XP Administrator's can access PC Sitter. " + _
                       "Closing application.", MsgBoxStyle.Critical)

            End If

        Catch eAdmin As Exception
            MsgBox("Problem determine if logged on user is an Administrator: logging")
            clsLog.writeLine("Problem determine if logged on user is an Administrator in clsSystemInfo.vb: " _
                             + eAdmin.StackTrace)
        End Try
        groupInfo = Nothing
        userInfo = Nothing
        clsLog = Nothing
        Return adminBool
    End Function
    Public Function getWindowsVer() As String

        ' This default, the full OSVersion text, is kept for platforms not listed and for NT 5
        ' minors other than 0 to 2. NT 6 and later return "Unknown".
        Dim ver As String = Environment.OSVersion.ToString()
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32S
                ver = "Win 3.1"
            Case PlatformID.Win32Windows
                Select Case Environment.OSVersion.Version.Minor
                    Case 0
                        ver = "Win95"
                    Case 10
                        ver = "Win98"
                    Case 90
                        ver = "WinME"
                    Case Else
                        ver = "Unknown"
                End Select
            Case PlatformID.Win32NT
                Select Case Environment.OSVersion.Version.Major
                    Case 3
                        ver = "NT 3.51"
                    Case 4
                        ver = "NT 4.0"
                    Case 5
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                ver = "Win2000"
                            Case 1
                                ver = "WinXP"
                            Case 2
                                ver = "Win2003"
                        End Select
                    Case Else
                        Return "Unknown"
                End Select
            Case PlatformID.WinCE
                ver = "Win CE"
        End Select
        Return ver
    End Function

    Public Function getCurUser() As String
        'get currently logged in user
        Return Environment.UserName

    End Function
    Public Function getSystemDrive() As String

        'get drive from the exe location
        'on mapped network drives this causes code to fail
        Try
            'split the string to get the drive letter
            Dim aArray = Application.ExecutablePath.Split(":")
            Return aArray(0)
        Catch eHD As Exception
            Return ""
        End Try
    End Function

    Public Function getProgList() As ArrayList
        'get list of programs available to global users
        'use globally in scorm app for launch within the scorm and pcsitter_lite suites

        Dim arrPrgValue = New ArrayList
        Dim registryRoot As New clsRegistry
        Dim subKey As Microsoft.Win32.RegistryKey
        Dim sk1 As String
        Dim uninstallKey As Microsoft.Win32.RegistryKey = _
            registryRoot.HKeyLocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\", False)

        Dim uninstSubkeys As String() = uninstallKey.GetSubKeyNames()

        For Each sk1 In uninstSubkeys
            subKey = uninstallKey.OpenSubKey(sk1)

            ' A subkey with no DisplayName adds Nothing, so the list can hold empty entries.
            arrPrgValue.Add(subKey.GetValue("DisplayName"))
            subKey.Close()

        Next
        uninstallKey.Close()


        ' The running application's own product name is always added as the last entry.
        arrPrgValue.Add(My.Application.Info.ProductName)

        Return arrPrgValue
    End Function

End Class
