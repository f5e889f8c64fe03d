' Stand-in for the maker's PERPAY masterfile record types: each record is fixed-width text read
' and written through RecordLayout (field:width list in its L constant).
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Databases
    Partial Public Class PERPAY
        <Serializable()> Public Structure BENEFIT_CTL : Implements IMasterfileRetriever
            Public Key As String
            Private Const L As String = "Key:2"
            Public Sub New(str As String)
                Dim r As BENEFIT_CTL = RecordLayout.Parse(Of BENEFIT_CTL)(str, L)
                Key = r.Key
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New BENEFIT_CTL(str)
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
        <Serializable()> Public Structure D_CALENDAR : Implements IMasterfileRetriever
            Public DiNo, YrNo, Calendar, Name As String
            Private Const L As String = "DiNo:2 YrNo:4 Calendar:4 Name:30~"
            Public Sub New(str As String)
                Dim r As D_CALENDAR = RecordLayout.Parse(Of D_CALENDAR)(str, L)
                DiNo = r.DiNo : YrNo = r.YrNo : Calendar = r.Calendar : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_CALENDAR(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_DIST_POSITION : Implements IMasterfileRetriever
            Public Dist, Year, Code, Name, JobCode, JobCat, SupPos, SchedNo, SchedRange, SchedStep, Location, WorkCalendar As String
            Public StartDate, EndDate As Date
            Public JobFte, MonthsYear, DaysYear, HoursDay, DaysWeek As Decimal
            Private Const L As String = "Dist:2 Year:4 Code:6 Name:30~ JobCode:6 JobCat:4 SupPos:6 StartDate:8 EndDate:8 JobFte:8 MonthsYear:6 DaysYear:6 HoursDay:6 DaysWeek:6 SchedNo:2 SchedRange:4 SchedStep:2 Location:4 WorkCalendar:4"
            Public Sub New(str As String)
                Dim r As D_DIST_POSITION = RecordLayout.Parse(Of D_DIST_POSITION)(str, L)
                Dist = r.Dist : Year = r.Year : Code = r.Code : Name = r.Name : JobCode = r.JobCode : JobCat = r.JobCat
                SupPos = r.SupPos : StartDate = r.StartDate : EndDate = r.EndDate : JobFte = r.JobFte : MonthsYear = r.MonthsYear : DaysYear = r.DaysYear
                HoursDay = r.HoursDay : DaysWeek = r.DaysWeek : SchedNo = r.SchedNo : SchedRange = r.SchedRange : SchedStep = r.SchedStep : Location = r.Location
                WorkCalendar = r.WorkCalendar
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_DIST_POSITION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_PC_CELL_VALUE : Implements IMasterfileRetriever
            Public PstDiNo, PstYrNo, PstSsNo, PstRangeR, PstModelNo, PstIterationR, PstStepC As String
            Public PstAmount As Decimal
            Private Const L As String = "PstDiNo:2 PstYrNo:4 PstSsNo:2 PstRangeR:4 PstModelNo:2 PstIterationR:2 PstStepC:2 PstAmount:12"
            Public Sub New(str As String)
                Dim r As D_PC_CELL_VALUE = RecordLayout.Parse(Of D_PC_CELL_VALUE)(str, L)
                PstDiNo = r.PstDiNo : PstYrNo = r.PstYrNo : PstSsNo = r.PstSsNo : PstRangeR = r.PstRangeR : PstModelNo = r.PstModelNo : PstIterationR = r.PstIterationR
                PstStepC = r.PstStepC : PstAmount = r.PstAmount
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_PC_CELL_VALUE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_PC_POSITION : Implements IMasterfileRetriever
            Public Dist, Year, Code, Name, JobCode, JobCat, SupPos, SchedNo, SchedRange, SchedStep, Location, WorkCalendar As String
            Public StartDate, EndDate As Date
            Public JobFte, MonthsYear, DaysYear, HoursDay, DaysWeek As Decimal
            Private Const L As String = "Dist:2 Year:4 Code:6 Name:30~ JobCode:6 JobCat:4 SupPos:6 StartDate:8 EndDate:8 JobFte:8 MonthsYear:6 DaysYear:6 HoursDay:6 DaysWeek:6 SchedNo:2 SchedRange:4 SchedStep:2 Location:4 WorkCalendar:4"
            Public Sub New(str As String)
                Dim r As D_PC_POSITION = RecordLayout.Parse(Of D_PC_POSITION)(str, L)
                Dist = r.Dist : Year = r.Year : Code = r.Code : Name = r.Name : JobCode = r.JobCode : JobCat = r.JobCat
                SupPos = r.SupPos : StartDate = r.StartDate : EndDate = r.EndDate : JobFte = r.JobFte : MonthsYear = r.MonthsYear : DaysYear = r.DaysYear
                HoursDay = r.HoursDay : DaysWeek = r.DaysWeek : SchedNo = r.SchedNo : SchedRange = r.SchedRange : SchedStep = r.SchedStep : Location = r.Location
                WorkCalendar = r.WorkCalendar
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_PC_POSITION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_PC_RANGE_DEF : Implements IMasterfileRetriever
            Public PraDiNo, PraYrNo, PraSsNo, PraRange, PraModelNo, PraName, PraDist As String
            Private Const L As String = "PraDiNo:2 PraYrNo:4 PraSsNo:2 PraRange:4 PraModelNo:2 PraName:30~ PraDist=PraDiNo"
            Public Sub New(str As String)
                Dim r As D_PC_RANGE_DEF = RecordLayout.Parse(Of D_PC_RANGE_DEF)(str, L)
                PraDiNo = r.PraDiNo : PraYrNo = r.PraYrNo : PraSsNo = r.PraSsNo : PraRange = r.PraRange : PraModelNo = r.PraModelNo : PraName = r.PraName
                PraDist = r.PraDist
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_PC_RANGE_DEF(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_PC_SCHEDULE : Implements IMasterfileRetriever
            Public DiNo, YrNo, No, Name, ModelNo, Kind, BegStep, MaxStep, AdvanceType, AdvanceVector As String
            Private Const L As String = "DiNo:2 YrNo:4 No:2 Name:30~ ModelNo:2 Kind:1 BegStep:2 MaxStep:2 AdvanceType:1 AdvanceVector:2"
            Public Sub New(str As String)
                Dim r As D_PC_SCHEDULE = RecordLayout.Parse(Of D_PC_SCHEDULE)(str, L)
                DiNo = r.DiNo : YrNo = r.YrNo : No = r.No : Name = r.Name : ModelNo = r.ModelNo : Kind = r.Kind
                BegStep = r.BegStep : MaxStep = r.MaxStep : AdvanceType = r.AdvanceType : AdvanceVector = r.AdvanceVector
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_PC_SCHEDULE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_SCHEDULE : Implements IMasterfileRetriever
            Public DiNo, YrNo, No, Name, ModelNo, Kind, BegStep, MaxStep, AdvanceType, AdvanceVector As String
            Private Const L As String = "DiNo:2 YrNo:4 No:2 Name:30~ ModelNo:2 Kind:1 BegStep:2 MaxStep:2 AdvanceType:1 AdvanceVector:2"
            Public Sub New(str As String)
                Dim r As D_SCHEDULE = RecordLayout.Parse(Of D_SCHEDULE)(str, L)
                DiNo = r.DiNo : YrNo = r.YrNo : No = r.No : Name = r.Name : ModelNo = r.ModelNo : Kind = r.Kind
                BegStep = r.BegStep : MaxStep = r.MaxStep : AdvanceType = r.AdvanceType : AdvanceVector = r.AdvanceVector
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_SCHEDULE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_SCHED_MATRIX : Implements IMasterfileRetriever
            Public SsDiNo, SsYrNo, SsNo, SsRange, SsModelNo, DiNo, YrNo As String
            Public Amount() As Decimal
            Private Const L As String = "SsDiNo:2 SsYrNo:4 SsNo:2 SsRange:4 SsModelNo:2 Amount:10*30 DiNo=SsDiNo YrNo=SsYrNo"
            Public Sub New(str As String)
                Dim r As D_SCHED_MATRIX = RecordLayout.Parse(Of D_SCHED_MATRIX)(str, L)
                SsDiNo = r.SsDiNo : SsYrNo = r.SsYrNo : SsNo = r.SsNo : SsRange = r.SsRange : SsModelNo = r.SsModelNo : Amount = r.Amount
                DiNo = r.DiNo : YrNo = r.YrNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_SCHED_MATRIX(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure GODFATHER : Implements IMasterfileRetriever
            Public DiNo, RecId, XxNo As String
            Private Const L As String = "DiNo:2 RecId:2 XxNo:8"
            Public Sub New(str As String)
                Dim r As GODFATHER = RecordLayout.Parse(Of GODFATHER)(str, L)
                DiNo = r.DiNo : RecId = r.RecId : XxNo = r.XxNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New GODFATHER(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure LOCATION : Implements IMasterfileRetriever
            Public DiNo, No, Name As String
            Private Const L As String = "DiNo:2 No:4 Name:30~"
            Public Sub New(str As String)
                Dim r As LOCATION = RecordLayout.Parse(Of LOCATION)(str, L)
                DiNo = r.DiNo : No = r.No : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New LOCATION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_ABS_REASON : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_ABS_REASON = RecordLayout.Parse(Of M_ABS_REASON)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_ABS_REASON(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_ABT_AC_RULES : Implements IMasterfileRetriever
            Public AcrDiNo, AcrLvg, AcrSy As String
            Private Const L As String = "AcrDiNo:2 AcrLvg:2 AcrSy:30~"
            Public Sub New(str As String)
                Dim r As M_ABT_AC_RULES = RecordLayout.Parse(Of M_ABT_AC_RULES)(str, L)
                AcrDiNo = r.AcrDiNo : AcrLvg = r.AcrLvg : AcrSy = r.AcrSy
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_ABT_AC_RULES(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_ABT_AC_SCHED : Implements IMasterfileRetriever
            Public AcsDiNo, AcsCode, AcsName As String
            Private Const L As String = "AcsDiNo:2 AcsCode:2 AcsName:30~"
            Public Sub New(str As String)
                Dim r As M_ABT_AC_SCHED = RecordLayout.Parse(Of M_ABT_AC_SCHED)(str, L)
                AcsDiNo = r.AcsDiNo : AcsCode = r.AcsCode : AcsName = r.AcsName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_ABT_AC_SCHED(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_ABT_INDICES : Implements IMasterfileRetriever
            Public AbiDiNo, AbiLeaveGroup, AbiArNo As String
            Private Const L As String = "AbiDiNo:2 AbiLeaveGroup:2 AbiArNo:30~"
            Public Sub New(str As String)
                Dim r As M_ABT_INDICES = RecordLayout.Parse(Of M_ABT_INDICES)(str, L)
                AbiDiNo = r.AbiDiNo : AbiLeaveGroup = r.AbiLeaveGroup : AbiArNo = r.AbiArNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_ABT_INDICES(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_ABT_LV_GROUP : Implements IMasterfileRetriever
            Public LvgDiNo, LvgCode, LvgName As String
            Private Const L As String = "LvgDiNo:2 LvgCode:2 LvgName:30~"
            Public Sub New(str As String)
                Dim r As M_ABT_LV_GROUP = RecordLayout.Parse(Of M_ABT_LV_GROUP)(str, L)
                LvgDiNo = r.LvgDiNo : LvgCode = r.LvgCode : LvgName = r.LvgName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_ABT_LV_GROUP(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_ABT_ROLL_CODE : Implements IMasterfileRetriever
            Public RocDiNo, RocCode, RocName As String
            Private Const L As String = "RocDiNo:2 RocCode:2 RocName:30~"
            Public Sub New(str As String)
                Dim r As M_ABT_ROLL_CODE = RecordLayout.Parse(Of M_ABT_ROLL_CODE)(str, L)
                RocDiNo = r.RocDiNo : RocCode = r.RocCode : RocName = r.RocName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_ABT_ROLL_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_BARG_UNIT : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_BARG_UNIT = RecordLayout.Parse(Of M_BARG_UNIT)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_BARG_UNIT(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_BOARD_DATES : Implements IMasterfileRetriever
            Public MbdDiNo, MbdYrNo As String
            Private Const L As String = "MbdDiNo:2 MbdYrNo:4"
            Public Sub New(str As String)
                Dim r As M_BOARD_DATES = RecordLayout.Parse(Of M_BOARD_DATES)(str, L)
                MbdDiNo = r.MbdDiNo : MbdYrNo = r.MbdYrNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_BOARD_DATES(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_BONUS_CODE : Implements IMasterfileRetriever
            Public MbcDiNo, MbcYrNo, MbcCode, MbcName As String
            Private Const L As String = "MbcDiNo:2 MbcYrNo:4 MbcCode:6 MbcName:30~"
            Public Sub New(str As String)
                Dim r As M_BONUS_CODE = RecordLayout.Parse(Of M_BONUS_CODE)(str, L)
                MbcDiNo = r.MbcDiNo : MbcYrNo = r.MbcYrNo : MbcCode = r.MbcCode : MbcName = r.MbcName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_BONUS_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_CERTIF_LEVEL : Implements IMasterfileRetriever
            Public Code, Name As String
            Private Const L As String = "Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_CERTIF_LEVEL = RecordLayout.Parse(Of M_CERTIF_LEVEL)(str, L)
                Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_CERTIF_LEVEL(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_CERTIF_TYPE : Implements IMasterfileRetriever
            Public Code, Name As String
            Private Const L As String = "Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_CERTIF_TYPE = RecordLayout.Parse(Of M_CERTIF_TYPE)(str, L)
                Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_CERTIF_TYPE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_COMMENT_TYPE : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_COMMENT_TYPE = RecordLayout.Parse(Of M_COMMENT_TYPE)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_COMMENT_TYPE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_CONTRACT_TYPE : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_CONTRACT_TYPE = RecordLayout.Parse(Of M_CONTRACT_TYPE)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_CONTRACT_TYPE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_CONTROL_GROUP : Implements IMasterfileRetriever
            Public McgDiNo, McgGroup, McgName As String
            Private Const L As String = "McgDiNo:2 McgGroup:4 McgName:30~"
            Public Sub New(str As String)
                Dim r As M_CONTROL_GROUP = RecordLayout.Parse(Of M_CONTROL_GROUP)(str, L)
                McgDiNo = r.McgDiNo : McgGroup = r.McgGroup : McgName = r.McgName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_CONTROL_GROUP(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_COUNTRY_STATE : Implements IMasterfileRetriever
            Public Code, Name As String
            Private Const L As String = "Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_COUNTRY_STATE = RecordLayout.Parse(Of M_COUNTRY_STATE)(str, L)
                Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_COUNTRY_STATE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_COUNTY_LINK : Implements IMasterfileRetriever
            Public DiNo, YrNo, RecId, XxNo As String
            Private Const L As String = "DiNo:2 YrNo:2 RecId:2 XxNo:8"
            Public Sub New(str As String)
                Dim r As M_COUNTY_LINK = RecordLayout.Parse(Of M_COUNTY_LINK)(str, L)
                DiNo = r.DiNo : YrNo = r.YrNo : RecId = r.RecId : XxNo = r.XxNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_COUNTY_LINK(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_CREDENTIAL : Implements IMasterfileRetriever
            Public Code, Name As String
            Private Const L As String = "Code:8 Name:30~"
            Public Sub New(str As String)
                Dim r As M_CREDENTIAL = RecordLayout.Parse(Of M_CREDENTIAL)(str, L)
                Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_CREDENTIAL(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_CRED_MASTERS : Implements IMasterfileRetriever
            Public CrmCode, CrmName As String
            Private Const L As String = "CrmCode:8 CrmName:30~"
            Public Sub New(str As String)
                Dim r As M_CRED_MASTERS = RecordLayout.Parse(Of M_CRED_MASTERS)(str, L)
                CrmCode = r.CrmCode : CrmName = r.CrmName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_CRED_MASTERS(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_DED_RATE : Implements IMasterfileRetriever
            Public MdrDiNo, MdrCode, MdrVdNo As String
            Private Const L As String = "MdrDiNo:2 MdrCode:4 MdrVdNo:30~"
            Public Sub New(str As String)
                Dim r As M_DED_RATE = RecordLayout.Parse(Of M_DED_RATE)(str, L)
                MdrDiNo = r.MdrDiNo : MdrCode = r.MdrCode : MdrVdNo = r.MdrVdNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_DED_RATE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_DED_SCHEDULE : Implements IMasterfileRetriever
            Public MdsDiNo, MdsYrNo, MdsDedSched, MdsDedSchedDesc, MdsSeqNo As String
            Private Const L As String = "MdsDiNo:2 MdsYrNo:4 MdsDedSched:2 MdsDedSchedDesc:30~ MdsSeqNo:2"
            Public Sub New(str As String)
                Dim r As M_DED_SCHEDULE = RecordLayout.Parse(Of M_DED_SCHEDULE)(str, L)
                MdsDiNo = r.MdsDiNo : MdsYrNo = r.MdsYrNo : MdsDedSched = r.MdsDedSched : MdsDedSchedDesc = r.MdsDedSchedDesc : MdsSeqNo = r.MdsSeqNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_DED_SCHEDULE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_DEGREE_TYPE : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_DEGREE_TYPE = RecordLayout.Parse(Of M_DEGREE_TYPE)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_DEGREE_TYPE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_DICTIONARY : Implements IMasterfileRetriever
            Public MdcFieldName, MdcName As String
            Private Const L As String = "MdcFieldName:16 MdcName:30~"
            Public Sub New(str As String)
                Dim r As M_DICTIONARY = RecordLayout.Parse(Of M_DICTIONARY)(str, L)
                MdcFieldName = r.MdcFieldName : MdcName = r.MdcName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_DICTIONARY(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_EMP_TYPE : Implements IMasterfileRetriever
            Public Dist, Code, Name, NameAbbr As String
            Private Const L As String = "Dist:2 Code:2 Name:30~ NameAbbr:10~"
            Public Sub New(str As String)
                Dim r As M_EMP_TYPE = RecordLayout.Parse(Of M_EMP_TYPE)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name : NameAbbr = r.NameAbbr
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_EMP_TYPE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_ETHNIC : Implements IMasterfileRetriever
            Public Code, Name As String
            Private Const L As String = "Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_ETHNIC = RecordLayout.Parse(Of M_ETHNIC)(str, L)
                Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_ETHNIC(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_FREEZE_SSR : Implements IMasterfileRetriever
            Public FsrDiNo, FsrCode, FsrName As String
            Private Const L As String = "FsrDiNo:2 FsrCode:2 FsrName:30~"
            Public Sub New(str As String)
                Dim r As M_FREEZE_SSR = RecordLayout.Parse(Of M_FREEZE_SSR)(str, L)
                FsrDiNo = r.FsrDiNo : FsrCode = r.FsrCode : FsrName = r.FsrName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_FREEZE_SSR(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_FTE_TABLE : Implements IMasterfileRetriever
            Public FteDiNo, FteCode As String
            Private Const L As String = "FteDiNo:2 FteCode:2"
            Public Sub New(str As String)
                Dim r As M_FTE_TABLE = RecordLayout.Parse(Of M_FTE_TABLE)(str, L)
                FteDiNo = r.FteDiNo : FteCode = r.FteCode
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_FTE_TABLE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_HANDICAP : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_HANDICAP = RecordLayout.Parse(Of M_HANDICAP)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_HANDICAP(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_HOSPITAL : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_HOSPITAL = RecordLayout.Parse(Of M_HOSPITAL)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_HOSPITAL(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_IMMUNIZATION : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_IMMUNIZATION = RecordLayout.Parse(Of M_IMMUNIZATION)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_IMMUNIZATION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_INSTITUTION : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:6 Name:30~"
            Public Sub New(str As String)
                Dim r As M_INSTITUTION = RecordLayout.Parse(Of M_INSTITUTION)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_INSTITUTION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_INSUR_CARRIER : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_INSUR_CARRIER = RecordLayout.Parse(Of M_INSUR_CARRIER)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_INSUR_CARRIER(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_INS_ED_COMP : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:8 Name:30~"
            Public Sub New(str As String)
                Dim r As M_INS_ED_COMP = RecordLayout.Parse(Of M_INS_ED_COMP)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_INS_ED_COMP(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_JOB_CAT : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_JOB_CAT = RecordLayout.Parse(Of M_JOB_CAT)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_JOB_CAT(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_JOB_CODE : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:6 Name:30~"
            Public Sub New(str As String)
                Dim r As M_JOB_CODE = RecordLayout.Parse(Of M_JOB_CODE)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_JOB_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_LANGUAGE : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_LANGUAGE = RecordLayout.Parse(Of M_LANGUAGE)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_LANGUAGE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_MEDICAL : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_MEDICAL = RecordLayout.Parse(Of M_MEDICAL)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_MEDICAL(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PAF_CODES : Implements IMasterfileRetriever
            Public DiNo, Code, Name As String
            Private Const L As String = "DiNo:2 Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_PAF_CODES = RecordLayout.Parse(Of M_PAF_CODES)(str, L)
                DiNo = r.DiNo : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PAF_CODES(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PAY_CODE : Implements IMasterfileRetriever
            Public No, Name As String
            Private Const L As String = "No:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_PAY_CODE = RecordLayout.Parse(Of M_PAY_CODE)(str, L)
                No = r.No : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PAY_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PAY_DED_RULE : Implements IMasterfileRetriever
            Public PdrDiNo, PdrCode, PdrName As String
            Private Const L As String = "PdrDiNo:2 PdrCode:2 PdrName:30~"
            Public Sub New(str As String)
                Dim r As M_PAY_DED_RULE = RecordLayout.Parse(Of M_PAY_DED_RULE)(str, L)
                PdrDiNo = r.PdrDiNo : PdrCode = r.PdrCode : PdrName = r.PdrName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PAY_DED_RULE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PAY_NAME : Implements IMasterfileRetriever
            Public Yr, Paynam, SeqNo As String
            Private Const L As String = "Yr:4 Paynam:6 SeqNo:2"
            Public Sub New(str As String)
                Dim r As M_PAY_NAME = RecordLayout.Parse(Of M_PAY_NAME)(str, L)
                Yr = r.Yr : Paynam = r.Paynam : SeqNo = r.SeqNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PAY_NAME(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PAY_SCHEDULE : Implements IMasterfileRetriever
            Public MpsYrNo, MpsPaySched, MpsPaySchedDesc, MpsDiNo As String
            Private Const L As String = "MpsYrNo:4 MpsPaySched:6 MpsPaySchedDesc:30~ MpsDiNo:2"
            Public Sub New(str As String)
                Dim r As M_PAY_SCHEDULE = RecordLayout.Parse(Of M_PAY_SCHEDULE)(str, L)
                MpsYrNo = r.MpsYrNo : MpsPaySched = r.MpsPaySched : MpsPaySchedDesc = r.MpsPaySchedDesc : MpsDiNo = r.MpsDiNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PAY_SCHEDULE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PAY_TYPE : Implements IMasterfileRetriever
            Public Code, Name As String
            Private Const L As String = "Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_PAY_TYPE = RecordLayout.Parse(Of M_PAY_TYPE)(str, L)
                Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PAY_TYPE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PC_BONUS_CODE : Implements IMasterfileRetriever
            Public MpbDiNo, MpbYrNo, MpbCode, MpbName As String
            Private Const L As String = "MpbDiNo:2 MpbYrNo:4 MpbCode:6 MpbName:30~"
            Public Sub New(str As String)
                Dim r As M_PC_BONUS_CODE = RecordLayout.Parse(Of M_PC_BONUS_CODE)(str, L)
                MpbDiNo = r.MpbDiNo : MpbYrNo = r.MpbYrNo : MpbCode = r.MpbCode : MpbName = r.MpbName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PC_BONUS_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PEND_RET_CODE : Implements IMasterfileRetriever
            Public PrsDiNo, PrsCode, PrsName As String
            Private Const L As String = "PrsDiNo:2 PrsCode:2 PrsName:30~"
            Public Sub New(str As String)
                Dim r As M_PEND_RET_CODE = RecordLayout.Parse(Of M_PEND_RET_CODE)(str, L)
                PrsDiNo = r.PrsDiNo : PrsCode = r.PrsCode : PrsName = r.PrsName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PEND_RET_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_PROGRAM_GRAD : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_PROGRAM_GRAD = RecordLayout.Parse(Of M_PROGRAM_GRAD)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_PROGRAM_GRAD(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_REFUSAL_REASON : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_REFUSAL_REASON = RecordLayout.Parse(Of M_REFUSAL_REASON)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_REFUSAL_REASON(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_REPORT_CODE : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_REPORT_CODE = RecordLayout.Parse(Of M_REPORT_CODE)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_REPORT_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_RET_SYSTEM : Implements IMasterfileRetriever
            Public MrsCode, MrsName As String
            Private Const L As String = "MrsCode:2 MrsName:30~"
            Public Sub New(str As String)
                Dim r As M_RET_SYSTEM = RecordLayout.Parse(Of M_RET_SYSTEM)(str, L)
                MrsCode = r.MrsCode : MrsName = r.MrsName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_RET_SYSTEM(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_SEN_CLASS : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_SEN_CLASS = RecordLayout.Parse(Of M_SEN_CLASS)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_SEN_CLASS(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_SKILL_CODE : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_SKILL_CODE = RecordLayout.Parse(Of M_SKILL_CODE)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_SKILL_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_STA_DEDUCTIONS : Implements IMasterfileRetriever
            Public MsdStaDedCode, MsdStaDedName As String
            Private Const L As String = "MsdStaDedCode:6 MsdStaDedName:30~"
            Public Sub New(str As String)
                Dim r As M_STA_DEDUCTIONS = RecordLayout.Parse(Of M_STA_DEDUCTIONS)(str, L)
                MsdStaDedCode = r.MsdStaDedCode : MsdStaDedName = r.MsdStaDedName
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_STA_DEDUCTIONS(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_STA_DED_PROFLE : Implements IMasterfileRetriever
            Public MspProfile, MspName, MspDiNo, MspSeqNo As String
            Private Const L As String = "MspProfile:6 MspName:30~ MspDiNo:2 MspSeqNo:2"
            Public Sub New(str As String)
                Dim r As M_STA_DED_PROFLE = RecordLayout.Parse(Of M_STA_DED_PROFLE)(str, L)
                MspProfile = r.MspProfile : MspName = r.MspName : MspDiNo = r.MspDiNo : MspSeqNo = r.MspSeqNo
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_STA_DED_PROFLE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_SUBJECT : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:4 Name:30~"
            Public Sub New(str As String)
                Dim r As M_SUBJECT = RecordLayout.Parse(Of M_SUBJECT)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_SUBJECT(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_TERM_CODE : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_TERM_CODE = RecordLayout.Parse(Of M_TERM_CODE)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_TERM_CODE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_TEST_MASTER : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_TEST_MASTER = RecordLayout.Parse(Of M_TEST_MASTER)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_TEST_MASTER(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_WORK_SHIFT : Implements IMasterfileRetriever
            Public Dist, Code, Name As String
            Private Const L As String = "Dist:2 Code:2 Name:30~"
            Public Sub New(str As String)
                Dim r As M_WORK_SHIFT = RecordLayout.Parse(Of M_WORK_SHIFT)(str, L)
                Dist = r.Dist : Code = r.Code : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_WORK_SHIFT(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure PROG_OPTION : Implements IMasterfileRetriever
            Public DiNo, ProgName, ParmData As String
            Private Const L As String = "DiNo:2 ProgName:6 ParmData:30~"
            Public Sub New(str As String)
                Dim r As PROG_OPTION = RecordLayout.Parse(Of PROG_OPTION)(str, L)
                DiNo = r.DiNo : ProgName = r.ProgName : ParmData = r.ParmData
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New PROG_OPTION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure RET_EDITS : Implements IMasterfileRetriever
            Public Rs, Ac, Pc, Cc As String
            Private Const L As String = "Rs:2 Ac:2 Pc:2 Cc:2"
            Public Sub New(str As String)
                Dim r As RET_EDITS = RecordLayout.Parse(Of RET_EDITS)(str, L)
                Rs = r.Rs : Ac = r.Ac : Pc = r.Pc : Cc = r.Cc
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New RET_EDITS(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure VOLDED_FREQ : Implements IMasterfileRetriever
            Public Freq, Name As String
            Private Const L As String = "Freq:2 Name:30~"
            Public Sub New(str As String)
                Dim r As VOLDED_FREQ = RecordLayout.Parse(Of VOLDED_FREQ)(str, L)
                Freq = r.Freq : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New VOLDED_FREQ(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure VOL_DEDS : Implements IMasterfileRetriever
            Public No, Name As String
            Private Const L As String = "No:4 Name:30~"
            Public Sub New(str As String)
                Dim r As VOL_DEDS = RecordLayout.Parse(Of VOL_DEDS)(str, L)
                No = r.No : Name = r.Name
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New VOL_DEDS(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
    End Class
End Namespace
