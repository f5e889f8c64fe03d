' Stand-in for the maker's ECOMRC masterfile record types: each record is fixed-width text read
' and written through RecordLayout (field:width list in its L constant).
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Databases
    Partial Public Class ECOMRC
        <Serializable()> Public Structure D_ECOM_USER_XREF : Implements IMasterfileRetriever
            Public EcuxId, EcuxUser As String
            Private Const L As String = "EcuxId:8 EcuxUser:30~"
            Public Sub New(str As String)
                Dim r As D_ECOM_USER_XREF = RecordLayout.Parse(Of D_ECOM_USER_XREF)(str, L)
                EcuxId = r.EcuxId : EcuxUser = r.EcuxUser
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_ECOM_USER_XREF(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_ECOM_ID_MASTER : Implements IMasterfileRetriever
            Public EcidId, EcidName As String
            Private Const L As String = "EcidId:8 EcidName:30~"
            Public Sub New(str As String)
                Dim r As M_ECOM_ID_MASTER = RecordLayout.Parse(Of M_ECOM_ID_MASTER)(str, L)
                EcidId = r.EcidId : EcidName = r.EcidName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_ECOM_ID_MASTER(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
    End Class
End Namespace
