' Stand-in for the Windows Task Scheduler wrapper library's Task, so the program runs under Mono here
' (see shared/HOST.md). A task is kept in the plain-text file %WINDIR%\Tasks\<name>.job, one
' key=value a line and one Trigger line per trigger.

Imports System.Globalization

''' <summary>
''' One scheduled task. Changes reach the file only through Save.
''' </summary>
Public Class Task
    Private Const dayFormat As String = "yyyy-MM-dd"
    Private Const timeFormat As String = "yyyy-MM-dd HH:mm:ss"

    Private fileValue As String
    Private triggersValue As New TriggerList
    Private applicationNameValue As String = ""
    Private parametersValue As String = ""
    Private workingDirectoryValue As String = ""
    Private commentValue As String = ""
    Private creatorValue As String = Environment.UserName
    Private accountValue As String = ""
    Private flagsValue As TaskFlags
    Private hiddenValue As Boolean
    Private maxRunTimeValue As TimeSpan = TimeSpan.FromHours(72)
    Private mostRecentRunTimeValue As Date = Date.MinValue
    Private exitCodeValue As Integer

    Friend Sub New(ByVal inFile As String)
        fileValue = inFile
    End Sub

#Region " Properties "

    Public ReadOnly Property Triggers() As TriggerList
        Get
            Return triggersValue
        End Get
    End Property

    Public Property ApplicationName() As String
        Get
            Return applicationNameValue
        End Get
        Set(ByVal Value As String)
            applicationNameValue = Value
        End Set
    End Property

    Public Property Parameters() As String
        Get
            Return parametersValue
        End Get
        Set(ByVal Value As String)
            parametersValue = Value
        End Set
    End Property

    Public Property WorkingDirectory() As String
        Get
            Return workingDirectoryValue
        End Get
        Set(ByVal Value As String)
            workingDirectoryValue = Value
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return commentValue
        End Get
        Set(ByVal Value As String)
            commentValue = Value
        End Set
    End Property

    ''' <summary>
    ''' The account that created the task.
    ''' </summary>
    Public Property Creator() As String
        Get
            Return creatorValue
        End Get
        Set(ByVal Value As String)
            creatorValue = Value
        End Set
    End Property

    Public Property Flags() As TaskFlags
        Get
            Return flagsValue
        End Get
        Set(ByVal Value As TaskFlags)
            flagsValue = Value
        End Set
    End Property

    Public Property Hidden() As Boolean
        Get
            Return hiddenValue
        End Get
        Set(ByVal Value As Boolean)
            hiddenValue = Value
        End Set
    End Property

    ''' <summary>
    ''' How long a run may last before the scheduler stops it; 72 hours unless changed, as on XP.
    ''' </summary>
    Public Property MaxRunTime() As TimeSpan
        Get
            Return maxRunTimeValue
        End Get
        Set(ByVal Value As TimeSpan)
            maxRunTimeValue = Value
        End Set
    End Property

    ''' <summary>
    ''' When the task last ran; Date.MinValue for a task that never ran (this stand-in runs none).
    ''' </summary>
    Public ReadOnly Property MostRecentRunTime() As Date
        Get
            Return mostRecentRunTimeValue
        End Get
    End Property

    ''' <summary>
    ''' The exit code of the last run; 0 when it never ran.
    ''' </summary>
    Public ReadOnly Property ExitCode() As Integer
        Get
            Return exitCodeValue
        End Get
    End Property

    ''' <summary>
    ''' The next start after now by any trigger; Date.MinValue when there is no trigger.
    ''' </summary>
    Public ReadOnly Property NextRunTime() As Date
        Get
            Return NextRunTimeAfter(Now)
        End Get
    End Property

    Public ReadOnly Property Status() As TaskStatus
        Get
            If triggersValue.Count = 0 Then Return TaskStatus.NotScheduled
            Return TaskStatus.Ready
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' The first start after inAfter by any trigger; Date.MinValue when there is no trigger.
    ''' </summary>
    Public Function NextRunTimeAfter(ByVal inAfter As Date) As Date
        Dim result As Date = Date.MinValue
        For i As Integer = 0 To triggersValue.Count - 1
            Dim start As Date = triggersValue(i).NextStartAfter(inAfter)
            If result = Date.MinValue OrElse start < result Then result = start
        Next
        Return result
    End Function

    ''' <summary>
    ''' The account the task runs as. The password is not kept (Windows keeps it in its own
    ''' credential store).
    ''' </summary>
    Public Sub SetAccountInformation(ByVal inAccountName As String, ByVal inPassword As String)
        accountValue = inAccountName
    End Sub

    ''' <summary>
    ''' Writes the task to its file.
    ''' </summary>
    Public Sub Save()
        Dim lines As New List(Of String)
        lines.Add("ApplicationName=" & applicationNameValue)
        lines.Add("Parameters=" & parametersValue)
        lines.Add("WorkingDirectory=" & workingDirectoryValue)
        lines.Add("Comment=" & commentValue)
        lines.Add("Creator=" & creatorValue)
        lines.Add("Account=" & accountValue)
        lines.Add("Flags=" & CInt(flagsValue))
        lines.Add("Hidden=" & hiddenValue.ToString)
        lines.Add("MaxRunTime=" & maxRunTimeValue.ToString)
        lines.Add("MostRecentRunTime=" & mostRecentRunTimeValue.ToString(timeFormat, CultureInfo.InvariantCulture))
        lines.Add("ExitCode=" & exitCodeValue)
        For i As Integer = 0 To triggersValue.Count - 1
            Dim t As DailyTrigger = triggersValue(i)
            lines.Add("Trigger=Daily " & t.BeginDate.ToString(dayFormat, CultureInfo.InvariantCulture) & _
                " " & t.StartHour.ToString("00") & ":" & t.StartMinute.ToString("00"))
        Next
        File.WriteAllLines(fileValue, lines.ToArray())
    End Sub

    ''' <summary>
    ''' Reads a task back from its file.
    ''' </summary>
    Friend Shared Function Load(ByVal inFile As String) As Task
        Dim t As New Task(inFile)
        For Each line As String In File.ReadAllLines(inFile)
            Dim eq As Integer = line.IndexOf("="c)
            If eq < 0 Then Continue For
            Dim value As String = line.Substring(eq + 1)
            Select Case line.Substring(0, eq)
                Case "ApplicationName" : t.applicationNameValue = value
                Case "Parameters" : t.parametersValue = value
                Case "WorkingDirectory" : t.workingDirectoryValue = value
                Case "Comment" : t.commentValue = value
                Case "Creator" : t.creatorValue = value
                Case "Account" : t.accountValue = value
                Case "Flags" : t.flagsValue = CType(CInt(value), TaskFlags)
                Case "Hidden" : t.hiddenValue = Boolean.Parse(value)
                Case "MaxRunTime" : t.maxRunTimeValue = TimeSpan.Parse(value, CultureInfo.InvariantCulture)
                Case "MostRecentRunTime"
                    t.mostRecentRunTimeValue = Date.ParseExact(value, timeFormat, CultureInfo.InvariantCulture)
                Case "ExitCode" : t.exitCodeValue = CInt(value)
                Case "Trigger"
                    ' "Daily <begin date> <hour>:<minute>"
                    Dim parts() As String = value.Split(" "c)
                    Dim hm() As String = parts(2).Split(":"c)
                    Dim trigger As New DailyTrigger(CInt(hm(0)), CInt(hm(1)))
                    trigger.BeginDate = Date.ParseExact(parts(1), dayFormat, CultureInfo.InvariantCulture)
                    t.triggersValue.Add(trigger)
            End Select
        Next
        Return t
    End Function

    ''' <summary>
    ''' On Windows, the task's property pages. Here a modal dialog that lists the task's settings.
    ''' </summary>
    Public Sub DisplayForEdit()
        Dim text As New List(Of String)
        text.Add("Run: " & applicationNameValue & " " & parametersValue)
        text.Add("Start in: " & workingDirectoryValue)
        text.Add("Comments: " & commentValue)
        text.Add("Run as: " & accountValue)
        text.Add("Run only if logged on: " & ((flagsValue And TaskFlags.RunOnlyIfLoggedOn) <> 0).ToString)
        text.Add("Hidden: " & hiddenValue.ToString)
        text.Add("Creator: " & creatorValue)
        text.Add("Stop the task if it runs for: " & maxRunTimeValue.ToString)
        For i As Integer = 0 To triggersValue.Count - 1
            text.Add("Schedule: " & triggersValue(i).ToString)
        Next
        text.Add("Next Run Time: " & NextRunTime.ToString)
        text.Add("Status: " & Status.ToString)

        Dim dialog As New Form
        Dim box As New TextBox
        Dim okButton As New Button
        dialog.Text = Path.GetFileNameWithoutExtension(fileValue)
        dialog.ClientSize = New Size(460, 260)
        dialog.FormBorderStyle = FormBorderStyle.FixedDialog
        dialog.StartPosition = FormStartPosition.CenterScreen
        dialog.MinimizeBox = False
        dialog.MaximizeBox = False
        box.Multiline = True
        box.ReadOnly = True
        box.ScrollBars = ScrollBars.Vertical
        box.SetBounds(8, 8, 444, 208)
        box.Text = String.Join(Environment.NewLine, text.ToArray())
        okButton.Text = "OK"
        okButton.DialogResult = DialogResult.OK
        okButton.SetBounds(377, 226, 75, 26)
        dialog.Controls.Add(box)
        dialog.Controls.Add(okButton)
        dialog.AcceptButton = okButton
        dialog.ActiveControl = okButton
        dialog.ShowDialog()
        dialog.Dispose()
    End Sub

#End Region

End Class
