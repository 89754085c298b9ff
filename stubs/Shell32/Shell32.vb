' A stand-in for the Windows shell's COM types (Shell32, "Microsoft Shell Controls And Automation") so
' the program runs under Mono here (see shared/HOST.md). It answers as a shell on a machine with no
' network connections: the Control Panel (NameSpace(3)) has no "Network Connections" folder.

''' <summary>The shell object; New ShellClass gives one.</summary>
Public Interface Shell
    Function [NameSpace](ByVal vDir As Object) As Folder
End Interface

Public Class ShellClass
    Implements Shell

    ''' <summary>The folder for a path or a special folder number; 3 is the Control Panel. Nothing for other folders.</summary>
    Public Function [NameSpace](ByVal vDir As Object) As Folder Implements Shell.NameSpace
        If TypeOf vDir Is Integer AndAlso CInt(vDir) = 3 Then
            Return New Folder("Display", "Date and Time", "Scheduled Tasks", "User Accounts")
        End If
        Return Nothing
    End Function
End Class

Public Class Folder
    Private ReadOnly folderItems As New FolderItems

    Public Sub New(ByVal ParamArray itemNames() As String)
        For Each itemName In itemNames
            folderItems.Add(New FolderItem(itemName))
        Next
    End Sub

    Public Function Items() As FolderItems
        Return folderItems
    End Function
End Class

Public Class FolderItem
    Public ReadOnly Property Name As String

    Public Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    ''' <summary>The folder this item opens; the Control Panel's items here are applets, not folders.</summary>
    Public ReadOnly Property GetFolder As Object
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>The item's context-menu commands; these applets offer none.</summary>
    Public Function Verbs() As FolderItemVerbs
        Return New FolderItemVerbs
    End Function
End Class

Public Class FolderItemVerb
    Public ReadOnly Property Name As String

    Public Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    ''' <summary>Carries out the command; no verb here has anything to do.</summary>
    Public Sub DoIt()
    End Sub
End Class

Public Class FolderItems
    Implements IEnumerable

    Private ReadOnly list As New List(Of FolderItem)

    Friend Sub Add(ByVal item As FolderItem)
        list.Add(item)
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return list.Count
        End Get
    End Property

    Public Function Item(ByVal index As Integer) As FolderItem
        Return list(index)
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return list.GetEnumerator()
    End Function
End Class

Public Class FolderItemVerbs
    Implements IEnumerable

    Private ReadOnly list As New List(Of FolderItemVerb)

    Public ReadOnly Property Count As Integer
        Get
            Return list.Count
        End Get
    End Property

    Public Function Item(ByVal index As Integer) As FolderItemVerb
        Return list(index)
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return list.GetEnumerator()
    End Function
End Class
