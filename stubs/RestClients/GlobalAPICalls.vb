' Stand-in for the maker's HR Web API client library (TELTANORNetRestClients): the client's
' global settings. There is no remote server: the base URL is only kept, and the user name
' given here is the session user the in-process server (HrApiServer) records as the author
' of adds, changes and submits.
Namespace TELTANORNetRestClients.Globals

    Public Class GlobalAPICalls

        Friend Shared Property BaseUrl As String = ""
        Friend Shared Property UserName As String = ""

        Public Shared Sub SetBaseUrl(url As String, userName As String)
            BaseUrl = url
            GlobalAPICalls.UserName = If(userName, "").Trim
        End Sub

    End Class

End Namespace
