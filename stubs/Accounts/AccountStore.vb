' A stand-in for the Windows local account database (SAM) so the program runs under Mono here
' (see shared/HOST.md). The DirectoryServices and Management stand-ins, net and NtRights all read
' and write this one store, the plain text file %WINDIR%\system32\config\SAM.
Imports System.Globalization
Imports System.Text

Namespace WinHost

    ''' <summary>
    ''' A local user account. Hours holds Windows' logon hours: 7 x 24 allowed flags, index
    ''' day * 24 + hour with day 0 = Sunday.
    ''' </summary>
    Public Class UserAccount
        Public Name As String
        Public FullName As String = ""
        Public Comment As String = ""
        Public PasswordLastSet As Date
        Public Hours(167) As Boolean

        Public Sub New()
            For i = 0 To 167
                Hours(i) = True
            Next
        End Sub
    End Class

    ''' <summary>A local group (an alias on Windows) and the names of its member accounts.</summary>
    Public Class LocalGroup
        Public Name As String
        Public Comment As String = ""
        Public Members As New List(Of String)

        Public Function HasMember(ByVal inName As String) As Boolean
            Return Members.Exists(Function(m) AccountStore.SameName(m, inName))
        End Function
    End Class

    ''' <summary>
    ''' The whole account store as read from the SAM file. Load reads it afresh (the program, net and
    ''' NtRights run as separate processes), Save writes it back.
    ''' File format, one record a line, fields split by tabs:
    '''   user  NAME  FULLNAME  COMMENT  PASSWORD-LAST-SET (round-trip date)  HOURS (168 of 0/1)
    '''   group NAME  COMMENT
    '''   member GROUP USER
    '''   right ACCOUNT RIGHT
    ''' </summary>
    Public Class AccountStore
        Public Users As New List(Of UserAccount)
        Public Groups As New List(Of LocalGroup)
        ''' <summary>Pairs of account name and right name, as granted by NtRights.</summary>
        Public Rights As New List(Of String())

        Public Shared Function SameName(ByVal a As String, ByVal b As String) As Boolean
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End Function

        Public Shared ReadOnly Property FilePath() As String
            Get
                Return Path.Combine(Environment.GetEnvironmentVariable("WINDIR"), "system32", "config", "SAM")
            End Get
        End Property

        ''' <summary>Reads the store, creating it first as a new machine has it.</summary>
        Public Shared Function Load() As AccountStore
            Dim store As New AccountStore
            If Not File.Exists(FilePath) Then
                store.Groups.Add(New LocalGroup With {.Name = "Administrators",
                    .Comment = "Administrators have complete and unrestricted access to the computer/domain"})
                store.Groups.Add(New LocalGroup With {.Name = "Users",
                    .Comment = "Users are prevented from making accidental or intentional system-wide changes. Thus, Users can run certified applications, but not most legacy applications"})
                store.Groups.Add(New LocalGroup With {.Name = "Guests",
                    .Comment = "Guests have the same access as members of the Users group by default, except for the Guest account which is further restricted"})
                store.Users.Add(New UserAccount With {.Name = Environment.UserName, .PasswordLastSet = Now})
                store.Groups(0).Members.Add(Environment.UserName)
                store.Save()
                Return store
            End If

            For Each line In File.ReadAllLines(FilePath, Encoding.UTF8)
                Dim f = line.Split(ControlChars.Tab)
                Select Case f(0)
                    Case "user"
                        Dim u As New UserAccount With {.Name = f(1), .FullName = f(2), .Comment = f(3),
                            .PasswordLastSet = Date.Parse(f(4), CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)}
                        For i = 0 To 167
                            u.Hours(i) = (f(5)(i) = "1"c)
                        Next
                        store.Users.Add(u)
                    Case "group"
                        store.Groups.Add(New LocalGroup With {.Name = f(1), .Comment = f(2)})
                    Case "member"
                        store.FindGroup(f(1)).Members.Add(f(2))
                    Case "right"
                        store.Rights.Add(New String() {f(1), f(2)})
                End Select
            Next
            Return store
        End Function

        Public Sub Save()
            Dim sb As New StringBuilder
            For Each u In Users
                Dim hrs As New StringBuilder
                For Each h In u.Hours
                    hrs.Append(If(h, "1", "0"))
                Next
                sb.Append(String.Join(ControlChars.Tab, "user", u.Name, u.FullName, u.Comment,
                    u.PasswordLastSet.ToString("o", CultureInfo.InvariantCulture), hrs.ToString)).Append(vbLf)
            Next
            For Each g In Groups
                sb.Append(String.Join(ControlChars.Tab, "group", g.Name, g.Comment)).Append(vbLf)
            Next
            For Each g In Groups
                For Each m In g.Members
                    sb.Append(String.Join(ControlChars.Tab, "member", g.Name, m)).Append(vbLf)
                Next
            Next
            For Each r In Rights
                sb.Append(String.Join(ControlChars.Tab, "right", r(0), r(1))).Append(vbLf)
            Next
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
            File.WriteAllText(FilePath, sb.ToString, New UTF8Encoding(False))
        End Sub

        ''' <summary>The user of that name (any case), or Nothing.</summary>
        Public Function FindUser(ByVal inName As String) As UserAccount
            Return Users.Find(Function(u) SameName(u.Name, inName))
        End Function

        ''' <summary>The group of that name (any case), or Nothing.</summary>
        Public Function FindGroup(ByVal inName As String) As LocalGroup
            Return Groups.Find(Function(g) SameName(g.Name, inName))
        End Function

        ''' <summary>The groups that have the account as a member, in store order.</summary>
        Public Function GroupsOf(ByVal inName As String) As List(Of LocalGroup)
            Return Groups.FindAll(Function(g) g.HasMember(inName))
        End Function

        ''' <summary>Removes a user and, as Windows does, its group memberships and rights.</summary>
        Public Sub DeleteUser(ByVal inUser As UserAccount)
            Users.Remove(inUser)
            For Each g In Groups
                g.Members.RemoveAll(Function(m) SameName(m, inUser.Name))
            Next
            Rights.RemoveAll(Function(r) SameName(r(0), inUser.Name))
        End Sub

        ''' <summary>Records that the account holds the right (once).</summary>
        Public Sub GrantRight(ByVal inAccount As String, ByVal inRight As String)
            If Not Rights.Exists(Function(r) SameName(r(0), inAccount) And SameName(r(1), inRight)) Then
                Rights.Add(New String() {inAccount, inRight})
            End If
        End Sub
    End Class

End Namespace
