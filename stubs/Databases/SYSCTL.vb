' Stand-in for the maker's SYSCTL masterfile record types: each record is fixed-width text read
' and written through RecordLayout (field:width list in its L constant).
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.Databases
    Partial Public Class SYSCTL
        <Serializable()> Public Structure D_ACC_MODULE : Implements IMasterfileRetriever
            Public CmiClassId, CmiModId As String
            Private Const L As String = "CmiClassId:16 CmiModId:30~"
            Public Sub New(str As String)
                Dim r As D_ACC_MODULE = RecordLayout.Parse(Of D_ACC_MODULE)(str, L)
                CmiClassId = r.CmiClassId : CmiModId = r.CmiModId
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_ACC_MODULE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_ACC_USER_MOD : Implements IMasterfileRetriever
            Public UmiUserId, UmiAppId As String
            Private Const L As String = "UmiUserId:30 UmiAppId:30~"
            Public Sub New(str As String)
                Dim r As D_ACC_USER_MOD = RecordLayout.Parse(Of D_ACC_USER_MOD)(str, L)
                UmiUserId = r.UmiUserId : UmiAppId = r.UmiAppId
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_ACC_USER_MOD(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_APPLICATION : Implements IMasterfileRetriever
            Public AppId, Desc As String
            Private Const L As String = "AppId:16 Desc:30~"
            Public Sub New(str As String)
                Dim r As D_APPLICATION = RecordLayout.Parse(Of D_APPLICATION)(str, L)
                AppId = r.AppId : Desc = r.Desc
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_APPLICATION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_CTL_OPTION : Implements IMasterfileRetriever
            Public UserUser, UserAcct As String
            Private Const L As String = "UserUser:8 UserAcct:30~"
            Public Sub New(str As String)
                Dim r As D_CTL_OPTION = RecordLayout.Parse(Of D_CTL_OPTION)(str, L)
                UserUser = r.UserUser : UserAcct = r.UserAcct
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_CTL_OPTION(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_MENU : Implements IMasterfileRetriever
            Public MenuId, Desc As String
            Private Const L As String = "MenuId:48 Desc:30~"
            Public Sub New(str As String)
                Dim r As D_MENU = RecordLayout.Parse(Of D_MENU)(str, L)
                MenuId = r.MenuId : Desc = r.Desc
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_MENU(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_MODULE : Implements IMasterfileRetriever
            Public MiModId, Desc As String
            Private Const L As String = "MiModId:20 Desc:30~"
            Public Sub New(str As String)
                Dim r As D_MODULE = RecordLayout.Parse(Of D_MODULE)(str, L)
                MiModId = r.MiModId : Desc = r.Desc
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_MODULE(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_TASK : Implements IMasterfileRetriever
            Public TiAppId, TiModId As String
            Private Const L As String = "TiAppId:16 TiModId:30~"
            Public Sub New(str As String)
                Dim r As D_TASK = RecordLayout.Parse(Of D_TASK)(str, L)
                TiAppId = r.TiAppId : TiModId = r.TiModId
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_TASK(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_USER : Implements IMasterfileRetriever
            Public UserId, UsUserUser As String
            Private Const L As String = "UserId:30 UsUserUser:30~"
            Public Sub New(str As String)
                Dim r As D_USER = RecordLayout.Parse(Of D_USER)(str, L)
                UserId = r.UserId : UsUserUser = r.UsUserUser
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_USER(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure D_USER_CLASS : Implements IMasterfileRetriever
            Public UciUserId, UciClassId As String
            Private Const L As String = "UciUserId:30 UciClassId:30~"
            Public Sub New(str As String)
                Dim r As D_USER_CLASS = RecordLayout.Parse(Of D_USER_CLASS)(str, L)
                UciUserId = r.UciUserId : UciClassId = r.UciClassId
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New D_USER_CLASS(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_CLASS : Implements IMasterfileRetriever
            Public ClassId, Desc As String
            Private Const L As String = "ClassId:30 Desc:30~"
            Public Sub New(str As String)
                Dim r As M_CLASS = RecordLayout.Parse(Of M_CLASS)(str, L)
                ClassId = r.ClassId : Desc = r.Desc
            End Sub
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_CLASS(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
        <Serializable()> Public Structure M_MASTERFILES : Implements IMasterfileRetriever
            Public Mfkey, DateTime, Desc As String
            Private Const L As String = "Mfkey:30~ DateTime:16 Desc:0"
            Public Sub New(str As String)
                Dim r As M_MASTERFILES = RecordLayout.Parse(Of M_MASTERFILES)(str, L)
                Mfkey = r.Mfkey : DateTime = r.DateTime : Desc = r.Desc
            End Sub
            Public Function FromString(aRecord As String, serverDataType As String) As M_MASTERFILES
                Return New M_MASTERFILES(aRecord)
            End Function
            Public Shared Function GetSize(serverDataType As String) As Integer
                Return RecordLayout.Size(L)
            End Function
            Public Function StringToObject(str As String, serverDataType As String) As Object Implements IMasterfileRetriever.StringToObject
                Return New M_MASTERFILES(str)
            End Function
            Public Function ObjectToString(obj As Object, serverDataType As String) As String Implements IMasterfileRetriever.ObjectToString
                Return RecordLayout.Format(obj, L)
            End Function
        End Structure
    End Class
End Namespace
