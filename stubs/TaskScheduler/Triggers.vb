' Stand-in for the Windows Task Scheduler wrapper library's triggers, so the program runs under Mono
' here (see shared/HOST.md).

Imports System.Globalization

''' <summary>
''' Starts a task every day at StartHour:StartMinute, from BeginDate on.
''' </summary>
Public Class DailyTrigger
    Private beginDateValue As Date = Date.Today
    Private startHourValue As Integer
    Private startMinuteValue As Integer

    Public Sub New(ByVal hour As Integer, ByVal minutes As Integer)
        startHourValue = hour
        startMinuteValue = minutes
    End Sub

    ''' <summary>
    ''' The first day the trigger fires. Only the date is kept, as the scheduler does.
    ''' </summary>
    Public Property BeginDate() As Date
        Get
            Return beginDateValue
        End Get
        Set(ByVal Value As Date)
            beginDateValue = Value.Date
        End Set
    End Property

    Public Property StartHour() As Integer
        Get
            Return startHourValue
        End Get
        Set(ByVal Value As Integer)
            startHourValue = Value
        End Set
    End Property

    Public Property StartMinute() As Integer
        Get
            Return startMinuteValue
        End Get
        Set(ByVal Value As Integer)
            startMinuteValue = Value
        End Set
    End Property

    ''' <summary>
    ''' The first start strictly after inAfter, never before BeginDate.
    ''' </summary>
    Friend Function NextStartAfter(ByVal inAfter As Date) As Date
        Dim day As Date = inAfter.Date
        If beginDateValue > day Then day = beginDateValue
        Dim start As Date = day.AddHours(startHourValue).AddMinutes(startMinuteValue)
        If start <= inAfter Then start = start.AddDays(1)
        Return start
    End Function

    ''' <summary>
    ''' The scheduler's wording, in the current culture's short time and date formats, for example
    ''' "At 5:00 PM every day, starting 12/15/2026".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim startTime As Date = Date.Today.AddHours(startHourValue).AddMinutes(startMinuteValue)
        Return "At " & startTime.ToString("t", CultureInfo.CurrentCulture) & " every day, starting " & _
            beginDateValue.ToString("d", CultureInfo.CurrentCulture)
    End Function
End Class

''' <summary>
''' The triggers of one task. Item returns the task's own trigger objects, so a change to one of
''' them is saved with the task.
''' </summary>
Public Class TriggerList
    Private items As New List(Of DailyTrigger)

    Public ReadOnly Property Count() As Integer
        Get
            Return items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As DailyTrigger
        Get
            Return items(index)
        End Get
    End Property

    Public Function Add(ByVal inTrigger As DailyTrigger) As DailyTrigger
        items.Add(inTrigger)
        Return inTrigger
    End Function
End Class
