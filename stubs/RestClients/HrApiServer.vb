' Stand-in for the HR Web API server (no maker code): answers the client's calls in process.
' Each call's verb and path (case-insensitive) pick a route; bodies and answers are JSON text.
' Routes:
'   GET  /HrrqMetaData                                   menu records (100-character strings)
'   GET  /hrwfgroups/{dist}                              routing groups of the district
'   GET  /hrwffunctions/{dist}                           workflow functions of the district
'   GET  /HrrqRequests/Search           (query body)     requests matching the search criteria
'   GET  /hrrqRequests/{dist}/{no}                       one request with its app data
'   POST /hrrqrequests/{dist}           (new request)    add with the district's next number
'   PUT  /hrrqrequests/updateheader/{dist} (header)      update the header (e.g. submit)
'   PUT  /hrrqrequests/{dist}/{no}      (request)        update header and app data
'   GET  /hrrqAppRoute/RoutingHistory/{dist}/{year}/{no} routing history of a request
'   GET  /hrrqAppRoute/ValidApprovers/{dist}/{year}/{no} approvers of its routing group
'   GET  /hrrqAppRoute/ChangeLog/{dist}/{year}/{no}      its field changes
' A request is known by district and number (numbers run per district); the year is not needed.
Imports Newtonsoft.Json
Imports TELTANORNetRestClients.DTO.HRSPay

Namespace TELTANORNetRestClients.StandIn

    Friend Module HrApiServer

        Private Const RequestsFile As String = "requests.json"
        Private Const GroupsFile As String = "groups.json"

        ''' <summary>Answers one call. False (answer Nothing, errorMessage set) when there is no such route or record.</summary>
        Friend Function Handle(verb As String, path As String, body As String, ByRef answer As String, ByRef errorMessage As String) As Boolean
            Dim segments() As String = path.Trim().Trim("/"c).ToLowerInvariant().Split("/"c)
            Dim result As Object = Nothing
            Select Case True
                Case verb = "GET" AndAlso Route(segments, "hrrqmetadata")
                    result = Load(Of MenuRecord)("menu.json").Select(Function(m) m.ToRecord()).ToList()
                Case verb = "GET" AndAlso Route(segments, "hrwfgroups", "*")
                    result = Load(Of RouteGroup)(GroupsFile).Where(Function(g) SameDistrict(g.DiNo, segments(1))).
                        Select(Function(g) New HrwfGroupDto With {.GroupId = g.GroupId, .Name = g.Name}).ToList()
                Case verb = "GET" AndAlso Route(segments, "hrwffunctions", "*")
                    result = Load(Of WfFunction)("functions.json").Where(Function(f) SameDistrict(f.DiNo, segments(1))).
                        Select(Function(f) New HrwfFunctionDto With {.FunctionId = f.FunctionId, .FunctionType = f.FunctionType}).ToList()
                Case verb = "GET" AndAlso Route(segments, "hrrqrequests", "search")
                    result = Search(JsonConvert.DeserializeObject(Of HRRQAddPosRqSearchParmsDto)(body, JsonSettings), Load(Of StoredRequest)(RequestsFile))
                Case verb = "GET" AndAlso Route(segments, "hrrqrequests", "*", "*")
                    Dim req = Find(Load(Of StoredRequest)(RequestsFile), segments(1), segments(2))
                    If req IsNot Nothing Then result = ToDto(req)
                Case verb = "POST" AndAlso Route(segments, "hrrqrequests", "*")
                    result = AddRequest(segments(1), body)
                Case verb = "PUT" AndAlso Route(segments, "hrrqrequests", "updateheader", "*")
                    Dim header = JsonConvert.DeserializeObject(Of HRRQRequestForUpdateHeaderDto)(body, JsonSettings)
                    result = UpdateRequest(segments(2), header.WfReqNo.ToString(), body)
                Case verb = "PUT" AndAlso Route(segments, "hrrqrequests", "*", "*")
                    result = UpdateRequest(segments(1), segments(2), body)
                Case verb = "GET" AndAlso Route(segments, "hrrqapproute", "*", "*", "*", "*")
                    ' A request with no log (or none at all) has an empty list, not an error.
                    Dim req = If(Find(Load(Of StoredRequest)(RequestsFile), segments(2), segments(4)), New StoredRequest With {.DiNo = segments(2)})
                    Dim groups = Load(Of RouteGroup)(GroupsFile)
                    Select Case segments(1)
                        Case "routinghistory"
                            result = RoutingHistory(req, groups)
                        Case "validapprovers"
                            result = ValidApprovers(req, groups)
                        Case "changelog"
                            result = ChangeLog(req, groups)
                    End Select
            End Select
            If result Is Nothing Then
                answer = Nothing
                errorMessage = String.Format("404 Not Found: {0} {1}", verb, path)
                Return False
            End If
            answer = JsonConvert.SerializeObject(result)
            errorMessage = ""
            Return True
        End Function

        ''' <summary>True when the path's segments match the pattern ("*" matches any one segment).</summary>
        Private Function Route(segments() As String, ParamArray pattern() As String) As Boolean
            If segments.Length <> pattern.Length Then Return False
            For i As Integer = 0 To segments.Length - 1
                If pattern(i) <> "*" AndAlso pattern(i) <> segments(i) Then Return False
            Next
            Return True
        End Function

        Private Function Find(requests As List(Of StoredRequest), dist As String, no As String) As StoredRequest
            Return requests.FirstOrDefault(Function(r) SameDistrict(r.DiNo, dist) AndAlso r.WfReqNo = Val(no))
        End Function

        ''' <summary>Stores a new request under the district's next number, added (and submitted
        ''' when its status is not pending) by the session user.</summary>
        Private Function AddRequest(dist As String, body As String) As HrrqRequestDto
            Dim requests = Load(Of StoredRequest)(RequestsFile)
            Dim req = JsonConvert.DeserializeObject(Of StoredRequest)(body, JsonSettings)
            req.DiNo = dist
            req.WfReqNo = requests.Where(Function(r) SameDistrict(r.DiNo, dist)).Select(Function(r) r.WfReqNo).DefaultIfEmpty(0).Max() + 1
            req.AuditId = Globals.GlobalAPICalls.UserName
            req.Events = New List(Of RequestEvent) From {NewEvent("Add")}
            If If(req.Status, "").Trim <> "P" Then req.Events.Add(NewEvent("Submit"))
            requests.Add(req)
            Save(RequestsFile, requests)
            Return ToDto(req)
        End Function

        ''' <summary>Takes the body's header fields (and app data, when it has them) into the
        ''' stored request, logging the changed fields and, when it leaves pending, its submit.
        ''' District, number, function and year stay as stored.</summary>
        Private Function UpdateRequest(dist As String, no As String, body As String) As HrrqRequestDto
            Dim requests = Load(Of StoredRequest)(RequestsFile)
            Dim req = Find(requests, dist, no)
            If req Is Nothing Then Return Nothing
            Dim oldData = req.HrwfAppData
            Dim oldStatus As String = req.Status
            Dim keys() As String = {req.DiNo, req.FunctionId, req.YrNo}
            Dim wfReqNo As Integer = req.WfReqNo
            JsonConvert.PopulateObject(body, req, New JsonSerializerSettings With {
                .DateParseHandling = DateParseHandling.None, .ObjectCreationHandling = ObjectCreationHandling.Replace})
            req.DiNo = keys(0)
            req.FunctionId = keys(1)
            req.YrNo = keys(2)
            req.WfReqNo = wfReqNo
            Dim upd = NewEvent("Update")
            upd.Changes = Diff(oldData, req.HrwfAppData)
            If If(oldStatus, "").Trim <> If(req.Status, "").Trim Then
                upd.Changes.Add(New FieldChange With {.Field = "STATUS", .OldValue = oldStatus, .NewValue = req.Status})
            End If
            req.Events.Add(upd)
            If If(oldStatus, "").Trim = "P" AndAlso If(req.Status, "").Trim <> "P" Then req.Events.Add(NewEvent("Submit"))
            Save(RequestsFile, requests)
            Return ToDto(req)
        End Function

    End Module

End Namespace
