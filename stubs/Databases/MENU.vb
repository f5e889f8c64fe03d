' Stand-in for the maker's MENU masterfile record types: each record is fixed-width text read
' and written through RecordLayout (field:width list in its L constant).
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Databases
    Partial Public Class MENU
        <Serializable()> Public Structure CONTROL : Implements IMasterfileRetriever
            Public Key, ProgName As String
            Private Const L As String = "Key:2 ProgName:30~"
            Public Sub New(str As String)
                Dim r As CONTROL = RecordLayout.Parse(Of CONTROL)(str, L)
                Key = r.Key : ProgName = r.ProgName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New CONTROL(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure SCREEN_MASTER : Implements IMasterfileRetriever
            Public Screen As String
            Private Const L As String = "Screen:16"
            Public Sub New(str As String)
                Dim r As SCREEN_MASTER = RecordLayout.Parse(Of SCREEN_MASTER)(str, L)
                Screen = r.Screen
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New SCREEN_MASTER(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure SYSTEM : Implements IMasterfileRetriever
            Public SySystem As String
            Private Const L As String = "SySystem:16"
            Public Sub New(str As String)
                Dim r As SYSTEM = RecordLayout.Parse(Of SYSTEM)(str, L)
                SySystem = r.SySystem
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New SYSTEM(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure USERS : Implements IMasterfileRetriever
            Public DistNo, UserName, UserId As String
            Private Const L As String = "DistNo:2 UserName:8 UserId:30~"
            Public Sub New(str As String)
                Dim r As USERS = RecordLayout.Parse(Of USERS)(str, L)
                DistNo = r.DistNo : UserName = r.UserName : UserId = r.UserId
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New USERS(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
    End Class
End Namespace
