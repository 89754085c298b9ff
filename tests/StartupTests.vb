' Tests drive the program's own modules and forms and check what they leave behind: registry
' values, account files, text box contents, the application log and what was handed to Explorer.
' Most tests run inside a Using Machine block. Machine supplies accounts through AddAccount and
' Net, and it reports task files, log text and Explorer calls. Forms that count down or read the
' registry are shown and pumped with Application.DoEvents so their timers and Load handlers run
' before the assertions.
Imports Microsoft.Win32

''' <summary>
''' What the program does on its own: the registry steps, the account file, the logs and the screens
''' that nothing in it opens.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub EnableCDBurningRewritesTheWinlogonValue()
        Using m As New Machine
            Dim winlogon = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon")
            ' The value is set to "0" first, so the assertion proves that enableCDBurning rewrote
            ' it to "2".
            winlogon.SetValue("allocatedasd", "0")
            Call New cls_ModifyUserAcct().enableCDBurning()
            Assert.Equal("2", winlogon.GetValue("allocatedasd"))
            winlogon.Close()
        End Using
    End Sub

    <Fact>
    Public Sub GetFileWritesAMissingAccountFileAndShowsItsHours()
        Using m As New Machine
            m.AddAccount("kid", "Kid Account", limited:=True)
            ' The limited account has no hour limits, so getFile both writes the missing file and
            ' fills the box with the anytime line ending in a single LF.
            Using box As New TextBox With {.Name = "txtHours"}
                m_dynUserList.getFile("kid.txt", box)
                Assert.True(File.Exists("kid.txt"))
                Assert.Equal("This user can login anytime." & vbLf, box.Text)
            End Using
            Using box As New TextBox With {.Name = "txtHours"}
                ' No folder of that name, so the command writes no file.
                Assert.False(m_dynUserList.getFile("nofolder\kid.txt", box))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OldGetFileHandsTheHoursToTheDayArrays()
        Using m As New Machine
            m.AddAccount("kid", "Kid Account", limited:=True)
            ' This limits the account to Sunday from 16:00 to 20:00. The old getFile splits that
            ' into the tokens Sunday, 4, PM, -, 8, PM.
            m.Net("user kid /time:Su,16:00-20:00")
            ' No limited flag and no /time, so the old reader reports all hours allowed.
            m.AddAccount("bob", "Bob Builder")
            Using box As New TextBox With {.Name = "txtHours"}
                m_runBatch_old.getFile("kid.txt", box)
                Assert.Equal({"Sunday", "4", "PM", "-", "8", "PM"}, m_runBatch_old.getSunHours())
            End Using
            Using box As New TextBox With {.Name = "txtHours"}
                m_runBatch_old.getFile("bob.txt", box)
                Assert.Equal("All Hours Allowed. No Limitations", m_runBatch_old.getAllHours())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ScreensLoadTheirPictures()
        Using m As New Machine
            ' Each screen is built and its pictures are checked, which shows that their resources
            ' load.
            Using main As New frmMainScreen
                Assert.NotNull(main.btnLogon.BackgroundImage)
                Assert.NotNull(main.Icon)
            End Using
            Assert.NotNull(New diagDaily().PictureBox1.Image)
            Assert.NotNull(New diagDaily_Edit().PictureBox1.Image)
            Assert.NotNull(New diagFreqScreen().PictureBox1.Image)
            Assert.NotNull(New diagUserScreen().PictureBox1.Image)
            Assert.NotNull(New diagWeekly().PictureBox1.Image)
            Assert.NotNull(New diagLogonSelHours().PictureBox1.Image)
            Assert.NotNull(New diagShutdownGUI().PictureBox1.Image)
        End Using
    End Sub

    <Fact>
    Public Sub ViewApplicationLogsHandsExplorerTheLogFolder()
        Using m As New Machine
            Dim log As New clsLog
            ' Writing a line first creates the log, so its folder exists when the menu item hands
            ' it to Explorer.
            log.writeLine("test")
            ' The default form instance is used, so the click runs the handler on the same form
            ' the program uses.
            Dim main = My.MyProject.Forms.frmMainScreen
            main.Show()
            main.LogsToolStripMenuItem.DropDownItems("ViewLogToolStripMenuItem").PerformClick()
            Assert.Equal(Path.GetDirectoryName(log.getLocation()), m.ExplorerLog())
        End Using
    End Sub

    <Fact>
    Public Sub CountdownCountsAndLogsHowItWasClosed()
        Using m As New Machine
            Dim countdown As New diagShutdownGUI
            countdown.Show()
            Assert.StartsWith("Hi, " & Environment.UserName & "!", countdown.rtxtMessage.Text)
            ' Messages are pumped for 1.5 seconds so the countdown timer can tick. By then the
            ' display is expected to read 59.
            Dim until = Now.AddSeconds(1.5)
            Do While Now < until
                Application.DoEvents()
            Loop
            Assert.Equal("Time before shutdown: 59", countdown.txtTime.Text)
            countdown.Close()
            ' Close raises FormClosing with the reason UserClosing, and the dialog logs that
            ' reason.
            Assert.Contains("This shutdown application was closed by UserClosing", Machine.LogText())
        End Using
    End Sub

    <Fact>
    Public Sub PanelLayoutLaysCellCountButtonsInRows()
        Using layout As New frmPanelLayout
            ' Ten cells are laid out in 3 columns, which needs 4 rows (9 cells fill three rows,
            ' and the tenth starts a fourth). Buttons fill row by row from ButtonNumber0, so
            ' ButtonNumber7 sits at column 7 mod 3 = 1, row 7 \ 3 = 2. Each column gets 100/3
            ' percent.
            layout.CellCount = 10
            Assert.Equal(3, layout.TableLayoutPanel1.ColumnCount)
            Assert.Equal(4, layout.TableLayoutPanel1.RowCount)
            Assert.Equal(10, layout.TableLayoutPanel1.Controls.Count)
            Assert.Equal(New TableLayoutPanelCellPosition(1, 2), layout.TableLayoutPanel1.GetCellPosition(layout.TableLayoutPanel1.Controls("ButtonNumber7")))
            Assert.Equal(Enumerable.Repeat(CSng(100 / 3), 3), layout.TableLayoutPanel1.ColumnStyles.Cast(Of ColumnStyle)().Select(Function(s) s.Width))
        End Using
    End Sub

    <Fact>
    Public Sub ProgramListMarksTheWebBrowsers()
        Using m As New Machine
            Dim uninstall = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall")
            ' Existing uninstall entries are cleared so the list holds only the two entries added
            ' below.
            For Each name In uninstall.GetSubKeyNames()
                uninstall.DeleteSubKeyTree(name)
            Next
            uninstall.CreateSubKey("firefox").SetValue("DisplayName", "Mozilla Firefox")
            uninstall.CreateSubKey("editor").SetValue("DisplayName", "Text Editor")
            uninstall.Close()
            Using list As New frmWebShowProgList
                list.Show()
                ' Rows are keyed by display name. A row marked as a web browser carries one extra
                ' subitem.
                Dim rows = list.lstPrograms.Items.Cast(Of ListViewItem)().ToDictionary(Function(r) r.Text, Function(r) r.SubItems.Count)
                Assert.Equal(2, rows("Mozilla Firefox"))
                Assert.Equal(1, rows("Text Editor"))
                Assert.Equal("There are 3 installed programs.", list.lblHeader.Text)
            End Using
        End Using
    End Sub
    <Fact>
    Public Sub SettingsASessionDidNotReadKeepTheirDefaults()
        ' A value saved by one settings instance is read by a new one. Settings never assigned
        ' keep their defaults "HH:mm" and "hh:mm tt".
        Dim session As New My.MySettings
        session.osName = "XP Pro"
        session.Save()
        Dim nextSession As New My.MySettings
        Assert.Equal("XP Pro", nextSession.osName)
        Assert.Equal("HH:mm", nextSession.UnivTimeFormat)
        Assert.Equal("hh:mm tt", nextSession.USTimeFormat)
    End Sub
End Class
