' Drives both dialogs of the Logon Wizard on a fresh Machine. Step two's grid is filled by writing
' straight into the TimeFrame control's private marked array through reflection. Its save button
' is then clicked while MsgBoxes answers each prompt in turn. SaveHours first puts the account on
' step one's form, as picking it there would, and the saved hours are checked in net's output.
Imports System.Reflection

''' <summary>
''' The Logon Wizard: step 1 shows an account's hours, step 2 saves the hours marked on the grid.
''' </summary>
Public Class LogonTests

    ''' <summary>
    ''' Sets marked(day, hour) for each hour from fromHour through toHour, both included; the checks
    ''' below show day 1 as Monday and day 6 as Saturday.
    ''' </summary>
    Private Shared Sub Mark(ByVal hours As diagLogonSelHours, ByVal day As Integer, ByVal fromHour As Integer, ByVal toHour As Integer)
        Dim marked As Boolean(,) = GetType(ClearlyDotNet.TimeFrame).GetField("marked", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(hours.TimeFrame1)
        For interval = fromHour To toHour
            marked(day, interval) = True
        Next
    End Sub

    ''' <summary>
    ''' Opens step 2 for the account, marks the grid, saves, and returns the message boxes' texts.
    ''' </summary>
    Private Shared Function SaveHours(ByVal marking As Action(Of diagLogonSelHours), ByVal ParamArray answers() As DialogResult) As List(Of String)
        My.MyProject.Forms.diagLogonSelUser.currentSelUser = "kid"
        Dim hours = My.MyProject.Forms.diagLogonSelHours
        hours.Show()
        marking(hours)
        Using boxes As New MsgBoxes(answers)
            hours.Button1.PerformClick()
            Return boxes.Texts
        End Using
    End Function

    <Fact>
    Public Sub SaveHoursSetsTheMarkedHoursOrAsksAboutNoneAndAll()
        Using m As New Machine
            m.AddAccount("kid", "Kid Account", limited:=True)

            ' Hours 8 to 11 save as 8:00 AM - 12:00 PM because each marked hour runs to the next;
            ' a full day, 0 to 23, shows as 12:00 AM - 12:00 AM.
            Assert.Equal({"Hours Saved."}, SaveHours(Sub(h)
                                                          Mark(h, 1, 8, 11)
                                                          Mark(h, 2, 0, 23)
                                                          Mark(h, 6, 9, 9)
                                                      End Sub))
            Dim shown = m.Net("user kid")
            Assert.Contains("Logon hours allowed          Monday 8:00 AM - 12:00 PM", shown)
            Assert.Contains("Tuesday 12:00 AM - 12:00 AM", shown)
            Assert.DoesNotContain("Wednesday", shown)
            Assert.Contains("Saturday 9:00 AM - 10:00 AM", shown)

            ' An empty grid asks whether to shut the account out, and Yes stores None.
            Dim texts = SaveHours(Sub(h)
                                  End Sub, DialogResult.Yes)
            Assert.Equal({"No days selected. Never allow KID to use this computer?", "Hours Saved."}, texts)
            Assert.Contains("Logon hours allowed          None", m.Net("user kid"))

            ' With all 168 hours marked, the program asks whether to allow any time, and Yes
            ' stores All.
            texts = SaveHours(Sub(h)
                                  For day = 0 To 6
                                      Mark(h, day, 0, 23)
                                  Next
                              End Sub, DialogResult.Yes)
            Assert.Equal({"All hours selected. Allow KID to use this computer anytime?", "Hours Saved."}, texts)
            Assert.Contains("Logon hours allowed          All", m.Net("user kid"))
        End Using
    End Sub

    <Fact>
    Public Sub StepOneShowsTheAccountsHoursAndNextOpensStepTwo()
        Using m As New Machine
            m.AddAccount("kid", "Kid Account", limited:=True)
            m.Net("user kid /time:M,08:00-12:00;W,14:00-16:00")
            ' makeFiles writes the account file before step one opens, after the hours were set
            ' through net.
            Call New clsMakeBatchs().makeFiles()
            Dim pick = My.MyProject.Forms.diagLogonSelUser
            pick.Show()
            Machine.ClickRow(pick, "LogonUserListBox", "kid")
            Assert.True(pick.txtHours.Visible)
            ' Each range is on its own line behind an arrow, and the lines are joined by a bare
            ' line feed.
            Assert.Equal("-->Monday 8:00 AM - 12:00 PM" & vbLf & "-->Wednesday 2:00 PM - 4:00 PM", pick.txtHours.Text)

            pick.btnNext.PerformClick()
            Assert.False(pick.Visible)
            Assert.Equal("Setting Logon Hours for kid", My.MyProject.Forms.diagLogonSelHours.lblUser.Text)
        End Using
    End Sub
End Class
