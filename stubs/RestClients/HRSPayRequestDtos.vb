' Stand-in for the maker's HR Web API client library (TELTANORNetRestClients): the request
' data-transfer objects of the HRSPay area, with the members the program reads and writes.
Namespace TELTANORNetRestClients.DTO.HRSPay

    ''' <summary>A request as the server returns it: header, dates and app-data fields.</summary>
    Public Class HrrqRequestDto
        Public Property WfReqNo As Integer
        Public Property FunctionId As String
        Public Property YrNo As String
        Public Property Descr As String
        Public Property ReferenceValue As String
        Public Property RequestUserId As String
        Public Property RequestDate As String
        Public Property LastChgDate As String
        Public Property LastActionDate As String
        Public Property Status As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property HrwfAppData As New List(Of HrwfAppDataDto)
    End Class

    ''' <summary>A new request; the server gives it its number.</summary>
    Public Class HrrqRequestForCreationDto
        Public Property WfReqNo As String
        Public Property FunctionId As String
        Public Property YrNo As String
        Public Property Descr As String
        Public Property ReferenceValue As String
        Public Property RequestUserId As String
        Public Property LastActionDate As String
        Public Property LastChgDate As String
        Public Property Status As String
        Public Property HrwfAppData As New List(Of HrwfAppDataForCreationDto)
    End Class

    ''' <summary>A request's header and all its app-data fields, sent back whole on save.</summary>
    Public Class HrrqRequestForUpdateDto
        Public Property FunctionId As String
        Public Property YrNo As String
        Public Property Descr As String
        Public Property ReferenceValue As String
        Public Property RequestUserId As String
        Public Property RequestDate As String
        Public Property LastActionDate As String
        Public Property LastChgDate As String
        Public Property Status As String
        Public Property ChangeUserId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
        Public Property HrwfAppData As New List(Of HrwfAppDataForUpdateDto)
    End Class

    ''' <summary>A request's header alone (the app data is left as stored).</summary>
    Public Class HRRQRequestForUpdateHeaderDto
        Public Property WfReqNo As Integer
        Public Property FunctionId As String
        Public Property YrNo As Decimal
        Public Property Descr As String
        Public Property ReferenceValue As String
        Public Property RequestUserId As String
        Public Property RequestDate As Date
        Public Property LastChgDate As Date
        Public Property LastActionDate As Date
        Public Property Status As String
        Public Property ChangeUserId As String
        Public Property MiscFlag01 As String
        Public Property MiscFlag02 As String
        Public Property MiscFlag03 As String
        Public Property MiscFlag04 As String
        Public Property MiscFlag05 As String
        Public Property MiscFlag06 As String
        Public Property MiscFlag07 As String
        Public Property MiscFlag08 As String
        Public Property MiscFlag09 As String
        Public Property MiscFlag10 As String
        Public Property Rfu As String
    End Class

    ''' <summary>One named app-data field of a request ("$POSTITLE", "$POSACCTCLSS:001", ...).</summary>
    Public Class HrwfAppDataDto
        Public Property FunctionId As String
        Public Property YrNo As String
        Public Property FieldName As String
        Public Property FieldData As String
    End Class

    Public Class HrwfAppDataForCreationDto
        Public Property WfReqNo As String
        Public Property FunctionId As String
        Public Property YrNo As String
        Public Property FieldName As String
        Public Property FieldData As String
    End Class

    Public Class HrwfAppDataForUpdateDto
        Public Property FunctionId As String
        Public Property YrNo As String
        Public Property FieldName As String
        Public Property FieldData As String
    End Class

End Namespace
