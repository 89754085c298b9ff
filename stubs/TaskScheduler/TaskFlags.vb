' Stand-in for the Windows Task Scheduler wrapper library's flag and status types, so the program
' runs under Mono here (see shared/HOST.md).

''' <summary>
''' Flags of a task, with the values of the Windows scheduler (TASK_FLAG_*).
''' </summary>
<Flags()> _
Public Enum TaskFlags
    RunOnlyIfLoggedOn = &H2000
End Enum

''' <summary>
''' What the scheduler would say about a task: Ready when a trigger will start it, NotScheduled when
''' it has no trigger.
''' </summary>
Public Enum TaskStatus
    Ready
    NotScheduled
End Enum
