Imports System
Imports System.Text
Imports System.DirectoryServices
Imports Microsoft.VisualBasic


Public Class clsUserInfo

    ' NOTE that groups are just another type of user in Windows - they are a special user on the machine that
    ' cannot be logged into. So have to study code it finds the group by using the built in schemaclassname property

    Dim userListValue As ArrayList
    Dim groupListValue As ArrayList
    Dim isUserPcSitterAcctValue As Boolean
    Dim fullNameListValue As ArrayList
    Dim nameListValue As ArrayList
    Dim descListValue As ArrayList
    Dim clsLog As New clsLog

    Public Sub Main()

    End Sub
    Public Function ObjectExists(ByVal inMachineName As String, ByVal inObjName As String, ByVal inObjType As String) As ArrayList

        ' Purpose: To see if a user is in the system - primarily to determine if PC Sitter user is already defined
        ' (if user type B account) or needs to be added
        ' Inputs: Machine name, based argument, and type of object
        Dim myComputer As Object
        Dim localUsers As DirectoryEntries
        Dim pe As IEnumerator
        Dim pvc As PropertyValueCollection
        Dim groupName As String = Nothing
        Dim userName As DirectoryEntry = Nothing
        Dim allUsers As ArrayList = Nothing
        myComputer = New DirectoryEntry("WinNT://" & inMachineName)
        Dim foundGroupList As New ArrayList
        Dim gName As Object

        gName = "WinNT://" & inMachineName & "/" & inObjName

        localUsers = CType(myComputer.Children, DirectoryEntries)
        Try
            ' Find raises when no child has that name, so a missing object ends in the catch with
            ' a message box and a log line.
            Dim users As DirectoryEntry = localUsers.Find(inObjName)
            If inObjType.Equals("User") Then
                pe = Nothing
            Else
                Dim entry As New DirectoryEntry("WinNT://" & inMachineName & "/" & users.Name)
            End If

        Catch exp As Exception
            MsgBox("Problem with GroupExists in clsUserInfo:" & exp.Message)
            clsLog.writeLine("Problem with GroupExists in clsUserInfo:" & exp.Message)
        End Try
        myComputer = Nothing
        localUsers = Nothing
        pvc = Nothing
        pe = Nothing


        Return allUsers

    End Function

    ''' <summary>
    ''' Drops zero bytes and decodes each remaining byte on its own with the system ANSI code page.
    ''' For example {72, 0, 105} gives "Hi", and an empty array gives "".
    ''' </summary>
    Private Function ByteArrayToString(ByVal ByteArray As Array) As String

        Dim str As String = ""
        Dim index As Integer

        For index = 0 To ByteArray.Length - 1
            ' Skip zero bytes in Byte array
            If CByte(ByteArray(index)).ToString <> 0 Then
                str = str & Encoding.Default.GetString(ByteArray, index, 1)
            End If
        Next

        Return str

    End Function
    ''' <summary>
    ''' Returns a Collection of member names, which is 1-based. If any member fails, it returns that
    ''' Exception object instead, so callers must check which type came back.
    ''' </summary>
    Public Function ReturnUsers(ByVal inMachineName As String, ByVal inGroupName As String)

        Dim locGroup As DirectoryEntry
        Dim debugError As Object
        Dim members As Object
        Dim member As Object
        Dim thisMember As DirectoryEntry
        Dim thisName As String = Nothing
        Dim colUsersInGroup As New Collection

        ' The ",group" suffix makes the WinNT provider bind only to a group of that name.
        thisName = "WinNT://" & inMachineName & "/" & inGroupName & ",group"

        locGroup = New DirectoryEntry(thisName)
        ' Each item from "members" is wrapped in a DirectoryEntry below so its Name can be read.
        members = locGroup.Invoke("members")

        For Each member In CType(members, IEnumerable)
            Try
                thisMember = New DirectoryEntry(member)
                colUsersInGroup.Add(thisMember.Name)
            Catch exp As System.Exception
                debugError = exp
                GoTo leave
            End Try
        Next
        Return colUsersInGroup
leave:
        Return debugError

    End Function
    ''' <summary>
    ''' Fills UserList with the local user accounts and GroupList with the local groups of
    ''' inMachineName.
    ''' </summary>
    Public Function getSystemLists(ByVal inMachineName As String) As Boolean

        ' Purpose: To save in a public list for access and display later all users in this computer, and
        ' all groups in this computer
        ' Inputs: None
        ' Return: Boolean
        ' NOTE that groups are just another type of user in Windows - they are a special user on the machine that
        ' cannot be logged into. So have to study code it finds the group by using the built in schemaclassname property
        Dim myComputer As Object
        Dim group As Object
        Dim localUsers As DirectoryEntries
        Dim pe As IEnumerator
        Dim schemaclassname As String = Nothing
        Dim name As String = Nothing

        myComputer = New DirectoryEntry("WinNT://" & inMachineName)

        Dim sysUserList As New ArrayList
        Dim sysGroupList As New ArrayList

        localUsers = CType(myComputer.Children, DirectoryEntries)
        Try
            Dim users As DirectoryEntries = Nothing
            pe = localUsers.GetEnumerator()
            While pe.MoveNext()

                group = pe.Current

                ' group is typed Object, so schemaclassname and name are resolved by late binding
                ' on the DirectoryEntry at run time.
                schemaclassname = group.schemaclassname
                name = group.name
                If schemaclassname.Equals("User") Then
                    ' The signed-in account is left out of UserList. A match on either the
                    ' environment user name or My.User.Name excludes it.
                    If Environment.UserName.Equals(name) Or My.User.Name.Equals(name) Then

                        GoTo DontAdd2UserList
                    Else
                        sysUserList.Add(name)
                        ' The property holds the live list, so after an exception partway through
                        ' it has the entries added so far. If no user is found it keeps its
                        ' earlier value.
                        Me.UserList = sysUserList
                    End If
                End If
DontAdd2UserList:
                If schemaclassname.Equals("Group") Then
                    sysGroupList.Add(name)
                    Me.GroupList = sysGroupList
                End If
            End While
            ' True only after the whole enumeration completes. False when reading any entry
            ' throws.
            getSystemLists = True
        Catch exp As Exception
            MsgBox("Problem with getting your system's user list. In clsUserInfo:" & exp.Message)
            clsLog.writeLine("Problem with getting your system's user list. In clsUserInfo:" & exp.Message)
            getSystemLists = False
        End Try
        myComputer = Nothing
        localUsers = Nothing
        pe = Nothing
        group = Nothing

    End Function

    Public Sub getUserProperties(ByVal inMachineName As String)
        ' Purpose: calls internal function to get local machine
        ' Get properties for all users on the system (SAVs these for later use to minimize
        ' multiple calls later.  USE ONLY TO POPULATE PROPERTIES - NOT TO GET UPDATED VALUES)
        ' Inputs: none
        ' Returns: none
        Dim myComputer As Object
        Dim localUsers As DirectoryEntries
        Dim pe As IEnumerator


        myComputer = New DirectoryEntry("WinNT://" & inMachineName)

        ' The lists are replaced on every call, so earlier results are dropped rather than
        ' appended to.
        FullNameList = New ArrayList
        DescList = New ArrayList
        NameList = New ArrayList

        localUsers = CType(myComputer.Children, DirectoryEntries)
        Dim myObj As Object
        ' UserList is set only when getSystemLists adds a user, so that must run first and find at
        ' least one, or UserList is Nothing here.
        If Me.UserList.Count > 0 Then
            For myObj = 0 To Me.UserList.Count - 1
                Dim user As DirectoryEntry = localUsers.Find(Me.UserList(myObj))
                Dim pvc As PropertyValueCollection
                pe = user.Properties.Values.GetEnumerator()
                Dim index = 0
                While pe.MoveNext()
                    pvc = CType(pe.Current, PropertyValueCollection)
                    ' A list grows only when a user carries that property. The three lists line up
                    ' by index per user only while every user has FullName, Description and Name.
                    If pvc.PropertyName.Equals("FullName") Then
                        FullNameList.Add(pvc.Value.ToString)

                    Else
                        If pvc.PropertyName.Equals("Description") Then
                            DescList.Add(pvc.Value.ToString)
                        Else
                            If pvc.PropertyName.Equals("Name") Then
                                NameList.Add(pvc.Value.ToString)

                            End If
                        End If
                    End If
                End While
            Next
        End If
    End Sub
    Public Property DescList() As ArrayList
        Get
            DescList = descListValue
        End Get
        Set(ByVal value As ArrayList)
            descListValue = value
        End Set

    End Property
    Public Property NameList() As ArrayList
        Get
            NameList = nameListValue
        End Get
        Set(ByVal value As ArrayList)
            nameListValue = value
        End Set
    End Property
    Public Property FullNameList() As ArrayList
        Get
            FullNameList = fullNameListValue
        End Get
        Set(ByVal value As ArrayList)
            fullNameListValue = value
        End Set
    End Property

    Public Property UserList() As ArrayList
        Get
            UserList = userListValue
        End Get
        Set(ByVal value As ArrayList)
            userListValue = value
        End Set
    End Property
    Public Property GroupList() As ArrayList
        Get
            GroupList = groupListValue
        End Get
        Set(ByVal value As ArrayList)
            groupListValue = value
        End Set
    End Property
    Public Property isUserPcSitterAcct() As Boolean
        Get
            isUserPcSitterAcct = isUserPcSitterAcctValue
        End Get
        Set(ByVal value As Boolean)
            isUserPcSitterAcctValue = value
        End Set
    End Property
End Class
