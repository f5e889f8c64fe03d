' Stand-in for the maker's server request structures (TELTANORSystem.ConstantsAndStructures):
' the task and the command a caller hands to TELTANORSocketProxy.SendCommand.
Namespace TELTANORSystem.ConstantsAndStructures
    Partial Public Class TELTANORDataStructures

        ''' <summary>The server task a command is routed to (e.g. "QQCC", "QCC", "XDS").</summary>
        Public Class ServerTaskInfo
            ' The stand-in servers are in-process and chosen by the proxy's server name,
            ' so the task's three routing names are taken and not needed further.
            Public Sub New(ByVal server As String, ByVal system As String, ByVal task As String)
            End Sub
        End Class

        ''' <summary>One server command: command and option codes, the request text and, for
        ''' masterfile reads, the database and table (record) names.</summary>
        Public Class ServerCommandInfo
            Public ReadOnly Command As String
            Public ReadOnly CommandOption As String
            Public ReadOnly Data As String
            Public ReadOnly DatabaseName As String
            Public ReadOnly RecordName As String

            ' status, flag and the two trailing numbers are part of the maker's wire header;
            ' the in-process stand-in servers don't use them.
            Public Sub New(ByVal task As ServerTaskInfo, ByVal command As String, ByVal commandOption As String,
                           ByVal status As String, ByVal flag As String, ByVal data As String,
                           Optional ByVal databaseName As String = "", Optional ByVal recordName As String = "",
                           Optional ByVal number1 As Integer = 0, Optional ByVal number2 As Integer = 0)
                Me.Command = command
                Me.CommandOption = commandOption
                Me.Data = If(data, "")
                Me.DatabaseName = databaseName
                Me.RecordName = recordName
            End Sub
        End Class

    End Class
End Namespace
