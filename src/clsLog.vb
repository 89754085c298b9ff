' Writes timestamped entries to a daily file log shared by every instance, and opens Windows
' Explorer on the log folder or on a text file in the system drive's WINDOWS folder. The
' constructor points the instance at the shared log's file writer. getLocation reads that writer's
' file name, and getLogs derives the folder from it.
Imports Microsoft.VisualBasic.Logging
Public Class clsLog
    ' One log for all instances: Mono's FileLogTraceListener, unlike the .NET Framework's, does not
    ' share its open file with another listener, so a second Log's entries would be lost.
    Shared lLog As New Log
    ''' <summary>
    ''' New replaces this with the shared log's file writer, so the listener created here never
    ''' writes.
    ''' </summary>
    Dim lLogger As New FileLogTraceListener



    Public Sub New()
        ' Each new instance takes the writer of the one shared Log and sets these options on it
        ' again.
        lLogger = lLog.DefaultFileLogWriter
        lLogger.IncludeHostName = True
        ' The daily schedule puts the date in the file name, so a new file starts each day.
        lLogger.LogFileCreationSchedule = LogFileCreationScheduleOption.Daily
        ' Each entry is in the file when writeLine returns, so none is lost when the program ends.
        lLogger.AutoFlush = True
    End Sub

    Public Sub getLogs()
        Dim parts As Array
        Dim i
        Dim logFile = getLocation()
        Dim loc As String = Nothing
        ' Rejoins every part but the last to get the folder, e.g. C:\Logs\app.log gives C:\Logs.
        parts = Split(logFile, IO.Path.DirectorySeparatorChar)

        For i = 0 To parts.Length - 1
            If (i <> parts.Length - 1) Then
                If loc Is Nothing Then
                    loc = parts(i)
                Else
                    loc = loc + IO.Path.DirectorySeparatorChar + parts(i)
                End If
            End If
        Next

        Shell("explorer """ & loc & """", vbNormalFocus)
    End Sub


    Public Sub getShutdownLogs()
        Dim parts As Array
        Dim i
        Dim logFile = getLocation()
        Dim loc As String = Nothing
        parts = Split(logFile, "\")

        For i = 0 To parts.Length - 1
            If (i <> parts.Length - 1) Then
                If loc = Nothing Then
                    loc = parts(i)
                Else
                    loc = loc + "\" + parts(i)
                End If
            End If
        Next

        Dim sysSi As New clsSystemInfo
        Dim sysDrive = sysSi.getSystemDrive
        Dim pth1 As String
        ' An empty drive from getSystemDrive shows an error box instead of opening the file.
        If sysDrive <> "" Then
            pth1 = sysDrive & ":\WINDOWS\SchedLgU.Txt"
            Shell("explorer """ & pth1 & """", vbNormalFocus)
        Else
            MsgBox("Problem accessing your system drive: " & sysDrive, MsgBoxStyle.Critical, "PC Sitter Windows Shutdown Logs")
        End If
        sysSi = Nothing
    End Sub

    Public Sub writeLine(ByVal inMsg As String)
        Try
            ' Each entry is the current time and the message, then the user, app version, OS
            ' version and the osName setting.
            lLog.WriteEntry(Now & " " & inMsg & " --> user:" & Environment.UserName & "--> app vers:" & System.String.Format("Version {0}", My.Application.Info.Version.ToString()) & "-->win vers:" & Environment.OSVersion.ToString() & " | " & My.Settings.osName)
        Catch ex As Exception
            ' On any failure the writer is fetched and configured again, and the failed entry is
            ' not written again.
            lLogger = lLog.DefaultFileLogWriter
            lLogger.IncludeHostName = True
            lLogger.LogFileCreationSchedule = LogFileCreationScheduleOption.Daily
            lLogger.AutoFlush = True
        End Try
    End Sub

    Public Function getLocation() As String
        Return lLogger.FullLogFileName
    End Function

End Class
