' Stand-in for the maker's BENMGT masterfile record types: each record is fixed-width text read
' and written through RecordLayout (field:width list in its L constant).
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Databases
    Partial Public Class BENMGT
        <Serializable()> Public Structure D_PLAN_LEVEL : Implements IMasterfileRetriever
            Public BplDist, BplPlan, BplLevel As String
            Private Const L As String = "BplDist:2 BplPlan:4 BplLevel:30~"
            Public Sub New(str As String)
                Dim r As D_PLAN_LEVEL = RecordLayout.Parse(Of D_PLAN_LEVEL)(str, L)
                BplDist = r.BplDist : BplPlan = r.BplPlan : BplLevel = r.BplLevel
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_PLAN_LEVEL(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_BEN_FTE_TBL : Implements IMasterfileRetriever
            Public BftDist, BftBuNo, BftAllocOpt As String
            Private Const L As String = "BftDist:2 BftBuNo:2 BftAllocOpt:30~"
            Public Sub New(str As String)
                Dim r As M_BEN_FTE_TBL = RecordLayout.Parse(Of M_BEN_FTE_TBL)(str, L)
                BftDist = r.BftDist : BftBuNo = r.BftBuNo : BftAllocOpt = r.BftAllocOpt
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_BEN_FTE_TBL(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_BEN_STATUS : Implements IMasterfileRetriever
            Public BbsDist, BbsStatus, BbsName As String
            Private Const L As String = "BbsDist:2 BbsStatus:2 BbsName:30~"
            Public Sub New(str As String)
                Dim r As M_BEN_STATUS = RecordLayout.Parse(Of M_BEN_STATUS)(str, L)
                BbsDist = r.BbsDist : BbsStatus = r.BbsStatus : BbsName = r.BbsName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_BEN_STATUS(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_DEPENDENT_CODE : Implements IMasterfileRetriever
            Public BdcDist, BdcRelation, BdcName As String
            Private Const L As String = "BdcDist:2 BdcRelation:2 BdcName:30~"
            Public Sub New(str As String)
                Dim r As M_DEPENDENT_CODE = RecordLayout.Parse(Of M_DEPENDENT_CODE)(str, L)
                BdcDist = r.BdcDist : BdcRelation = r.BdcRelation : BdcName = r.BdcName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_DEPENDENT_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_LEVEL_CODE : Implements IMasterfileRetriever
            Public BlcDist, BlcLevel, BlcName As String
            Private Const L As String = "BlcDist:2 BlcLevel:4 BlcName:30~"
            Public Sub New(str As String)
                Dim r As M_LEVEL_CODE = RecordLayout.Parse(Of M_LEVEL_CODE)(str, L)
                BlcDist = r.BlcDist : BlcLevel = r.BlcLevel : BlcName = r.BlcName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_LEVEL_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PACKAGE_CODE : Implements IMasterfileRetriever
            Public BpkDist, BpkPackage, BpkName As String
            Public BpkPlan() As String
            Private Const L As String = "BpkDist:2 BpkPackage:2 BpkName:30~ BpkPlan:4*20"
            Public Sub New(str As String)
                Dim r As M_PACKAGE_CODE = RecordLayout.Parse(Of M_PACKAGE_CODE)(str, L)
                BpkDist = r.BpkDist : BpkPackage = r.BpkPackage : BpkName = r.BpkName : BpkPlan = r.BpkPlan
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PACKAGE_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PKG_ASSIGN : Implements IMasterfileRetriever
            Public BpaDiNo, BpaSsNo, BpaPackage As String
            Private Const L As String = "BpaDiNo:2 BpaSsNo:2 BpaPackage:30~"
            Public Sub New(str As String)
                Dim r As M_PKG_ASSIGN = RecordLayout.Parse(Of M_PKG_ASSIGN)(str, L)
                BpaDiNo = r.BpaDiNo : BpaSsNo = r.BpaSsNo : BpaPackage = r.BpaPackage
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PKG_ASSIGN(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PLAN_CODE : Implements IMasterfileRetriever
            Public BpcDist, BpcPlan, BpcName As String
            Public BpcDateEnd As Date
            Private Const L As String = "BpcDist:2 BpcPlan:4 BpcName:30~ BpcDateEnd:8"
            Public Sub New(str As String)
                Dim r As M_PLAN_CODE = RecordLayout.Parse(Of M_PLAN_CODE)(str, L)
                BpcDist = r.BpcDist : BpcPlan = r.BpcPlan : BpcName = r.BpcName : BpcDateEnd = r.BpcDateEnd
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PLAN_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
    End Class
End Namespace
