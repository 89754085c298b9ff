''' <summary>
''' Warns the logged-on user of a pending shutdown and counts secondsLeft down from 60 on each tick
''' of Timer1. At zero it runs the PC Sitter shutdown batch file hidden and closes the form. Each
''' close, whatever its cause, is logged with its CloseReason.
''' </summary>
Public Class diagShutdownGUI
    Private clsLogger As New clsLog
    Private secondsLeft = 60


    Private Sub diagShutdownGUI_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        clsLogger.writeLine("This shutdown application was closed by " & e.CloseReason.ToString)
    End Sub

    Private Sub diagShutdownGUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rtxtMessage.Text = "Hi, " & Environment.UserName & "!" & vbLf & vbLf
        rtxtMessage.Text &= "This system is shutting down. Please save all work in Progress." & vbLf & vbLf & "This shutdown was initiated by PC Sitter 1.0"

        ' Register a Tick event for the timer     
        AddHandler Timer1.Tick, AddressOf TimerFired
        ' Turn the timer on and start ticking away
        Timer1.Enabled = True
    End Sub


    Private Sub TimerFired(ByVal sender As Object, ByVal e As EventArgs)
        secondsLeft -= 1
        txtTime.Text = "Time before shutdown: " & secondsLeft
        If secondsLeft = 0 Then
            ' Stopping the timer first keeps ticks from running while the modal message box waits,
            ' which would drive secondsLeft below zero and past the zero check.
            Timer1.Enabled = False
            MsgBox("shutdown now")
            ' This runs only after the message box is dismissed; the doubled quotes wrap the path
            ' in quotes because it contains spaces.
            Shell("""C:\program files\PC Sitter\run_shutdown.bat """, AppWinStyle.Hide)
            Me.Close()

        End If
    End Sub
End Class
