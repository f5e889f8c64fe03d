' Supports the requisition form's record navigation, its account and percent distribution grid,
' its row, save and attachment commands, and an account lookup that runs outside the form. The
' navigation handlers ask the parent grid control to move, then call GetData with _InitialLoad set
' True. In the grid, CellEnter stores the account value in _holdAccount, and CellValidating
' compares against it so that only changed accounts are resolved or validated. LaunchAccountLookup
' sets up the shared GLLookupWrapper and starts BackgroundWorker2, which polls for the chosen
' account and hands it to the UI thread through BeginInvoke. The three save handlers share
' _SavedClicked so only one save runs at a time.
Imports System.Windows.Forms.DataGridViewColumnSortMode
Imports TELTANORSystem
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.WCFServices
Imports TELTANORSystem.WCFServices.Wrappers
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects

Partial Public Class frmReqNewPosition
    Inherits System.Windows.Forms.Form

#Region "Class Level Variables"

#End Region

#Region "Toolbar events"

    ''' <summary>
    ''' The form is disabled during the move and the reload so it takes no input until both finish.
    ''' _InitialLoad is True only while GetData runs and is reset right after.
    ''' </summary>
    Private Sub tsbPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrevious.Click, mnuPrevious.Click
        Me.Enabled = False
        ' DirectCast requires _Parent to be a uctReqNewPosition; any other type throws
        ' InvalidCastException here.
        DirectCast(_Parent, uctReqNewPosition).MoveToPreviousInGrid()
        _InitialLoad = True
        GetData()
        _InitialLoad = False
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' Same sequence as Previous: disable, move the parent grid, call GetData with _InitialLoad
    ''' True, then re-enable.
    ''' </summary>
    Private Sub tsbNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNext.Click, mnuNext.Click
        Me.Enabled = False
        DirectCast(_Parent, uctReqNewPosition).MoveToNextInGrid()
        _InitialLoad = True
        GetData()
        _InitialLoad = False
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' Same sequence again, moving the parent grid to its last row.
    ''' </summary>
    Private Sub tsbLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbLast.Click, mnuLast.Click
        Me.Enabled = False
        DirectCast(_Parent, uctReqNewPosition).MoveToLastInGrid()
        _InitialLoad = True
        GetData()
        _InitialLoad = False
        Me.Enabled = True
    End Sub

#End Region

#Region "Grid Events"

    ''' <summary>
    ''' Only Enter acts, and only while the current column is the lookup button column. Exceptions
    ''' from the lookup are swallowed.
    ''' </summary>
    Private Sub grdMain_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdMain.KeyDown
        ' if the enter key is pressed on the account lookup column
        ' launch the account lookup
        If e.KeyValue = Keys.Enter Then
            If grdMain.ColIndex = grdMain.Columns(CLookup).Index Then
                Try
                    LaunchAccountLookup()
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fires for any click on the grid. The column test uses the grid's ColIndex, not the mouse
    ''' position in e, so it acts whenever the lookup column is current after the click.
    ''' </summary>
    Private Sub grdMain_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles grdMain.MouseClick
        ' if the user clicks the account lookup button 
        ' launch the account lookup
        If grdMain.ColIndex = grdMain.Columns(CLookup).Index Then
            Try
                LaunchAccountLookup()
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Runs each time the grid shows a cell editor. Only the account-class editor is passed to
    ''' LoadGridAccountClass; editors for other columns are left alone and any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub grdMain_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles grdMain.EditingControlShowing
        Try
            Dim Control As Control = e.Control
            ' The exact type is matched, not subclasses. The control must also cast to
            ' TELTANORAccountClass, or nothing is loaded.
            If Control.GetType() Is GetType(TELTANORAccountClassEditingControl) Then
                Dim qAcctClass As TELTANORAccountClass = TryCast(Control, TELTANORAccountClass)
                If qAcctClass Is Nothing Then Exit Sub
                LoadGridAccountClass(qAcctClass)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Captures the account cell's value on entry so CellValidating can skip work when the text is
    ''' unchanged. If reading the value throws, _holdAccount keeps its previous value.
    ''' </summary>
    Private Sub grdMain_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdMain.CellEnter
        Try
            If e.ColumnIndex = CAccount Then
                _holdAccount = grdMain.GetCellValue(e.ColumnIndex, e.RowIndex).ToString
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The row's error text is cleared first, so an earlier failure does not stay shown after a
    ''' later valid edit. The grid's placeholder new row is never validated.
    ''' </summary>
    Private Sub grdMain_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles grdMain.CellValidating
        grdMain.Rows(e.RowIndex).ErrorText = ""
        If grdMain.Rows(e.RowIndex).IsNewRow Then Exit Sub

        ' An account is checked only when it is non-empty and differs from _holdAccount. For
        ' example, entering a cell holding "X" and leaving it as "X" makes no server call.
        If e.ColumnIndex = CAccount Then
            ' account class validator
            If e.FormattedValue.ToString().Length > 0 Then
                If _holdAccount <> e.FormattedValue.ToString Then
                    Dim Grid As TELTANORGridNET = DirectCast(sender, TELTANORGridNET)
                    ' Assumes the grid's current editor is the account-class editor whenever the
                    ' account column validates.
                    Dim AcctClass As TELTANORAccountClassEditingControl = CType(Grid.EditingControl, TELTANORAccountClassEditingControl)

                    ' validate the account class
                    If AcctClass.PseudoMode Then
                        Dim pseudoText As String = AcctClass.Text.Trim
                        ' In VB, comparing a String with Nothing treats Nothing as "", so this
                        ' check and the next both test for non-empty text.
                        If pseudoText <> Nothing Then
                            If pseudoText.Trim <> "" Then
                                Dim resolvedAccount As String = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(MainForm.CurrentDistrict, MainForm.CurrentYear, pseudoText)
                                If String.IsNullOrEmpty(resolvedAccount) Then
                                    grdMain.Rows(e.RowIndex).ErrorText = "That pseudo-code could not be resolved."
                                    MsgBox("That pseudo-code could not be resolved.", MsgBoxStyle.OkOnly, _holdScreenName)
                                    e.Cancel = True
                                Else
                                    ' The editor is switched to account mode before ClipText gets
                                    ' the resolved account. The cell then receives the editor's
                                    ' Text, not the raw resolved string.
                                    AcctClass.ToggleAccountMode()
                                    AcctClass.ClipText = resolvedAccount
                                    grdMain.SetCellValue(CAccount, e.RowIndex, AcctClass.Text)

                                    AddAccountToGlobalAccountList(resolvedAccount, DistrictRecord(MainForm.CurrentDistrict, MainForm.CurrentYear))
                                End If
                            End If
                        End If
                    Else
                        ' In normal mode the typed text goes into internalAcctControl, so its
                        ' ClipText can be handed to the validator. The status bar shows progress
                        ' while the check runs.
                        Dim formattedText As String = e.FormattedValue.ToString
                        If formattedText <> Nothing Then
                            If formattedText <> "" Then
                                internalAcctControl.Text = formattedText
                                SetFormDisplayStatus(Me, "validating account ...")
                                ' District and year here come from _CurrentDist and
                                ' TELTANORClass.UserYear, while the global account list below is
                                ' keyed by MainForm.CurrentDistrict and MainForm.CurrentYear.
                                Dim AcctValidationInfo As AccountClassValidator.AcctClassValidationInfo = AccountClassValidator.GetAccountClassValidationInfo(GLSocketProxy, DistrictRecord(_CurrentDist, TELTANORClass.UserYear), TELTANORClass.UserYear, internalAcctControl.ClipText, False)
                                ' validate the account class 
                                If Not AcctValidationInfo.IsValidAccount Then
                                    ' On failure the validator's text appears in three places: the
                                    ' status bar, the row error and a message box. The edit is
                                    ' then cancelled.
                                    SetFormDisplayStatus(Me, AcctValidationInfo.ToString)
                                    grdMain.Rows(e.RowIndex).ErrorText = AcctValidationInfo.ToString
                                    MsgBox(AcctValidationInfo.ToString, MsgBoxStyle.OkOnly, _holdScreenName)
                                    e.Cancel = True
                                Else
                                    SetFormDisplayStatus(Me, "")
                                    AddAccountToGlobalAccountList(formattedText, DistrictRecord(MainForm.CurrentDistrict, MainForm.CurrentYear))
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Percent values above 100 are rejected. "100" passes and "100.5" cancels. Text that CDbl
        ' cannot convert throws, the exception is caught, and the value passes this check.
        If e.ColumnIndex = CPercent Then
            If e.FormattedValue.ToString.Length > 0 Then
                Try
                    Dim percentText As String = e.FormattedValue.ToString()
                    If CDbl(percentText) > 100 Then
                        grdMain.Rows(e.RowIndex).ErrorText = "The percent cannot be greater than 100%."
                        MessageBox.Show("The amount cannot be greater than 100%.", _holdScreenName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                Catch
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every Dirty event sets _IsDirty, whatever the reason. Both Select Case branches are empty,
    ''' so the current column changes nothing.
    ''' </summary>
    Private Sub grdMain_Dirty(ByVal Reason As String) Handles grdMain.Dirty
        Try
            _IsDirty = True
            Select Case grdMain.GetCurrentColumn()
                Case CAccount
                Case CPercent
            End Select
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Menu Events"

    ''' <summary>
    ''' The limit is an exact test against 24 rows. The new line number is RowCount + 1, so with 3
    ''' rows the added line is 4. GoToRow then moves to zero-based index RowCount - 1, which is the
    ''' new row if the add grew the grid.
    ''' </summary>
    Private Sub tsbAddRow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAddRow.Click, mnuAddRow.Click
        Try
            If grdMain.RowCount = 24 Then
                MsgBox("You can only add 24 accounts.", MsgBoxStyle.OkOnly, _holdScreenName)
                Exit Sub
            End If
            AddRowToDetailRecords(grdMain.RowCount + 1)
            grdMain.GoToRow(grdMain.RowCount - 1)
            EnableDisableFields()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing on an empty grid. After the user confirms, the current row is removed from the
    ''' detail records and field enabling is refreshed.
    ''' </summary>
    Private Sub tsbDeleteRow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDeleteRow.Click, mnuDeleteRow.Click
        If grdMain.RowCount < 1 Then Exit Sub
        If MsgBox("Are you sure you want to delete the selected row from the grid?", MsgBoxStyle.OkCancel, _holdScreenName) = MsgBoxResult.Ok Then
            DeleteRowFromDetailRecords(grdMain.GetCurrentRow)
            EnableDisableFields()
        End If
    End Sub
    ''' <summary>
    ''' _SavedClicked blocks a second save from starting while SaveData is still running, for
    ''' example on a double click. The three save handlers differ only in the two Boolean arguments
    ''' they pass to SaveData. The form closes only when SaveData returns True.
    ''' </summary>
    Private Sub mnuSaveAndSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSaveAndSubmit.Click, mnuSaveAndSubmit.Click
        If _SavedClicked Then Exit Sub
        _SavedClicked = True
        If SaveData(True, True) Then
            ' Invoke runs Close synchronously on the form's own thread.
            Me.Invoke(Sub() Me.Close())
        End If
        ' The flag is reset whether or not the save succeeded, so the user can try again.
        _SavedClicked = False
    End Sub
    Private Sub tsbSaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSaveClose.Click, mnuSaveClose.Click
        If _SavedClicked Then Exit Sub
        _SavedClicked = True
        If SaveData(False, True) Then
            Me.Invoke(Sub() Me.Close())
        End If
        _SavedClicked = False
    End Sub
    Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSave.Click, mnuSave.Click
        If _SavedClicked Then Exit Sub
        _SavedClicked = True
        SaveData(False, False)
        _SavedClicked = False
    End Sub
    Private Sub tsbExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbExit.Click, mnuExit.Click
        Me.Close()
    End Sub
    Private Sub tsbPrintScreen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrintScreen.Click, mnuPrint.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub
    ''' <summary>
    ''' Attachments require a saved requisition; while the number box still reads "** New **" only a
    ''' message is shown. Any exception is shown in a message box.
    ''' </summary>
    Private Sub tsbAttachments_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAttachments.Click
        Dim docType As AttachmentDocType
        Try
            ' check to see if the requisition has been added - 
            ' if not, display a message
            If txtReqNumber.Text = "** New **" Then
                MsgBox("The requisition must be added before attachments can be added.", MsgBoxStyle.OkOnly, _holdScreenName)
                Exit Sub
            End If

            ' define the variables needed to add an attachment
            Dim ReqNo As String = txtReqNumber.Text
            ' ReqCat is fixed at "001001", so the Select Case below always chooses
            ' HRRequisitionNewPosition.
            Dim ReqCat As String = "001001"
            Dim UserDI As String = TELTANORClass.UserDiNo
            Dim UserYR As String = _CurrentRecord.YrNo

            ' determine the attachment document type for the request category
            Select Case ReqCat
                Case "001001"
                    docType = AttachmentDocType.HRRequisitionNewPosition
                Case "001002"
                    docType = AttachmentDocType.HRRequisitionReplacement
                Case "001003"
                    docType = AttachmentDocType.HRRequisitionChange
            End Select

            ' The attachment tool opens for the document type, user district, record year and
            ' requisition number. The list is then fetched with the same four keys.
            AttachmentsManager.LaunchAttachmentTool(docType, UserDI, UserYR, ReqNo)

            Dim lookupData As AttachmentLookupdata = Nothing
            lookupData = AttachmentsManager.GetAttachmentsList(docType, UserDI, UserYR, ReqNo)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, _holdScreenName)
        End Try
    End Sub

#End Region

#Region "Background worker events"

    ''' <summary>
    ''' Sets up the shared GLLookupWrapper, opens the lookup, and starts the background poll that
    ''' writes the chosen account back into the grid.
    ''' </summary>
    Private Sub LaunchAccountLookup()
        Cursor.Current = Cursors.WaitCursor
        SetFormDisplayStatus(Me, "Loading account lookup")
        ' DoEvents lets the wait cursor and status text paint before the possibly slow InitLookup
        ' call.
        Application.DoEvents()

        GLLookupWrapper.DontReturnAcct = False
        GLLookupWrapper.SessionID = TELTANORClass.SessionID
        GLLookupWrapper.UserDI = _CurrentDist
        GLLookupWrapper.UserYR = TELTANORClass.UserYear
        GLLookupWrapper.UserSite = TELTANORClass.UserSite
        ' The data name joins "AccountEntryList" with the district and year; district D and year Y
        ' give "AccountEntryListDY".
        GLLookupWrapper.DATAName = "AccountEntryList" & _CurrentDist & TELTANORClass.UserYear

        Dim retVal As Integer
        Try
            ' An exception from InitLookup is mapped to 12321, so it takes the same branch as a
            ' return of 12321. Any other non-zero result is reported as the lookup already being
            ' open; zero continues.
            retVal = GLLookupWrapper.InitLookup()
        Catch ex As Exception
            retVal = 12321
        End Try

        If retVal = 12321 Then
            SetFormDisplayStatus(Me, "Account Lookup cancelled")
        ElseIf retVal <> 0 Then
            MsgBox("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
        Else
            Dim Account As TELTANORAccountClass = New TELTANORAccountClass
            ' A temporary account control is formatted from the district record so the current
            ' cell text can be parsed. An unreadable cell becomes "". A blank ClipText opens the
            ' lookup with no starting account; otherwise its formatted text is passed.
            SetUpAccountDataEntry(Account, MasterfileDataCache.GLDSYS_DISTRICT_CACHE.GetARecordAsDLL(TELTANORClass.UserYear, _CurrentDist))
            Try
                Account.Text = grdMain.GetCellValue(CAccount, grdMain.GetCurrentRow()).ToString
            Catch
                Account.Text = ""
            End Try

            If Account.ClipText.Trim = "" Then
                GLLookupWrapper.ShowLookUp(Nothing)
            Else
                GLLookupWrapper.ShowLookUp(Account.FormattedText)
            End If

            ' The worker starts only if it is idle, so a lookup opened while a poll is still
            ' running reuses that poll.
            If BackgroundWorker2.IsBusy = False Then
                BackgroundWorker2.RunWorkerAsync()
            End If
            Cursor.Current = Cursors.Default
        End If
        SetFormDisplayStatus(Me, "")
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Polls AccountReturned every 100 ms until it holds non-blank text. There is no timeout, so
    ''' the worker runs until a value arrives. Exceptions end the worker silently.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Try
            Dim gResult As String = ""
            Do While gResult.Trim.Length <= 0
                gResult = GLLookupWrapper.AccountReturned
                Threading.Thread.Sleep(100)
            Loop
            UpdateAccountClass(gResult)
        Catch
        End Try
    End Sub
    Private Sub UpdateAccountClass(ByVal clipText As String)
        ' BeginInvoke posts the update to the UI thread, so the worker thread never touches
        ' controls itself.
        Me.BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), clipText)
        Application.DoEvents()
    End Sub
    Private Sub UpdateClipText(ByVal clipText As String)
        ' The account is read again from GLLookupWrapper.AccountReturned. It is written as
        ' internalAcctControl's formatted text into the account cell of whichever row is current
        ' when this runs.
        internalAcctControl.ClipText = GLLookupWrapper.AccountReturned
        grdMain.SetCellValue(CAccount, grdMain.GetCurrentRow(), internalAcctControl.FormattedText)
    End Sub

#End Region

#Region "Component Setup"

    ''' <summary>
    ''' Columns are added in the order Line, Percent, lookup button, Account. Each added column is
    ''' renamed through its index constant (CPercent, CLookup, CAccount), which works only while
    ''' each constant equals the position its column is added at.
    ''' </summary>
    Private Sub FormatMainGrid()
        With grdMain
            ' add the needed properties
            .AutoGenerateColumns = False
            .AutoTabInReadOnlyCell = True
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Editable = True
            .ReadOnly = False
            .AllowUserToOrderColumns = True

            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            ' setup the line column
            .Columns.Add("Line", "Line")
            .Columns("Line").HeaderText = "Ln"
            .Columns("Line").Width = 30
            .Columns("Line").ReadOnly = True
            .Columns("Line").Visible = True
            .Columns("Line").SortMode = NotSortable
            .Columns("Line").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Line").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Line").DataPropertyName = "gLine"

            ' set the global setting of the grid
            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = False
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            grdMain.GlobalMoneyTextBox.GridReturnUnformatted = False
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = False

            ' setup the percent column
            .Columns.Add(_PercentCol)
            .Columns(CPercent).Name = "Percent"
            .Columns(CPercent).HeaderText = "Percent"
            .Columns("Percent").Width = 135
            .Columns("Percent").ReadOnly = False
            .Columns("Percent").Visible = True
            .Columns("Percent").SortMode = NotSortable
            .Columns("Percent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Percent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Percent").DataPropertyName = "gPercent"

            ' setup the account button column
            .Columns.Add(_LookupCol)
            .Columns(CLookup).Name = "AcctLookup"
            .Columns(CLookup).HeaderText = ""
            .Columns("AcctLookup").Width = 25
            .Columns("AcctLookup").ReadOnly = False
            .Columns("AcctLookup").Visible = True
            .Columns("AcctLookup").SortMode = NotSortable
            .Columns("AcctLookup").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' setup the account
            SetupGridAcct(grdMain, MasterfileDataCache.GLDSYS_DISTRICT_CACHE.GetARecordAsDLL(TELTANORClass.UserYear, _CurrentDist))
            .Columns.Add(_AcctCol)
            .Columns(CAccount).Name = "Account"
            .Columns(CAccount).HeaderText = MasterfileDataCache.GLDSYS_DISTRICT_CACHE.GetARecordAsDLL(TELTANORClass.UserYear, _CurrentDist).AcctTitle
            .Columns("Account").Width = 400
            .Columns("Account").ReadOnly = False
            .Columns("Account").Visible = True
            .Columns("Account").SortMode = NotSortable
            .Columns("Account").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Account").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Account").DataPropertyName = "gAccount"
        End With

        ' load the user settings
        SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmReqNewPositionGrid")
    End Sub

#End Region

End Class
