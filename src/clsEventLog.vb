Public Class clsEventLog
    Dim logData As New ArrayList
    Dim logInfailureData

    ''' <summary>
    ''' Results accumulate in the logData field, so a second call on the same instance returns
    ''' earlier entries again.
    ''' </summary>
    Public Function getEventLog(ByVal inUser, ByVal inFullName) As ArrayList

        Dim logCtTotal = 0
        Dim logTime

        Dim evlog As System.Diagnostics.EventLog
        Dim evArr = EventLog.GetEventLogs
        Dim i, ii, num

        For i = 0 To (evArr.length - 1) Step 1
            evlog = evArr(i)
            ' Reading the Security log needs administrator rights; without them the access throws.
            If evlog.LogDisplayName.Equals("Security") Then
                num = evlog.Entries.Count - 1
                For ii = 0 To num Step 1
                    ' These are the Windows XP-era Security log logon and logoff event IDs. Logs
                    ' that use the newer ID scheme produce no matches.
                    If evlog.Entries(ii).InstanceId = 528 Or evlog.Entries(ii).InstanceId = 530 Or evlog.Entries(ii).InstanceId = 538 Or evlog.Entries(ii).InstanceId = 551 Then
                        ' This is a substring match, so a name contained in another name also
                        ' matches. An empty full name is not matched, as it is in every message.
                        If evlog.Entries(ii).Message.Contains(inUser) Or (inFullName <> "" AndAlso evlog.Entries(ii).Message.Contains(inFullName)) Then
                            logCtTotal = logCtTotal + 1
                            logTime = vbCrLf & "Time: " & evlog.Entries(ii).TimeGenerated.ToString
                            logData.Add(evlog.Entries(ii).Message + logTime)
                        End If
                    End If
                Next ii
            End If
        Next i
        Return logData
    End Function

End Class
