' Lets the user pick weekly logon hours for the account chosen in diagLogonSelUser, then applies
' them with a "net user ... /time:" command. Button1_Click copies the TimeFrame1 control's ranges
' for each weekday into seven lists of strings such as "08:00:00" or "1.00:00:00", and counts the
' days that have any. setHoursUS then turns those lists into day,hh:mm-hh:mm segments joined by
' semicolons and runs the command through cls_ModifyUserAcct.runBatchCommands. Whole-day hours on
' all seven days, or no days at all, ask for confirmation and use /time:all or an empty /time:
' instead. After a save succeeds, resetEverything reopens the user picker and keeps frmMainScreen
' hidden, which it can only do by undoing what the FormClosed handler shows.
Imports ClearlyDotNet
Public Class diagLogonSelHours

    Private logonUserListBox As ListView
    Dim lLogger As New clsLog
    ''' <summary>
    ''' The name shown in the label, the prompts and the log lines. It is set once on Load, which
    ''' prefers xpHomeSelUser over currentSelUser.
    ''' </summary>
    Dim lCurrentSelectedUser = Nothing
    ''' <summary>
    ''' Holds the number of weekdays that had at least one range at the last Button1_Click.
    ''' setHoursUS reads zero as "no days selected". It stays Nothing until Button1_Click assigns
    ''' it.
    ''' </summary>
    Public totSelDays = Nothing
    ''' <summary>
    ''' One list per weekday, filled by Button1_Click and read by setHoursUS.
    ''' </summary>
    Public lSu As New ArrayList
    ''' <summary>
    ''' Entries alternate between range start and range end, in the order TimeFrame1 returns them.
    ''' setHoursUS overwrites each entry in place with its first five characters, so the raw form
    ''' only lasts from Button1_Click to setHoursUS.
    ''' </summary>
    Public lM As New ArrayList
    Public lT As New ArrayList
    Public lW As New ArrayList
    Public lTh As New ArrayList
    Public lF As New ArrayList
    Public lSa As New ArrayList

    Private Sub OK_Button_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs)
    End Sub
    Private Sub Cancel_Button_Click( _
                    ByVal sender As Object, _
                    ByVal e As System.EventArgs)

        ' Closing raises FormClosed, which shows frmMainScreen again.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close of this form, including the Close inside resetEverything.
    ''' </summary>
    Private Sub diagLogonSelHours_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMainScreen.Show()
    End Sub

    Private Sub diagLogonSelHours_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Falls back to currentSelUser when xpHomeSelUser is not set.
        If diagLogonSelUser.xpHomeSelUser <> Nothing Then
            lCurrentSelectedUser = diagLogonSelUser.xpHomeSelUser
        Else
            lCurrentSelectedUser = diagLogonSelUser.currentSelUser
        End If

        lblUser.Text = "Setting Logon Hours for " & lCurrentSelectedUser

    End Sub


    Private Sub btnBack_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.Dispose()
        diagLogonSelUser.Show()

    End Sub
    ''' <summary>
    ''' The second Hide undoes the Show that this form's FormClosed handler performs during
    ''' Me.Close(). Without it, the main screen would appear next to the reopened picker. Closing
    ''' diagLogonSelUser and then showing it returns the user to the picker.
    ''' </summary>
    Private Sub resetEverything()
        frmMainScreen.Hide()
        Me.Close()
        diagLogonSelUser.Close()
        diagLogonSelUser.Show()
        frmMainScreen.Hide()
    End Sub
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' /time:all lifts every logon-hour limit. The doubled quotes wrap the name so that a name
        ' with spaces stays one argument. The command targets diagLogonSelUser.currentSelUser,
        ' while the prompt and the log show lCurrentSelectedUser from Load.
        Dim lBatch As String = "Net User " & """" & Trim(diagLogonSelUser.currentSelUser) & """" & " /time:all"
        Dim lUserObj As cls_ModifyUserAcct = m_dynUserList.cls_ModifyUserAcct
        If MsgBox("Allow " & Trim(lCurrentSelectedUser) & " to access computer anytime?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' Only a True return counts as success. On failure only a log line is written, no
            ' message box appears, and the form stays open.
            If lUserObj.runBatchCommands(lBatch) = True Then
                lLogger.writeLine("Successfuly restored limits for " + lCurrentSelectedUser + " .")
                MsgBox("Hours Saved.")
                resetEverything()
            Else
                lLogger.writeLine("Did not successfuly restore limits for " + lCurrentSelectedUser + " .")
            End If
        End If
        lUserObj = Nothing

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        frmMainHelp.Show()
    End Sub


    ''' <summary>
    ''' Reads TimeFrame1.TimeFrames as one entry per weekday, with index 0 for Sunday through 6 for
    ''' Saturday, as the Select Case maps them. Each day holds frames, and each frame holds values
    ''' whose ToString goes into that day's list. Then it hands off to setHoursUS.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim lCurrentDayBaseList As New ArrayList
        ' Fresh lists on every click, so a second click does not append to the previous selection.
        lSu = New ArrayList
        lM = New ArrayList
        lT = New ArrayList
        lW = New ArrayList
        lTh = New ArrayList
        lF = New ArrayList
        lSa = New ArrayList

        Dim i = 0
        Dim y = 0
        Dim x = 0
        Dim totHours = 0
        Dim totDays = 0
        Dim lTimeFrames As Array
        Dim lDayFrames As Object
        Dim lFrame As Object
        Try
            lTimeFrames = TimeFrame1.TimeFrames
            For i = 0 To lTimeFrames.Length - 1
                ' A day with no frames is skipped and not counted, so its list stays empty.
                If lTimeFrames(i).length >= 1 Then
                    Select Case i
                        Case 0
                            lCurrentDayBaseList = lSu
                        Case 1
                            lCurrentDayBaseList = lM
                        Case 2
                            lCurrentDayBaseList = lT
                        Case 3
                            lCurrentDayBaseList = lW
                        Case 4
                            lCurrentDayBaseList = lTh
                        Case 5
                            lCurrentDayBaseList = lF
                        Case 6
                            lCurrentDayBaseList = lSa
                        ' Only indexes 0 to 6 have a list.
                        Case Else
                            lCurrentDayBaseList = Nothing
                    End Select
                    lDayFrames = lTimeFrames(i)
                    ' Each value is stored through ToString. For example, a range from 8 to 12
                    ' adds "08:00:00" and then "12:00:00", and a range ending at midnight ends
                    ' with "1.00:00:00".
                    For y = 0 To lTimeFrames(i).length - 1
                        For x = 0 To lDayFrames(y).length - 1
                            lFrame = lDayFrames(y)
                            lCurrentDayBaseList.add(lFrame(x).ToString)
                            totHours = totHours + lFrame(x).TotalHours
                        Next
                    Next
                    ' Counts days, not ranges: two ranges on Monday add one.
                    totDays = totDays + 1
                End If
            Next
            totSelDays = totDays
        Catch excE As Exception
            MsgBox("Problem saving hours. ")
            lLogger.writeLine("Problem saving hours:" & excE.Message)
            lLogger.writeLine("Problem saving hours:" & excE.StackTrace)
        End Try
        ' This block runs even when the first block caught an error, using whatever the lists and
        ' totSelDays hold at that point.
        Try
            setHoursUS()

        Catch excE As Exception
            MsgBox("Problem saving hours. Please see logs for error.")
            lLogger.writeLine("Problem saving hours." & excE.Message)

            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Returns the hour and the AM/PM designator of the long-time form, with nothing between them.
    ''' Under a pattern like "h:mm:ss tt", "13:00:00" formats as "1:00:00 PM" and gives "1PM".
    ''' "1.00:00:00" is first replaced with "00:00:00", because its first split piece "1.00"
    ''' compares below 12, and so it gives "12AM". The split on a space relies on a designator
    ''' following the seconds, so the result depends on the current culture's long-time format.
    ''' </summary>
    Private Function convertTime(ByVal inTime As String) As String
        Dim lRetVal As String
        Dim lMilStringSplit As Object
        Dim lPrevTime As Object
        Dim lReturn As String = Nothing
        Dim lInTimeArray As Object = inTime.Split(":")
        lPrevTime = Nothing
        lMilStringSplit = Nothing
        If lInTimeArray(0) < 12 AndAlso inTime = "1.00:00:00" Then
            inTime = "00:00:00"
        End If
        lReturn = FormatDateTime(CDate(inTime), DateFormat.LongTime)
        Dim lTimeArray As Object = lReturn.Split(":")
        lPrevTime = lTimeArray(0)
        lMilStringSplit = (lTimeArray(2).ToString).Split(" ")
        lRetVal = lPrevTime & lMilStringSplit(1)
        Return lRetVal
    End Function
    ''' <summary>
    ''' Builds one segment per weekday, Sunday to Saturday, and runs a single net user /time:
    ''' command for diagLogonSelUser.currentSelUser. It needs totSelDays and the lists that
    ''' Button1_Click fills, and it rewrites the list entries as it goes.
    ''' </summary>
    Private Sub setHoursUS()
        Dim x As Object
        Dim lRetVal As Object = False
        Dim lValue As Object
        ' A day counts as all-day only when its list is exactly the pair "00:00:00" and
        ' "1.00:00:00". Together these flags decide whether the /time:all prompt below appears.
        Dim lIsAllDaySunday, lIsAllDayMonday, lIsAllDayTuesday, lIsAllDayWednesday, lIsAllDayThursday, lIsAllDayFriday, lIsAllDaySaturday As Object
        lIsAllDaySunday = False
        lIsAllDayMonday = False
        lIsAllDayTuesday = False
        lIsAllDayWednesday = False
        lIsAllDayThursday = False
        lIsAllDayFriday = False
        lIsAllDaySaturday = False
        ' Each base starts as the day's bare prefix. It stays that length when the day's list is
        ' empty, and the length test further down drops it.
        Dim lSuBase, lMBase, lTBase, lWBase, lThBase, lFBase, lSaBase As String
        lSuBase = "Su,"
        lMBase = "M,"
        lTBase = "T,"
        lWBase = "W,"
        lThBase = "Th,"
        lFBase = "F,"
        lSaBase = "Sa,"
        Dim lBatchFileIn As String = Nothing
        ' The no-days branch runs its command through this new instance. The other branches first
        ' replace it with m_dynUserList.cls_ModifyUserAcct.
        Dim lObjCommand As New cls_ModifyUserAcct



        If totSelDays > 0 Then
            ' A lone full-day pair becomes "Su,00:00-00:00". The loop would produce the same text,
            ' so the flag matters mainly for the all-week check.
            If lSu.Count = 2 Then
                If lSu(0) = "00:00:00" And lSu(1) = "1.00:00:00" Then
                    lIsAllDaySunday = True
                    lSuBase = lSuBase & "00:00-00:00"
                Else
                    lIsAllDaySunday = False
                End If
            End If
            If lIsAllDaySunday = False Then
                For x = 0 To lSu.Count - 1
                    ' Even indexes are range starts and odd indexes are ends, and a "1.00:00:00"
                    ' end becomes "00:00". The seconds are cut off, as net user takes hh:mm.
                    ' Example: 08:00:00, 12:00:00, 14:00:00, 16:00:00 give
                    ' "Su,08:00-12:00;Su,14:00-16:00".
                    If lSu(x) = "1.00:00:00" Then
                        lSu(x) = "00:00"
                    End If
                    lSu(x) = lSu(x).Substring(0, 5)
                    If IsEven(x) = True Then
                        lSuBase = lSuBase + lSu(x) + "-"
                    Else
                        If x = lSu.Count - 1 Then
                            lSuBase = lSuBase + lSu(x)
                        Else
                            lSuBase = lSuBase + lSu(x) + ";Su,"
                        End If
                    End If
                Next
            End If
            ' Monday through Saturday repeat the Sunday steps, each with its own prefix and
            ' separator.
            If lM.Count = 2 Then
                If lM(0) = "00:00:00" And lM(1) = "1.00:00:00" Then
                    lIsAllDayMonday = True
                    lMBase = lMBase & "00:00-00:00"
                Else
                    lIsAllDayMonday = False
                End If
            End If
            If lIsAllDayMonday = False Then

                For x = 0 To lM.Count - 1
                    If lM(x) = "1.00:00:00" Then
                        lM(x) = "00:00"
                    End If
                    lM(x) = lM(x).Substring(0, 5)
                    If IsEven(x) = True Then
                        lMBase = lMBase + lM(x) + "-"
                    Else
                        If x = lM.Count - 1 Then
                            lMBase = lMBase + lM(x)
                        Else
                            lMBase = lMBase + lM(x) + ";M,"
                        End If

                    End If
                Next
            End If
            If lT.Count = 2 Then
                If lT(0) = "00:00:00" And lT(1) = "1.00:00:00" Then
                    lIsAllDayTuesday = True
                    lTBase = lTBase & "00:00-00:00"
                Else
                    lIsAllDayTuesday = False
                End If
            End If
            If lIsAllDayTuesday = False Then
                For x = 0 To lT.Count - 1
                    If lT(x) = "1.00:00:00" Then
                        lT(x) = "00:00"
                    End If
                    lT(x) = lT(x).Substring(0, 5)
                    If IsEven(x) = True Then
                        lTBase = lTBase + lT(x) + "-"
                    Else
                        If x = lT.Count - 1 Then
                            lTBase = lTBase + lT(x)
                        Else
                            lTBase = lTBase + lT(x) + ";T,"
                        End If

                    End If
                Next
            End If
            If lW.Count = 2 Then
                If lW(0) = "00:00:00" And lW(1) = "1.00:00:00" Then
                    lIsAllDayWednesday = True
                    lWBase = lWBase & "00:00-00:00"
                Else
                    lIsAllDayWednesday = False
                End If
            End If
            If lIsAllDayWednesday = False Then

                For x = 0 To lW.Count - 1
                    If lW(x) = "1.00:00:00" Then
                        lW(x) = "00:00"
                    End If
                    lW(x) = lW(x).Substring(0, 5)
                    If IsEven(x) = True Then
                        lWBase = lWBase + lW(x) + "-"
                    Else
                        If x = lW.Count - 1 Then
                            lWBase = lWBase + lW(x)
                        Else
                            lWBase = lWBase + lW(x) + ";W,"
                        End If

                    End If
                Next
            End If
            If lTh.Count = 2 Then
                If lTh(0) = "00:00:00" And lTh(1) = "1.00:00:00" Then
                    lIsAllDayThursday = True
                    lThBase = lThBase & "00:00-00:00"
                Else
                    lIsAllDayThursday = False
                End If
            End If
            If lIsAllDayThursday = False Then

                For x = 0 To lTh.Count - 1
                    If lTh(x) = "1.00:00:00" Then
                        lTh(x) = "00:00"
                    End If
                    lTh(x) = lTh(x).Substring(0, 5)
                    If IsEven(x) = True Then
                        lThBase = lThBase + lTh(x) + "-"
                    Else
                        If x = lTh.Count - 1 Then
                            lThBase = lThBase + lTh(x)
                        Else
                            lThBase = lThBase + lTh(x) + ";Th,"
                        End If

                    End If
                Next
            End If
            If lF.Count = 2 Then
                If lF(0) = "00:00:00" And lF(1) = "1.00:00:00" Then
                    lIsAllDayFriday = True
                    lFBase = lFBase & "00:00-00:00"
                Else
                    lIsAllDayFriday = False
                End If
            End If
            If lIsAllDayFriday = False Then
                For x = 0 To lF.Count - 1
                    If lF(x) = "1.00:00:00" Then
                        lF(x) = "00:00"
                    End If
                    lF(x) = lF(x).Substring(0, 5)
                    If IsEven(x) = True Then
                        lFBase = lFBase + lF(x) + "-"
                    Else
                        If x = lF.Count - 1 Then
                            lFBase = lFBase + lF(x)
                        Else
                            lFBase = lFBase + lF(x) + ";F,"
                        End If

                    End If
                Next
            End If
            If lSa.Count = 2 Then
                If lSa(0) = "00:00:00" And lSa(1) = "1.00:00:00" Then
                    lIsAllDaySaturday = True
                    lSaBase = lSaBase & "00:00-00:00"
                Else
                    lIsAllDaySaturday = False
                End If
            End If
            If lIsAllDaySaturday = False Then
                For x = 0 To lSa.Count - 1
                    If lSa(x) = "1.00:00:00" Then
                        lSa(x) = "00:00"
                    End If
                    lSa(x) = lSa(x).Substring(0, 5)
                    If IsEven(x) = True Then
                        lSaBase = lSaBase + lSa(x) + "-"
                    Else
                        If x = lSa.Count - 1 Then
                            lSaBase = lSaBase + lSa(x)
                        Else
                            lSaBase = lSaBase + lSa(x) + ";Sa,"
                        End If

                    End If
                Next
            End If

            ' Joins the non-empty segments with ";" from Sunday to Saturday. A base of 3
            ' characters or fewer holds only its prefix and is skipped. Example: with only Monday
            ' 08:00-12:00 and Wednesday 09:00-17:00, lValue becomes
            ' "M,08:00-12:00;W,09:00-17:00;". Adding a string to the Nothing start yields just
            ' that string.
            lValue = Nothing
            If lSuBase.Length <= 3 Then
                lSuBase = Nothing
            Else
                lValue = lSuBase & ";"
            End If
            If lMBase.Length <= 3 Then
                lMBase = Nothing
            Else
                lValue = lValue + lMBase + ";"
            End If
            If lTBase.Length <= 3 Then
                lTBase = Nothing
            Else
                lValue = lValue + lTBase + ";"
            End If
            If lWBase.Length <= 3 Then
                lWBase = Nothing
            Else
                lValue = lValue + lWBase + ";"
            End If
            If lThBase.Length <= 3 Then
                lThBase = Nothing
            Else
                lValue = lValue + lThBase + ";"
            End If
            If lFBase.Length <= 3 Then
                lFBase = Nothing
            Else
                lValue = lValue + lFBase + ";"
            End If
            If lSaBase.Length <= 3 Then
                lSaBase = Nothing
            Else
                lValue = lValue + lSaBase
            End If
            ' lRetVal records whether runBatchCommands reported success for the per-day hours.
            If lValue <> Nothing Then
                lBatchFileIn = "net user " & """" & Trim(diagLogonSelUser.currentSelUser) & """" & " /time:" + lValue

                lObjCommand = m_dynUserList.cls_ModifyUserAcct
                If lObjCommand.runBatchCommands(lBatchFileIn) = True Then
                    lRetVal = True
                Else
                    lRetVal = False
                End If
            End If
            ' When all seven days are whole-day, a second command, if confirmed, replaces the
            ' hours with /time:all. Declining sets lRetVal to False, so "Hours Saved." is not
            ' shown even though the per-day command above has already run.
            If lIsAllDaySunday And lIsAllDayMonday And lIsAllDayTuesday And lIsAllDayWednesday And lIsAllDayThursday And lIsAllDayFriday And lIsAllDaySaturday Then
                If MsgBox("All hours selected. Allow " & UCase(lCurrentSelectedUser) & " to use this computer anytime?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    lBatchFileIn = "net user " & """" & Trim(diagLogonSelUser.currentSelUser) & """" & " /time:all"

                    If lObjCommand.runBatchCommands(lBatchFileIn) = True Then
                        lRetVal = True
                    Else
                        lRetVal = False
                    End If
                Else
                    lRetVal = False
                End If
            End If
        Else
            ' A totSelDays of zero means TimeFrame1 returned no ranges. Confirming sends /time:
            ' with nothing after it, and declining runs no command.
            If MsgBox("No days selected. Never allow " & UCase(lCurrentSelectedUser) & " to use this computer?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                lBatchFileIn = "net user " & """" & Trim(diagLogonSelUser.currentSelUser) & """" & " /time:"

                If lObjCommand.runBatchCommands(lBatchFileIn) = True Then
                    lRetVal = True
                Else
                    lRetVal = False
                End If
            Else
                lRetVal = False
            End If
        End If
        ' Only a confirmed, successful command shows the message and resets the dialogs. Otherwise
        ' the form stays open with no message.
        If lRetVal = True Then
            MsgBox("Hours Saved.")
            resetEverything()
        End If
    End Sub

    ''' <summary>
    ''' Takes a Long, so the Object loop counter in setHoursUS is converted on each call. Indexes 0,
    ''' 2 and 4 mark range starts.
    ''' </summary>
    Public Function IsEven(ByVal Number As Long) As Boolean
        Return Number Mod 2 = 0
    End Function


End Class
