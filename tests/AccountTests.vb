''' <summary>
''' The local accounts as the program reads and lists them.
''' </summary>
Public Class AccountTests

    <Fact>
    Public Sub OnlyAnAdministratorGetsIn()
        Using m As New Machine
            ' The account running the test starts as an administrator. That is asserted first, so
            ' the denial below can only follow from moving it into Users and out of
            ' Administrators.
            Assert.True(New clsSystemInfo().isAdmin())
            m.Net("localgroup Users " & Environment.UserName & " /add")
            m.Net("localgroup Administrators " & Environment.UserName & " /delete")
            ' Showing the main screen must raise exactly one message box, the denial, and log an
            ' access violation naming the account.
            Using boxes As New MsgBoxes
                My.MyProject.Forms.frmMainScreen.Show()
                Assert.Contains("You are not an Administrator", boxes.Texts.Single())
                Assert.Contains("PC Sitter Access violation. User " & Environment.UserName, Machine.LogText())
                ' Takes the quit that Application.Exit posted, which would end the next message box.
                Application.DoEvents()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AccountListsShowEveryAccountOrTheLimitedOnes()
        Using m As New Machine
            ' With limited:=True, AddAccount also writes the program's comment, so kid counts as
            ' limited and bob does not.
            m.AddAccount("kid", "Kid Account", limited:=True)
            m.AddAccount("bob", "Bob Builder")
            Using f As New Form
                Dim info As New clsUserInfo
                info.getSystemLists(Environment.MachineName)
                Dim all = New clsUserListBox().initBox(f, 0, 0, 200, 200, "AdminUserListBox")
                ' With True as the last argument, every account is listed. A limited one gets a
                ' trailing asterisk, red text and its full name in the second column, so kid shows
                ' as kid*.
                m_dynUserList.createUserList(info, True, all, True)
                Dim rows = all.Items.Cast(Of ListViewItem)().ToDictionary(Function(r) r.Text)
                Assert.Equal({"bob", "kid*"}, rows.Keys.OrderBy(Function(k) k))
                Assert.Equal(Color.Red, rows("kid*").ForeColor)
                Assert.Equal("Kid Account", rows("kid*").SubItems(1).Text)

                Dim limited = New clsUserListBox().initBox(f, 0, 0, 200, 200, "LogonUserListBox")
                ' With False, only limited accounts are listed, under their bare names.
                m_dynUserList.createUserList(info, True, limited, False)
                Assert.Equal({"kid"}, limited.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub GeneratedBatchFileGivesTheAccountFileThatReadFileTakesApart()
        Using m As New Machine
            m.AddAccount("kid", "Kid Account", limited:=True)
            ' makeFiles writes kid.txt, which openFile finds by that bare name in the working
            ' directory, the install folder that Machine set up.
            Assert.True(New clsMakeBatchs().makeFiles())
            Dim settings As New clsSettingsFile
            Assert.True(settings.openFile("kid.txt", "kid"))
            settings.readFile()
            settings.closeFile()
            Assert.Equal("kid", settings.UserName)
            Assert.Equal("Kid Account", settings.FullName)
            Assert.StartsWith("Modified by PC Sitter", settings.Comment)
            ' A new account has never logged on and has no hour limits, so these read Never and
            ' All.
            Assert.Equal("Never", settings.LastLogon)
            Assert.Equal("All", settings.LogonHrsAllowed(0))
            Assert.Equal("Users", settings.GroupsBelong)
        End Using
    End Sub

    <Fact>
    Public Sub ReadFileTakesHyphensAfternoonTimesSeveralHoursAndGroups()
        Using m As New Machine
            m.AddAccount("kid", "Mary-Jane", limited:=True)
            m.Net("localgroup Administrators kid /add")
            m.Net("user kid /time:M,08:00-12:00;W,14:00-16:00")
            Dim sam = Path.Combine(m.WinDir, "system32", "config", "SAM")
            ' Replaces the fifth tab-separated field of kid's line in the SAM file with an
            ' afternoon time, which comes back as PwLastSet in 12-hour form ending 3:30:00 PM.
            File.WriteAllText(sam, Text.RegularExpressions.Regex.Replace(File.ReadAllText(sam), "(user\tkid\t[^\t]*\t[^\t]*\t)[^\t]*", "${1}2026-12-16T15:30:00"))
            Call New clsMakeBatchs().makeFiles()
            Dim settings As New clsSettingsFile
            Assert.True(settings.openFile("kid.txt", "kid"))
            settings.readFile()
            settings.closeFile()
            Assert.Equal("Mary-Jane", settings.FullName)
            Assert.EndsWith("3:30:00 PM", settings.PwLastSet)
            ' Each allowed range is one entry: the day name, then the 12-hour start and end.
            Assert.Equal({"Monday 8:00 AM - 12:00 PM", "Wednesday 2:00 PM - 4:00 PM"}, settings.LogonHrsAllowed.Cast(Of String)())
            ' Both groups come back as one string joined by a comma and a space.
            Assert.Equal("Administrators, Users", settings.GroupsBelong)
        End Using
    End Sub
End Class
