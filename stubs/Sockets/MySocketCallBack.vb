' Stand-in for the maker's socket callback: raises the reply events of the commands sent
' through a TELTANORSocketProxy, and the progress events while they run.
Imports TELTANORSystem.StandIns

Namespace TELTANORSystem.TELTANORNetBase
    Public Class MySocketCallBack

        Public Enum CACHING_MODE
            NO_CACHING
            CACHE_RECORDS
        End Enum

        ''' <summary>NO_CACHING: each packet raises NotifyProcessCommand. CACHE_RECORDS: the
        ''' packets' text is kept and handed over at the end through NotifyReceiveComplete.</summary>
        Public Property Caching As CACHING_MODE = CACHING_MODE.NO_CACHING

        ''' <summary>True: no progress events for the commands.</summary>
        Public Property SuppressStatus As Boolean

        Private ReadOnly _records As New Text.StringBuilder

        Public Event NotifyProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                          ByVal strInfo As String, ByVal status As TELTANORSocketProxy.ServerRequestStatus)
        Public Event NotifyReceiveComplete(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                           ByVal strInfo As String, ByVal status As TELTANORSocketProxy.ServerRequestStatus)
        ' The in-process servers answer at once, so this is never raised.
        Public Event NotifyServerTimeout(ByVal sender As Object)
        Public Event StartProgress(ByVal sender As Object)
        Public Event Progress(ByVal sender As Object, ByVal progress As Integer, ByVal msg As String)
        Public Event CloseProgress(ByVal sender As Object)

        ''' <summary>Drops the records kept in CACHE_RECORDS mode.</summary>
        Public Sub ResetRecords()
            _records.Clear()
        End Sub

        ''' <summary>Delivers a command's reply packets (the last one ends the command).</summary>
        Friend Sub Receive(ByVal sender As Object, ByVal packets As List(Of ServerPacket))
            If Not SuppressStatus Then RaiseEvent StartProgress(sender)
            For i As Integer = 0 To packets.Count - 1
                Dim packet As ServerPacket = packets(i)
                If Caching = CACHING_MODE.CACHE_RECORDS Then
                    _records.Append(packet.Info)
                Else
                    Dim status = If(i = packets.Count - 1, TELTANORSocketProxy.ServerRequestStatus.Completed,
                                    TELTANORSocketProxy.ServerRequestStatus.Processing)
                    RaiseEvent NotifyProcessCommand(sender, packet.Header, packet.Info, status)
                End If
                If Not SuppressStatus Then
                    RaiseEvent Progress(sender, (i + 1) * 100 \ packets.Count, "Packet " & (i + 1) & " of " & packets.Count)
                End If
            Next
            Dim last As ServerPacket = packets(packets.Count - 1)
            Dim info As String = If(Caching = CACHING_MODE.CACHE_RECORDS, _records.ToString, last.Info)
            RaiseEvent NotifyReceiveComplete(sender, last.Header, info, TELTANORSocketProxy.ServerRequestStatus.Completed)
            If Not SuppressStatus Then RaiseEvent CloseProgress(sender)
        End Sub
    End Class
End Namespace
