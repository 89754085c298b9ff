' Finds the local groups a user belongs to. It takes the group list from clsUserInfo, asks it for
' each group's members on the given machine, and keeps every group whose members contain the user
' name.
Imports System

Class clsGroupInfo
    Public Function getGroups(ByVal inClass As clsUserInfo, ByVal inMachineName As String, ByVal inUserName As String) As ArrayList
        Dim usersInGroup As Collection
        Dim groups As ArrayList = inClass.GroupList
        Dim foundUser As Boolean = False
        Dim foundGroups As New ArrayList
        Dim i, j
        Try
            For i = 0 To groups.Count - 1 Step 1
                usersInGroup = inClass.ReturnUsers(inMachineName, groups(i))
                ' Members come back in a 1-based Collection. The test is a substring match, so ann
                ' also matches joanne, and a group is added once for each matching member.
                For j = 1 To usersInGroup.Count Step 1
                    If usersInGroup(j).Contains(inUserName) Then
                        foundUser = True
                        foundGroups.Add(groups(i))
                    End If
                Next
            Next
        Catch ex As Exception
            ' After an error, the groups found so far are still returned.
            MsgBox("clsGroupInfo.vb, getGroups fuction: Problem: log")
        End Try

        Return foundGroups

    End Function

    Public Function addUser(ByVal inClass As clsUserInfo, ByVal inMachineName As String, ByVal inUserName As String, ByVal inGroups As ArrayList) As Boolean

    End Function
    Public Function remUser(ByVal inClass As clsUserInfo, ByVal inMachineName As String, ByVal inUserName As String) As Boolean

    End Function

End Class
