Imports System.Globalization

''' <summary>
''' The region the program runs in: the current culture's English name, such as "English (United
''' States)".
''' </summary>
Public Class clsRegionInfo
    Public strCurrentRegion As String

    Public Sub Main()
        strCurrentRegion = CultureInfo.CurrentCulture.EnglishName
    End Sub
End Class
