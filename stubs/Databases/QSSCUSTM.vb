' Stand-in for the maker's QSSCUSTM masterfile record types: each record is fixed-width text read
' and written through RecordLayout (field:width list in its L constant).
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Databases
    Partial Public Class QSSCUSTM
        <Serializable()> Public Structure DISTRICT : Implements IMasterfileRetriever
            Public DistNo, Description As String
            Private Const L As String = "DistNo:2 Description:30~"
            Public Sub New(str As String)
                Dim r As DISTRICT = RecordLayout.Parse(Of DISTRICT)(str, L)
                DistNo = r.DistNo : Description = r.Description
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New DISTRICT(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure USERSEC256 : Implements IMasterfileRetriever
            Public Program, Parms As String
            Private Const L As String = "Program:8 Parms:256"
            Public Sub New(str As String)
                Dim r As USERSEC256 = RecordLayout.Parse(Of USERSEC256)(str, L)
                Program = r.Program : Parms = r.Parms
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New USERSEC256(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
    End Class
End Namespace
