' Stand-in for the maker's HR Web API client library (TELTANORNetRestClients): the synchronous
' REST calls. Each call goes, as JSON text, to the in-process server (StandIn.HrApiServer) in
' place of the HTTP server, and the JSON answer is read back into the caller's DTO type.
Imports Newtonsoft.Json

Namespace TELTANORNetRestClients

    Public Class WebApiSyncCalls(Of T)

        ''' <summary>GET a list, e.g. "/hrwfgroups/01".</summary>
        Public Function GetListOfRecords(path As String, ByRef result As List(Of T), ByRef errorMessage As String) As Boolean
            Return Exchange("GET", path, Nothing, result, errorMessage)
        End Function

        ''' <summary>GET a list that matches the query object's criteria.</summary>
        Public Function GetListFromQuery(Of TQuery)(path As String, ByRef result As List(Of T), ByRef errorMessage As String, query As TQuery) As Boolean
            Return Exchange("GET", path, query, result, errorMessage)
        End Function

        ''' <summary>GET one record; False (result Nothing) when there is none.</summary>
        Public Function GetSingleRecord(path As String, ByRef result As T, ByRef errorMessage As String) As Boolean
            Return Exchange("GET", path, Nothing, result, errorMessage)
        End Function

        ''' <summary>POST a new record; result is the record as stored.</summary>
        Public Function AddSingleRecord(Of TInput)(path As String, ByRef result As T, ByRef errorMessage As String, input As TInput) As Boolean
            Return Exchange("POST", path, input, result, errorMessage)
        End Function

        ''' <summary>PUT changes to a record; result is the record as stored.</summary>
        Public Function UpDateSingleRecord(Of TInput)(path As String, ByRef result As T, ByRef errorMessage As String, input As TInput) As Boolean
            Return Exchange("PUT", path, input, result, errorMessage)
        End Function

        Private Shared Function Exchange(Of TResult)(verb As String, path As String, body As Object, ByRef result As TResult, ByRef errorMessage As String) As Boolean
            Dim answer As String = Nothing
            Dim bodyJson As String = If(body Is Nothing, Nothing, JsonConvert.SerializeObject(body))
            errorMessage = ""
            result = Nothing
            If Not StandIn.HrApiServer.Handle(verb, path, bodyJson, answer, errorMessage) Then Return False
            result = JsonConvert.DeserializeObject(Of TResult)(answer, StandIn.HrApiStore.JsonSettings)
            Return True
        End Function

    End Class

End Namespace
