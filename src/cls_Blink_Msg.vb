''' <summary>
''' A reminder below the shutdown time that the form's timer blinks by setting Text to lMsg and
''' clearing it again.
''' </summary>
Public Class cls_Blink_Msg
    Inherits TextBox

    Public lMsg As String

    ''' <summary>
    ''' Sets the background colour from red, green, blue and alpha, and keeps the message in lMsg.
    ''' </summary>
    Public Sub initialize(ByVal inRed As Integer, ByVal inGreen As Integer, ByVal inBlue As Integer, ByVal inAlpha As Integer, ByVal inMessage As String)
        lMsg = inMessage
        Text = inMessage
        BackColor = Color.FromArgb(inAlpha, inRed, inGreen, inBlue)
        BorderStyle = BorderStyle.None
        Multiline = True
        Me.ReadOnly = True
        TabStop = False
        TextAlign = HorizontalAlignment.Center
        Location = New Point(168, 256)
        Size = New Size(255, 32)
    End Sub

    ''' <summary>
    ''' The form scaled its own controls to its font before this one was added, so this one is
    ''' scaled alike when it is added: from the forms' designer font size (6, 13) to the present one.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        Dim form As ContainerControl = TryCast(Parent, ContainerControl)
        If form IsNot Nothing Then
            Scale(New SizeF(form.CurrentAutoScaleDimensions.Width / 6.0F, form.CurrentAutoScaleDimensions.Height / 13.0F))
        End If
    End Sub
End Class
