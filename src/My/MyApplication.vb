Imports System.IO
Imports TaskScheduler
Imports PC_Sitter_Lite.clsSystemInfo
Imports System.Management
Imports Microsoft.Win32
Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Logs changes in network availability.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub MyApplication_NetworkAvailabilityChanged(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs) Handles Me.NetworkAvailabilityChanged
            Dim log As clsLog = New clsLog()
            log.writeLine("PC_Sitter_NetworkAvailabilityChanged. Network available = " & e.IsNetworkAvailable)
        End Sub

        ''' <summary>
        ''' Clears the stored location and logs the application shutdown.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
            ' The location is filled in again from region info at every startup, so it is not kept
            ' between runs.
            My.Settings.location = Nothing
            Dim log As clsLog = New clsLog()
            log.writeLine("PC_Sitter_Shutdown")
        End Sub

        ''' <summary>
        ''' Similar to Form Load Method. Anything to automate at application startup.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim log As clsLog = New clsLog()
            log.writeLine("PC_Sitter_Startup")
            Dim wmi As clsWMI
            ' Each startup step has its own Try block, so a failure in WMI, batch restore, rights
            ' or registry is logged and the later steps still run.
            Try
                wmi = New clsWMI
                log.writeLine("OS Name = " & wmi.OsName)
                ' The "Home" test runs first, so a name containing both words is stored as "XP
                ' Home". The match is case-sensitive, and if neither word appears, osName keeps
                ' whatever value was saved on an earlier run.
                If wmi.OsName.Contains("Home") Then
                    My.Settings.osName = "XP Home"
                ElseIf wmi.OsName.Contains("Professional") Then
                    My.Settings.osName = "XP Pro"
                End If
                log.writeLine("Successfully obtained os name in clsWMI.")
            Catch ex As Exception
                log.writeLine("Problem determining os name in clsWMI" & ex.Message)
                log.writeLine("Stacktrace" & ex.StackTrace)
            End Try
            Dim region = New clsRegionInfo
            region.Main()
            ' This runs outside any Try block, unlike the steps around it.
            My.Settings.location = region.strCurrentRegion
            Dim objCleanUp As cls_ModifyUserAcct = New cls_ModifyUserAcct
            If My.Settings.firstRun Then
                Dim makeBatchObj As clsMakeBatchs = New clsMakeBatchs()
                makeBatchObj.makeFiles()
                log.writeLine("First time PC Sitter Main Screen Started. Make batch files.")
                My.Settings.firstRun = False 'reset this from the back end.
                objCleanUp.runBatchCommands("copy_bat.bat") 'Clean up old files if left from last time. Then make new ones.
                log.writeLine("Successfully copied/overwrote any exisiting/left over files from previous installations")
            Else
                log.writeLine("Not the first time PC Sitter runs.")
            End If
            Dim sys = New clsSystemInfo
            ' The drive is a bare letter with no colon, because ":\" is appended below. An empty
            ' string is the only failure signal checked.
            Dim drive = sys.getSystemDrive()

            Try
                If drive <> "" Then
                    ' If either batch file is missing, both are regenerated and copied again, not
                    ' just the missing one.
                    If Not File.Exists(drive & ":\Program Files\PC Sitter\run_shutdown.bat") Or Not File.Exists(drive & ":\Program Files\PC Sitter\run_grps_usrs.bat") Then
                        Dim makeBatchObj As clsMakeBatchs = New clsMakeBatchs()
                        makeBatchObj.makeFiles()
                        objCleanUp = New cls_ModifyUserAcct
                        ' The success message depends only on the copy batch reporting success.
                        ' Whether the files now exist is not checked again.
                        If objCleanUp.runBatchCommands("copy_bat.bat") Then
                            log.writeLine("Shutdown batch files didn't exist. Successfully restored them.")
                            If (My.Settings.firstRun = False) Then 'This is to avoid MSGBox being displayed twice. Once for Shutdown Files (here), and once for Boot up Files.
                                MsgBox("Shutdown batch files didn't exist. Successfully restored them to: " & drive & ":\Program Files\PC Sitter", vbInformation, "PC Sitter Restoring Shutdown Files")
                            End If
                        Else
                            log.writeLine("Shutdown batch files don't exist. Could not restore them. Contact PC Sitter Support with this message. Your system drive is " & drive)
                            If SplashScreen IsNot Nothing Then SplashScreen.Close() 'Don't want splash screen blocking out new message (below).
                            MsgBox("Shutdown batch files don't exist. Could not restore them. Contact PC Sitter Support with this message." & vbLf & vbLf & "Your system drive is '" & drive & "'.", MsgBoxStyle.Critical, "PC Sitter Shutdown Problem")
                        End If
                        makeBatchObj = Nothing
                    End If
                Else
                    If SplashScreen IsNot Nothing Then SplashScreen.Close() 'Don't want splash screen blocking out new message.
                    MsgBox("Problem retrieving your system drive. See logs.")
                    log.writeLine("Problem retrieving your system drive." & vbLf & ChrW(1) & "Your shutdowns may not run.")
                End If
            Catch ex As Exception
                log.writeLine("Problem restoring your shutdown files: " & ex.Message)
            End Try
            Try
                Dim objClean As cls_ModifyUserAcct = New cls_ModifyUserAcct
                ' The returned status is only logged. Startup goes on whether or not the right was
                ' granted.
                Dim shutdownRights = objClean.runBatchCommands(drive + ":\Program Files\PC Sitter\NtRights.exe ntrights -u interactive +r SeRemoteShutdownPrivilege")
                log.writeLine("Ensuring shutdown rights are set for computer: SeRemoteShutdownPrivilege: " & shutdownRights)
            Catch ex As Exception
                log.writeLine("Problem setting shutdown rights for computer: " & ex.Message)
            End Try

            'Code checks if computer allows logins via blank account passwords (limitblankpassworduse). Logon with Blank PW is a convenience feature with a security risk. If critical to run your PCs require passwords. 
            'Due to registry corruption or viruses, this may have occured even while allowLoginWithBlankPW is turned off.

            Try
                ' Writing "0" to Lsa\limitblankpassworduse lets accounts with blank passwords log
                ' on, which the shutdown tasks depend on.
                Dim myClsReg = New clsRegistry
                Dim myRegistryKey As Microsoft.Win32.RegistryKey
                Dim limitblankpassworduse As String = "limitblankpassworduse"
                Dim subkey As String = "Lsa"
                Dim blankPWKeyValue As Object = ""
                'Must open with write capability.
                myRegistryKey = myClsReg.HKeyLocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\", True)
                ' ReadValue returns a success flag and leaves the value read in ValueRead. A
                ' failed read skips the write entirely.
                If myClsReg.ReadValue(myRegistryKey, subkey, limitblankpassworduse, "0") Then
                    blankPWKeyValue = myClsReg.ValueRead
                    ' The value is compared as text, so the registry value is treated as "0" or
                    ' not-"0" whatever its stored type.
                    If blankPWKeyValue.ToString.Equals("0") Then

                        log.writeLine("This machine is set to run shutdown tasks without passwords!")
                    Else 'Computer is not set up to run functions without blank pws. (limitblankpassworduse != 0).  We have to write the proper value.
                        ' This is only reached when the current value is something other than "0".
                        ' A machine already set to "0" is never rewritten.
                        Dim writeStatus As Boolean = myClsReg.WriteValue(myRegistryKey, subkey, limitblankpassworduse, "0")
                        If writeStatus Then
                            log.writeLine("Successfully edited registry. This machine is ready to run shutdown tasks without passwords!")
                        Else
                            log.writeLine("Failed to edit registry. Problem preparing this machine to run shutdown tasks without passwords!")
                        End If
                    End If
                Else
                    log.writeLine("Failed. Problem reading from HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Lsa in registry.")
                End If
                If myRegistryKey IsNot Nothing Then myRegistryKey.Close()

            Catch ex As Exception
                log.writeLine("Problem editing password key in regsitry: " & ex.Message)
                log.writeLine("Stacktrace: " & ex.StackTrace)
            End Try

        End Sub

        ''' <summary>
        ''' Error handling in Application. Also, ensures main screen remains open should user choose to look at log file.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Dim log As clsLog = New clsLog
            ' Only the stack trace is logged, not the exception message.
            log.writeLine("PC Sitter_UnhandledException: " & e.Exception.StackTrace)
            Dim LogLocation As String = log.getLocation()  'where log file is located
            ' MsgBox returns a MsgBoxResult, which is compared with vbYes. Any other answer skips
            ' opening the log.
            Dim response As Int32 = MsgBox("There was an error in the application. Log file is located at: " & vbLf & vbLf & LogLocation & vbLf & vbLf & "Would you like to view log file?", vbYesNo)
            If response = vbYes Then
                log.getLogs()
            End If
            'For information purposes. Once choosing to look at log, then, for issue resolutin, make user look at main screen.
            frmMainScreen.Show() 'Note: The Log dialog can get lost. This makes sure very apparent we have issues.
        End Sub
    End Class

End Namespace
