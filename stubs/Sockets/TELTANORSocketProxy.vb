' Stand-in for the maker's socket proxy to its servers: in-process, SendCommand hands the
' command to the stand-in server named at construction ("MF" masterfile server, "GL"
' general-ledger server) and passes the reply packets to the callback before it returns.
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.StandIns

Namespace TELTANORSystem.TELTANORNetBase
    Public Class TELTANORSocketProxy

        ''' <summary>The header of one reply packet.</summary>
        Public Structure MessageHeaderNET
            Public strCmd As String
            Public strOption As String
            Public strStatus As String
            Public strNum_Recs As String
            Public strRec_Size As String
        End Structure

        Public Enum ServerRequestStatus
            Processing
            Completed
        End Enum

        Private ReadOnly _callBack As MySocketCallBack
        Private ReadOnly _serverName As String

        Public Sub New(ByVal callBack As MySocketCallBack, ByVal serverName As String)
            _callBack = callBack
            _serverName = serverName
        End Sub

        ''' <summary>The servers' record flavour; the GL reply layout depends on it.</summary>
        Public Property ServerDataType As String = "QDBI"

        Public Sub SendCommand(ByVal task As ServerTaskInfo, ByVal cmd As ServerCommandInfo)
            Dim packets As List(Of ServerPacket)
            If _serverName = "GL" Then
                packets = GLServer.Answer(cmd, ServerDataType)
            Else
                packets = MasterfileServer.Answer(cmd)
            End If
            _callBack.Receive(Me, packets)
        End Sub
    End Class
End Namespace

Namespace TELTANORSystem.StandIns
    ''' <summary>One reply packet from a stand-in server: header and info text.</summary>
    Friend Class ServerPacket
        Friend Header As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET

        Friend ReadOnly Info As String

        Friend Sub New(ByVal cmd As ServerCommandInfo, ByVal status As String, ByVal numRecs As Integer,
                       ByVal recSize As Integer, ByVal info As String)
            Header.strCmd = cmd.Command
            Header.strOption = cmd.CommandOption
            Header.strStatus = status
            Header.strNum_Recs = numRecs.ToString
            Header.strRec_Size = recSize.ToString
            Me.Info = info
        End Sub
    End Class
End Namespace
