Imports Microsoft.Win32

''' <summary>
''' Reads and writes one value under a subkey of a key the caller has opened. A key that is Nothing,
''' or a subkey that is not there, reads and writes as False.
''' </summary>
Public Class clsRegistry
    Public ValueRead As Object

    Public ReadOnly Property HKeyLocalMachine() As RegistryKey
        Get
            Return Registry.LocalMachine
        End Get
    End Property

    ''' <summary>
    ''' Leaves the value in ValueRead, or inDefaultValue when the subkey holds no such value.
    ''' </summary>
    Public Function ReadValue(ByVal inKey As RegistryKey, ByVal inSubKeyName As String, ByVal inValueName As String, ByVal inDefaultValue As Object) As Boolean
        If inKey Is Nothing Then Return False
        Dim subKey As RegistryKey = inKey.OpenSubKey(inSubKeyName)
        If subKey Is Nothing Then Return False
        ValueRead = subKey.GetValue(inValueName, inDefaultValue)
        subKey.Close()
        Return True
    End Function

    Public Function WriteValue(ByVal inKey As RegistryKey, ByVal inSubKeyName As String, ByVal inValueName As String, ByVal inValue As Object) As Boolean
        If inKey Is Nothing Then Return False
        Dim subKey As RegistryKey = inKey.OpenSubKey(inSubKeyName, True)
        If subKey Is Nothing Then Return False
        subKey.SetValue(inValueName, inValue)
        subKey.Close()
        Return True
    End Function
End Class
