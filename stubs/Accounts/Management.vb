' A stand-in for System.Management (WMI) so the program runs under Mono here (see shared/HOST.md).
' It answers the two WQL queries the program makes: Win32_UserAccount from the account store in
' %WINDIR%\system32\config\SAM, and Win32_OperatingSystem, whose Caption is the environment variable
' WINHOST_OS_CAPTION (default "Microsoft Windows XP Professional").
Imports WinHost

Namespace System.Management

    ''' <summary>A WQL query "SELECT * FROM class [WHERE property = value]".</summary>
    Public Class ManagementObjectSearcher
        Private queryValue As String

        Public Sub New(ByVal queryString As String)
            queryValue = queryString
        End Sub

        ''' <summary>Runs the query now, against the store as it is.</summary>
        Public Function [Get]() As ManagementObjectCollection
            Dim words = queryValue.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim fromAt = Array.FindIndex(words, Function(w) w.Equals("FROM", StringComparison.OrdinalIgnoreCase))
            Dim className = words(fromAt + 1)
            Dim all As New List(Of ManagementObject)

            If className.Equals("Win32_UserAccount", StringComparison.OrdinalIgnoreCase) Then
                For Each u In AccountStore.Load().Users
                    Dim o As New ManagementObject
                    o.Props("Name") = u.Name
                    o.Props("FullName") = u.FullName
                    o.Props("Description") = u.Comment
                    o.Props("LocalAccount") = True
                    o.Props("Domain") = Environment.MachineName
                    o.Props("Caption") = Environment.MachineName & "\" & u.Name
                    all.Add(o)
                Next
            ElseIf className.Equals("Win32_OperatingSystem", StringComparison.OrdinalIgnoreCase) Then
                Dim o As New ManagementObject
                Dim caption = Environment.GetEnvironmentVariable("WINHOST_OS_CAPTION")
                o.Props("Caption") = If(String.IsNullOrEmpty(caption), "Microsoft Windows XP Professional", caption)
                all.Add(o)
            Else
                Throw New ManagementException("Invalid class")
            End If

            ' WHERE property = value: keep the objects whose property reads the same (any case).
            Dim whereAt = Array.FindIndex(words, Function(w) w.Equals("WHERE", StringComparison.OrdinalIgnoreCase))
            If whereAt >= 0 Then
                Dim cond = String.Join("", words, whereAt + 1, words.Length - whereAt - 1).Split("="c)
                Dim prop = cond(0)
                Dim value = cond(1).Trim("'"c, """"c)
                all = all.FindAll(Function(o) o(prop).ToString.Equals(value, StringComparison.OrdinalIgnoreCase))
            End If
            Return New ManagementObjectCollection(all)
        End Function
    End Class

    ''' <summary>The objects a query found.</summary>
    Public Class ManagementObjectCollection
        Implements IEnumerable

        Private items As List(Of ManagementObject)

        Friend Sub New(ByVal inItems As List(Of ManagementObject))
            items = inItems
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    ''' <summary>One WMI object; its properties are read by name (any case) through the indexer.</summary>
    Public Class ManagementObject
        Friend Props As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                If Not Props.ContainsKey(propertyName) Then
                    Throw New ManagementException("Not found")
                End If
                Return Props(propertyName)
            End Get
        End Property
    End Class

    ''' <summary>What WMI raises for an unknown class or property.</summary>
    Public Class ManagementException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
