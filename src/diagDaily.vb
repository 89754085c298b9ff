' Dialog for choosing the date and time of a daily automatic shutdown for the user picked on
' diagUserScreen. On Save it creates the task through clsTasks, hides itself and opens
' diagDailySuccess. Cancel and closing the form return to frmMainScreen. Outside XP Home mode,
' loading also starts a blinking warning and sets the time format from settings.
Imports System.Windows.Forms
Public Class diagDaily

    Private cls_Blinking_Msg As cls_Blink_Msg = New cls_Blink_Msg

    ''' <summary>
    ''' Both branches give userName the same value. xpUser stays Nothing unless isXPHome is set, so
    ''' non-XP Home tasks get Nothing.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim objTask As New clsTasks
        Dim userName As String
        Dim xpUser As String = Nothing

        If diagUserScreen.isXPHome Then
            xpUser = diagUserScreen.xpHomeSelUser
            userName = diagUserScreen.currentUserSel
        Else
            userName = diagUserScreen.currentUserSel
        End If

        ' Only a button whose text is "Save" does anything; any other text falls through silently.
        Select Case sender.text
            Case "Save"
                If objTask.createTask(userName, xpUser, "Daily", datePicker.Value, timePicker.Value, True) Then
                    ' Runs only when createTask returned True; its own result is not checked.
                    objTask.createTextTask(userName, xpUser, "Daily", datePicker.Value, timePicker.Value, True)
                    ' Hide does not raise FormClosed, so the main screen is not reshown and the
                    ' success dialog appears instead.
                    Me.Hide()
                    diagDailySuccess.Show()
                Else
                    MsgBox("Application encountered a problem. See logs.")
                End If
        End Select
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        ' Close raises FormClosed, which also shows frmMainScreen.
        Me.Close()
        frmMainScreen.Show()

    End Sub

    Private Sub diagDaily_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMainScreen.Show()
    End Sub

    Private Sub diagDaily_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If diagUserScreen.isXPHome Then
            lblDailyTitle.Text = "Select the time when " & vbLf & diagUserScreen.xpHomeSelUser & "’s computer " & vbLf & "will automatically shut down."
        Else
            lblDailyTitle.Text = "Select the time when " & vbLf & diagUserScreen.currentUserSel & "’s computer " & vbLf & "will automatically shut down."
            ' In XP Home mode none of this runs, so there is no warning or custom time format.
            Timer1.Interval = 2000
            Timer1.Enabled = True
            Timer1.Start()
            cls_Blinking_Msg.initialize(150, 252, 170, 255, "Make sure this shutdown occurs AFTER the logon hours. Go to Report Writer to confirm!")
            Me.Controls.Add(cls_Blinking_Msg)
            If My.Settings.location = "English (United States)" Then
                timePicker.CustomFormat = My.Settings.USTimeFormat
            Else
                timePicker.CustomFormat = My.Settings.UnivTimeFormat

            End If
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Tag flips on each 2000 ms tick; every other tick the text is set and then Clear is
        ' called, making the message blink.
        If Timer1.Tag = True Then

            cls_Blinking_Msg.Text = cls_Blinking_Msg.lMsg
            Timer1.Tag = False
        Else

            cls_Blinking_Msg.Text = cls_Blinking_Msg.lMsg
            cls_Blinking_Msg.Clear()
            Timer1.Tag = True

        End If

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        frmMainHelp.Show()
    End Sub
End Class
