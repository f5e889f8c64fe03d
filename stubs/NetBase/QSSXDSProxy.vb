' Stand-in for the maker's settings and security server: settings are kept per user in a file
' under the user data folder, read whenever a value is asked for or updates are applied; module
' security is read from the stand-in's data\security.txt (lines "APPLICATION.MODULE=W" for write
' access, "=R" for read only).
Imports System.IO

Namespace TELTANORSystem.TELTANORNetBase
    Public Class QSSXDSProxy
        Private Shared ReadOnly _pending As New List(Of Action(Of Dictionary(Of String, String)))
        Private Shared _requestedAccess As String = ""

        Private Shared ReadOnly Property SettingsFile As String
            Get
                Return Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, "settings_" & TELTANORClass.UserName & ".txt")
            End Get
        End Property

        ''' <summary>The user's stored settings, as the file holds them now.</summary>
        Private Shared Function ReadSettings() As Dictionary(Of String, String)
            Dim settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If File.Exists(SettingsFile) Then
                For Each line As String In File.ReadAllLines(SettingsFile)
                    Dim eq As Integer = line.IndexOf("="c)
                    If eq > 0 Then settings(line.Substring(0, eq)) = line.Substring(eq + 1)
                Next
            End If
            Return settings
        End Function

        Public Shared Function SettingValue(section As String, key As String, defaultValue As String) As String
            Dim value As String = Nothing
            If ReadSettings().TryGetValue(section & "|" & key, value) Then Return value
            Return defaultValue
        End Function

        ''' <summary>Queues a setting to store at UpdateSettings.</summary>
        Public Shared Sub AddSettingsUpdate(section As String, key As String, value As String, description As String, immediate As Boolean)
            _pending.Add(Sub(settings) settings(section & "|" & key) = value)
            If immediate Then UpdateSettings()
        End Sub

        ''' <summary>Queues the deletion of every stored setting of the user (the caller passes clearAll True).</summary>
        Public Shared Sub AddSettingsUpdate(section As String, key As String, value As String, clearAll As Boolean, immediate As Boolean)
            _pending.Add(Sub(settings) settings.Clear())
            If immediate Then UpdateSettings()
        End Sub

        ''' <summary>Applies the queued updates and writes the user's settings file.</summary>
        Public Shared Sub UpdateSettings()
            Dim settings As Dictionary(Of String, String) = ReadSettings()
            For Each update In _pending
                update(settings)
            Next
            _pending.Clear()
            If settings.Count = 0 Then
                If File.Exists(SettingsFile) Then File.Delete(SettingsFile)
            Else
                File.WriteAllLines(SettingsFile, settings.Select(Function(kv) kv.Key & "=" & kv.Value))
            End If
        End Sub

        Public Shared Sub SecurityRequestForModule(application As String, moduleName As String)
            _requestedAccess = ""
            Dim key As String = application & "." & moduleName & "="
            For Each line As String In File.ReadAllLines(StandIns.DataPath("security.txt"))
                If line.StartsWith(key, StringComparison.OrdinalIgnoreCase) Then _requestedAccess = line.Substring(key.Length).Trim
            Next
        End Sub

        Public Shared Sub SecurityRetrieveForModule(application As String, moduleName As String, b1 As Boolean, b2 As Boolean)
            TELTANORGlobal.GlobalWriteAccess = (_requestedAccess = "W")
        End Sub
    End Class
End Namespace
