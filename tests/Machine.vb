Imports System.Diagnostics
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh simulated Windows machine for one test (shared/HOST.md): WINHOST in a temporary folder,
''' the install folder as working directory, WINDIR, the event log and stubs/bin first on PATH.
''' </summary>
Public Class Machine
    Implements IDisposable

    Public Shared ReadOnly Repo As String = FindRepo()
    Private Shared ReadOnly basePath As String = Environment.GetEnvironmentVariable("PATH")
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "winhost-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Install As String = Path.Combine(Root, "C:", "Program Files", "PC Sitter")
    Public ReadOnly WinDir As String = Path.Combine(Root, "C:", "WINDOWS")

    Shared Sub New()
        ' Mono reads the registry's place once a process, and the program opens its log once; each
        ' test run has its own.
        Dim run = Path.Combine(Path.GetTempPath(), "winhost-run-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(run, "registry"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(run, "config"))
    End Sub

    Public Sub New()
        Directory.CreateDirectory(Install)
        Directory.CreateDirectory(Path.Combine(WinDir, "Tasks"))
        Environment.SetEnvironmentVariable("WINHOST", Root)
        Environment.SetEnvironmentVariable("WINDIR", WinDir)
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & Path.Combine(Root, "EventLog"))
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Repo, "stubs", "bin") & Path.PathSeparator & basePath)
        Environment.CurrentDirectory = Install
        ' The US English machine the program was written for.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
    End Sub

    Private Shared Function FindRepo() As String
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(dir, "PCSitterLite.sln"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return dir
    End Function

    ''' <summary>
    ''' Runs the net stand-in and returns what it printed.
    ''' </summary>
    Public Function Net(ByVal args As String) As String
        Dim p = Process.Start(New ProcessStartInfo(Path.Combine(Repo, "stubs", "bin", "net"), args) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Dim text = p.StandardOutput.ReadToEnd() & p.StandardError.ReadToEnd()
        p.WaitForExit()
        Return text
    End Function

    ''' <summary>
    ''' An account as HOST.md makes one: in Users, with a full name and, when limited, the comment
    ''' the program writes.
    ''' </summary>
    Public Sub AddAccount(ByVal name As String, ByVal fullName As String, Optional ByVal limited As Boolean = False)
        Net("user """ & name & """ /add /fullname:""" & fullName & """")
        Net("localgroup Users """ & name & """ /add")
        If limited Then Net("user """ & name & """ /comment:""Modified by PC Sitter: " & Now & """")
    End Sub

    ''' <summary>
    ''' Selects the row of a form's account list and clicks it, as a person does.
    ''' </summary>
    Public Shared Sub ClickRow(ByVal inForm As Form, ByVal listName As String, ByVal rowText As String)
        Dim list As ListView = inForm.Controls(listName)
        list.Items.Cast(Of ListViewItem)().First(Function(r) r.Text = rowText).Selected = True
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' What explorer was handed; the program does not wait for explorer, so this does.
    ''' </summary>
    Public Function ExplorerLog() As String
        Dim logFile = Path.Combine(WinDir, "explorer.log")
        Dim until = Now.AddSeconds(20)
        Do Until (File.Exists(logFile) AndAlso New FileInfo(logFile).Length > 0) OrElse Now > until
            Threading.Thread.Sleep(100)
        Loop
        Return File.ReadAllText(logFile).Trim()
    End Function

    ''' <summary>
    ''' The program's log file as the program leaves it.
    ''' </summary>
    Public Shared Function LogText() As String
        Using reader As New StreamReader(New FileStream(New clsLog().getLocation(), FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Return reader.ReadToEnd()
        End Using
    End Function

    Public Function TaskFiles() As String()
        Return Directory.GetFiles(Path.Combine(WinDir, "Tasks")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Root, True)
    End Sub
End Class

''' <summary>
''' Answers the program's message boxes in turn while it waits on them, keeping their texts. A box
''' with no answer left is closed with OK.
''' </summary>
Public Class MsgBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly answers As Queue(Of DialogResult)
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents watch As New Timer With {.Interval = 50}

    Public Sub New(ByVal ParamArray inAnswers() As DialogResult)
        answers = New Queue(Of DialogResult)(inAnswers)
        watch.Start()
    End Sub

    Private Sub watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles watch.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso answered.Add(f) Then
                Texts.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                f.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        watch.Stop()
    End Sub
End Class
