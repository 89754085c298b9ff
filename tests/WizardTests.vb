
''' <summary>
''' The Shutdown Wizard's screens: Daily's Save ends on the saved dialog, whose OK leads back to the
''' main screen; Weekly leads to the weekly screen.
''' </summary>
Public Class WizardTests

    ''' <summary>
    ''' Shared helper that both tests use to reach the frequency screen: it adds a limited "kid"
    ''' account, runs makeFiles, shows the user list, selects the "kid" row and presses Next.
    ''' </summary>
    Private Shared Function ChooseAccount(ByVal m As Machine) As diagUserScreen
        m.AddAccount("kid", "Kid Account", limited:=True)
        Call New clsMakeBatchs().makeFiles()
        Dim users = My.MyProject.Forms.diagUserScreen
        users.Show()
        Machine.ClickRow(users, "ShutdownUserListBox", "kid")
        users.btnNext.PerformClick()
        Return users
    End Function

    <Fact>
    Public Sub SavedDailyShutdownLeadsBackToTheMainScreen()
        Using m As New Machine
            ChooseAccount(m)
            My.MyProject.Forms.diagFreqScreen.rbtDaily.Checked = True
            Dim daily = My.MyProject.Forms.diagDaily
            ' Today.AddHours(17) is 17:00 on the current date.
            daily.timePicker.Value = Today.AddHours(17)
            daily.OK_Button.PerformClick()
            ' Saving a daily shutdown must leave exactly two task files named after the chosen
            ' account, in this order.
            Assert.Equal({"PCSit_kid.job", "PCSit_kid_text.job"}, m.TaskFiles())
            Dim saved = My.MyProject.Forms.diagDailySuccess
            Assert.True(saved.Visible)
            saved.OK_Button.PerformClick()
            ' The main screen must be the only open form, so every wizard dialog has closed.
            Assert.Equal({"frmMainScreen"}, Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name))
            Assert.True(My.MyProject.Forms.frmMainScreen.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub WeeklyOpensTheWeeklyScreen()
        Using m As New Machine
            ChooseAccount(m)
            Dim freq = My.MyProject.Forms.diagFreqScreen
            freq.rbtWeekly.Checked = True
            freq.btnNext.PerformClick()
            ' Next must hide the frequency screen as well as show the weekly one.
            Assert.False(freq.Visible)
            Assert.True(My.MyProject.Forms.diagWeekly.Visible)
        End Using
    End Sub
End Class
