Imports Shell32

Public Class clsInternet
    ''' <summary>
    ''' Works through the Shell COM objects instead of a network API. It depends on the English
    ''' folder, connection and menu-verb names.
    ''' </summary>
    Private Sub testingCOnn()
        ' Flag to alternate between enable/disable; Static keeps it from one call to the next
        Static mFlag As Boolean = True
        ' Name of LAN connection
        Dim mConectionName As String = "Local Area Connection"
        ' Strings to find in context menu (Windows XP)
        Dim mString1 As String = "En&able"
        ' Verb names include the & accelerator marker, so the comparison must keep it.
        Dim mString2 As String = "Disa&ble"
        ' Shell objects
        Dim myshell As Shell = New ShellClass
        Dim myfolder As Folder
        Dim mfolderitem As FolderItem
        Dim mConnectionsfolder As Folder = Nothing
        Dim myConnectionfolderitem As FolderItem = Nothing
        ' Variables to hold "enable" and "disable" verb
        Dim mVerbEnable As Object = Nothing
        Dim mVerbDisable As Object = Nothing
        ' Get the "Network Connections" folder (shell folder 3)
        myfolder = myshell.NameSpace(3)
        mfolderitem = Nothing
        ' Find subfolder "Network Connections"
        For Each mfolderitem In myfolder.Items
            If mfolderitem.Name = "Network Connections" Then
                ' Found it
                mConnectionsfolder = CType(mfolderitem.GetFolder, Folder)
                Exit For
            End If
        Next
        If mConnectionsfolder Is Nothing Then
            MessageBox.Show("Error - No network folder found")
            Return
        End If

        ' Find LAN connection entry
        For Each mfolderitem In mConnectionsfolder.Items
            If mfolderitem.Name = mConectionName Then
                ' Found LAN connection
                myConnectionfolderitem = mfolderitem
                Exit For
            End If
        Next
        If myConnectionfolderitem Is Nothing Then
            MessageBox.Show("Error - No LAN entry was not found")
            Return
        End If

        ' Switch flag 
        mFlag = Not mFlag

        ' Find "enable" and "disable" entries in menu
        Dim mVerb As FolderItemVerb
        For Each mVerb In myConnectionfolderitem.Verbs
            If mVerb.Name = mString1 Then
                mVerbEnable = mVerb
            End If
            If mVerb.Name = mString2 Then
                mVerbDisable = mVerb
            End If
        Next

        ' Execute "enable" or "disable", 
        ' according to value of mFlag
        ' A verb that the menu does not offer (already in that state) is skipped.
        If mFlag Then
            If mVerbEnable IsNot Nothing Then mVerbEnable.DoIt()
        Else
            If mVerbDisable IsNot Nothing Then mVerbDisable.DoIt()
        End If
    End Sub

End Class
