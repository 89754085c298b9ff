''' <summary>
''' Last step of the Shutdown Wizard: says that the account's daily shutdown is saved. Closing it
''' also closes the hidden wizard screens and returns to the main screen.
''' </summary>
Public Class diagDailySuccess

    Private Sub diagDailySuccess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim userName As String
        If diagUserScreen.isXPHome Then
            userName = diagUserScreen.xpHomeSelUser
        Else
            userName = diagUserScreen.currentUserSel
        End If
        lblMessage.Text = "The daily shutdown for " & userName & " is saved."
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes every open form except this one and the main screen: the wizard screens that hid
    ''' themselves (diagUserScreen, diagFreqScreen, diagDaily or diagDaily_Edit), so that the next
    ''' run of the wizard starts fresh.
    ''' </summary>
    Private Sub closeWizardScreens()
        Dim forms As New ArrayList
        For Each f As Form In Application.OpenForms
            forms.Add(f)
        Next
        For Each f As Form In forms
            If f IsNot Me AndAlso Not TypeOf f Is frmMainScreen Then
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' However this dialog closes, the hidden wizard screens are closed and the main screen is
    ''' shown again.
    ''' </summary>
    Private Sub diagDailySuccess_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        closeWizardScreens()
        frmMainScreen.Show()
    End Sub
End Class
