' Resolves a pseudo-code to an account class through a blocking socket request to the GL server.
' The caller first waits for the shared EntryPoint.IsProcessing flag to clear, then claims it and
' attaches two callbacks. It sends command 18/03 and pumps messages until one of the callbacks
' clears the flag. The result travels through a shared field, and that flag is what keeps calls
' from overlapping.
Imports TELTANORSystem.ConstantsAndStructures.TELTANORConstants
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase
Public NotInheritable Class GlobalServerCalls
    'This class is to contain server routine calls that will be accessible by all
    'applications.

    Private Shared _getResolvedAcctClassFromPseudoCodeResult As String
    Public Shared Function GetResolvedAcctClassFromPseudoCode(dist As String, Fullfy As String, pseudoCode As String) As String
        ' The key is the district padded to two characters with '0', then characters three and
        ' four of the full year, then the pseudo-code padded to twelve with spaces, giving 16
        ' characters.
        Dim requestKey As String = CoreRoutines.GetFixedLengthString(dist, 2, "0"c, False) & modGlobal.getFullYear(Fullfy).Substring(2, 2) & CoreRoutines.GetFixedLengthString(pseudoCode, 12, " "c, True)

        ' Waits for any earlier request to release the flag. DoEvents keeps the UI and the socket
        ' callbacks running meanwhile.
        While EntryPoint.IsProcessing
            Windows.Forms.Application.DoEvents()
        End While

        EntryPoint.IsProcessing = True
        EntryPoint.GLSCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint.GLSCB.ResetRecords()
        EntryPoint.GLSCB.SuppressStatus = False
        AddHandler EntryPoint.GLSCB.NotifyReceiveComplete, AddressOf ProcessGetResolvedAcctClassFromPseudoCode
        AddHandler EntryPoint.GLSCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' Reset so that a timeout, an error status or a short reply returns Nothing.
        _getResolvedAcctClassFromPseudoCodeResult = Nothing

        Dim TaskInfo As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        With EntryPoint.GLSocketProxy
            .SendCommand(TaskInfo, New ServerCommandInfo(TaskInfo, "18", "03", "00", "N", requestKey))
        End With 'EntryPoint.GLSocketProxy
        While EntryPoint.IsProcessing
            Windows.Forms.Application.DoEvents()
        End While

        ' Detaching after each call stops the next call's AddHandler from stacking duplicate
        ' subscriptions.
        Try
            RemoveHandler EntryPoint.GLSCB.NotifyReceiveComplete, AddressOf ProcessGetResolvedAcctClassFromPseudoCode
        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint.GLSCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
        Return _getResolvedAcctClassFromPseudoCodeResult
    End Function
    Private Shared Sub ProcessGetResolvedAcctClassFromPseudoCode(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                                                                        ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        With MH
            ' Every reply on the shared channel reaches this callback. Replies for other commands
            ' return here without clearing the flag.
            If Not (.strCmd = "18" And .strOption = "03") Then Exit Sub

            If .strStatus = "00" Then
                'Check to see if the call was successful or not.
                If Not String.IsNullOrEmpty(strInfo) AndAlso strInfo.Length >= 28 Then
                    If EntryPoint.GLSocketProxy.ServerDataType = "QDBI" Then
                        _getResolvedAcctClassFromPseudoCodeResult = Trim(strInfo.Substring(27))
                    Else
                        _getResolvedAcctClassFromPseudoCodeResult = Trim(strInfo.Substring(24))
                    End If
                End If
            Else
            End If
            EntryPoint.IsProcessing = False
        End With 'MH
    End Sub
    ''' <summary>
    ''' Detaches both handlers and clears the flag, so the wait loop ends with the result still
    ''' Nothing.
    ''' </summary>
    Private Shared Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint.GLSCB.NotifyReceiveComplete, AddressOf ProcessGetResolvedAcctClassFromPseudoCode
        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint.GLSCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
        EntryPoint.IsProcessing = False

        Try
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception

        End Try

    End Sub
End Class
