Public Class clsFormIcon

    Sub New(ByVal inForm As System.Windows.Forms.Form, ByVal inLogger As Object)
        ' Only the Resources subfolder is tried, and a missing or unreadable file leaves the form's
        ' default icon.
        Dim iconString As String = Application.StartupPath & "\Resources\Clock.ico"
        Try
            Dim iconMaker As New System.Drawing.Icon(iconString)
            inForm.Icon = iconMaker
        Catch ex As Exception
            inLogger.writeLine("Can't find " & iconString & " icon")
        End Try
    End Sub

End Class
