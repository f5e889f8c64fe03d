' Supplies helper routines for the form: reading its input controls as formatted text keyed by tag
' strings, checking the header selections and the account percentage grid before a save, enabling
' menu and toolbar items, persisting layout and sort preference, and setting up the caption and
' icons. SetupFormCaption fills _holdScreenName, which ValidData uses as the title of most of its
' messages, so the caption should be set up before validation runs. LoadSettings and SaveSettings
' read and write the same "GENERAL"/"SortDefault" setting through _ComboSort using the codes "C"
' and "D", so a saved choice comes back on the next load. EnableDisableFields depends on Mode,
' _CurrentRecord, the global write-access flag and the navigation flags of the parent control.
#Region "Imports statements"

Imports System.Data.SqlClient
Imports System.IO
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.AccountClassValidator

#End Region 'Imports statements

Partial Public Class frmReqNewPosition
    Inherits Form

#Region "Private methods"

    ''' <summary>
    ''' Function that returns the field value according to the rec type passed to it
    ''' </summary>
    Private Function GetFieldValue(ByVal RecType As String) As String
        ' Each branch assigns sValue only as its last step, so an unmatched tag, or any exception
        ' inside the Try (for example ToString on a combo whose SelectedValue is Nothing), returns
        ' "" rather than throwing.
        Dim sValue As String = ""
        Try
            Select Case RecType
                Case "$POSTYPE"
                    sValue = cboType.SelectedValue.ToString
                Case "$POSRQSTBY"
                    sValue = txtRequestedBy.Text.TrimEnd
                Case "$POSTITLE"
                    sValue = txtPositionName.Text.TrimEnd
                Case "$POSJOBCODE"
                    sValue = cboJobCode.SelectedValue.ToString
                Case "$POSJOBCAT"
                    sValue = cboJobCategory.SelectedValue.ToString
                Case "$POSSUPPOSNO"
                    sValue = cboSupPosition.SelectedValue.ToString
                Case "$POSDESC"
                    sValue = txtDescription.Text.TrimEnd
                Case "$POSRQSTCOMT"
                    sValue = txtComments.Text.TrimEnd
                Case "$POSFY"
                    sValue = cboFiscalYear.SelectedValue.ToString
                Case "$POSLOC"
                    sValue = cboLocation.SelectedValue.ToString
                Case "$POSFTE"
                    ' The IsNumeric check comes before CDec so that blank or non-numeric text
                    ' gives a fixed zero string instead of an exception; FormatNumber uses four
                    ' decimals in the current culture's format, so "1" becomes "1.0000" and "abc"
                    ' becomes "0.0000".
                    If IsNumeric(txtFTE.Text.Trim) Then
                        sValue = FormatNumber(CDec(txtFTE.Text.Trim), 4)
                    Else
                        sValue = "0.0000"
                    End If
                Case "$POSSTARTDT"
                    ' Both dates are taken from the picker's DateOnScreen value and turned into
                    ' text by the shared modGlobal helper, not by formatting them here.
                    sValue = modGlobal.getCCYYMMDDStringFromDate(dtpStart.DateOnScreen)
                Case "$POSENDDT"
                    sValue = modGlobal.getCCYYMMDDStringFromDate(dtpEnd.DateOnScreen)
                Case "$POSSS"
                    ' The schedule, range and step come from the Placement1 control's properties,
                    ' passed through without any formatting.
                    sValue = Placement1.SalarySchedule
                Case "$POSSSRNG"
                    sValue = Placement1.Range
                Case "$POSSSSTEP"
                    sValue = Placement1.Step
                Case "$POSHRSDAY"
                    ' The four time fields follow the same rule with two decimals: "7.5" gives
                    ' "7.50", and an empty box gives "0.00".
                    If IsNumeric(txtHoursDay.Text.Trim) Then
                        sValue = FormatNumber(CDec(txtHoursDay.Text.Trim), 2)
                    Else
                        sValue = "0.00"
                    End If
                Case "$POSDAYSYR"
                    If IsNumeric(txtDaysYear.Text.Trim) Then
                        sValue = FormatNumber(CDec(txtDaysYear.Text.Trim), 2)
                    Else
                        sValue = "0.00"
                    End If
                Case "$POSMONTHSYR"
                    If IsNumeric(txtMonthYear.Text.Trim) Then
                        sValue = FormatNumber(CDec(txtMonthYear.Text.Trim), 2)
                    Else
                        sValue = "0.00"
                    End If
                Case "$POISDAYSWK"
                    If IsNumeric(txtDaysWeek.Text.Trim) Then
                        sValue = FormatNumber(CDec(txtDaysWeek.Text.Trim), 2)
                    Else
                        sValue = "0.00"
                    End If
                Case "$POSTOTPOS"
                    ' Zero-padding to two characters turns "5" into "05"; values that already have
                    ' two or more characters are unchanged.
                    sValue = cboNumberOfPositions.SelectedValue.ToString.PadLeft(2, "0"c)
                Case "$ROUTEGROUP"
                    sValue = cboGroups.SelectedValue.ToString
                Case "$BARGUNIT"
                    sValue = cboBU.SelectedValue.ToString()
                Case "$EMPTYPE"
                    sValue = cboEmpType.SelectedValue.ToString()
                Case "$POSEXPPOSNO"
                    ' Only trailing spaces are removed before the left padding to six characters,
                    ' so "1234" becomes "001234", while leading spaces remain and count toward the
                    ' length.
                    sValue = txtExpectedPosNum.Text.TrimEnd.PadLeft(6, "0"c)
                Case "$POSWORKCAL"
                    sValue = cboWorkCal.SelectedValue.ToString()
            End Select
        Catch ex As Exception
        End Try

        Return sValue
    End Function
    ''' <summary>
    ''' This function will validate that the account class costing information is good and ready to be saved.
    ''' </summary>
    ''' <returns>Boolean value indicating whether information is good.  true = good, false = bad</returns>
    Private Function ValidData() As Boolean

        'Force a lost focus on the grid to cause the local stored cost datatable to have the
        'value just entered by the user in the grid.
        grdMain.EndEdit()
        ' Runs on the same table that the loop below reads, so the value just typed in the grid is
        ' included in the account and percentage checks.
        modGlobal.DataTableForceChangedRowsToUpdate(_Account_DataTable)

        ' The header checks run before any grid row is read; the first failing check shows its
        ' message and returns False, so only one problem is reported per attempt.
        If cboType.SelectedValue.ToString.Trim = "" Then
            MsgBox("A Type must be selected.", vbOKOnly, _holdScreenName)
            Return False
        End If

        If cboGroups.SelectedValue.ToString.Trim = "" Then
            MsgBox("A Routing Group must be selected.", vbOKOnly, _holdScreenName)
            Return False
        End If

        Dim RowCount As Integer = 0
        Dim rowTotalPct As Decimal = 0D

        ' An empty grid passes without the 100% total check, so a request with no account rows
        ' validates on its header selections alone.
        If _Account_DataTable.Rows.Count = 0 Then
            Return True
        End If

        ' RowCount is 1-based and is used only in the messages, so a problem on the third row is
        ' reported as "Row 3: ...".
        For Each iRow As DataRow In _Account_DataTable.Rows
            RowCount += 1
            'Make sure something has been selected in the account field.
            Dim sValue As String = iRow.Item("gAccount").ToString

            ' A DBNull cell gives "" through ToString, so in practice the blank test below is the
            ' one that catches empty account cells.
            If sValue Is Nothing Then
                MsgBox("Row " & CType(RowCount, String) & ": The account class cannot be space.", vbOKOnly, _holdScreenName)
                Return False
            Else
                If sValue.Trim = "" Then
                    MsgBox("Row " & CType(RowCount, String) & ": The account class cannot be space.", vbOKOnly, _holdScreenName)
                    Return False
                Else
                    ' The cell text goes through internalAcctControl, and it is that control's
                    ' ClipText, not the raw cell text, that is sent to the validator.
                    internalAcctControl.Text = sValue
                    SetFormDisplayStatus(Me, "validating account ...")
                    ' Each non-blank row is checked against the GL proxy for the current district
                    ' and UserYear, one row after another, and the first invalid account ends the
                    ' loop with False.
                    Dim validationInfo As AcctClassValidationInfo =
                        GetAccountClassValidationInfo(EntryPoint.GLSocketProxy, EntryPoint.DistrictRecord(_CurrentDist, UserYear), UserYear, internalAcctControl.ClipText, False)

                    If Not validationInfo.IsValidAccount Then
                        ' The validator's ToString text is shown both in the form status and in
                        ' the message box, so the user sees the same reason in both places.
                        SetFormDisplayStatus(Me, validationInfo.ToString())

                        MsgBox("Row " & CType(RowCount, String) & ": " & validationInfo.ToString(), vbOKOnly, "Payroll Transfer")
                        Return False
                    Else
                        SetFormDisplayStatus(Me, "")
                    End If
                End If
            End If

            ' Validate that the percent is numeric
            Dim pctValue As String = iRow.Item("gPercent").ToString
            ' Percentages that are blank or not numeric are skipped and add nothing, so rows of
            ' 60, "abc" and 40 total exactly 100 and pass.
            If (IsNumeric(pctValue)) Then
                rowTotalPct += CType(pctValue, Decimal)
            End If
        Next

        ' Validate the total percent = 100
        If rowTotalPct <> 100 Then
            ' The Decimal comparison is exact: three rows of 33.33 give 99.99 and are rejected,
            ' while 33.33, 33.33 and 33.34 pass.
            MsgBox("The account percentage must equal 100%.", vbOKOnly, _holdScreenName)
            Return False
        End If

        ' Validation is passed
        Return True

    End Function

    ''' <summary>
    ''' Enables and sets the enable property of the controls and state of the screen
    ''' </summary>
    Private Sub EnableDisableFields()

        ' Without write access, every save, save-and-submit and copy item is disabled, whatever
        ' the mode or record status.
        If Not (TELTANORGlobal.GlobalWriteAccess) Then
            mnuSave.Enabled = False
            tsbSave.Enabled = False
            mnuSaveClose.Enabled = False
            tsbSaveClose.Enabled = False
            mnuSaveAndSubmit.Enabled = False
            tsbSaveAndSubmit.Enabled = False

            mnuCopy.Enabled = False
            tsbCopy.Enabled = False

        Else
            mnuSave.Enabled = True
            tsbSave.Enabled = True
            mnuSaveClose.Enabled = True
            tsbSaveClose.Enabled = True

            mnuCopy.Enabled = True
            tsbCopy.Enabled = True

            ' In Query mode save-and-submit is always offered; in any other mode it is offered
            ' only when a current record exists and its Status is "P".
            If Mode = DATA_FORM_MODE.Query Then
                mnuSaveAndSubmit.Enabled = True
                tsbSaveAndSubmit.Enabled = True
            Else
                If IsNothing(_CurrentRecord) Then
                    mnuSaveAndSubmit.Enabled = False
                    tsbSaveAndSubmit.Enabled = False
                Else
                    If _CurrentRecord.Status = "P" Then
                        mnuSaveAndSubmit.Enabled = True
                        tsbSaveAndSubmit.Enabled = True
                    Else
                        mnuSaveAndSubmit.Enabled = False
                        tsbSaveAndSubmit.Enabled = False
                    End If
                End If
            End If
        End If

        'Determine first, next, last controls.
        mnuFirst.Enabled = False
        ' Each navigation pair starts disabled and is turned on only outside Query mode when the
        ' parent reports that button as enabled; DirectCast throws if _Parent is not a
        ' uctReqNewPosition.
        tsbFirst.Enabled = False
        If Mode <> DATA_FORM_MODE.Query Then
            If DirectCast(_Parent, uctReqNewPosition).FirstButtonEnabled Then
                mnuFirst.Enabled = True
                tsbFirst.Enabled = True
            End If
        End If

        mnuPrevious.Enabled = False
        tsbPrevious.Enabled = False
        If Mode <> DATA_FORM_MODE.Query Then
            If DirectCast(_Parent, uctReqNewPosition).PreviousButtonEnabled Then
                mnuPrevious.Enabled = True
                tsbPrevious.Enabled = True
            End If
        End If

        mnuNext.Enabled = False
        tsbNext.Enabled = False
        If Mode <> DATA_FORM_MODE.Query Then
            If DirectCast(_Parent, uctReqNewPosition).NextButtonEnabled Then
                mnuNext.Enabled = True
                tsbNext.Enabled = True
            End If
        End If

        mnuLast.Enabled = False
        tsbLast.Enabled = False
        If Mode <> DATA_FORM_MODE.Query Then
            If DirectCast(_Parent, uctReqNewPosition).LastButtonEnabled Then
                mnuLast.Enabled = True
                tsbLast.Enabled = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' 1028 and 594 are passed to LoadFormSettings as the form's width and height; the sort code
    ''' defaults to "C", and a failed read leaves an empty string, so every value other than "D"
    ''' selects sort by code.
    ''' </summary>
    Private Sub LoadSettings()

        'Load form size and position information.
        Me.LoadFormSettings(1028, 594, "")

        'Retrieve the sort preference from the settings file.
        Dim sortPref As String = ""
        Try
            sortPref = QSSXDSProxy.SettingValue("GENERAL", "SortDefault", "C")
        Catch ex As Exception
        End Try

        'Set the sort preference to the default setting.
        If sortPref = "D" Then
            _ComboSort = SortMode.Description
        Else
            _ComboSort = SortMode.Code
        End If


    End Sub
    ''' <summary>
    ''' Writes the layout and grid settings first, then maps _ComboSort back to the same "C"/"D"
    ''' codes that LoadSettings reads; the update is added before UpdateSettings is called.
    ''' </summary>
    Private Sub SaveSettings()

        'Save form size and position information.
        Me.SaveFormSettings("")

        'Save grid size and position information.
        Me.grdMain.SaveGridSettings(True, True, True, "frmReqNewPositionGrid")

        'Set the sort preference to the settings file.
        Dim sortPref As String = ""
        If _ComboSort = SortMode.Code Then
            sortPref = "C"
        Else
            sortPref = "D"
        End If
        Call QSSXDSProxy.AddSettingsUpdate("GENERAL", "SortDefault", sortPref, "SortDefault", False)
        Call QSSXDSProxy.UpdateSettings()

    End Sub
    ''' <summary>
    ''' Sets up the appearance of the caption of the form.
    ''' </summary>
    Private Sub SetupFormCaption()
        ' _holdScreenName is assigned first so it is already set when the district lookup fails
        ' and the fallback caption of _CurrentDist followed by " - NO NAME" is used; it is also
        ' the title of the ValidData messages.
        Try

            'Get the form Label.
            _holdScreenName = _LN.Text

            'Get the district display name.
            Dim sDist As String = EntryPoint.DistrictRecord.DisplayDistrict(EntryPoint.MainForm.CurrentDistrict, EntryPoint.MainForm.CurrentYear)

            Call CoreRoutines.SetupFormCaption(Me, _holdScreenName, sDist, "TELTANOR/OASIS")
        Catch ex As Exception
            Call CoreRoutines.SetupFormCaption(Me, _holdScreenName, _CurrentDist & " - NO NAME", "TELTANOR/OASIS")
        End Try

    End Sub


    ''' <summary>
    ''' Assigns the icons to the toolstrip buttons and the menu items
    ''' </summary>
    Private Sub SetupIcons()

        ' Menu items and toolbar buttons share the same icon names, so a pair such as mnuSave and
        ' tsbSave shows the same image; shortcut hints appear only in the toolbar tooltips.
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap()
        mnuExit.ToolTipText = "Close"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()
        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
        mnuSaveClose.ToolTipText = "Save and Close"
        mnuSaveClose.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERCLOSEDANDDISK24").ToBitmap()
        mnuSaveAndSubmit.ToolTipText = "Save and Submit"
        mnuSaveAndSubmit.Image = TELTANORGlobal.GetTELTANORIcon("icoFLOPPYGRIDNAVRIGHT24").ToBitmap()
        mnuFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap()
        mnuNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap()
        mnuPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap()
        mnuLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap()

        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap()
        tsbExit.ToolTipText = "Close [F12]"
        tsbExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
        tsbSaveClose.ToolTipText = "Save and Close [Ctl + F9]"
        tsbSaveClose.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERCLOSEDANDDISK24").ToBitmap()
        tsbSaveAndSubmit.ToolTipText = "Save and Submit [Ctl F8]"
        tsbSaveAndSubmit.Image = TELTANORGlobal.GetTELTANORIcon("icoFLOPPYGRIDNAVRIGHT24").ToBitmap()

        tsbDeleteRow.ToolTipText = "Delete Row [Ctrl + F7]"
        tsbDeleteRow.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap()
        mnuDeleteRow.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap()
        tsbAddRow.ToolTipText = "Add Row [F7]"
        tsbAddRow.Image = TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap()
        mnuAddRow.Image = TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap()

        tsbFirst.ToolTipText = "First"
        tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap()
        tsbNext.ToolTipText = "Next"
        tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap()
        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap()
        tsbLast.ToolTipText = "Last"
        tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap()
        mnuCopy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPYPOS24").ToBitmap()
        tsbCopy.ToolTipText = "Copy From Exisiting Position"
        tsbCopy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPYPOS24").ToBitmap()

        mnuSortByCode.Image = TELTANORGlobal.GetTELTANORIcon("icoSORTCODEDS24").ToBitmap()
        tsbSortByCode.Image = TELTANORGlobal.GetTELTANORIcon("icoSORTCODEDS24").ToBitmap()
        tsbSortByCode.ToolTipText = "Sort By Code [Ctrl+B]"
        mnuSortByDesc.Image = TELTANORGlobal.GetTELTANORIcon("icoSORTNAMEDS24").ToBitmap()
        tsbSortByDesc.Image = TELTANORGlobal.GetTELTANORIcon("icoSORTNAMEDS24").ToBitmap()
        tsbSortByDesc.ToolTipText = "Sort By Description [Ctrl+Shift+B]"

        tsbAttachments.ToolTipText = "View Attachments"
        tsbAttachments.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap()

        ' The form's own icon is assigned as an Icon, while the menu and toolbar items get Bitmap
        ' copies from ToBitmap.
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoBALLON24")

    End Sub


#End Region 'Private methods

    Partial Public Class UpdateParms

        ''' <summary>
        ''' UpdateParms is a plain container of public fields: a district and fiscal year, three
        ''' transaction type slots, a transaction number, transaction and entry date ranges, a
        ''' from/to transaction range, an array of TransUpdateFormat entries and an UpdateMode.
        ''' </summary>
        Public District As String
        Public FiscalYear As String
        Public TransactionType1 As String
        Public TransactionType2 As String
        Public TransactionType3 As String
        Public TransactionNumber As String
        Public TransactionFromDate As Date
        Public TransactionToDate As Date
        Public DateEnteredFrom As Date
        Public DateEnteredTo As Date
        Public TransactionFrom As String
        Public TransactionTo As String
        Public TransToUpdate() As TransUpdateFormat
        Public Mode As UpdateMode

    End Class

End Class
