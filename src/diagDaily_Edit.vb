' Lets the user schedule or update a daily shutdown task for the user picked on diagUserScreen.
' The OK button's caption chooses the path: "Save" creates the task through clsTasks, and any
' other caption (editMode sets "Update") edits the existing task. On XP Home a separate username
' is passed alongside the user to run. Closing the form always shows frmMainScreen again. A timer
' makes a warning message blink while the dialog is open.
Option Explicit On

Imports TaskScheduler

Public Class diagDaily_Edit

    ''' <summary>
    ''' Copied from diagUserScreen when the form is created. selectedUserName reads these copies,
    ''' while the click handlers read diagUserScreen again on each click.
    ''' </summary>
    Public currentUserSel As String = diagUserScreen.currentUserSel
    Public xpHomeSelUser As String = diagUserScreen.xpHomeSelUser

    Dim clsLogger As New clsLog
    Dim cls_Blinking_Msg As New cls_Blink_Msg

    Private Sub OK_Button_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles OK_Button.Click

        Dim caption As Object

        Dim objSchedule As New clsTasks
        Dim sUsername As String = Nothing
        Dim sUserToRun As String

        ' Only XP Home passes a separate username; otherwise sUsername stays Nothing.
        If diagUserScreen.isXPHome Then
            sUsername = diagUserScreen.xpHomeSelUser
            sUserToRun = diagUserScreen.currentUserSel
        Else
            sUserToRun = diagUserScreen.currentUserSel
        End If

        caption = sender.text
        If caption = "Save" Then

            If objSchedule.createTask(sUserToRun, sUsername, "Daily", datePicker.Value, timePicker.Value, True) Then
                ' The text task is created only after createTask succeeds, and its result is not
                ' checked.
                objSchedule.createTextTask(sUserToRun, sUsername, "Daily", datePicker.Value, timePicker.Value, True)
                Me.Hide()
                diagDailySuccess.Show()
            Else
                MsgBox("Application encountered a problem. See logs.")
            End If
        Else
            Dim success As Object = False
            ' Because this uses And rather than AndAlso, both edits always run; success needs both
            ' of them to return True.
            If objSchedule.editTask(sUserToRun, sUsername, "Daily", datePicker.Value, timePicker.Value, Nothing) And _
               objSchedule.editTask(sUserToRun, sUsername, "Daily", datePicker.Value, timePicker.Value, "text") Then
                success = True
            End If

            If success Then
                MsgBox("Shutdown for " & Me.selectedUserName & " successfully updated!", MsgBoxStyle.Information)
                Me.Close()
                ' Closing this form raises FormClosed, which shows frmMainScreen again.
                diagUserScreen.Close()
            Else
                MsgBox("Shutdown for " & Me.selectedUserName & " failed! Please try again.", MsgBoxStyle.Information)
                clsLogger.writeLine("Shutdown for " & Me.selectedUserName & " failed!")
            End If
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
        diagUserScreen.Close()
        frmMainScreen.Show()

    End Sub

    ''' <summary>
    ''' Switches the dialog into update mode, so a later OK click takes the edit branch. The text
    ''' box lists the user's existing tasks with every case-sensitive "At" removed; for example, "At
    ''' 10:00 PM" becomes " 10:00 PM".
    ''' </summary>
    Public Function editMode(ByVal inUserToEdit As String) As Boolean

        lblDailyTitle.Text = "Update " & UCase(selectedUserName()) & "'s shutdown time."
        txtEditMode.Visible = True
        txtEditMode.Text = m_dynUserList.getUserTasks(selectedUserName).Replace("At", "")

        OK_Button.Text = "Update"

    End Function

    Private Sub diagDaily_Edit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMainScreen.Show()
    End Sub

    Private Sub btnAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvanced.Click
        Dim r As MsgBoxResult

        Dim sUserToRun As String

        Dim objSchedule As New clsTasks

        Dim sUsername As String = Nothing
        If diagUserScreen.isXPHome Then
            sUsername = diagUserScreen.xpHomeSelUser
            sUserToRun = diagUserScreen.currentUserSel
        Else
            sUserToRun = diagUserScreen.currentUserSel
        End If

        ' The property pages open only on Yes. Any exception is reported to the user and written
        ' to the log.
        r = MsgBox("Display the Standard Windows' Scheduled Tasks for updating?", MsgBoxStyle.YesNo)

        If r = MsgBoxResult.Yes Then
            Try
                objSchedule.getPropPages(sUserToRun, sUsername)
                objSchedule = Nothing
            Catch ex As Exception
                MsgBox("Can't load the Scheduled Tasks for " & currentUserSel & "'s shutdown task. See logs.")
                clsLogger.writeLine("Can't load standard windows prop pages for " & _
                                    currentUserSel & "'s shutdown task. There was a problem: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Picks the same name the click handlers pass as the user to run or the username, but takes it
    ''' from this form's copied fields.
    ''' </summary>
    Private Function selectedUserName() As String
        Dim sUsername As String
        If diagUserScreen.isXPHome Then
            sUsername = xpHomeSelUser
        Else
            sUsername = currentUserSel
        End If
        Return sUsername
    End Function

    ''' <summary>
    ''' Strips spaces, then keeps only about a third of names longer than 10 characters. For
    ''' example, "John Smith Jones" becomes "JohnSmithJones" (14 characters); CInt(14 / 3) is 5,
    ''' which gives "JohnS".
    ''' </summary>
    Private Function getTaskShortName(ByVal inUserName) As String
        Dim result As String
        result = inUserName.Replace(" ", "")
        If result.Length > 10 Then
            result = Strings.Left(result.Replace(" ", ""), CInt((result.Length / 3)))
        End If
        Return result
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        frmMainHelp.Show()
    End Sub

    Private Sub diagDaily_Edit_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Each tick, 1.5 seconds apart, flips the blinking message between shown and cleared.
        Timer1.Interval = 1500
        Timer1.Enabled = True
        Timer1.Start()

        cls_Blinking_Msg.initialize(150, 252, 170, 255, "Make sure this shutdown occurs AFTER the logon hours. Go to Report Writer to confirm!")
        ' The message control must be added to Controls to appear on the form.
        Me.Controls.Add(cls_Blinking_Msg)

        ' Only the "English (United States)" setting uses the US time format; every other location
        ' uses the universal one.
        If My.Settings.location = "English (United States)" Then
            timePicker.CustomFormat = My.Settings.USTimeFormat
        Else
            timePicker.CustomFormat = My.Settings.UnivTimeFormat
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Tag holds the blink state. While it is still Nothing, the comparison is False, so the
        ' first tick takes the Else branch.
        If Timer1.Tag = True Then
            cls_Blinking_Msg.Text = cls_Blinking_Msg.lMsg
            Timer1.Tag = False
        Else
            cls_Blinking_Msg.Text = cls_Blinking_Msg.lMsg
            cls_Blinking_Msg.Clear()
            Timer1.Tag = True
        End If
    End Sub

End Class
