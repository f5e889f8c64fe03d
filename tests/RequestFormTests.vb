Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Newtonsoft.Json.Linq

''' <summary>
''' The request form, opened as the program opens it: HR01 from the tree, Retrieve with
''' status All (district 01: requests 1 and 2 pending, 3 and 4 submitted), then Inspect, Add or
''' Copy in the main window.
''' </summary>
Public Class RequestFormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards. This keeps a form type
    ''' added to KeepOpen by one test from carrying into the next.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        TestApp.KeepOpen.Clear()
    End Sub

    ' ---- helpers ---------------------------------------------------------------------------

    ''' <summary>Fresh seed data, the program started, HR01 opened from the tree and all requests retrieved.</summary>
    Private Shared Function OpenPanel(Optional prepare As Action = Nothing) As frmMain
        ' prepare runs on the data before the program starts, for example to change security or
        ' service files.
        Dim frm As frmMain = TestApp.OpenPanel(prepare)
        TestApp.Run(Sub()
                        ' Status A lists all four district 01 requests in number order. Grid row r
                        ' is therefore request r+1, which the tests rely on when they pass a row.
                        frm.ctlReqNewPositionFund.cboStatus.SelectedValue = "A"
                        frm.tsbView.PerformClick()
                    End Sub)
        ' Discards whatever opening and retrieving put up, so each test sees only its own
        ' messages.
        TestApp.TakeMessages()
        Return frm
    End Function

    ''' <summary>Inspect, Add or Copy in the main window, on the panel's grid row.</summary>
    Private Shared Function OpenRequest(frm As frmMain, command As ToolStripItem, Optional row As Integer = 0) As frmReqNewPosition
        ' Inspect and Copy act on the current row of the panel's grid.
        TestApp.Run(Sub() frm.ctlReqNewPositionFund.grdMain.GoToRow(row))
        ' The form is ready once the number box is filled: "** New **" for Add and Copy, or the
        ' nine-digit number for Inspect.
        Return TestApp.OpenModal(Of frmReqNewPosition)(Sub() command.PerformClick(), Function(f) f.txtReqNumber.Text <> "")
    End Function

    ''' <summary>A toolbar button of the form; True when the form closed.</summary>
    Private Shared Function Click(req As frmReqNewPosition, button As ToolStripButton) As Boolean
        TestApp.Run(Sub() button.PerformClick())
        ' Read in a second Run, after the click's handler has finished.
        Return TestApp.Run(Function() Not req.Visible)
    End Function

    Private Shared Function Fields(req As frmReqNewPosition) As String
        ' Combos give their SelectedValue except employee type, which gives its shown text, so a
        ' sort change shows there. The start date is written as yyyyMMdd, and an empty date comes
        ' out as 00010101.
        Return TestApp.Run(Function() String.Join("|", {req.txtReqNumber.Text, req.cboType.SelectedValue, req.txtRequestedBy.Text,
            req.txtPositionName.Text, req.txtDescription.Text, req.cboJobCode.SelectedValue, req.cboJobCategory.SelectedValue,
            req.cboSupPosition.SelectedValue, req.cboLocation.SelectedValue, req.cboGroups.SelectedValue, req.cboBU.SelectedValue,
            req.cboEmpType.Text, req.cboWorkCal.SelectedValue, req.txtFTE.Text, req.txtDaysWeek.Text, req.dtpStart.DateOnScreen.ToString("yyyyMMdd")}))
    End Function

    Private Shared Function AccountLines(req As frmReqNewPosition) As String
        ' Columns 0, 1 and 3 give line number, percent and account. Column 2 is the lookup column
        ' and is skipped. Example: "1 60.00 01-0000-0000-2700-2400".
        Return TestApp.Run(Function() String.Join("; ", Enumerable.Range(0, req.grdMain.RowCount).Select(
            Function(r) String.Format("{0} {1} {2}", req.grdMain.GetCellValue(0, r), req.grdMain.GetCellValue(1, r), req.grdMain.GetCellValue(3, r)))))
    End Function

    ''' <summary>Types into a grid cell's editor and leaves the cell (Esc when the entry is refused);
    ''' returns the row's error text.</summary>
    Private Shared Function EditCell(req As frmReqNewPosition, col As Integer, row As Integer, text As String, Optional pseudo As Boolean = False) As String
        Return TestApp.Run(Function()
                               Dim g = req.grdMain
                               g.CurrentCell = g.Rows(row).Cells(col)
                               ' BeginEdit(True) selects the cell's text, so what is typed
                               ' replaces the old entry.
                               g.BeginEdit(True)
                               ' Switches the account editor into pseudo-code entry before the
                               ' text goes in.
                               If pseudo Then CType(g.EditingControl, TELTANORSystem.GUI.Controls.TELTANORAccountClass).ToggleAccountMode()
                               g.EditingControl.Text = text
                               ' Moving to the other editable column, percent to account or
                               ' otherwise to percent, is what makes the grid check the cell being
                               ' left.
                               g.CurrentCell = g.Rows(row).Cells(If(col = 1, 3, 1))
                               ' Read right after the check, before any cancel clears the row
                               ' state.
                               Dim err As String = g.Rows(row).ErrorText
                               ' Still in edit mode means the entry was refused. Cancelling and
                               ' ending the edit is the Esc, and it returns the cell to its stored
                               ' value.
                               If g.IsCurrentCellInEditMode Then g.CancelEdit() : g.EndEdit()
                               Return err
                           End Function)
    End Function

    Private Shared Function StoredRequest(no As Integer, Optional dist As String = "01") As JObject
        ' Reads the service's stored file, not the form, so it shows what a save actually wrote.
        ' The save-order test expects InvalidOperationException when no such request is stored.
        Return TestApp.Request(JArray.Parse(File.ReadAllText(Path.Combine(TestApp.DataFolder, "api", "requests.json"))), dist, no)
    End Function

    Private Shared Function StoredField(no As Integer, name As String, Optional dist As String = "01") As String
        ' Every FieldData under that FieldName, comma-joined, or "" when none. Account fields
        ' carry a line suffix, as in "$POSACCTCLSS:001".
        Return String.Join(",", StoredRequest(no, dist)("HrwfAppData").Where(Function(f) f("FieldName").ToString = name).Select(Function(f) f("FieldData").ToString))
    End Function

    ''' <summary>
    ''' Request 2's fields after the number, in the order Fields gives them. The leading "|" lets it
    ''' follow either "000000002" or "** New **".
    ''' </summary>
    Private Const Request2 As String = "|L|TOM WELLS|Custodian|Night custodian for the new gym|000420|0200|000001|0020|CLASNP|02|CL - CLASS|YR12|1.0000|5.00|20260701"
    ''' <summary>
    ''' Request 2's two account lines, 60 and 40 percent, which add up to 100.
    ''' </summary>
    Private Const Request2Lines As String = "1 60.00 01-0000-0000-2700-2400; 2 40.00 01-0000-0000-7200-2400"

    ' ---- open ------------------------------------------------------------------------------

    <Fact>
    Public Sub InspectShowsTheStoredRequestAndItsAccountLines()
        Dim frm = OpenPanel()
        ' Row 1 is request 2.
        Dim req = OpenRequest(frm, frm.tsbInspect, 1)
        Assert.Equal("000000002" & Request2, Fields(req))
        Assert.Equal(Request2Lines, AccountLines(req))
        ' The account column header shows the segment layout. The placement is schedule 02, range
        ' B (trimmed of padding) and step 02, run together.
        Assert.Equal("FD-RESC-GOAL-FUNC-OBJT 02B02", TestApp.Run(Function() req.grdMain.Columns(3).HeaderText & " " & req.Placement1.SalarySchedule & req.Placement1.Range.Trim & req.Placement1.Step))
        ' Request 2 is pending, so Save and Submit is offered.
        Assert.True(TestApp.Run(Function() req.tsbSaveAndSubmit.Enabled))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub ARequestOfTheDistrictSearchedOpensWithItsGroupAndSavesToIt()
        Dim frm = OpenPanel()
        TestApp.Run(Sub()
                        frm.ctlReqNewPositionFund.cboDistrict.SelectedValue = "02"
                        ' District 02 holds its own request numbered 1, alongside 01's request 1.
                        frm.tsbView.PerformClick()
                    End Sub)
        ' Inspect with a double-click on the row of 02/1.
        Dim g = frm.ctlReqNewPositionFund.grdMain
        Dim req = TestApp.OpenModal(Of frmReqNewPosition)(
            Sub()
                g.CurrentCell = g.Rows(0).Cells(1)
                ' OnCellDoubleClick is protected, so it is invoked by reflection with the same
                ' cell that was made current.
                GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(1, 0)})
            End Sub, Function(f) f.txtReqNumber.Text <> "")
        ' Opened with district 02's routing group NEWPOS.
        Assert.Equal("000000001 Science Teacher NEWPOS", TestApp.Run(Function() $"{req.txtReqNumber.Text} {req.txtPositionName.Text} {req.cboGroups.SelectedValue}"))
        TestApp.Run(Sub() req.txtComments.Text = "Lab opens in August")
        ' Save keeps the form open and reports nothing on success.
        Assert.False(Click(req, req.tsbSave))
        Assert.Empty(TestApp.TakeMessages())
        TestApp.CloseModals()
        Assert.Equal("Lab opens in August", StoredField(1, "$POSRQSTCOMT", "02"))
        ' Only district 02's request 1 changed. The 01 request with the same number keeps its
        ' comment.
        Assert.NotEqual("Lab opens in August", StoredField(1, "$POSRQSTCOMT"))
    End Sub

    <Fact>
    Public Sub PrintWritesTheFormsImage()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbInspect, 0)
        Click(req, req.tsbPrintScreen)
        ' The image is named after the form, followed by a suffix.
        Assert.Single(Directory.GetFiles(Path.Combine(TestApp.UserFolder, "temp"), "frmReqNewPosition_*.png"))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub WithoutWriteAccessToTheModuleNothingCanBeSaved()
        ' Read-only access to the module, written before the program starts.
        Dim frm = OpenPanel(Sub() File.WriteAllText(Path.Combine(TestApp.DataFolder, "security.txt"), "QPERSONNEL.HRREQ=R"))
        Dim req = OpenRequest(frm, frm.tsbInspect, 1)
        ' Save, Save and Close, Save and Submit, and Copy all go off.
        Assert.Equal("False False False False", TestApp.Run(Function() String.Join(" ", req.tsbSave.Enabled, req.tsbSaveClose.Enabled, req.tsbSaveAndSubmit.Enabled, req.tsbCopy.Enabled)))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub AddOpensAnEmptyNewRequest()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbAdd)
        ' A new request shows blank combos padded to their value widths and the empty start date
        ' 00010101.
        Assert.Equal("** New **| ||||      |    |      |    | |  ||    |||00010101", Fields(req))
        Assert.Equal(0, TestApp.Run(Function() req.grdMain.RowCount))
        ' The form starts in fiscal year 26.
        Assert.Equal("26", TestApp.Run(Function() req.cboFiscalYear.Text))
        ' Submit needs a saved request, so it is off for a new one.
        Assert.False(TestApp.Run(Function() req.tsbSaveAndSubmit.Enabled))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub CopyFillsANewRequestFromTheSourceAndSavesItAsNew()
        Dim frm = OpenPanel()
        ' Copy on the panel's context menu.
        Dim req = OpenRequest(frm, frm.ctlReqNewPositionFund.cmnuCopy, 1)
        ' Every field of request 2 is carried over, with the form marked new.
        Assert.Equal("** New **" & Request2, Fields(req))
        Assert.Equal(Request2Lines, AccountLines(req))
        Click(req, req.tsbSave)
        ' Saved under the next number after the seed's 1 to 4.
        Assert.Equal({"New Request Number: 5"}, TestApp.TakeMessages())
        Assert.Equal("Custodian", StoredField(5, "$POSTITLE"))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub AnErrorWhileLoadingTheRequestIsTold()
        ' Request 1's comment comes back from the service as null.
        Dim frm = OpenPanel(Sub() TestApp.EditRequests(Sub(reqs) TestApp.Request(reqs, "01", 1)("HrwfAppData").Where(Function(f) f("FieldName").ToString = "$POSRQSTCOMT").Single()("FieldData") = JValue.CreateNull()))
        ' The form still shows its number, so OpenRequest returns. The error message is waited for
        ' separately.
        OpenRequest(frm, frm.tsbInspect, 0)
        TestApp.WaitFor(Function() TestApp.Messages.Count > 0)
        ' The message starts with .NET's NullReferenceException text.
        Assert.StartsWith("Object reference not set to an instance of an object", Assert.Single(TestApp.TakeMessages()))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub MissingNewPositionFunctionIsToldAndTheFormCloses()
        Dim frm = OpenPanel(Sub()
                                Dim file As String = Path.Combine(TestApp.DataFolder, "api", "functions.json")
                                ' With the code replaced, no function record exists for type
                                ' 001001.
                                IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("001001", "001009"))
                            End Sub)
        TestApp.KeepOpen.Add(GetType(frmReqNewPosition))
        ' Queued with BeginInvoke so that Run returns before the click's handler runs, and the
        ' test can wait on its outcome instead.
        TestApp.Run(Sub() frm.BeginInvoke(Sub() frm.tsbAdd.PerformClick()))
        ' Waits for both the message and the closing of the form.
        TestApp.WaitFor(Function() TestApp.Messages.Count > 0 AndAlso Not Application.OpenForms.OfType(Of frmReqNewPosition).Any(Function(f) f.Visible))
        Assert.Equal({"A function record is not setup for type 001001, this program cannot be used."}, TestApp.TakeMessages())
    End Sub

    ' ---- save ------------------------------------------------------------------------------

    <Fact>
    Public Sub SaveChecksTypeGroupBlankAccountInvalidAccountAndTotalInOrder()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbAdd)
        ' The GL account file, copied so it can be changed and put back within this test.
        Dim accounts As String = Path.Combine(TestApp.DataFolder, "GL", "accounts.dat")
        Dim seed As String = File.ReadAllText(accounts)
        ' Each save returns all its messages joined. Only the first failed check is reported, so
        ' the asserts below show the order of checks.
        Dim save = Function()
                       Click(req, req.tsbSave)
                       Return String.Join(" / ", TestApp.TakeMessages())
                   End Function
        Assert.Equal("A Type must be selected.", save())
        TestApp.Run(Sub() req.cboType.SelectedValue = "C")
        Assert.Equal("A Routing Group must be selected.", save())
        TestApp.Run(Sub()
                        req.cboGroups.SelectedValue = "CERTNP"
                        ' The new line has no account and 0 percent, which the next checks trip
                        ' over in turn.
                        req.tsbAddRow.PerformClick()
                    End Sub)
        Assert.Equal("Row 1: The account class cannot be space.", save())
        ' Entered with dashes and accepted when the cell is left.
        Assert.Equal("", EditCell(req, 3, 0, "01-0000-1110-1000-1100"))
        ' That account's entry is changed so it no longer exists for district 01, year 26. The
        ' save then finds the account invalid.
        File.WriteAllText(accounts, seed.Replace("01 26 01-0000-1110-1000-1100", "01 26 01-0000-1110-1000-1199"))
        ' The message shows the account as bare digits, without its dashes.
        Assert.Equal("Row 1: Account class 010000111010001100 is not a valid account for district 01, year 2026.", save())
        File.WriteAllText(accounts, seed)
        ' With the file restored the account passes. The line's 0 percent then fails the 100
        ' percent total.
        Assert.Equal("The account percentage must equal 100%.", save())
        ' Nothing was stored: no request 5 exists after all these refused saves.
        Assert.Throws(Of InvalidOperationException)(Function() StoredRequest(5))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub AddStoresANewRequestThatRetrieveFindsAndThatOpensWithWhatWasEntered()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbAdd)
        TestApp.Run(Sub()
                        req.cboType.SelectedValue = "C"
                        req.txtRequestedBy.Text = "ANN LEE"
                        req.txtPositionName.Text = "Music Teacher"
                        req.txtDescription.Text = "Music program"
                        req.cboJobCode.SelectedValue = "000101"
                        req.cboJobCategory.SelectedValue = "0100"
                        req.cboSupPosition.SelectedValue = "000002"
                        req.cboLocation.SelectedValue = "0030"
                        req.cboGroups.SelectedValue = "CERTNP"
                        req.cboBU.SelectedValue = "01"
                        req.cboEmpType.SelectedValue = "CT"
                        req.cboWorkCal.SelectedValue = "CT10"
                        req.txtFTE.Text = "0.5"
                        req.txtDaysWeek.Text = "4"
                        ' Value is set rather than DateOnScreen, as a user's pick would.
                        req.dtpStart.Value = New Date(2026, 8, 17)
                        req.tsbAddRow.PerformClick()
                    End Sub)
        ' Entered as bare digits, and shown later with dashes.
        EditCell(req, 3, 0, "010000111010001100")
        EditCell(req, 1, 0, "100")
        Click(req, req.tsbSave)
        ' Request 5 is the next number after the seed's four.
        Assert.Equal({"New Request Number: 5"}, TestApp.TakeMessages())
        ' After saving a new request the form stays on "** New **" instead of showing the stored
        ' number.
        Assert.Equal("** New **", TestApp.Run(Function() req.txtReqNumber.Text))
        TestApp.CloseModals()

        TestApp.Run(Sub() frm.tsbView.PerformClick())
        ' Row 4, the fifth row, is the new request.
        Assert.Equal("5", TestApp.Run(Function() CStr(frm.ctlReqNewPositionFund.grdMain.GetCellValue(0, 4))))
        req = OpenRequest(frm, frm.tsbInspect, 4)
        ' The form shows FTE "0.5" as 0.5000 and days "4" as 4.00. Employee type reads as code and
        ' name.
        Assert.Equal("000000005|C|ANN LEE|Music Teacher|Music program|000101|0100|000002|0030|CERTNP|01|CT - CERT|CT10|0.5000|4.00|20260817", Fields(req))
        Assert.Equal("1 100.00 01-0000-1110-1000-1100", AccountLines(req))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub UpdateStoresTheChangesAndTheNextOpenShowsThem()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbInspect, 0)
        TestApp.Run(Sub()
                        req.txtDescription.Text = "Two math sections"
                        req.cboJobCode.SelectedValue = "000310"
                        req.cboJobCategory.SelectedValue = "0300"
                        req.cboSupPosition.SelectedValue = "000004"
                        ' Days per week with decimals.
                        req.txtDaysWeek.Text = "4.00"
                    End Sub)
        EditCell(req, 3, 0, "01-3010-1110-1000-1100")
        ' Saving an update keeps the form open and reports nothing.
        Assert.False(Click(req, req.tsbSave))
        Assert.Empty(TestApp.TakeMessages())
        TestApp.CloseModals()
        ' The service file now holds the new job code.
        Assert.Equal("000310", StoredField(1, "$POSJOBCODE"))
        req = OpenRequest(frm, frm.tsbInspect, 0)
        Assert.Equal("000000001|C|MARIA LOPEZ|Mathematics Teacher|Two math sections|000310|0300|000004|0030|CERTNP|01|CT - CERT|CT10|1.0000|4.00|20260801", Fields(req))
        Assert.Equal("1 100.00 01-3010-1110-1000-1100", AccountLines(req))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub SaveAndSubmitStoresSubmittedAndSaveAndCloseCloses()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbInspect, 0)
        ' Save and Submit closes the form and stores status O.
        Assert.True(Click(req, req.tsbSaveAndSubmit))
        Assert.Equal("O", StoredRequest(1)("Status").ToString)

        ' Row 2 is request 3, already submitted, so Submit is off.
        req = OpenRequest(frm, frm.tsbInspect, 2)
        Assert.False(TestApp.Run(Function() req.tsbSaveAndSubmit.Enabled))
        TestApp.Run(Sub() req.txtDescription.Text = "Speech therapist, two schools")
        ' Save and Close also closes the form.
        Assert.True(Click(req, req.tsbSaveClose))
        Assert.Equal("Speech therapist, two schools", StoredRequest(3)("Descr").ToString)
        ' Status O stays as it was.
        Assert.Equal("O", StoredRequest(3)("Status").ToString)
        Assert.Empty(TestApp.TakeMessages())
    End Sub

    <Fact>
    Public Sub AFailedUpdateIsToldAndKeepsTheEdits()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbInspect, 0)
        TestApp.Run(Sub() req.txtDescription.Text = "Two math sections")
        EditCell(req, 3, 0, "01-3010-1110-1000-1100")
        ' Request 1 is gone from the service before the save.
        TestApp.EditRequests(Sub(reqs) TestApp.Request(reqs, "01", 1).Remove())
        Assert.False(Click(req, req.tsbSave))
        ' The message gives the HTTP status and the PUT path, with the request number zero-padded.
        Assert.Equal({"404 Not Found: PUT /hrrqrequests/01/000000001"}, TestApp.TakeMessages())
        Assert.Equal("Two math sections", TestApp.Run(Function() req.txtDescription.Text))
        ' The queued answer is No to the unsaved-changes prompt. Exiting then closes the form
        ' without saving.
        TestApp.Answers.Enqueue(DialogResult.No)
        Assert.True(Click(req, req.tsbExit))
        Assert.Equal({"You have unsaved changes on this item. Do you want to save them before closing?"}, TestApp.TakeMessages())
    End Sub

    ' ---- copy position ---------------------------------------------------------------------

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub CopyPositionFillsTheChosenPositionsFields(enhanced As Boolean)
        Dim frm = OpenPanel(Sub() TestApp.SetPositionControl(enhanced))
        Dim req = OpenRequest(frm, frm.tsbAdd)
        ' The picker: the district's positions; Cancel leaves the form as it was.
        Dim pick = TestApp.OpenModal(Of frmGetPosition)(Sub() req.tsbCopy.PerformClick(), Function(f) f.cboPosition.Items.Count > 0)
        TestApp.Run(Sub()
                        ' The first word of each entry is the position code, and the first entry
                        ' is blank.
                        Assert.Equal({"", "000001", "000002", "000003", "000004"}, pick.cboPosition.Items.Cast(Of Object).Select(Function(i) pick.cboPosition.GetItemText(i).Split(" "c)(0)).ToArray)
                        pick.cboPosition.SelectedIndex = 3
                        ' A choice is made and then cancelled, to show that Cancel drops it.
                        pick.btnCancel.PerformClick()
                    End Sub)
        TestApp.WaitFor(Function() Not pick.Visible)
        ' Cancel copied nothing.
        Assert.Equal("", TestApp.Run(Function() req.txtPositionName.Text))
        ' OK without a choice is refused; with one, the position's fields are filled in.
        pick = TestApp.OpenModal(Of frmGetPosition)(Sub() req.tsbCopy.PerformClick(), Function(f) f.cboPosition.Items.Count > 0)
        TestApp.Run(Sub() pick.btnOK.PerformClick())
        ' OK without a choice is refused with a message, and the picker stays open.
        Assert.Equal({"You must select a position"}, TestApp.TakeMessages())
        TestApp.Run(Sub()
                        Assert.True(pick.Visible)
                        pick.cboPosition.SelectedValue = "000003"
                        pick.btnOK.PerformClick()
                    End Sub)
        ' Waits until the copied fields appear on the form.
        TestApp.WaitFor(Function() req.txtPositionName.Text <> "")
        ' Type, requested by, description, group, bargaining unit and employee type stay blank.
        ' The rest comes from position 000003.
        Assert.Equal("** New **| ||Instructional Aide||000205|0200|000001|0020| |  ||CL11|0.5000|5.00|20260701", Fields(req))
        ' End date, months per year, days per year, hours per day and the placement are also
        ' filled in.
        Assert.Equal("20270630|10.00|180.00|3.50|02|A|02", TestApp.Run(Function() String.Join("|", req.dtpEnd.DateOnScreen.ToString("yyyyMMdd"),
            req.txtMonthYear.Text, req.txtDaysYear.Text, req.txtHoursDay.Text, req.Placement1.SalarySchedule, req.Placement1.Range.Trim, req.Placement1.Step)))
        TestApp.CloseModals()
    End Sub

    ' ---- navigation ------------------------------------------------------------------------

    <Fact>
    Public Sub FirstPreviousNextLastWalkThePanelsGrid()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbInspect, 0)
        ' Request number, the panel grid's row, then whether First, Previous, Next and Last are
        ' enabled.
        Dim state = Function() TestApp.Run(Function() String.Join(" ", req.txtReqNumber.Text, frm.ctlReqNewPositionFund.grdMain.RowIndex,
                                                                  req.tsbFirst.Enabled, req.tsbPrevious.Enabled, req.tsbNext.Enabled, req.tsbLast.Enabled))
        ' On the first row, First and Previous are off.
        Assert.Equal("000000001 0 False False True True", state())
        Click(req, req.tsbNext)
        ' Next moves the panel's grid to row 1 and loads request 2.
        Assert.Equal("000000002 1 True True True True", state())
        ' Its account lines come with it.
        Assert.Equal(Request2Lines, AccountLines(req))
        Click(req, req.tsbLast)
        ' On the last row, Next and Last are off.
        Assert.Equal("000000004 3 True True False False", state())
        Click(req, req.tsbPrevious)
        Assert.Equal("000000003 2 True True True True", state())
        Click(req, req.tsbFirst)
        Assert.Equal("000000001 0 False False True True", state())
        TestApp.CloseModals()
    End Sub

    ' ---- sort ------------------------------------------------------------------------------

    <Fact>
    Public Sub SortByDescriptionKeepsTheChoicesAndIsTheDefaultNextTime()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbInspect, 1)
        ' The item texts as shown, skipping the leading blank entry.
        Dim jobCodes = Function() TestApp.Run(Function() String.Join(",", req.cboJobCode.Items.Cast(Of Object).Skip(1).Select(Function(o) req.cboJobCode.GetItemText(o))))
        Assert.Equal("000101 - Teacher,000205 - Instructional Aide,000310 - Principal,000420 - Custodian", jobCodes())
        Click(req, req.tsbSortByDesc)
        ' By description the items read "Description (code)" and are sorted by the description.
        Assert.Equal("Custodian (000420),Instructional Aide (000205),Principal (000310),Teacher (000101)", jobCodes())
        ' The selections are kept. Employee type switches to the same form, "CLASS (CL)".
        Assert.Equal("000000002|L|TOM WELLS|Custodian|Night custodian for the new gym|000420|0200|000001|0020|CLASNP|02|CLASS (CL)|YR12|1.0000|5.00|20260701", Fields(req))
        TestApp.CloseModals()
        req = OpenRequest(frm, frm.tsbInspect, 1)
        ' Reopening the form keeps the description order.
        Assert.Equal("Custodian (000420),Instructional Aide (000205),Principal (000310),Teacher (000101)", jobCodes())
        Click(req, req.tsbSortByCode)
        ' Sort by code restores "code - description" in code order.
        Assert.Equal("000101 - Teacher,000205 - Instructional Aide,000310 - Principal,000420 - Custodian", jobCodes())
        TestApp.CloseModals()
    End Sub

    ' ---- account lines ---------------------------------------------------------------------

    <Fact>
    Public Sub DeletingALineRenumbersTheRestAndAddingStopsAt24()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbInspect, 1)
        ' The first line, 60 percent, is made current for the delete.
        TestApp.Run(Sub() req.grdMain.CurrentCell = req.grdMain.Rows(0).Cells(1))
        ' OK answers the delete confirmation.
        TestApp.Answers.Enqueue(DialogResult.OK)
        Click(req, req.tsbDeleteRow)
        Assert.Equal({"Are you sure you want to delete the selected row from the grid?"}, TestApp.TakeMessages())
        ' The remaining 40 percent line is renumbered to 1.
        Assert.Equal("1 40.00 01-0000-0000-7200-2400", AccountLines(req))
        ' Twenty-three adds bring the grid from 1 line up to 24.
        For i As Integer = 1 To 23
            Click(req, req.tsbAddRow)
        Next
        ' The new line is 24 with 0.00 and no account. The trailing blank cut off by Trim is added
        ' back, so the expected text keeps the empty account.
        Assert.Equal("24 0.00 ", AccountLines(req).Split(";"c).Last.Trim & " ")
        Assert.Empty(TestApp.TakeMessages())
        Click(req, req.tsbAddRow)
        ' A 25th add is refused.
        Assert.Equal({"You can only add 24 accounts."}, TestApp.TakeMessages())
        Assert.Equal(24, TestApp.Run(Function() req.grdMain.RowCount))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub AccountAndPercentCellsAreCheckedOnLeave()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbInspect, 0)
        ' This account is not in the GL file for district 01, year 26.
        Assert.Equal("Account class 019999111010001100 is not a valid account for district 01, year 2026.", EditCell(req, 3, 0, "01-9999-1110-1000-1100"))
        Assert.Equal("That pseudo-code could not be resolved.", EditCell(req, 3, 0, "NOSUCH", pseudo:=True))
        ' TCHT1 resolves to 01-3010-1110-1000-1100, as the lines below show.
        Assert.Equal("", EditCell(req, 3, 0, "TCHT1", pseudo:=True))
        Assert.Equal("The percent cannot be greater than 100%.", EditCell(req, 1, 0, "100.01"))
        ' Each refusal is also put up as a message. For the percent cell, the message says
        ' "amount" where the row error says "percent".
        Assert.Equal({"Account class 019999111010001100 is not a valid account for district 01, year 2026.",
                      "That pseudo-code could not be resolved.", "The amount cannot be greater than 100%."}, TestApp.TakeMessages())
        ' Refused entries leave the line as it was: 100 percent with the account TCHT1 resolved
        ' to.
        Assert.Equal("1 100.00 01-3010-1110-1000-1100", AccountLines(req))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub LookupColumnWritesTheChosenAccount()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbInspect, 0)
        TestApp.Run(Sub()
                        req.grdMain.CurrentCell = req.grdMain.Rows(0).Cells(2)
                        ' Enter on the lookup column opens the account lookup. OnKeyDown is
                        ' protected, so it is invoked by reflection.
                        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(req.grdMain, {New KeyEventArgs(Keys.Enter)})
                    End Sub)
        TestApp.Run(Sub()
                        ' The lookup is found by its form name in OpenForms.
                        Dim lookup As Form = Application.OpenForms("GLAccountLookup")
                        Dim list = CType(lookup.Controls.Find("lstAccounts", True)(0), ListBox)
                        list.SelectedItem = list.Items.Cast(Of Object).First(Function(a) a.ToString.StartsWith("01-6500-5001-1180-2100"))
                        CType(lookup.Controls.Find("btnOK", True)(0), Button).PerformClick()
                    End Sub)
        ' The chosen account is written into column 3 of the row.
        TestApp.WaitFor(Function() req.grdMain.GetCellValue(3, 0).ToString = "01-6500-5001-1180-2100")
        TestApp.CloseModals()
    End Sub

    ' ---- attachments, close prompt ---------------------------------------------------------

    <Fact>
    Public Sub AttachmentsNeedAnAddedRequest()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbAdd)
        Click(req, req.tsbAttachments)
        ' A new, unsaved request cannot have attachments.
        Assert.Equal({"The requisition must be added before attachments can be added."}, TestApp.TakeMessages())
        TestApp.CloseModals()
        req = OpenRequest(frm, frm.tsbInspect, 1)
        Click(req, req.tsbAttachments)
        Assert.Equal({"Attachments - Request 000000002 (district 01, 2026)"}, TestApp.TakeMessages())
        ' For a saved request only the message comes up. No attachments form is opened.
        Assert.Null(TestApp.Run(Function() Application.OpenForms("frmAttachments")))
        TestApp.CloseModals()
    End Sub

    <Fact>
    Public Sub ClosingWithUnsavedChangesAsksAndCancelNoAndYesDoWhatTheySay()
        Dim frm = OpenPanel()
        Dim req = OpenRequest(frm, frm.tsbInspect, 0)
        EditCell(req, 3, 0, "01-3010-1110-1000-1100")
        TestApp.Answers.Enqueue(DialogResult.Cancel)
        ' Cancel keeps the form open, with the edit in place.
        Assert.False(Click(req, req.tsbExit))
        Assert.Equal({"You have unsaved changes on this item. Do you want to save them before closing?"}, TestApp.TakeMessages())
        TestApp.Answers.Enqueue(DialogResult.No)
        Assert.True(Click(req, req.tsbExit))
        ' No closes the form without saving, after the one prompt.
        Assert.Equal(1, TestApp.TakeMessages().Count)
        ' The stored account is still the old one, held as bare digits.
        Assert.Equal("010000111010001100", StoredField(1, "$POSACCTCLSS:001"))

        req = OpenRequest(frm, frm.tsbInspect, 0)
        ' Without changes, Exit closes the form and asks nothing.
        Assert.True(Click(req, req.tsbExit))
        Assert.Empty(TestApp.TakeMessages())
        req = OpenRequest(frm, frm.tsbInspect, 0)
        EditCell(req, 3, 0, "01-3010-1110-1000-1100")
        TestApp.Answers.Enqueue(DialogResult.Yes)
        Assert.True(Click(req, req.tsbExit))
        Assert.Equal(1, TestApp.TakeMessages().Count)
        ' Yes saves before closing, and the new account is stored.
        Assert.Equal("013010111010001100", StoredField(1, "$POSACCTCLSS:001"))
    End Sub
End Class
