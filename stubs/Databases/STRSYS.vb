' Stand-in for the maker's STRSYS masterfile record types: each record is fixed-width text read
' and written through RecordLayout (field:width list in its L constant).
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Databases
    Partial Public Class STRSYS
        <Serializable()> Public Structure SITE : Implements IMasterfileRetriever
            Public DiNo, No, Name As String
            Private Const L As String = "DiNo:2 No:4 Name:30~"
            Public Sub New(str As String)
                Dim r As SITE = RecordLayout.Parse(Of SITE)(str, L)
                DiNo = r.DiNo : No = r.No : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New SITE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure STOCK_CLASS : Implements IMasterfileRetriever
            Public DiNo, No, Name As String
            Private Const L As String = "DiNo:2 No:2 Name:30~"
            Public Sub New(str As String)
                Dim r As STOCK_CLASS = RecordLayout.Parse(Of STOCK_CLASS)(str, L)
                DiNo = r.DiNo : No = r.No : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New STOCK_CLASS(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure STOCK_SITE : Implements IMasterfileRetriever
            Public DiNo, YrNo, No, SkNo As String
            Private Const L As String = "DiNo:2 YrNo:4 No:4 SkNo:30~"
            Public Sub New(str As String)
                Dim r As STOCK_SITE = RecordLayout.Parse(Of STOCK_SITE)(str, L)
                DiNo = r.DiNo : YrNo = r.YrNo : No = r.No : SkNo = r.SkNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New STOCK_SITE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure STORES_SYSTEM : Implements IMasterfileRetriever
            Public DiNo, YrNo, WhNo As String
            Private Const L As String = "DiNo:2 YrNo:4 WhNo:2"
            Public Sub New(str As String)
                Dim r As STORES_SYSTEM = RecordLayout.Parse(Of STORES_SYSTEM)(str, L)
                DiNo = r.DiNo : YrNo = r.YrNo : WhNo = r.WhNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New STORES_SYSTEM(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure WAREHOUSE : Implements IMasterfileRetriever
            Public DiNo, No, Name As String
            Private Const L As String = "DiNo:2 No:2 Name:30~"
            Public Sub New(str As String)
                Dim r As WAREHOUSE = RecordLayout.Parse(Of WAREHOUSE)(str, L)
                DiNo = r.DiNo : No = r.No : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New WAREHOUSE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure WHOUSE_LOCATOR : Implements IMasterfileRetriever
            Public DiNo, No, Name As String
            Private Const L As String = "DiNo:2 No:8 Name:30~"
            Public Sub New(str As String)
                Dim r As WHOUSE_LOCATOR = RecordLayout.Parse(Of WHOUSE_LOCATOR)(str, L)
                DiNo = r.DiNo : No = r.No : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New WHOUSE_LOCATOR(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure WHOUSE_SITE : Implements IMasterfileRetriever
            Public DiNo, YrNo, SiNo, WhouseNo As String
            Private Const L As String = "DiNo:2 YrNo:4 SiNo:4 WhouseNo:30~"
            Public Sub New(str As String)
                Dim r As WHOUSE_SITE = RecordLayout.Parse(Of WHOUSE_SITE)(str, L)
                DiNo = r.DiNo : YrNo = r.YrNo : SiNo = r.SiNo : WhouseNo = r.WhouseNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New WHOUSE_SITE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
    End Class
End Namespace
