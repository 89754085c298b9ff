''' <summary>
''' Lists built from WMI queries. A class rather than a module, so that its createUserList does not
''' clash with m_dynUserList.createUserList where the forms call that one unqualified.
''' </summary>
Public Class m_dynControls

    ''' <summary>
    ''' The account names that the WMI query returns, joined by commas.
    ''' </summary>
    Public Shared Function createUserList(ByVal inUserAcct As Management.ManagementObject, ByVal inObj As Management.ManagementObjectSearcher) As String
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

End Class
