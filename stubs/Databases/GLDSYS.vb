' Stand-in for the maker's GLDSYS masterfile record types: each record is fixed-width text read
' and written through RecordLayout (field:width list in its L constant).
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Databases
    Partial Public Class GLDSYS
        <Serializable()> Public Structure CSSF_OPTION : Implements IMasterfileRetriever
            Public CssfDiNo, Key, SuperName As String
            Private Const L As String = "CssfDiNo:2 Key:2 SuperName:30~"
            Public Sub New(str As String)
                Dim r As CSSF_OPTION = RecordLayout.Parse(Of CSSF_OPTION)(str, L)
                CssfDiNo = r.CssfDiNo : Key = r.Key : SuperName = r.SuperName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New CSSF_OPTION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure DISTRICT : Implements IMasterfileRetriever
            Public YrNo, No, Name, AcctTitle As String
            Private Const L As String = "YrNo:4 No:2 Name:30~ AcctTitle:30~"
            Public Sub New(str As String)
                Dim r As DISTRICT = RecordLayout.Parse(Of DISTRICT)(str, L)
                YrNo = r.YrNo : No = r.No : Name = r.Name : AcctTitle = r.AcctTitle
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
        <Serializable()> Public Structure D_MSG_LIBRARY : Implements IMasterfileRetriever
            Public MsgDist, MsgType, MsgId As String
            Private Const L As String = "MsgDist:2 MsgType:2 MsgId:30~"
            Public Sub New(str As String)
                Dim r As D_MSG_LIBRARY = RecordLayout.Parse(Of D_MSG_LIBRARY)(str, L)
                MsgDist = r.MsgDist : MsgType = r.MsgType : MsgId = r.MsgId
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_MSG_LIBRARY(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_BUYER_MASTER : Implements IMasterfileRetriever
            Public BuyDist, BuyBuyer, BuyName As String
            Private Const L As String = "BuyDist:2 BuyBuyer:4 BuyName:30~"
            Public Sub New(str As String)
                Dim r As M_BUYER_MASTER = RecordLayout.Parse(Of M_BUYER_MASTER)(str, L)
                BuyDist = r.BuyDist : BuyBuyer = r.BuyBuyer : BuyName = r.BuyName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_BUYER_MASTER(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_COMMODITY : Implements IMasterfileRetriever
            Public CmtDist, CmtCode, CmtName As String
            Private Const L As String = "CmtDist:2 CmtCode:12 CmtName:30~"
            Public Sub New(str As String)
                Dim r As M_COMMODITY = RecordLayout.Parse(Of M_COMMODITY)(str, L)
                CmtDist = r.CmtDist : CmtCode = r.CmtCode : CmtName = r.CmtName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_COMMODITY(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_FIELD_MASTER : Implements IMasterfileRetriever
            Public FieldId, FieldName As String
            Private Const L As String = "FieldId:4 FieldName:30~"
            Public Sub New(str As String)
                Dim r As M_FIELD_MASTER = RecordLayout.Parse(Of M_FIELD_MASTER)(str, L)
                FieldId = r.FieldId : FieldName = r.FieldName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_FIELD_MASTER(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_IC_RULE : Implements IMasterfileRetriever
            Public IcrlDiNo, IcrlYrNo, IcrlRuleId, IcrlDesc As String
            Private Const L As String = "IcrlDiNo:2 IcrlYrNo:4 IcrlRuleId:8 IcrlDesc:30~"
            Public Sub New(str As String)
                Dim r As M_IC_RULE = RecordLayout.Parse(Of M_IC_RULE)(str, L)
                IcrlDiNo = r.IcrlDiNo : IcrlYrNo = r.IcrlYrNo : IcrlRuleId = r.IcrlRuleId : IcrlDesc = r.IcrlDesc
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_IC_RULE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PO_TYPE : Implements IMasterfileRetriever
            Public PotDist, PotType, PotDesc As String
            Private Const L As String = "PotDist:2 PotType:2 PotDesc:30~"
            Public Sub New(str As String)
                Dim r As M_PO_TYPE = RecordLayout.Parse(Of M_PO_TYPE)(str, L)
                PotDist = r.PotDist : PotType = r.PotType : PotDesc = r.PotDesc
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PO_TYPE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure PROGRAM_OPTION : Implements IMasterfileRetriever
            Public DiNo, PgName, Data As String
            Private Const L As String = "DiNo:2 PgName:6 Data:30~"
            Public Sub New(str As String)
                Dim r As PROGRAM_OPTION = RecordLayout.Parse(Of PROGRAM_OPTION)(str, L)
                DiNo = r.DiNo : PgName = r.PgName : Data = r.Data
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New PROGRAM_OPTION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
    End Class
End Namespace
