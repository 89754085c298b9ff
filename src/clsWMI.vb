Imports System.Management

''' <summary>
''' The operating system's name, as WMI's Win32_OperatingSystem gives it in Caption.
''' </summary>
Public Class clsWMI
    Private osNameValue As String

    Public Sub New()
        Dim osQuery As New ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem")
        Dim os As ManagementObject
        For Each os In osQuery.Get
            osNameValue = os("Caption").ToString
        Next
    End Sub

    Public ReadOnly Property OsName() As String
        Get
            Return osNameValue
        End Get
    End Property
End Class
