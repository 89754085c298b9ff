' A stand-in for NtRights.exe (Windows Resource Kit) so the program runs under Mono here (see
' shared/HOST.md). "-u ACCOUNT +r RIGHT" records in the account store (%WINDIR%\system32\config\SAM)
' that the account holds the right; any other word, such as a leading "ntrights", is passed over.
Imports WinHost

Module Program

    Function Main(ByVal args As String()) As Integer
        Dim account As String = Nothing
        Dim right As String = Nothing
        For i = 0 To args.Length - 2
            If args(i).Equals("-u", StringComparison.OrdinalIgnoreCase) Then account = args(i + 1)
            If args(i).Equals("+r", StringComparison.OrdinalIgnoreCase) Then right = args(i + 1)
        Next
        If account Is Nothing Or right Is Nothing Then
            Console.Error.WriteLine("Usage: ntrights -u xxx +r yyy")
            Return 1
        End If

        Dim store = AccountStore.Load()
        store.GrantRight(account, right)
        store.Save()
        Console.WriteLine("Granting " & right & " to " & account & " ... successful")
        Return 0
    End Function

End Module
