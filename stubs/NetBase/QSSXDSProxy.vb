' Stand-in for the maker's settings and security server: settings are kept per user in a file
' under the user data folder; module security is read from the stand-in's data\security.txt
' (lines "APPLICATION.MODULE=W" for write access, "=R" for read only).
Imports System.IO

Namespace TELTANORSystem.TELTANORNetBase
    Public Class QSSXDSProxy
        Private Shared _settings As Dictionary(Of String, String)
        Private Shared ReadOnly _pending As New List(Of Action)
        Private Shared _requestedAccess As String = ""

        Private Shared ReadOnly Property SettingsFile As String
            Get
                Return Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, "settings_" & TELTANORClass.UserName & ".txt")
            End Get
        End Property

        Private Shared ReadOnly Property Settings As Dictionary(Of String, String)
            Get
                If _settings Is Nothing Then
                    _settings = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    If File.Exists(SettingsFile) Then
                        For Each line As String In File.ReadAllLines(SettingsFile)
                            Dim eq As Integer = line.IndexOf("="c)
                            If eq > 0 Then _settings(line.Substring(0, eq)) = line.Substring(eq + 1)
                        Next
                    End If
                End If
                Return _settings
            End Get
        End Property

        ''' <summary>Forgets the settings read, so the next use reads the store again.</summary>
        Public Shared Sub ResetSettingsCache()
            _settings = Nothing
            _pending.Clear()
        End Sub

        Public Shared Function SettingValue(section As String, key As String, defaultValue As String) As String
            Dim value As String = Nothing
            If Settings.TryGetValue(section & "|" & key, value) Then Return value
            Return defaultValue
        End Function

        ''' <summary>Queues a setting to store at UpdateSettings.</summary>
        Public Shared Sub AddSettingsUpdate(section As String, key As String, value As String, description As String, immediate As Boolean)
            _pending.Add(Sub() Settings(section & "|" & key) = value)
            If immediate Then UpdateSettings()
        End Sub

        ''' <summary>With clearAll True, queues the deletion of every stored setting of the user.</summary>
        Public Shared Sub AddSettingsUpdate(section As String, key As String, value As String, clearAll As Boolean, immediate As Boolean)
            If clearAll Then
                _pending.Add(Sub() Settings.Clear())
            Else
                _pending.Add(Sub() Settings(section & "|" & key) = value)
            End If
            If immediate Then UpdateSettings()
        End Sub

        ''' <summary>Applies the queued updates and writes the user's settings file.</summary>
        Public Shared Sub UpdateSettings()
            For Each update As Action In _pending
                update()
            Next
            _pending.Clear()
            If Settings.Count = 0 Then
                If File.Exists(SettingsFile) Then File.Delete(SettingsFile)
            Else
                File.WriteAllLines(SettingsFile, Settings.Select(Function(kv) kv.Key & "=" & kv.Value))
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
