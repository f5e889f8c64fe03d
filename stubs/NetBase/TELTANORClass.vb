' Stand-in for the maker's sign-in service: the session values of the signed-on user, read from
' the stand-in's session file (data\session.txt, lines "Key=Value"). No password, nothing to pass.
' The open sessions are listed in data\sessions.txt (lines "SessionID|UserName").
Imports System.IO

Namespace TELTANORSystem.TELTANORNetBase
    Public Interface ITerminator
        Sub TerminateApplication(sender As Object, reason As String)
    End Interface

    Public Module TELTANORClass
        Public Property UserDiNo As String = ""
        Public Property UserYear As String = ""
        Public Property UserName As String = ""
        Public Property ServerUserName As String = ""
        Public Property UserXrefNo As String = ""
        Public Property UserSite As String = ""
        Public Property SessionID As String = ""
        Public Property WEBAPIURL As String = ""
        ''' <summary>The window the framework closes the program through when the session ends.</summary>
        Public Property Terminator As ITerminator

        ''' <summary>Opens the session: reads the session file into the session values.</summary>
        Public Sub TELTANOROpenQCC()
            Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line As String In File.ReadAllLines(StandIns.DataPath("session.txt"))
                Dim eq As Integer = line.IndexOf("="c)
                If eq > 0 Then values(line.Substring(0, eq).Trim) = line.Substring(eq + 1).Trim
            Next
            Dim read = Function(key As String) If(values.ContainsKey(key), values(key), "")
            UserDiNo = read("UserDiNo")
            UserYear = read("UserYear")
            UserName = read("UserName")
            ServerUserName = read("ServerUserName")
            UserXrefNo = read("UserXrefNo")
            UserSite = read("UserSite")
            WEBAPIURL = read("WEBAPIURL")
            SessionID = Guid.NewGuid.ToString("N")
            File.AppendAllLines(StandIns.DataPath("sessions.txt"), {SessionID & "|" & UserName})
            TELTANORGlobal.AddStatus(1, "Session opened for " & UserName)
        End Sub

        ''' <summary>Closes the session.</summary>
        Public Sub TELTANORCloseQCC()
            If SessionID = "" Then Exit Sub
            TELTANORGlobal.AddStatus(1, "Session closed for " & UserName)
            Dim sessions As String = StandIns.DataPath("sessions.txt")
            File.WriteAllLines(sessions, File.ReadAllLines(sessions).Where(Function(line) Not line.StartsWith(SessionID & "|")))
            SessionID = ""
        End Sub
    End Module
End Namespace
