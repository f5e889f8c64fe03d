' Stand-in for the HR Web API server's database (no maker code): the JSON files of
' data/api (menu.json, groups.json, functions.json, requests.json), read on every call and
' written back on every change, and the answers the server derives from them. A request keeps
' its header, its app-data fields and its event log (Add, Update with the changed fields,
' Submit); its dates, routing history, approvers and change log are worked out from that log
' and from its routing group.
Imports System.Globalization
Imports System.IO
Imports Newtonsoft.Json
Imports TELTANORNetRestClients.DTO.HRSPay

Namespace TELTANORNetRestClients.StandIn

    ''' <summary>One menu record; ToRecord lays it out as the 100-character /HrrqMetaData record.</summary>
    Friend Class MenuRecord
        Public Property RecordType As String = ""
        Public Property MasterFileID As String = ""
        Public Property Description As String = ""
        Public Property Version As String = ""
        Public Property Category1 As String = ""
        Public Property Category2 As String = ""
        Public Property Category3 As String = ""
        Public Property ModuleTaskFlag As String = ""
        Public Property ModuleTaskName As String = ""
        Public Property AccessFlag As String = ""
        Public Property TransferCode As String = ""

        ''' <summary>Type 1, ID 4, description 50, version 2, categories 4+4+4, RFU 8, flag 1, name 10, access 1, transfer 4, RFU 7.</summary>
        Public Function ToRecord() As String
            Return Fit(RecordType, 1) & Fit(MasterFileID, 4) & Fit(Description, 50) & Fit(Version, 2) &
                   Fit(Category1, 4) & Fit(Category2, 4) & Fit(Category3, 4) & Space(8) &
                   Fit(ModuleTaskFlag, 1) & Fit(ModuleTaskName, 10) & Fit(AccessFlag, 1) & Fit(TransferCode, 4) & Space(7)
        End Function

        Private Shared Function Fit(s As String, width As Integer) As String
            Return If(s, "").PadRight(width).Substring(0, width)
        End Function
    End Class

    Friend Class RouteMember
        Public Property UserId As String = ""
        Public Property Name As String = ""
    End Class

    ''' <summary>A routing step: its queue, rule and the members who may approve at it.</summary>
    Friend Class RouteStep
        Public Property Seq As Integer
        Public Property Queue As String = ""
        Public Property Rule As String = ""
        Public Property Members As New List(Of RouteMember)
    End Class

    Friend Class RouteGroup
        Public Property DiNo As String = ""
        Public Property GroupId As String = ""
        Public Property Name As String = ""
        Public Property Steps As New List(Of RouteStep)
    End Class

    Friend Class WfFunction
        Public Property DiNo As String = ""
        Public Property FunctionId As String = ""
        Public Property FunctionType As String = ""
    End Class

    Friend Class FieldChange
        Public Property Field As String = ""
        Public Property OldValue As String = ""
        Public Property NewValue As String = ""
    End Class

    ''' <summary>Kind "Add", "Update" (with Changes) or "Submit"; Stamp is yyyy-MM-ddTHH:mm:ss.</summary>
    Friend Class RequestEvent
        Public Property Kind As String = ""
        Public Property User As String = ""
        Public Property Stamp As String = ""
        Public Property Changes As New List(Of FieldChange)
    End Class

    Friend Class StoredRequest
        Public Property DiNo As String = ""
        Public Property WfReqNo As Integer
        Public Property FunctionId As String = ""
        Public Property YrNo As String = ""
        Public Property Descr As String = ""
        Public Property ReferenceValue As String = ""
        Public Property RequestUserId As String = ""
        Public Property Status As String = ""
        Public Property ChangeUserId As String = ""
        ''' <summary>The user name of the session that added the request.</summary>
        Public Property AuditId As String = ""
        Public Property MiscFlag01 As String = ""
        Public Property MiscFlag02 As String = ""
        Public Property MiscFlag03 As String = ""
        Public Property MiscFlag04 As String = ""
        Public Property MiscFlag05 As String = ""
        Public Property MiscFlag06 As String = ""
        Public Property MiscFlag07 As String = ""
        Public Property MiscFlag08 As String = ""
        Public Property MiscFlag09 As String = ""
        Public Property MiscFlag10 As String = ""
        Public Property Rfu As String = ""
        Public Property HrwfAppData As New List(Of HrwfAppDataDto)
        Public Property Events As New List(Of RequestEvent)

        ''' <summary>The value of an app-data field, "" when the request has none.</summary>
        Public Function Field(name As String) As String
            Dim f = HrwfAppData.FirstOrDefault(Function(x) If(x.FieldName, "").Trim = name)
            Return If(f Is Nothing, "", If(f.FieldData, "").TrimEnd)
        End Function

        ''' <summary>The stamp of the last event of a kind (any kind for Nothing), "" when none.</summary>
        Public Function LastStamp(kind As String) As String
            Dim e = Events.LastOrDefault(Function(x) kind Is Nothing OrElse x.Kind = kind)
            Return If(e Is Nothing, "", e.Stamp)
        End Function
    End Class

    Friend Module HrApiStore

        Friend ReadOnly JsonSettings As New JsonSerializerSettings With {.DateParseHandling = DateParseHandling.None}

        Friend Function Load(Of T)(fileName As String) As List(Of T)
            Dim file As String = TELTANORSystem.StandIns.StandInData.DataPath("api", fileName)
            If Not IO.File.Exists(file) Then Return New List(Of T)
            Return If(JsonConvert.DeserializeObject(Of List(Of T))(IO.File.ReadAllText(file), JsonSettings), New List(Of T))
        End Function

        Friend Sub Save(Of T)(fileName As String, records As List(Of T))
            Dim file As String = TELTANORSystem.StandIns.StandInData.DataPath("api", fileName)
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            IO.File.WriteAllText(file, JsonConvert.SerializeObject(records, Formatting.Indented))
        End Sub

        Friend Function SameDistrict(a As String, b As String) As Boolean
            Return Val(a) = Val(b)
        End Function

        Friend Function NewEvent(kind As String) As RequestEvent
            Return New RequestEvent With {.Kind = kind, .User = Globals.GlobalAPICalls.UserName,
                                          .Stamp = Now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)}
        End Function

        Private Function StampDate(stamp As String) As String
            If stamp = "" Then Return ""
            Return Date.Parse(stamp, CultureInfo.InvariantCulture).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
        End Function

        Private Function StampTime(stamp As String) As String
            If stamp = "" Then Return ""
            Return Date.Parse(stamp, CultureInfo.InvariantCulture).ToString("HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The request as the API returns it, its dates taken from its event log.</summary>
        Friend Function ToDto(req As StoredRequest) As HrrqRequestDto
            Dim dto = JsonConvert.DeserializeObject(Of HrrqRequestDto)(JsonConvert.SerializeObject(req), JsonSettings)
            dto.RequestDate = req.LastStamp("Add")
            dto.LastChgDate = req.LastStamp(Nothing)
            dto.LastActionDate = req.LastStamp("Submit")
            Return dto
        End Function

        ''' <summary>The fields whose value differs between two app-data lists (a missing field counts as "").</summary>
        Friend Function Diff(oldData As List(Of HrwfAppDataDto), newData As List(Of HrwfAppDataDto)) As List(Of FieldChange)
            Dim oldValues As New Dictionary(Of String, String)
            Dim newValues As New Dictionary(Of String, String)
            For Each f In oldData
                oldValues(If(f.FieldName, "").Trim) = If(f.FieldData, "").TrimEnd
            Next
            For Each f In newData
                newValues(If(f.FieldName, "").Trim) = If(f.FieldData, "").TrimEnd
            Next
            Dim changes As New List(Of FieldChange)
            For Each name In newValues.Keys.Concat(oldValues.Keys.Where(Function(k) Not newValues.ContainsKey(k)))
                Dim before As String = If(oldValues.ContainsKey(name), oldValues(name), "")
                Dim after As String = If(newValues.ContainsKey(name), newValues(name), "")
                If before <> after Then changes.Add(New FieldChange With {.Field = name, .OldValue = before, .NewValue = after})
            Next
            Return changes
        End Function

        Friend Function Search(p As HRRQAddPosRqSearchParmsDto, requests As List(Of StoredRequest)) As List(Of HRRQAddPosRqSearchResultsDto)
            Dim found As New List(Of HRRQAddPosRqSearchResultsDto)
            For Each r In requests.OrderBy(Function(x) x.WfReqNo)
                If Val(r.DiNo) <> p.DiNo Then Continue For
                If p.WfReqNoFrom > 0 AndAlso r.WfReqNo < p.WfReqNoFrom Then Continue For
                If p.WfReqNoTo > 0 AndAlso r.WfReqNo > p.WfReqNoTo Then Continue For
                If p.Location.HasValue AndAlso Val(r.Field("$POSLOC")) <> p.Location.Value Then Continue For
                If p.ForFY.HasValue AndAlso Val(r.Field("$POSFY")) <> p.ForFY.Value Then Continue For
                If p.TypeOfSearch = HRRQAddPosRqSearchParmsDto.SearchType.Certificated AndAlso r.Field("$POSTYPE").Trim <> "C" Then Continue For
                If p.TypeOfSearch = HRRQAddPosRqSearchParmsDto.SearchType.Classified AndAlso r.Field("$POSTYPE").Trim <> "L" Then Continue For
                If Not HasText(r.Field("$POSTITLE"), p.PositionTitle) Then Continue For
                If Not HasText(r.Field("$POSRQSTBY"), p.RequestedBy) Then Continue For
                If If(p.AuditId, "").Trim <> "" AndAlso Not String.Equals(r.AuditId.Trim, p.AuditId.Trim, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim created As Date = Date.Parse(r.LastStamp("Add"), CultureInfo.InvariantCulture).Date
                If p.CreatedDateStart.HasValue AndAlso created < p.CreatedDateStart.Value.Date Then Continue For
                If p.CreatedDateEnd.HasValue AndAlso created > p.CreatedDateEnd.Value.Date Then Continue For
                Dim pending As Boolean = r.Status.Trim = "P"
                If p.TypeOfRequest = HRRQAddPosRqSearchParmsDto.RequestType.Pending AndAlso Not pending Then Continue For
                If p.TypeOfRequest = HRRQAddPosRqSearchParmsDto.RequestType.Submitted AndAlso pending Then Continue For
                Dim type As String = r.Field("$POSTYPE").Trim
                found.Add(New HRRQAddPosRqSearchResultsDto With {
                    .ReqNo = r.WfReqNo,
                    .ApprovalType = If(type = "C", "Certificated", If(type = "L", "Classified", type)),
                    .RequestedBy = r.Field("$POSRQSTBY"),
                    .PositionTitle = r.Field("$POSTITLE"),
                    .Description = r.Descr,
                    .ForFY = r.Field("$POSFY"),
                    .Location = r.Field("$POSLOC"),
                    .AuditID = r.AuditId,
                    .Status = r.Status})
            Next
            Return found
        End Function

        Private Function HasText(value As String, wanted As String) As Boolean
            If If(wanted, "").Trim = "" Then Return True
            Return value.IndexOf(wanted.Trim, StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        ''' <summary>The routing group named by the request's $ROUTEGROUP field, Nothing when none.</summary>
        Friend Function GroupOf(req As StoredRequest, groups As List(Of RouteGroup)) As RouteGroup
            Dim id As String = req.Field("$ROUTEGROUP").Trim
            Return groups.FirstOrDefault(Function(g) SameDistrict(g.DiNo, req.DiNo) AndAlso g.GroupId.Trim = id)
        End Function

        ''' <summary>Per submit: the submit line (seq 00), then the group's steps, the first one
        ''' pending from the submit on and the later ones waiting.</summary>
        Friend Function RoutingHistory(req As StoredRequest, groups As List(Of RouteGroup)) As List(Of HRRQRoutingHistoryDto)
            Dim lines As New List(Of HRRQRoutingHistoryDto)
            Dim group = GroupOf(req, groups)
            Dim series As Integer = 0
            For Each ev In req.Events.Where(Function(x) x.Kind = "Submit")
                series += 1
                lines.Add(New HRRQRoutingHistoryDto With {.Series = series.ToString("00"), .Seq = "00", .Suffix = "00",
                          .Queue = "REQUESTOR", .Rule = "SUBMIT", .PermissionUser = ev.User,
                          .Date = StampDate(ev.Stamp), .Time = StampTime(ev.Stamp), .Status = "SUBMITTED"})
                If group Is Nothing Then Continue For
                Dim first As Boolean = True
                For Each st In group.Steps.OrderBy(Function(x) x.Seq)
                    lines.Add(New HRRQRoutingHistoryDto With {.Series = series.ToString("00"), .Seq = st.Seq.ToString("00"), .Suffix = "00",
                              .Queue = st.Queue, .Rule = st.Rule, .PermissionUser = "",
                              .Date = If(first, StampDate(ev.Stamp), ""), .Time = If(first, StampTime(ev.Stamp), ""),
                              .Status = If(first, "PENDING", "WAITING")})
                    first = False
                Next
            Next
            Return lines
        End Function

        ''' <summary>The members of each step of the request's routing group.</summary>
        Friend Function ValidApprovers(req As StoredRequest, groups As List(Of RouteGroup)) As List(Of HrrqValidApproversDto)
            Dim lines As New List(Of HrrqValidApproversDto)
            Dim group = GroupOf(req, groups)
            If group Is Nothing Then Return lines
            For Each st In group.Steps.OrderBy(Function(x) x.Seq)
                For Each m In st.Members
                    lines.Add(New HrrqValidApproversDto With {.Seq = st.Seq.ToString("00"), .AppUser = m.UserId.PadRight(12), .AppUserInfo = m.Name})
                Next
            Next
            Return lines
        End Function

        ''' <summary>Every field change of the request's updates, under the routing step the
        ''' request was at: 00 before its submit, the group's first step after it.</summary>
        Friend Function ChangeLog(req As StoredRequest, groups As List(Of RouteGroup)) As List(Of HrrqChgLogDto)
            Dim lines As New List(Of HrrqChgLogDto)
            Dim group = GroupOf(req, groups)
            Dim firstStep As String = If(group Is Nothing OrElse group.Steps.Count = 0, "01", group.Steps.Min(Function(x) x.Seq).ToString("00"))
            Dim seq As String = "00"
            For Each ev In req.Events
                If ev.Kind = "Submit" Then seq = firstStep
                If ev.Kind <> "Update" Then Continue For
                For Each c In ev.Changes
                    lines.Add(New HrrqChgLogDto With {.Seq = seq, .ChgUser = ev.User, .AuditDate = StampDate(ev.Stamp), .AuditTime = StampTime(ev.Stamp),
                                                      .ChgField = c.Field, .ChgFrom = c.OldValue, .ChgTo = c.NewValue})
                Next
            Next
            Return lines
        End Function

    End Module

End Namespace
