' Saves a new-position request to the web API, creating it or updating it depending on the form's
' mode. SaveData validates, builds a creation or update DTO from header fields and a fixed list of
' 26 named application-data entries whose values come from GetFieldValue, then appends one
' account/percent pair per row of _Account_DataTable. In update mode it also carries over stored
' entries this screen does not build itself. The DTO is sent through WebApiSyncCalls; on success
' the dirty flag is cleared and, unless the screen is closing, the record is reloaded. The account
' builders format each account through internalAcctControl, so they overwrite that control's Text.
Partial Public Class frmReqNewPosition
    Inherits Form

    ''' <summary>
    ''' Returns True only when the add or update call succeeds. If Mode is neither ADD_MODE nor
    ''' UPDATE_MODE, no call is made and ReturnStatus stays False. Submit forces status "O".
    ''' Otherwise a new request gets "P" and an existing one keeps its stored status. ScreenClosing
    ''' skips the reload after a successful save.
    ''' </summary>
    Private Function SaveData(ByVal Submit As Boolean, ByVal ScreenClosing As Boolean) As Boolean
        Dim ReturnStatus As Boolean = False

        ' A validation failure returns before any DTO is built or any API call is made.
        If Not ValidData() Then
            Return False
        End If
        ' Call function to save data
        If Mode = DATA_FORM_MODE.ADD_MODE Then
            Dim NewRec As New TELTANORNetRestClients.DTO.HRSPay.HrrqRequestForCreationDto
            With NewRec
                ' The request number sent on creation is "0"; the number actually assigned is read
                ' back from RtnRec.WfReqNo after the call.
                .WfReqNo = "0"
                .FunctionId = _FunctionId
                ' CInt throws if UserYear is not numeric. The integer text is then passed to
                ' modGlobal.getFullYear.
                .YrNo = modGlobal.getFullYear(CInt(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear).ToString)
                .Descr = txtDescription.Text.TrimEnd
                .ReferenceValue = ""
                .RequestUserId = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserXrefNo
                .LastActionDate = ""
                .LastChgDate = ""
                ' Submitting opens the request with "O"; a plain save stores it with "P".
                If Submit Then
                    .Status = "O"
                Else
                    .Status = "P"
                End If

            End With
            ' Each entry copies WfReqNo, FunctionId and YrNo from NewRec, so the header block
            ' above must be filled first. The name list matches the update list below entry for
            ' entry.
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSTYPE"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSRQSTBY"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSTITLE"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSJOBCODE"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSJOBCAT"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSSUPPOSNO"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSDESC"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSRQSTCOMT"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSFY"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSLOC"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSFTE"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSSTARTDT"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSENDDT"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSSS"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSSSRNG"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSSSSTEP"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSHRSDAY"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSDAYSYR"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSMONTHSYR"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POISDAYSWK"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSTOTPOS"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$ROUTEGROUP"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$BARGUNIT"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$EMPTYPE"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSEXPPOSNO"))
            NewRec.HrwfAppData.Add(CreateAppDataCreationRec(NewRec, "$POSWORKCAL"))
            ' Invoke runs the account builder on the form's UI thread because it writes to
            ' internalAcctControl. The account entries land after the 26 fixed ones.
            Invoke(Sub() CreateAccountsForCreation(NewRec))

            Dim ErrMsg As String = ""
            Dim RtnRec As TELTANORNetRestClients.DTO.HRSPay.HrrqRequestDto = Nothing
            Dim Sync As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrrqRequestDto)
            ' Posts to /hrrqrequests/{district}. ErrMsg and RtnRec are passed in to receive the
            ' error text and the returned record, which the branches below read.
            Dim IsGood As Boolean = Sync.AddSingleRecord(Of TELTANORNetRestClients.DTO.HRSPay.HrrqRequestForCreationDto)(String.Format("/hrrqrequests/{0}", _CurrentDist), RtnRec, ErrMsg, NewRec)
            If IsGood Then
                SetFormDisplayStatus(Me, "Record added")
                ' Only on success is RtnRec read, to show the server-assigned request number.
                MsgBox("New Request Number: " & RtnRec.WfReqNo, MsgBoxStyle.OkOnly, _holdScreenName)
                ReturnStatus = True
            Else
                SetFormDisplayStatus(Me, ErrMsg)
                MsgBox(ErrMsg, MsgBoxStyle.OkOnly, _holdScreenName)
                ReturnStatus = False
            End If
        End If
        '  if update mode is in effect then do the following
        If Mode = DATA_FORM_MODE.UPDATE_MODE Then
            ' Most header fields are copied from _CurrentRecord so unchanged values go back as
            ' loaded. Only Descr, Status when submitting, and ChangeUserId come from the screen or
            ' the current user.
            Dim NewRec As New TELTANORNetRestClients.DTO.HRSPay.HrrqRequestForUpdateDto
            With NewRec
                .FunctionId = _CurrentRecord.FunctionId
                ' The round trip through Convert.ToInt32 normalises the year text, e.g. "0025"
                ' becomes "25". Text that is not numeric throws here.
                .YrNo = Convert.ToInt32(_CurrentRecord.YrNo).ToString
                .Descr = txtDescription.Text.TrimEnd
                .ReferenceValue = _CurrentRecord.ReferenceValue
                .RequestUserId = _CurrentRecord.RequestUserId
                .RequestDate = _CurrentRecord.RequestDate
                .LastActionDate = _CurrentRecord.LastActionDate
                .LastChgDate = _CurrentRecord.LastChgDate
                If Submit Then
                    .Status = "O"
                Else
                    ' A plain save keeps whatever status the stored request already has.
                    .Status = _CurrentRecord.Status
                End If
                .ChangeUserId = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserXrefNo
                .MiscFlag01 = _CurrentRecord.MiscFlag01
                .MiscFlag02 = _CurrentRecord.MiscFlag02
                .MiscFlag03 = _CurrentRecord.MiscFlag03
                .MiscFlag04 = _CurrentRecord.MiscFlag04
                .MiscFlag05 = _CurrentRecord.MiscFlag05
                .MiscFlag06 = _CurrentRecord.MiscFlag06
                .MiscFlag07 = _CurrentRecord.MiscFlag07
                .MiscFlag08 = _CurrentRecord.MiscFlag08
                .MiscFlag09 = _CurrentRecord.MiscFlag09
                .MiscFlag10 = _CurrentRecord.MiscFlag10
                .Rfu = _CurrentRecord.Rfu
            End With
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSTYPE"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSRQSTBY"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSTITLE"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSJOBCODE"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSJOBCAT"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSSUPPOSNO"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSDESC"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSRQSTCOMT"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSFY"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSLOC"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSFTE"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSSTARTDT"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSENDDT"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSSS"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSSSRNG"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSSSSTEP"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSHRSDAY"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSDAYSYR"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSMONTHSYR"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POISDAYSWK"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSTOTPOS"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$ROUTEGROUP"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$BARGUNIT"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$EMPTYPE"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSEXPPOSNO"))
            NewRec.HrwfAppData.Add(CreateAppDataUpdateRec(NewRec, "$POSWORKCAL"))
            ' Account entries are rebuilt from the grid rather than copied from _CurrentRecord, so
            ' removed grid rows are not sent again.
            Invoke(Sub() CreateAccountsForUpdate(NewRec))

            ' Runs after the screen-built entries, so stored entries this screen never edits are
            ' appended last and sent back with the update. Add mode has no such step.
            Invoke(Sub() CreateAppDataRecordsNotUsedInThisScreen(NewRec))

            Dim ErrMsg As String = ""
            Dim RtnRec As TELTANORNetRestClients.DTO.HRSPay.HrrqRequestDto = Nothing
            Dim Sync As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrrqRequestDto)
            ' Updates /hrrqrequests/{district}/{request number}, taking the number from
            ' txtReqNumber rather than from _CurrentRecord.
            Dim IsGood As Boolean = Sync.UpDateSingleRecord(Of TELTANORNetRestClients.DTO.HRSPay.HrrqRequestForUpdateDto)(String.Format("/hrrqrequests/{0}/{1}", _CurrentDist, txtReqNumber.Text), RtnRec, ErrMsg, NewRec)
            If IsGood Then
                SetFormDisplayStatus(Me, "Record updated")
                ReturnStatus = True
            Else
                SetFormDisplayStatus(Me, ErrMsg)
                MsgBox(ErrMsg, MsgBoxStyle.OkOnly, _holdScreenName)
                ReturnStatus = False
            End If
        End If
        ' A failed add or update keeps the user's edits: the form stays dirty and is not reloaded.
        If Not ReturnStatus Then Return False
        ' The dirty flag is cleared only after a successful add or update.
        _IsDirty = False
        ' When the screen stays open, GetData reloads the saved record, and EnableDisableFields
        ' then resets which fields can be edited.
        If Not ScreenClosing Then
            GetData()
            SetFormDisplayStatus(Me, "Save successful")
            EnableDisableFields()
        End If
        Return ReturnStatus
    End Function
    ''' <summary>
    ''' Copies each entry of _CurrentRecord that SaveData does not rebuild itself. It skips all 26
    ''' fixed names, compared after trimming, and any numbered account class or percent entry. An
    ''' exception on one entry drops only that entry. An exception in the loop itself silently stops
    ''' the copying, and the update still goes out.
    ''' </summary>
    Private Sub CreateAppDataRecordsNotUsedInThisScreen(ByRef Rec As TELTANORNetRestClients.DTO.HRSPay.HrrqRequestForUpdateDto)
        Try
            For Each fld As TELTANORNetRestClients.DTO.HRSPay.HrwfAppDataDto In _CurrentRecord.HrwfAppData
                ' Trim lets stored names with trailing padding still match the fixed names.
                If fld.FieldName.Trim = "$POSTYPE" Then Continue For
                ' These four names are skipped as a group; the other fixed names follow one per
                ' line, and together they cover the same 26 names SaveData adds.
                If {"$POSJOBCODE", "$POSJOBCAT", "$POSSUPPOSNO", "$POISDAYSWK"}.Contains(fld.FieldName.Trim) Then Continue For
                If fld.FieldName.Trim = "$POSRQSTBY" Then Continue For
                If fld.FieldName.Trim = "$POSTITLE" Then Continue For
                If fld.FieldName.Trim = "$POSDESC" Then Continue For
                If fld.FieldName.Trim = "$POSRQSTCOMT" Then Continue For
                If fld.FieldName.Trim = "$POSFY" Then Continue For
                If fld.FieldName.Trim = "$POSLOC" Then Continue For
                If fld.FieldName.Trim = "$POSFTE" Then Continue For
                If fld.FieldName.Trim = "$POSSTARTDT" Then Continue For
                If fld.FieldName.Trim = "$POSENDDT" Then Continue For
                If fld.FieldName.Trim = "$POSSS" Then Continue For
                If fld.FieldName.Trim = "$POSSSRNG" Then Continue For
                If fld.FieldName.Trim = "$POSSSSTEP" Then Continue For
                If fld.FieldName.Trim = "$POSHRSDAY" Then Continue For
                If fld.FieldName.Trim = "$POSDAYSYR" Then Continue For
                If fld.FieldName.Trim = "$POSMONTHSYR" Then Continue For
                If fld.FieldName.Trim = "$POSTOTPOS" Then Continue For
                If fld.FieldName.Trim = "$ROUTEGROUP" Then Continue For
                If fld.FieldName.Trim = "$BARGUNIT" Then Continue For
                If fld.FieldName.Trim = "$EMPTYPE" Then Continue For
                If fld.FieldName.Trim = "$POSEXPPOSNO" Then Continue For
                If fld.FieldName.Trim = "$POSWORKCAL" Then Continue For
                ' Contains rather than equality is needed here because these keys carry a numbered
                ' suffix such as ":001".
                If fld.FieldName.Contains("$POSACCTCLSS") Then Continue For
                If fld.FieldName.Contains("$POSACCTPCT") Then Continue For
                Try
                    ' YrNo is normalised the same way as the other entries. A year that is not
                    ' numeric throws, and the catch below skips that entry.
                    Dim recx As New TELTANORNetRestClients.DTO.HRSPay.HrwfAppDataForUpdateDto With {
                        .FieldData = fld.FieldData,
                        .FieldName = fld.FieldName,
                        .FunctionId = fld.FunctionId,
                        .YrNo = Convert.ToInt32(fld.YrNo).ToString
                    }
                    Rec.HrwfAppData.Add(recx)
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds one fixed update entry. FunctionId and YrNo come from the request DTO, and the value
    ''' comes from GetFieldValue for that name.
    ''' </summary>
    Private Function CreateAppDataUpdateRec(ByVal Rec As TELTANORNetRestClients.DTO.HRSPay.HrrqRequestForUpdateDto, ByVal RecType As String) As TELTANORNetRestClients.DTO.HRSPay.HrwfAppDataForUpdateDto
        Dim MyRec As New TELTANORNetRestClients.DTO.HRSPay.HrwfAppDataForUpdateDto
        MyRec.FunctionId = Rec.FunctionId
        MyRec.YrNo = Convert.ToInt32(Rec.YrNo).ToString
        MyRec.FieldName = RecType
        MyRec.FieldData = GetFieldValue(RecType)
        Return MyRec
    End Function
    ''' <summary>
    ''' Numbers grid rows from 1 and adds two entries per row: the account in class-account layout
    ''' and its percent. For example, a second row with gPercent "12.5" yields "$POSACCTPCT:002" =
    ''' "12.50". A blank or non-numeric percent is sent as "0.00". An empty table adds nothing.
    ''' </summary>
    Private Sub CreateAccountsForUpdate(ByRef Rec As TELTANORNetRestClients.DTO.HRSPay.HrrqRequestForUpdateDto)
        Dim AcctLnCtrl As Integer = 0
        For Each row As DataRow In _Account_DataTable.Rows
            AcctLnCtrl += 1
            Dim Acct As String = row("gAccount").ToString
            ' The control is loaded with the raw account so GetAccountText can return it in the
            ' CLASS_ACCT_ONLY layout.
            internalAcctControl.Text = Acct
            Dim MyRec As New TELTANORNetRestClients.DTO.HRSPay.HrwfAppDataForUpdateDto
            MyRec.FunctionId = Rec.FunctionId
            MyRec.YrNo = Convert.ToInt32(Rec.YrNo).ToString
            ' PadLeft gives three-digit suffixes such as ":001" up to ":999". It does not
            ' truncate, so row 1000 gives ":1000".
            MyRec.FieldName = String.Concat("$POSACCTCLSS:", AcctLnCtrl.ToString.PadLeft(3, "0"c))
            MyRec.FieldData = internalAcctControl.GetAccountText(TELTANORSystem.GUI.Controls.TELTANORAccountClass.AcctLayout.CLASS_ACCT_ONLY).TrimEnd
            Rec.HrwfAppData.Add(MyRec)
            Dim pct As String = row("gPercent").ToString
            MyRec = New TELTANORNetRestClients.DTO.HRSPay.HrwfAppDataForUpdateDto
            MyRec.FunctionId = Rec.FunctionId
            MyRec.YrNo = Convert.ToInt32(Rec.YrNo).ToString
            MyRec.FieldName = String.Concat("$POSACCTPCT:", AcctLnCtrl.ToString.PadLeft(3, "0"c))
            ' IsNumeric guards CDec, which would throw on text that is not numeric. FormatNumber
            ' with 2 fixes two decimal places.
            If IsNumeric(pct.Trim) Then
                MyRec.FieldData = FormatNumber(CDec(pct), 2)
            Else
                MyRec.FieldData = "0.00"
            End If
            Rec.HrwfAppData.Add(MyRec)
        Next row
    End Sub
    ''' <summary>
    ''' Creation counterpart of CreateAppDataUpdateRec. It also copies WfReqNo, so it must run after
    ''' NewRec.WfReqNo is set.
    ''' </summary>
    Private Function CreateAppDataCreationRec(ByVal Rec As TELTANORNetRestClients.DTO.HRSPay.HrrqRequestForCreationDto, ByVal RecType As String) As TELTANORNetRestClients.DTO.HRSPay.HrwfAppDataForCreationDto
        Dim MyRec As New TELTANORNetRestClients.DTO.HRSPay.HrwfAppDataForCreationDto
        MyRec.WfReqNo = Rec.WfReqNo
        MyRec.FunctionId = Rec.FunctionId
        MyRec.YrNo = Convert.ToInt32(Rec.YrNo).ToString
        MyRec.FieldName = RecType
        MyRec.FieldData = GetFieldValue(RecType)
        Return MyRec
    End Function
    ''' <summary>
    ''' Same row numbering and percent rules as CreateAccountsForUpdate, but it builds creation
    ''' entries that also carry WfReqNo. Key formats must stay identical, because the update path
    ''' skips "$POSACCTCLSS" and "$POSACCTPCT" entries by name.
    ''' </summary>
    Private Sub CreateAccountsForCreation(ByRef Rec As TELTANORNetRestClients.DTO.HRSPay.HrrqRequestForCreationDto)
        Dim AcctLnCtrl As Integer = 0
        For Each row As DataRow In _Account_DataTable.Rows
            AcctLnCtrl += 1
            Dim Acct As String = row("gAccount").ToString
            internalAcctControl.Text = Acct
            Dim MyRec As New TELTANORNetRestClients.DTO.HRSPay.HrwfAppDataForCreationDto
            MyRec.WfReqNo = Rec.WfReqNo
            MyRec.FunctionId = Rec.FunctionId
            MyRec.YrNo = Convert.ToInt32(Rec.YrNo).ToString
            MyRec.FieldName = String.Concat("$POSACCTCLSS:", AcctLnCtrl.ToString.PadLeft(3, "0"c))
            MyRec.FieldData = internalAcctControl.GetAccountText(TELTANORSystem.GUI.Controls.TELTANORAccountClass.AcctLayout.CLASS_ACCT_ONLY).TrimEnd
            Rec.HrwfAppData.Add(MyRec)
            Dim pct As String = row("gPercent").ToString
            MyRec = New TELTANORNetRestClients.DTO.HRSPay.HrwfAppDataForCreationDto
            MyRec.WfReqNo = Rec.WfReqNo
            MyRec.FunctionId = Rec.FunctionId
            MyRec.YrNo = Convert.ToInt32(Rec.YrNo).ToString
            MyRec.FieldName = String.Concat("$POSACCTPCT:", AcctLnCtrl.ToString.PadLeft(3, "0"c))
            If IsNumeric(pct.Trim) Then
                MyRec.FieldData = FormatNumber(CDec(pct), 2)
            Else
                MyRec.FieldData = "0.00"
            End If
            Rec.HrwfAppData.Add(MyRec)
        Next row
    End Sub
End Class
