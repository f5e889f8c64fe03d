' Stand-in for the maker's FASSET masterfile record types: each record is fixed-width text read
' and written through RecordLayout (field:width list in its L constant).
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Databases
    Partial Public Class FASSET
        <Serializable()> Public Structure ACQ_REASON : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As ACQ_REASON = RecordLayout.Parse(Of ACQ_REASON)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New ACQ_REASON(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure ASSET_TYPE : Implements IMasterfileRetriever
            Public DiNo, No, Name As String
            Private Const L As String = "DiNo:2 No:4 Name:30~"
            Public Sub New(str As String)
                Dim r As ASSET_TYPE = RecordLayout.Parse(Of ASSET_TYPE)(str, L)
                DiNo = r.DiNo : No = r.No : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New ASSET_TYPE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure CATEGORY : Implements IMasterfileRetriever
            Public DiNo, No, Name As String
            Private Const L As String = "DiNo:2 No:2 Name:30~"
            Public Sub New(str As String)
                Dim r As CATEGORY = RecordLayout.Parse(Of CATEGORY)(str, L)
                DiNo = r.DiNo : No = r.No : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New CATEGORY(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure CONDITION : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As CONDITION = RecordLayout.Parse(Of CONDITION)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New CONDITION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure DISP_REASON : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As DISP_REASON = RecordLayout.Parse(Of DISP_REASON)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New DISP_REASON(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure DISTRICT : Implements IMasterfileRetriever
            Public No, Name As String
            Private Const L As String = "No:2 Name:30~"
            Public Sub New(str As String)
                Dim r As DISTRICT = RecordLayout.Parse(Of DISTRICT)(str, L)
                No = r.No : Name = r.Name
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
        <Serializable()> Public Structure D_BC_LOCATION : Implements IMasterfileRetriever
            Public DiNo, BcLocn, Descriptor As String
            Private Const L As String = "DiNo:2 BcLocn:8 Descriptor:30~"
            Public Sub New(str As String)
                Dim r As D_BC_LOCATION = RecordLayout.Parse(Of D_BC_LOCATION)(str, L)
                DiNo = r.DiNo : BcLocn = r.BcLocn : Descriptor = r.Descriptor
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_BC_LOCATION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_BUILDING : Implements IMasterfileRetriever
            Public BuDiNo, BuBldg, BuName As String
            Private Const L As String = "BuDiNo:2 BuBldg:8 BuName:30~"
            Public Sub New(str As String)
                Dim r As M_BUILDING = RecordLayout.Parse(Of M_BUILDING)(str, L)
                BuDiNo = r.BuDiNo : BuBldg = r.BuBldg : BuName = r.BuName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_BUILDING(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_INV_SET : Implements IMasterfileRetriever
            Public InvSet, InvSetDesc As String
            Private Const L As String = "InvSet:8 InvSetDesc:30~"
            Public Sub New(str As String)
                Dim r As M_INV_SET = RecordLayout.Parse(Of M_INV_SET)(str, L)
                InvSet = r.InvSet : InvSetDesc = r.InvSetDesc
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_INV_SET(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_ROOM : Implements IMasterfileRetriever
            Public RmDiNo, RmRoom, RmName As String
            Private Const L As String = "RmDiNo:2 RmRoom:8 RmName:30~"
            Public Sub New(str As String)
                Dim r As M_ROOM = RecordLayout.Parse(Of M_ROOM)(str, L)
                RmDiNo = r.RmDiNo : RmRoom = r.RmRoom : RmName = r.RmName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_ROOM(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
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
    End Class
End Namespace
