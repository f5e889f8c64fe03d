' Stand-in for the maker's HR Web API client library (TELTANORNetRestClients): the workflow and
' search data-transfer objects of the HRSPay area, with the members the program reads and writes.
Namespace TELTANORNetRestClients.DTO.HRSPay

    ''' <summary>A routing group of the district.</summary>
    Public Class HrwfGroupDto
        Public Property GroupId As String
        Public Property Name As String
    End Class

    ''' <summary>A workflow function of the district; FunctionType "001001" is the new-position request.</summary>
    Public Class HrwfFunctionDto
        Public Property FunctionId As String
        Public Property FunctionType As String
    End Class

    ''' <summary>One line of a request's routing history.</summary>
    Public Class HRRQRoutingHistoryDto
        Public Property Series As String
        Public Property Seq As String
        Public Property Suffix As String
        Public Property Queue As String
        Public Property Rule As String
        Public Property PermissionUser As String
        Public Property [Date] As String
        Public Property Time As String
        Public Property Status As String
    End Class

    ''' <summary>An approver allowed to act on a request at routing step Seq.</summary>
    Public Class HrrqValidApproversDto
        Public Property Seq As String
        Public Property AppUser As String
        Public Property AppUserInfo As String
    End Class

    ''' <summary>One changed field of a request: who, when, which field, from and to.</summary>
    Public Class HrrqChgLogDto
        Public Property Seq As String
        Public Property ChgUser As String
        Public Property AuditDate As String
        Public Property AuditTime As String
        Public Property ChgField As String
        Public Property ChgFrom As String
        Public Property ChgTo As String
    End Class

    ''' <summary>The request search panel's criteria. Blank text, zero numbers and unset values do not filter.</summary>
    Public Class HRRQAddPosRqSearchParmsDto
        Public Enum SearchType As Integer
            Both = 0
            Certificated = 1
            Classified = 2
        End Enum

        Public Enum RequestType As Integer
            All = 0
            Pending = 1
            Submitted = 2
        End Enum

        Public Property DiNo As Integer
        Public Property WfReqNoFrom As Integer
        Public Property WfReqNoTo As Integer
        Public Property Location As Integer?
        Public Property ForFY As Integer?
        Public Property TypeOfSearch As SearchType
        Public Property PositionTitle As String
        Public Property RequestedBy As String
        Public Property AuditId As String
        Public Property CreatedDateStart As Date?
        Public Property CreatedDateEnd As Date?
        Public Property TypeOfRequest As RequestType
        Public Property CurrentUserAuditId As String
    End Class

    ''' <summary>One request found by the search, as the panel's grid shows it.</summary>
    Public Class HRRQAddPosRqSearchResultsDto
        Public Property ReqNo As Integer
        Public Property ApprovalType As String
        Public Property RequestedBy As String
        Public Property PositionTitle As String
        Public Property Description As String
        Public Property ForFY As String
        Public Property Location As String
        Public Property AuditID As String
        Public Property Status As String
    End Class

End Namespace
