' A stand-in for System.DirectoryServices with the WinNT:// provider (ADSI) so the program runs under
' Mono here (see shared/HOST.md). It answers from the account store in %WINDIR%\system32\config\SAM
' (WinHost.AccountStore), read afresh on each use.
Imports System.Runtime.InteropServices
Imports WinHost

Namespace System.DirectoryServices

    ''' <summary>
    ''' A WinNT:// object: the computer ("WinNT://machine"), or a user or group on it
    ''' ("WinNT://machine/name", "WinNT://machine/name,group"). Any machine name is taken as this one.
    ''' </summary>
    Public Class DirectoryEntry
        Private nameValue As String
        Private classValue As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal path As String)
            Dim rest = path.Substring(path.IndexOf("//") + 2)
            Dim parts = rest.Split("/"c)
            If parts.Length = 1 Then
                nameValue = parts(0)
                classValue = "Computer"
                Return
            End If
            Dim name = parts(parts.Length - 1)
            Dim wanted As String = Nothing
            If name.Contains(",") Then
                wanted = name.Substring(name.IndexOf(",") + 1).Trim
                name = name.Substring(0, name.IndexOf(","))
            End If
            Dim store = AccountStore.Load()
            Dim user = store.FindUser(name)
            Dim group = store.FindGroup(name)
            If user IsNot Nothing And (wanted Is Nothing OrElse AccountStore.SameName(wanted, "user")) Then
                nameValue = user.Name
                classValue = "User"
            ElseIf group IsNot Nothing And (wanted Is Nothing OrElse AccountStore.SameName(wanted, "group")) Then
                nameValue = group.Name
                classValue = "Group"
            ElseIf wanted IsNot Nothing AndAlso AccountStore.SameName(wanted, "group") Then
                Throw New COMException("The group name could not be found.", &H800708AC)
            Else
                Throw New COMException("The user name could not be found.", &H800708AD)
            End If
        End Sub

        ''' <summary>Wraps an object from Invoke("members") (itself a DirectoryEntry here).</summary>
        Public Sub New(ByVal adsObject As Object)
            Dim other = CType(adsObject, DirectoryEntry)
            nameValue = other.nameValue
            classValue = other.classValue
        End Sub

        Friend Sub New(ByVal inName As String, ByVal inClass As String)
            nameValue = inName
            classValue = inClass
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return nameValue
            End Get
        End Property

        ''' <summary>"Computer", "User" or "Group".</summary>
        Public ReadOnly Property SchemaClassName() As String
            Get
                Return classValue
            End Get
        End Property

        ''' <summary>The users and then the groups of the computer (nothing for a user or group).</summary>
        Public ReadOnly Property Children() As DirectoryEntries
            Get
                Dim list As New List(Of DirectoryEntry)
                If classValue = "Computer" Then
                    Dim store = AccountStore.Load()
                    For Each u In store.Users
                        list.Add(New DirectoryEntry(u.Name, "User"))
                    Next
                    For Each g In store.Groups
                        list.Add(New DirectoryEntry(g.Name, "Group"))
                    Next
                End If
                Return New DirectoryEntries(list)
            End Get
        End Property

        ''' <summary>A user has Name, FullName and Description (its comment); a group Name and Description.</summary>
        Public ReadOnly Property Properties() As PropertyCollection
            Get
                Dim props As New PropertyCollection
                Dim store = AccountStore.Load()
                If classValue = "User" Then
                    Dim u = store.FindUser(nameValue)
                    props.Add("FullName", u.FullName)
                    props.Add("Description", u.Comment)
                ElseIf classValue = "Group" Then
                    props.Add("Description", store.FindGroup(nameValue).Comment)
                End If
                props.Add("Name", nameValue)
                Return props
            End Get
        End Property

        ''' <summary>Only "members" of a group: its members, each wrappable by New DirectoryEntry(member).</summary>
        Public Function Invoke(ByVal methodName As String, ByVal ParamArray args() As Object) As Object
            If Not (classValue = "Group" And AccountStore.SameName(methodName, "members")) Then
                Throw New COMException("Unknown name.", &H80020006)
            End If
            Dim list As New List(Of DirectoryEntry)
            For Each m In AccountStore.Load().FindGroup(nameValue).Members
                list.Add(New DirectoryEntry(m, "User"))
            Next
            Return list
        End Function
    End Class

    ''' <summary>The children of a computer entry.</summary>
    Public Class DirectoryEntries
        Implements IEnumerable

        Private entries As List(Of DirectoryEntry)

        Friend Sub New(ByVal inEntries As List(Of DirectoryEntry))
            entries = inEntries
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return entries.GetEnumerator()
        End Function

        ''' <summary>The child of that name (any case); throws when there is none, as ADSI does.</summary>
        Public Function Find(ByVal name As String) As DirectoryEntry
            Dim found = entries.Find(Function(e) AccountStore.SameName(e.Name, name))
            If found Is Nothing Then
                Throw New COMException("The user name could not be found.", &H800708AD)
            End If
            Return found
        End Function
    End Class

    ''' <summary>The properties of an entry; Values holds a PropertyValueCollection for each.</summary>
    Public Class PropertyCollection
        Private list As New ArrayList

        Friend Sub Add(ByVal inName As String, ByVal inValue As Object)
            list.Add(New PropertyValueCollection(inName, inValue))
        End Sub

        Public ReadOnly Property Values() As ICollection
            Get
                Return list
            End Get
        End Property
    End Class

    ''' <summary>One named property and its value.</summary>
    Public Class PropertyValueCollection
        Private nameValue As String
        Private valueValue As Object

        Friend Sub New(ByVal inName As String, ByVal inValue As Object)
            nameValue = inName
            valueValue = inValue
        End Sub

        Public ReadOnly Property PropertyName() As String
            Get
                Return nameValue
            End Get
        End Property

        Public ReadOnly Property Value() As Object
            Get
                Return valueValue
            End Get
        End Property
    End Class

End Namespace
