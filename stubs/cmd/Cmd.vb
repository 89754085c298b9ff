' A stand-in for cmd.exe (the Windows command interpreter running `cmd /c LINE` and the program's batch
' files) so the program runs under Mono here (see shared/HOST.md). The launcher stubs/bin/cmd passes
' the name it was started under first: "cmd", or the name of a batch file (a link such as
' stubs/bin/getuser.bat), which is then run from the working directory.
Imports System.Diagnostics
Imports System.Text
Imports System.Text.RegularExpressions

Module CmdProgram
    ''' <summary>The folder of the launchers (stubs/bin), where commands that are not built in are found.</summary>
    Private binFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "bin"))

    ''' <summary>Set by the exit command: stops the batch file.</summary>
    Private exitRequested As Boolean

    Function Main(ByVal args() As String) As Integer
        Dim startedAs = args(0)
        Dim rest = args.Skip(1).ToArray()
        If startedAs.ToLower().EndsWith(".bat") Then
            Return runBatchFile(startedAs, rest)
        End If
        If rest.Length > 0 AndAlso rest(0).ToLower() = "/c" Then
            Return runLine(String.Join(" ", rest.Skip(1).Select(AddressOf quoteArg)))
        End If
        Return 0
    End Function

    ''' <summary>Windows keeps the quotes of an argument that has a space, so they are put back.</summary>
    Private Function quoteArg(ByVal arg As String) As String
        If arg = "" OrElse arg.Contains(" ") Then Return """" & arg & """"
        Return arg
    End Function

    ''' <summary>Runs the batch file of that name from the working directory, line by line.</summary>
    Private Function runBatchFile(ByVal name As String, ByVal batchArgs() As String) As Integer
        Dim file = resolvePath(name)
        If Not IO.File.Exists(file) Then
            Console.Error.WriteLine("'" & name & "' is not recognized as an internal or external command," & vbCrLf & "operable program or batch file.")
            Return 9009
        End If
        Dim code = 0
        For Each line In IO.File.ReadAllLines(file)
            ' %1 to %9 become the arguments; a missing one becomes nothing.
            line = Regex.Replace(line, "%([1-9])", Function(m)
                                                       Dim n = CInt(m.Groups(1).Value)
                                                       If n <= batchArgs.Length Then Return quoteArg(batchArgs(n - 1))
                                                       Return ""
                                                   End Function)
            Dim lineCode = runLine(line)
            If lineCode >= 0 Then code = lineCode
            If exitRequested Then Exit For
        Next
        Return code
    End Function

    ''' <summary>
    ''' Runs one command line. Returns its exit code, or -1 for a line that is no command (blank,
    ''' REM, echo off), which leaves the last code as it was.
    ''' </summary>
    Private Function runLine(ByVal line As String) As Integer
        line = line.Trim()
        If line.StartsWith("@") Then line = line.Substring(1).Trim()
        If line = "" Then Return -1
        Dim lower = line.ToLower()
        If lower = "rem" OrElse lower.StartsWith("rem ") Then Return -1
        If lower = "echo off" OrElse lower = "echo on" Then Return -1

        ' Split off > or >> (outside quotes) and the file after it.
        Dim commandText = line
        Dim target As String = Nothing
        Dim append = False
        Dim inQuotes = False
        For i = 0 To line.Length - 1
            If line(i) = """"c Then inQuotes = Not inQuotes
            If line(i) = ">"c AndAlso Not inQuotes Then
                commandText = line.Substring(0, i).Trim()
                Dim after = line.Substring(i + 1)
                If after.StartsWith(">") Then
                    append = True
                    after = after.Substring(1)
                End If
                Dim targetWords = splitWords(after)
                If targetWords.Count > 0 Then target = targetWords(0)
                Exit For
            End If
        Next

        Dim words = splitWords(commandText)
        If words.Count = 0 Then Return -1
        Dim output As TextWriter = Console.Out
        Dim writer As StreamWriter = Nothing
        If target IsNot Nothing Then
            ' The file is made (or emptied) before the command runs, as on Windows.
            writer = New StreamWriter(resolvePath(target), append)
            output = writer
        End If
        Try
            Return runCommand(words, commandText, output, writer IsNot Nothing)
        Finally
            If writer IsNot Nothing Then writer.Close()
        End Try
    End Function

    ''' <summary>Splits text into words at spaces; a quoted part joins the text around it into one word.</summary>
    Private Function splitWords(ByVal text As String) As List(Of String)
        Dim words As New List(Of String)
        Dim word As New StringBuilder
        Dim inWord = False
        Dim inQuotes = False
        For Each c In text
            If c = """"c Then
                inQuotes = Not inQuotes
                inWord = True
            ElseIf (c = " "c OrElse c = vbTab) AndAlso Not inQuotes Then
                If inWord Then words.Add(word.ToString())
                word.Clear()
                inWord = False
            Else
                word.Append(c)
                inWord = True
            End If
        Next
        If inWord Then words.Add(word.ToString())
        Return words
    End Function

    Private Function runCommand(ByVal words As List(Of String), ByVal commandText As String, ByVal output As TextWriter, ByVal redirected As Boolean) As Integer
        Select Case words(0).ToLower()
            Case "echo"
                output.WriteLine(commandText.Substring(4).TrimStart())
                Return 0
            Case "exit"
                exitRequested = True
                Return -1
            Case "mkdir", "md"
                Dim folder = resolvePath(words(1))
                If Directory.Exists(folder) OrElse File.Exists(folder) Then
                    Console.Error.WriteLine("A subdirectory or file " & words(1) & " already exists.")
                    Return 1
                End If
                Directory.CreateDirectory(folder)
                Return 0
            Case "cd"
                Dim folder = resolvePath(words(1))
                If Not Directory.Exists(folder) Then
                    Console.Error.WriteLine("The system cannot find the path specified.")
                    Return 1
                End If
                Environment.CurrentDirectory = folder
                Return 0
            Case "copy"
                Return copyFiles(words(1), If(words.Count > 2, words(2), "."), output)
            Case "start"
                ' Windows opens the file with its program; here it is handed to explorer.
                Return runProgram(Path.Combine(binFolder, "explorer"), words.Skip(1), output, redirected)
            Case Else
                Dim program = resolvePath(Path.Combine(binFolder, words(0)))
                If Not File.Exists(program) Then
                    Console.Error.WriteLine("'" & words(0) & "' is not recognized as an internal or external command," & vbCrLf & "operable program or batch file.")
                    Return 9009
                End If
                Return runProgram(program, words.Skip(1), output, redirected)
        End Select
    End Function

    ''' <summary>Copies a file, or the files a wildcard matches, into a folder or onto a file.</summary>
    Private Function copyFiles(ByVal source As String, ByVal destination As String, ByVal output As TextWriter) As Integer
        Dim sources As New List(Of String)
        Dim sourcePath = source.Replace("\", "/")
        Dim pattern = Path.GetFileName(sourcePath)
        If pattern.Contains("*") OrElse pattern.Contains("?") Then
            Dim folder = resolvePath(Path.GetDirectoryName(sourcePath))
            Dim matcher As New Regex("^" & Regex.Escape(pattern).Replace("\*", ".*").Replace("\?", ".") & "$", RegexOptions.IgnoreCase)
            If Directory.Exists(folder) Then
                For Each f In Directory.GetFiles(folder)
                    ' *.* also matches names without a dot, as on Windows.
                    If pattern = "*.*" OrElse matcher.IsMatch(Path.GetFileName(f)) Then sources.Add(f)
                Next
            End If
        ElseIf File.Exists(resolvePath(source)) Then
            sources.Add(resolvePath(source))
        End If
        If sources.Count = 0 Then
            Console.Error.WriteLine("The system cannot find the file specified.")
            output.WriteLine("        0 file(s) copied.")
            Return 1
        End If

        Dim destPath = resolvePath(destination)
        Dim copied = 0
        For Each src In sources
            Dim target = destPath
            If Directory.Exists(destPath) Then target = Path.Combine(destPath, Path.GetFileName(src))
            If Path.GetFullPath(target) = Path.GetFullPath(src) Then
                output.WriteLine("The file cannot be copied onto itself.")
            Else
                File.Copy(src, target, True)
                copied += 1
            End If
        Next
        output.WriteLine("        " & copied & " file(s) copied.")
        Return If(copied > 0, 0, 1)
    End Function

    ''' <summary>Runs a program with the words as its arguments and waits for it; its output goes to the output when that is a file.</summary>
    Private Function runProgram(ByVal program As String, ByVal programArgs As IEnumerable(Of String), ByVal output As TextWriter, ByVal redirected As Boolean) As Integer
        ' Mono splits the argument text like a POSIX shell: each word is double-quoted with \ and " escaped.
        Dim argText = String.Join(" ", programArgs.Select(Function(a) """" & a.Replace("\", "\\").Replace("""", "\""") & """"))
        Dim info As New ProcessStartInfo(program, argText)
        info.UseShellExecute = False
        info.RedirectStandardOutput = redirected
        Using p = Process.Start(info)
            If redirected Then output.Write(p.StandardOutput.ReadToEnd())
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

    ''' <summary>
    ''' Turns a Windows path into a path here: backslashes become slashes, and each part that does not
    ''' exist as written is matched without regard to case, as on Windows.
    ''' </summary>
    Private Function resolvePath(ByVal windowsPath As String) As String
        Dim p = windowsPath.Replace("\", "/")
        Dim current = If(p.StartsWith("/"), "/", Environment.CurrentDirectory)
        For Each part In p.Split("/"c)
            If part = "" OrElse part = "." Then Continue For
            Dim candidate = Path.Combine(current, part)
            If Not File.Exists(candidate) AndAlso Not Directory.Exists(candidate) AndAlso part <> ".." AndAlso Directory.Exists(current) Then
                Dim match = Directory.GetFileSystemEntries(current).FirstOrDefault(Function(e) String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase))
                If match IsNot Nothing Then candidate = match
            End If
            current = candidate
        Next
        Return current
    End Function
End Module
