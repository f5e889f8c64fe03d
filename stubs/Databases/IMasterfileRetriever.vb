' Stand-in for the maker's masterfile record contract: every masterfile record type turns its
' fixed-width server text into a record object and back.
Namespace TELTANORSystem.TELTANORNetBase
    Public Interface IMasterfileRetriever
        Function StringToObject(str As String, serverDataType As String) As Object
        Function ObjectToString(obj As Object, serverDataType As String) As String
    End Interface
End Namespace
