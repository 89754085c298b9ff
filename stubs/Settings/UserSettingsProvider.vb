' Stand-in for one member of Mono's framework that fails here (see shared/HOST.md): the provider
' behind My.Settings, System.Configuration.LocalFileSettingsProvider. Under Mono it saves every setting
' that was not read in the session as an empty value, so at the next start such a setting has lost
' its default (the Shutdown Wizard's time formats come back blank). This provider keeps the user's
' settings as the .NET Framework's does for the program's settings: what was changed is saved, and a
' setting never saved reads as its default.
Imports System.Configuration

Namespace WinHost
    Public Class UserSettingsProvider
        Inherits SettingsProvider

        Private applicationNameValue As String

        Public Overrides Property ApplicationName() As String
            Get
                Return applicationNameValue
            End Get
            Set(ByVal value As String)
                applicationNameValue = value
            End Set
        End Property

        Public Overrides Sub Initialize(ByVal name As String, ByVal config As Specialized.NameValueCollection)
            MyBase.Initialize(If(name, "UserSettingsProvider"), config)
        End Sub

        ''' <summary>
        ''' One "name=value" line per saved setting, in the user's local application data, in a folder
        ''' named after the settings class (such as PC_Sitter_Lite.My.MySettings).
        ''' </summary>
        Private Shared Function SettingsFile(ByVal context As SettingsContext) As String
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), _
                                CStr(context("GroupName")), "user.settings")
        End Function

        Private Shared Function Load(ByVal context As SettingsContext) As Dictionary(Of String, String)
            Dim saved As New Dictionary(Of String, String)
            If File.Exists(SettingsFile(context)) Then
                For Each line In File.ReadAllLines(SettingsFile(context))
                    Dim split = line.IndexOf("="c)
                    If split > 0 Then saved(line.Substring(0, split)) = line.Substring(split + 1)
                Next
            End If
            Return saved
        End Function

        Public Overrides Function GetPropertyValues(ByVal context As SettingsContext, ByVal properties As SettingsPropertyCollection) As SettingsPropertyValueCollection
            Dim saved = Load(context)
            Dim values As New SettingsPropertyValueCollection
            For Each setting As SettingsProperty In properties
                Dim value As New SettingsPropertyValue(setting)
                If saved.ContainsKey(setting.Name) Then value.SerializedValue = saved(setting.Name)
                value.IsDirty = False
                values.Add(value)
            Next
            Return values
        End Function

        Public Overrides Sub SetPropertyValues(ByVal context As SettingsContext, ByVal values As SettingsPropertyValueCollection)
            Dim saved = Load(context)
            For Each value As SettingsPropertyValue In values
                If value.IsDirty Then saved(value.Name) = CStr(value.SerializedValue)
            Next
            Directory.CreateDirectory(Path.GetDirectoryName(SettingsFile(context)))
            File.WriteAllLines(SettingsFile(context), saved.Select(Function(s) s.Key & "=" & s.Value).ToArray())
        End Sub
    End Class
End Namespace
