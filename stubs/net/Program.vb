' A stand-in for Windows' net command (net user, net localgroup) so the program runs under Mono here
' (see shared/HOST.md). It changes and shows the account store in %WINDIR%\system32\config\SAM
' (WinHost.AccountStore) and prints what Windows XP's net prints.
Imports System.Globalization
Imports WinHost

''' <summary>
''' Emulates Windows' net user and net localgroup commands: it loads the account store, applies or
''' prints one command, then saves the store after any change. Arguments are split into names and
''' switches first, and the names and switches present decide whether the command lists, shows,
''' adds, deletes or changes an account. A failure is thrown as NetError and printed on stderr with
''' exit code 2; success prints Windows' completion line with exit code 0.
''' </summary>
Module Program

    Private ReadOnly dashes As String = New String("-"c, 79)
    Private ReadOnly dayNames As String() = {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"}

    ''' <summary>A failure that net reports with Windows' text on stderr and exit code 2.</summary>
    Private Class NetError
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Function Main(ByVal args As String()) As Integer
        Try
            Dim command = If(args.Length > 0, args(0).ToLowerInvariant, "")
            Dim rest = args.Skip(1).ToArray
            Select Case command
                Case "user", "users"
                    NetUser(rest)
                Case "localgroup"
                    NetLocalGroup(rest)
                ' Any other word, including none, prints a syntax line naming only LOCALGROUP and
                ' USER, where Windows' net lists all of its commands.
                Case Else
                    Console.Error.WriteLine("The syntax of this command is:")
                    Console.Error.WriteLine()
                    Console.Error.WriteLine("NET [ LOCALGROUP | USER ]")
                    Console.Error.WriteLine()
                    Return 1
            End Select
        Catch ex As NetError
            Console.Error.WriteLine(ex.Message)
            Console.Error.WriteLine()
            Return 2
        End Try
        Console.WriteLine("The command completed successfully.")
        Console.WriteLine()
        Return 0
    End Function

    Private Function HelpError(ByVal message As String, ByVal helpNumber As Integer) As NetError
        Return New NetError(message & vbLf & vbLf & "More help is available by typing NET HELPMSG " & helpNumber & ".")
    End Function

    Private Function SystemError(ByVal number As Integer, ByVal message As String) As NetError
        Return New NetError("System error " & number & " has occurred." & vbLf & vbLf & message)
    End Function

    ''' <summary>
    ''' Splits the arguments into names and switches. A switch is /NAME or /NAME:VALUE, its name
    ''' matched without regard to case against the allowed ones (a unique beginning is enough, as
    ''' on Windows); the result maps the full lower-case name to its value ("" when none).
    ''' </summary>
    Private Function ParseArgs(ByVal args As String(), ByVal allowed As String(), ByVal names As List(Of String)) As Dictionary(Of String, String)
        Dim switches As New Dictionary(Of String, String)
        For Each a In args
            If Not a.StartsWith("/") Then
                names.Add(a)
                Continue For
            End If
            Dim colon = a.IndexOf(":")
            Dim given = If(colon < 0, a.Substring(1), a.Substring(1, colon - 1)).ToLowerInvariant
            Dim matches = allowed.Where(Function(s) given.Length > 0 And s.StartsWith(given)).ToArray
            If matches.Length <> 1 Then
                Throw HelpError("The option " & a.ToUpperInvariant & " is unknown.", 3506)
            End If
            switches(matches(0)) = If(colon < 0, "", a.Substring(colon + 1))
        Next
        Return switches
    End Function

    Private Function UserOrError(ByVal store As AccountStore, ByVal name As String) As UserAccount
        Dim user = store.FindUser(name)
        If user Is Nothing Then Throw HelpError("The user name could not be found.", 2221)
        Return user
    End Function

    Private Function GroupOrError(ByVal store As AccountStore, ByVal name As String) As LocalGroup
        Dim group = store.FindGroup(name)
        If group Is Nothing Then Throw SystemError(1376, "The specified local group does not exist.")
        Return group
    End Function

    ' ---- net user ----

    Private Sub NetUser(ByVal args As String())
        Dim names As New List(Of String)
        ' The switch is listed as "time", while Windows names it /TIMES, so /TIMES:... matches
        ' nothing here and is rejected as an unknown option.
        Dim switches = ParseArgs(args, {"add", "delete", "comment", "fullname", "time"}, names)
        Dim store = AccountStore.Load()

        If names.Count = 0 Then
            If switches.Count > 0 Then Throw HelpError("The syntax of this command is:" & vbLf & vbLf & "NET USER [username [password | *] [options]]", 3506)
            ListInColumns("User accounts for \\" & Environment.MachineName, store.Users.Select(Function(u) u.Name))
            Return
        End If

        Dim name = names(0)
        If switches.ContainsKey("add") Then
            If store.FindUser(name) IsNot Nothing Or store.FindGroup(name) IsNot Nothing Then
                Throw HelpError("The account already exists.", 2224)
            End If
            Dim user As New UserAccount With {.Name = name, .PasswordLastSet = Now}
            ChangeUser(user, names, switches)
            store.Users.Add(user)
        ElseIf switches.ContainsKey("delete") Then
            store.DeleteUser(UserOrError(store, name))
        ElseIf switches.Count > 0 Or names.Count > 1 Then
            ChangeUser(UserOrError(store, name), names, switches)
        Else
            ShowUser(store, UserOrError(store, name))
            Return
        End If
        store.Save()
    End Sub

    ''' <summary>Applies a password (names(1)) and the /comment, /fullname and /time switches.</summary>
    Private Sub ChangeUser(ByVal user As UserAccount, ByVal names As List(Of String), ByVal switches As Dictionary(Of String, String))
        ' A password given as the second name, or "*", only updates PasswordLastSet; the value is
        ' never stored, and "*" does not prompt as it does on Windows.
        If names.Count > 1 Then user.PasswordLastSet = Now
        If switches.ContainsKey("comment") Then user.Comment = switches("comment")
        If switches.ContainsKey("fullname") Then user.FullName = switches("fullname")
        If switches.ContainsKey("time") Then user.Hours = ParseHours(switches("time"))
    End Sub

    ''' <summary>
    ''' Reads a /time: value into 7 x 24 allowed flags: "all", "" (no hours), or DAY,FROM-TO ranges
    ''' joined by ";" with days Su M T W Th F Sa and whole hours hh:mm, where an end of 00:00 is
    ''' midnight at the end of the day. "M,08:00-12:00" allows Monday 8 to 12.
    ''' </summary>
    Private Function ParseHours(ByVal spec As String) As Boolean()
        Dim hours(167) As Boolean
        If spec.Equals("all", StringComparison.OrdinalIgnoreCase) Then
            For i = 0 To 167
                hours(i) = True
            Next
            Return hours
        End If
        For Each part In spec.Split(";"c)
            If part.Trim = "" Then Continue For
            Dim dayAndTimes = part.Split(","c)
            If dayAndTimes.Length <> 2 Then Throw BadTime(spec)
            Dim day = Array.IndexOf({"su", "m", "t", "w", "th", "f", "sa"}, dayAndTimes(0).Trim.ToLowerInvariant)
            Dim times = dayAndTimes(1).Split("-"c)
            If day < 0 Or times.Length <> 2 Then Throw BadTime(spec)
            Dim fromHour = ParseHour(times(0), spec)
            Dim toHour = ParseHour(times(1), spec)
            If toHour = 0 Then toHour = 24
            If toHour <= fromHour Then Throw BadTime(spec)
            For h = fromHour To toHour - 1
                hours(day * 24 + h) = True
            Next
        Next
        Return hours
    End Function

    Private Function ParseHour(ByVal text As String, ByVal spec As String) As Integer
        Dim parts = text.Trim.Split(":"c)
        Dim hour As Integer
        If parts.Length <> 2 OrElse Not Integer.TryParse(parts(0), hour) OrElse hour > 23 OrElse parts(1) <> "00" Then Throw BadTime(spec)
        Return hour
    End Function

    Private Function BadTime(ByVal spec As String) As NetError
        Return New NetError("The value " & spec & " for the /TIME option is not valid. Logon hours are given as day,hh:00-hh:00 in whole hours.")
    End Function

    ''' <summary>Prints the account in Windows XP's layout, labels padded to column 29.</summary>
    Private Sub ShowUser(ByVal store As AccountStore, ByVal user As UserAccount)
        Dim us = CultureInfo.GetCultureInfo("en-US")
        Dim setAt = user.PasswordLastSet.ToString("M/d/yyyy h:mm tt", us)
        ' Account active, expiry, password policy, logon script, profile, home directory and last
        ' logon are fixed texts here, not read from the account as Windows does.
        Dim lines As New List(Of String) From {
            Field("User name", user.Name), Field("Full Name", user.FullName), Field("Comment", user.Comment),
            Field("User's comment", ""), Field("Country code", "000 (System Default)"),
            Field("Account active", "Yes"), Field("Account expires", "Never"), "",
            Field("Password last set", setAt), Field("Password expires", "Never"),
            Field("Password changeable", setAt), Field("Password required", "Yes"),
            Field("User may change password", "Yes"), "",
            Field("Workstations allowed", "All"), Field("Logon script", ""), Field("User profile", ""),
            Field("Home directory", ""), Field("Last logon", "Never"), ""}

        Dim hourLines = HoursText(user.Hours, us)
        lines.Add(Field("Logon hours allowed", hourLines(0)))
        For Each more In hourLines.Skip(1)
            lines.Add(Field("", more))
        Next
        lines.Add("")

        Dim groups = store.GroupsOf(user.Name).Select(Function(g) "*" & g.Name.PadRight(21)).ToList
        If groups.Count = 0 Then groups.Add("*None".PadRight(22))
        For i = 0 To groups.Count - 1 Step 2
            lines.Add(Field(If(i = 0, "Local Group Memberships", ""), String.Join("", groups.Skip(i).Take(2))))
        Next
        lines.Add(Field("Global Group memberships", "*None".PadRight(22)))
        For Each line In lines
            Console.WriteLine(line)
        Next
    End Sub

    Private Function Field(ByVal label As String, ByVal value As String) As String
        Return label.PadRight(29) & value
    End Function

    ''' <summary>
    ''' "All", "None", or one "Monday 8:00 AM - 12:00 PM" per run of allowed hours in a day (Sunday
    ''' first); a run to midnight ends "12:00 AM".
    ''' </summary>
    Private Function HoursText(ByVal hours As Boolean(), ByVal us As CultureInfo) As List(Of String)
        Dim result As New List(Of String)
        If hours.All(Function(h) h) Then Return New List(Of String) From {"All"}
        If Not hours.Any(Function(h) h) Then Return New List(Of String) From {"None"}
        For day As Integer = 0 To 6
            Dim h = 0
            While h < 24
                If hours(day * 24 + h) Then
                    Dim start = h
                    While h < 24 AndAlso hours(day * 24 + h)
                        h += 1
                    End While
                    result.Add(dayNames(day) & " " & Date.Today.AddHours(start).ToString("h:mm tt", us) &
                               " - " & Date.Today.AddHours(h).ToString("h:mm tt", us))
                Else
                    h += 1
                End If
            End While
        Next
        Return result
    End Function

    ''' <summary>Windows' list layout: blank line, header, blank line, dashes, names in columns of 25.</summary>
    Private Sub ListInColumns(ByVal header As String, ByVal names As IEnumerable(Of String))
        Console.WriteLine()
        Console.WriteLine(header)
        Console.WriteLine()
        Console.WriteLine(dashes)
        Dim sorted = names.OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase).ToList
        For i = 0 To sorted.Count - 1 Step 3
            Console.WriteLine(String.Join("", sorted.Skip(i).Take(3).Select(Function(n) n.PadRight(25))))
        Next
    End Sub

    ' ---- net localgroup ----

    Private Sub NetLocalGroup(ByVal args As String())
        Dim names As New List(Of String)
        Dim switches = ParseArgs(args, {"add", "delete"}, names)
        Dim store = AccountStore.Load()

        If names.Count = 0 Then
            If switches.Count > 0 Then Throw HelpError("The syntax of this command is:" & vbLf & vbLf & "NET LOCALGROUP [groupname [/ADD | /DELETE]]", 3506)
            Console.WriteLine()
            Console.WriteLine("Aliases for \\" & Environment.MachineName)
            Console.WriteLine()
            Console.WriteLine(dashes)
            For Each g In store.Groups.OrderBy(Function(x) x.Name, StringComparer.OrdinalIgnoreCase)
                Console.WriteLine("*" & g.Name)
            Next
            Return
        End If

        Dim adding = switches.ContainsKey("add")
        Dim deleting = switches.ContainsKey("delete")
        If names.Count = 1 Then
            If adding Then
                If store.FindGroup(names(0)) IsNot Nothing Then Throw SystemError(1379, "The specified local group already exists.")
                If store.FindUser(names(0)) IsNot Nothing Then Throw HelpError("The account already exists.", 2224)
                store.Groups.Add(New LocalGroup With {.Name = names(0)})
            ElseIf deleting Then
                store.Groups.Remove(GroupOrError(store, names(0)))
            Else
                ShowGroup(GroupOrError(store, names(0)))
                Return
            End If
            store.Save()
            Return
        End If

        Dim group = GroupOrError(store, names(0))
        If adding = deleting Then Throw HelpError("The syntax of this command is:" & vbLf & vbLf & "NET LOCALGROUP groupname name [...] {/ADD | /DELETE}", 3506)
        For Each member In names.Skip(1)
            If adding Then
                ' Only local users can be added to a group here; Windows' net localgroup also
                ' accepts groups and domain accounts as members.
                Dim user = store.FindUser(member)
                If user Is Nothing Then Throw HelpError("There is no such global user or group: " & member & ".", 3783)
                If group.HasMember(member) Then Throw SystemError(1378, "The specified account name is already a member of the group.")
                group.Members.Add(user.Name)
            Else
                If Not group.HasMember(member) Then Throw SystemError(1377, "The specified account name is not a member of the group.")
                group.Members.RemoveAll(Function(m) AccountStore.SameName(m, member))
            End If
        Next
        store.Save()
    End Sub

    Private Sub ShowGroup(ByVal group As LocalGroup)
        Console.WriteLine("Alias name".PadRight(15) & group.Name)
        Console.WriteLine("Comment".PadRight(15) & group.Comment)
        Console.WriteLine()
        Console.WriteLine("Members")
        Console.WriteLine()
        Console.WriteLine(dashes)
        For Each m In group.Members.OrderBy(Function(x) x, StringComparer.OrdinalIgnoreCase)
            Console.WriteLine(m)
        Next
    End Sub

End Module
