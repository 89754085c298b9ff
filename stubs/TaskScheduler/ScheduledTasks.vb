' Stand-in for the Windows Task Scheduler (the scheduler service and its wrapper library's
' ScheduledTasks), so the program runs under Mono here (see shared/HOST.md). Tasks are plain-text
' files %WINDIR%\Tasks\<name>.job; nothing runs them.

''' <summary>
''' The scheduled tasks of this machine, one file per task in %WINDIR%\Tasks.
''' </summary>
Public Class ScheduledTasks
    Implements IDisposable

    ''' <summary>
    ''' The Tasks folder, created when missing.
    ''' </summary>
    Friend Shared Function TasksFolder() As String
        Dim folder As String = Path.Combine(Environment.GetEnvironmentVariable("WINDIR"), "Tasks")
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' The full path of a stored task file, matched without regard to case as on Windows;
    ''' Nothing when there is none.
    ''' </summary>
    Private Shared Function FindFile(ByVal inFileName As String) As String
        For Each f As String In Directory.GetFiles(TasksFolder())
            If String.Equals(Path.GetFileName(f), inFileName, StringComparison.OrdinalIgnoreCase) Then Return f
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The stored tasks' file names, with their ".job" extension.
    ''' </summary>
    Public Function GetTaskNames() As String()
        Dim names As New List(Of String)
        For Each f As String In Directory.GetFiles(TasksFolder())
            If f.EndsWith(".job", StringComparison.OrdinalIgnoreCase) Then names.Add(Path.GetFileName(f))
        Next
        names.Sort(StringComparer.OrdinalIgnoreCase)
        Return names.ToArray()
    End Function

    ''' <summary>
    ''' A new task named inName & ".job", written by its Save. Fails when that task already exists,
    ''' as the Windows scheduler refuses an existing work item.
    ''' </summary>
    Public Function CreateTask(ByVal inName As String) As Task
        Dim fileName As String = inName & ".job"
        If FindFile(fileName) IsNot Nothing Then
            Throw New ArgumentException("The task " & inName & " already exists.", "inName")
        End If
        Return New Task(Path.Combine(TasksFolder(), fileName))
    End Function

    ''' <summary>
    ''' The stored task with this file name (as GetTaskNames gives it); Nothing when absent.
    ''' </summary>
    Public Function OpenTask(ByVal inName As String) As Task
        Dim f As String = FindFile(inName)
        If f Is Nothing Then Return Nothing
        Return Task.Load(f)
    End Function

    ''' <summary>
    ''' Removes the stored task; False when there is none.
    ''' </summary>
    Public Function DeleteTask(ByVal inName As String) As Boolean
        Dim f As String = FindFile(inName)
        If f Is Nothing Then Return False
        File.Delete(f)
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
