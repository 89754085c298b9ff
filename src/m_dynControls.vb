Public Module m_dynControls

    ''' <summary>
    ''' The account names that the WMI query returns, joined by commas.
    ''' </summary>
    Public Function createUserList(ByVal inUserAcct As Management.ManagementObject, ByVal inObj As Management.ManagementObjectSearcher) As String
        Dim names As String = Nothing
        Dim objItem
        For Each objItem In inObj.Get
            inUserAcct = objItem
            If names = Nothing Then
                names = inUserAcct("name").ToString
            Else
                names = names & "," & inUserAcct("name").ToString
            End If
        Next
        Return names
    End Function

End Module
