Imports System.IO
Imports System.Reflection
Imports Newtonsoft.Json.Linq
Imports System.Threading.Tasks

''' <summary>
''' The request search panel as the main window joins it, and the CallType=1 start.
''' Seed, district 01: 1 and 2 pending, 3 and 4 submitted; 1 and 3 certificated, requested by
''' MARIA LOPEZ; 2 and 4 at location 0020; district 02: 1 pending, 2 submitted. (Show is in
''' WorkflowTests.)
''' </summary>
Public Class PanelTests
    ''' <summary>
    ''' Non-public instance members: used to reach frmReqNewPosition's private _InitialLoad field
    ''' and DataGridView's protected OnMouseDown, neither of which the public API exposes.
    ''' </summary>
    Private Shared ReadOnly Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>The request numbers in the grid, in order.</summary>
    Private Shared Function Grid(frm As frmMain) As String
        ' Column 0 holds the request number, so the result reads like "1,2". An empty grid gives
        ' "", which the no-match search expects.
        Return TestApp.Run(Function() String.Join(",", frm.ctlReqNewPositionFund.grdMain.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value))))
    End Function

    ''' <summary>Chooses the entry shown with this text, as the user does.</summary>
    Private Shared Sub Pick(cb As ComboBox, shown As String)
        ' FindStringExact returns -1 when no entry has exactly this text, and SelectedIndex = -1
        ' clears the selection instead of throwing. A misspelt entry therefore shows up as a wrong
        ' grid, not an exception. Changing the index raises the same selection events a user's
        ' choice does.
        cb.SelectedIndex = cb.FindStringExact(shown)
    End Sub

    ''' <summary>Every criterion at its default, then set, then Retrieve (F3); the numbers found.</summary>
    Private Shared Function Search(frm As frmMain, criteria As Action(Of uctReqNewPosition)) As String
        ' Every criterion is put back first, so each call depends only on its own criteria and a
        ' test names just the one it narrows by. The reset status is "A", the value behind "All".
        ' That is not the panel's own default: a bare Retrieve lists only pending requests, while
        ' Search with no criteria lists all four.
        TestApp.Run(Sub()
                        Dim ctl = frm.ctlReqNewPositionFund
                        ctl.cboDistrict.SelectedValue = "01"
                        ctl.cboLocation.SelectedValue = ""
                        ctl.cboForFY.SelectedValue = ""
                        ctl.cboSearchInfo.SelectedValue = ""
                        ctl.cboStatus.SelectedValue = "A"
                        For Each t In {ctl.txtWarrLow, ctl.txtWarrHigh, ctl.txtPositionTitle, ctl.txtRequestedBy, ctl.txtAuditID}
                            t.Text = ""
                        Next
                        ' ZERO_DATE on both pickers leaves the date range open; the date search
                        ' sets both ends itself.
                        ctl.dtpStart.DateOnScreen = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker.ZERO_DATE
                        ctl.dtpEnd.DateOnScreen = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker.ZERO_DATE
                        ' The criteria run after the reset, so they override the defaults above.
                        criteria(ctl)
                        ' Retrieve is clicked inside the same Run, so the grid has been refilled
                        ' before Grid reads it in the next Run.
                        frm.tsbView.PerformClick()
                    End Sub)
        Return Grid(frm)
    End Function

    ''' <summary>Runs the command, which opens the request form, waits until the form has loaded,
    ''' returns what check reads from it and closes it (No to a save prompt). With start, the
    ''' program is started with these arguments instead (its start opens the form).</summary>
    Private Shared Function OnRequestForm(command As Action, check As Func(Of frmReqNewPosition, String), Optional start As String() = Nothing) As String
        ' Holds the program's start task only in the start-argument case. It stays Nothing for a
        ' command, so the Finally's ?.Wait skips it.
        Dim starting As Task(Of frmMain) = Nothing
        Try
            ' The form counts as loaded once this private flag is False. If the field were
            ' renamed, GetField would return Nothing and GetValue would throw, failing the test
            ' rather than hanging it.
            Dim initialLoad As FieldInfo = GetType(frmReqNewPosition).GetField("_InitialLoad", Flags)
            Dim loaded As Func(Of frmReqNewPosition, Boolean) = Function(x) Not CBool(initialLoad.GetValue(x))
            Dim req As frmReqNewPosition
            If start Is Nothing Then
                ' OpenModal runs the command and hands back the request form once loaded holds for
                ' it.
                req = TestApp.OpenModal(command, loaded)
            Else
                ' Registered before the start and cleared in the Finally, so it covers only this
                ' run.
                TestApp.KeepOpen.Add(GetType(frmReqNewPosition))
                ' The start runs on a pool thread so this thread is free to poll for the request
                ' form. The task is only waited on in the Finally, after the form has been closed.
                starting = Task.Run(Function() TestApp.Start(start))
                ' Both conditions are needed: a form that is already in OpenForms but still
                ' loading is not taken.
                req = TestApp.WaitFor(Function() Application.OpenForms.OfType(Of frmReqNewPosition).FirstOrDefault(Function(x) x.Visible AndAlso loaded(x)))
            End If
            Return TestApp.Run(Function() check(req))
        Finally
            ' In the Finally so that a failing check still closes the request form.
            TestApp.CloseModals()
            TestApp.KeepOpen.Clear()
            ' Waited on only after the form is closed. Task.Wait rethrows a failed start as an
            ' AggregateException.
            starting?.Wait()
        End Try
    End Function

    ''' <summary>
    ''' Mode, request number and position title, for example "UPDATE_MODE|000000002|Custodian". The
    ''' form shows the number zero-padded to nine digits, while the grid shows it bare.
    ''' </summary>
    Private Shared Function Shows(f As frmReqNewPosition) As String
        Return String.Join("|", f.Mode, f.txtReqNumber.Text, f.txtPositionName.Text)
    End Function

    ''' <summary>A right click on a row of the grid, as the user picks a row for the context menu.</summary>
    Private Shared Sub RightClickRow(frm As frmMain, row As Integer)
        TestApp.Run(Sub()
                        Dim g = frm.ctlReqNewPositionFund.grdMain
                        ' Column 1's rectangle in grid coordinates. The click lands 5 pixels
                        ' inside it, so the hit test finds that row.
                        Dim cell As Rectangle = g.GetCellDisplayRectangle(1, row, False)
                        ' OnMouseDown is protected, so it is invoked by reflection. The arguments
                        ' give a right button, one click, no wheel delta, and the point inside the
                        ' cell.
                        GetType(DataGridView).GetMethod("OnMouseDown", Flags).Invoke(g, {New MouseEventArgs(MouseButtons.Right, 1, cell.X + 5, cell.Y + 5, 0)})
                    End Sub)
        TestApp.Pump()
    End Sub

    <Fact>
    Public Sub RetrieveListsThePendingRequestsAndEachCriterionNarrowsTheGrid()
        ' The seed is edited before the panel opens: 3 and 4 get fiscal year 2027, and 2 and 4 get
        ' audit ID HRMGR. This way the FY and audit criteria each select a distinct pair.
        Dim frm = TestApp.OpenPanel(Sub() TestApp.EditRequests(Sub(reqs)
                                                   Request(reqs, "01", 3)("HrwfAppData").Single(Function(f) CStr(f("FieldName")) = "$POSFY")("FieldData") = "2027"
                                                   Request(reqs, "01", 4)("HrwfAppData").Single(Function(f) CStr(f("FieldName")) = "$POSFY")("FieldData") = "2027"
                                                   Request(reqs, "01", 2)("AuditId") = "HRMGR"
                                                   Request(reqs, "01", 4)("AuditId") = "HRMGR"
                                               End Sub))
        ' The panel's own defaults, status pending as Clear sets it, list only 1 and 2 of district
        ' 01.
        TestApp.Run(Sub() frm.tsbView.PerformClick())
        Assert.Equal("1,2", Grid(frm))
        ' Row 0 in column order: number, type, requested by, title, description, FY, location,
        ' audit ID, status. These are the same columns the grid output header names. Request 1
        ' keeps FY 2026 and HRCLERK because only requests 2 to 4 were edited.
        Assert.Equal("1|Certificated|MARIA LOPEZ|Mathematics Teacher|Additional math section for grade 9|2026|0030|HRCLERK|P",
                     TestApp.Run(Function() String.Join("|", frm.ctlReqNewPositionFund.grdMain.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))))

        ' "All" is the value Search already resets to, so this equals a search with no criteria.
        Assert.Equal("1,2,3,4", Search(frm, Sub(c) Pick(c.cboStatus, "All")))
        Assert.Equal("3,4", Search(frm, Sub(c) Pick(c.cboStatus, "Submitted")))
        ' The bounds compare request numbers and include both ends: 2..3 returns exactly 2 and 3,
        ' whatever their status.
        Assert.Equal("2,3", Search(frm, Sub(c)
                                            c.txtWarrLow.Text = "2"
                                            c.txtWarrHigh.Text = "3"
                                        End Sub))
        ' The entry is found by its shown text, code and name, while the selected value is the
        ' code.
        Assert.Equal("2,4", Search(frm, Sub(c) Pick(c.cboLocation, "0020 - Lincoln Elementary")))
        ' Only the two requests edited to 2027 match.
        Assert.Equal("3,4", Search(frm, Sub(c) Pick(c.cboForFY, "2027")))
        Assert.Equal("1,3", Search(frm, Sub(c) Pick(c.cboSearchInfo, "Certificated")))
        Assert.Equal("2,4", Search(frm, Sub(c) Pick(c.cboSearchInfo, "Classified")))
        ' "the" matches "Mathematics Teacher" and also "Speech Therapist", whose only "the" is
        ' "The" with a capital. The title match is therefore by part of the text and ignores case.
        Assert.Equal("1,3", Search(frm, Sub(c) c.txtPositionTitle.Text = "the"))
        ' "maria" finds "MARIA LOPEZ": again a part match that ignores case.
        Assert.Equal("1,3", Search(frm, Sub(c) c.txtRequestedBy.Text = "maria"))
        Assert.Equal("2,4", Search(frm, Sub(c) c.txtAuditID.Text = "HRMGR"))
        Assert.Equal("2,3", Search(frm, Sub(c)
                                            ' The range 15 January to 5 February 2026 selects 2
                                            ' and 3.
                                            c.dtpStart.DateOnScreen = #1/15/2026#
                                            c.dtpEnd.DateOnScreen = #2/5/2026#
                                        End Sub))
        ' District 02's requests 1 (pending) and 2 (submitted) both show, since status is All.
        Assert.Equal("1,2", Search(frm, Sub(c) Pick(c.cboDistrict, "02 - Teltanor Valley Elementary")))
        ' No match leaves the grid empty.
        Assert.Equal("", Search(frm, Sub(c) c.txtPositionTitle.Text = "no such title"))
        ' None of the searches above, including the empty one, put up a message.
        Assert.Empty(TestApp.TakeMessages())
    End Sub

    <Fact>
    Public Sub ASingleMatchOpensTheRequestAtOnce()
        Dim frm = TestApp.OpenPanel()
        ' "custodian" matches only request 2. The single-row result opens that request at once in
        ' update mode, so the search itself is the command that opens the form.
        Dim seen = OnRequestForm(Sub() Search(frm, Sub(c) c.txtPositionTitle.Text = "custodian"), AddressOf Shows)
        Assert.Equal("UPDATE_MODE|000000002|Custodian", seen)
        ' After the form closes, the grid still holds the one matching row.
        Assert.Equal("2", Grid(frm))
    End Sub

    <Fact>
    Public Sub ClearPutsTheCriteriaBackToTheDefaultsAndEmptiesTheGrid()
        Dim frm = TestApp.OpenPanel()
        Dim ctl = frm.ctlReqNewPositionFund
        ' District 02 with requested by "jane" and a start date still lists 1 and 2. These
        ' criteria are set so Clear has something to undo.
        Assert.Equal("1,2", Search(frm, Sub(c)
                                            Pick(c.cboDistrict, "02 - Teltanor Valley Elementary")
                                            c.txtRequestedBy.Text = "jane"
                                            c.dtpStart.DateOnScreen = #1/1/2026#
                                        End Sub))
        ' Set outside Search so that they are still in place when Clear runs.
        TestApp.Run(Sub()
                        Pick(ctl.cboSearchInfo, "Classified")
                        Pick(ctl.cboStatus, "Submitted")
                        Pick(ctl.cboLocation, "0020 - Lincoln Elementary")
                        Pick(ctl.cboForFY, "2027")
                    End Sub)
        ' With rows in the grid, Inspect and Copy are enabled.
        Assert.True(TestApp.Run(Function() frm.tsbInspect.Enabled AndAlso frm.tsbCopy.Enabled))
        TestApp.Run(Sub() frm.tsmClearSelection.PerformClick())
        ' District 01, empty search info, status P (pending), empty requested-by, a start date not
        ' after 2000, and empty FY.
        Assert.Equal("01||P||False|", TestApp.Run(Function() String.Join("|", ctl.cboDistrict.SelectedValue, ctl.cboSearchInfo.SelectedValue,
            ctl.cboStatus.SelectedValue, ctl.txtRequestedBy.Text, ctl.dtpStart.DateOnScreen > #1/1/2000#, ctl.cboForFY.SelectedValue)))
        ' Location is compared trimmed, so blank padding in the empty entry's value does not
        ' matter.
        Assert.Equal("", TestApp.Run(Function() ctl.cboLocation.SelectedValue.ToString.Trim))
        Assert.Equal("", Grid(frm))
        ' With the grid empty, Inspect and Copy go off.
        Assert.False(TestApp.Run(Function() frm.tsbInspect.Enabled OrElse frm.tsbCopy.Enabled))
        TestApp.Run(Sub() frm.tsbView.PerformClick())
        ' Retrieve after Clear uses the restored defaults: the pending requests of district 01.
        Assert.Equal("1,2", Grid(frm))
    End Sub

    <Fact>
    Public Sub GridOutputWritesTheRowsToTheGridsSaveLocation()
        Dim frm = TestApp.OpenPanel()
        Search(frm, Sub(c) Pick(c.cboStatus, "Submitted"))
        ' Run at once on the submitted requests 3 and 4.
        TestApp.Run(Sub() frm.tsbGridOutput.PerformClick())
        ' Single fails unless exactly one CSV is in the user's temp folder.
        Dim file As String = Directory.GetFiles(Path.Combine(TestApp.UserFolder, "temp"), "*.csv").Single
        ' The header is the grid's column texts and each row is written as the grid shows it.
        ' Status appears as its code, O for submitted.
        Assert.Equal({"Req No,Type,Requested By,Position Title,Description,For FY,Loc,Audit ID,Status",
                      "3,Certificated,MARIA LOPEZ,Speech Therapist,Speech therapist for special education,2026,0010,HRCLERK,O",
                      "4,Classified,TOM WELLS,Instructional Aide,Classroom aide for grade 2,2026,0020,HRCLERK,O"},
                     IO.File.ReadAllLines(file))
        ' The first status strip item reports the full path of the file written.
        Assert.Equal("Grid output saved to " & file, TestApp.Run(Function() frm.Controls.OfType(Of StatusStrip).Single.Items(0).Text))
    End Sub

    <Fact>
    Public Sub SubmitOnAPendingRowMovesItToSubmitted()
        Dim frm = TestApp.OpenPanel()
        Dim ctl = frm.ctlReqNewPositionFund
        ' The default Retrieve lists 1 and 2, so row 1 is request 2.
        TestApp.Run(Sub() frm.tsbView.PerformClick())
        RightClickRow(frm, 1)
        ' On a pending row Submit is on and Show is off.
        Assert.Equal("2|True|False", TestApp.Run(Function() $"{ctl.SelectedRequestNumber}|{ctl.cmnuSubmit.Enabled}|{ctl.cmnuShow.Enabled}"))
        TestApp.Run(Sub() ctl.cmnuSubmit.PerformClick())
        Assert.Equal({"Status Updated."}, TestApp.TakeMessages())
        ' Request 2 has left the pending list.
        Assert.Equal("1", Search(frm, Sub(c) Pick(c.cboStatus, "Pending")))
        TestApp.TakeMessages()
        ' It now sits first among the submitted requests, so row 0 below is request 2.
        Assert.Equal("2,3,4", Search(frm, Sub(c) Pick(c.cboStatus, "Submitted")))
        RightClickRow(frm, 0)
        ' On a submitted row the menu turns around: Submit is off and Show is on.
        Assert.Equal("2|False|True", TestApp.Run(Function() $"{ctl.SelectedRequestNumber}|{ctl.cmnuSubmit.Enabled}|{ctl.cmnuShow.Enabled}"))
    End Sub

    <Fact>
    Public Sub ReadAccessAllowsNoAddOrCopy()
        Dim frm = TestApp.OpenPanel(Sub()
                                Dim file As String = Path.Combine(TestApp.DataFolder, "api", "menu.json")
                                Dim menu = JArray.Parse(IO.File.ReadAllText(file))
                                ' Access "R" is set on the menu entry that opens the panel, before
                                ' the program starts.
                                menu.Single(Function(m) CStr(m("Description")) = "New Position Requests")("AccessFlag") = "R"
                                IO.File.WriteAllText(file, menu.ToString)
                            End Sub)
        Dim buttons As Func(Of String) = Function() $"{frm.tsbView.Enabled} {frm.tsbClearSelection.Enabled} {frm.tsbGridOutput.Enabled} {frm.tsbAdd.Enabled} {frm.tsbCopy.Enabled} {frm.tsmAdd.Enabled} {frm.tsmCopy.Enabled}"
        ' Order: Retrieve, Clear, Grid output, then Add and Copy on the toolbar and Add and Copy
        ' on the menu.
        Assert.Equal("True True True False False False False", TestApp.Run(buttons))
        TestApp.Run(Sub() frm.tsbView.PerformClick())
        Assert.Equal("1,2", Grid(frm))
        ' Even with rows in the grid, which enable Copy under full access, Add and Copy stay off.
        Assert.Equal("True True True False False False False", TestApp.Run(buttons))
    End Sub

    <Fact>
    Public Sub CallTypeOneStartOpensTheRequestGivenAndLeavesThePanelsCommandsOn()
        ' Fresh data here, because this test starts the program itself rather than through
        ' OpenPanel.
        TestApp.ResetData()
        ' No command: the arguments CallType=1 and ReqNo=3 make the start open request 3.
        Dim seen = OnRequestForm(Nothing, AddressOf Shows, {"CallType=1", "ReqNo=3"})
        Assert.Equal("UPDATE_MODE|000000003|Speech Therapist", seen)
        Dim frm = EntryPoint.MainForm
        Dim ctl = frm.ctlReqNewPositionFund
        ' The panel is filled as if searched with range 3..3 and status A, so its grid holds
        ' request 3 alone.
        Assert.Equal("3|3|A|3", TestApp.Run(Function() String.Join("|", ctl.txtWarrLow.Text, ctl.txtWarrHigh.Text, ctl.cboStatus.SelectedValue, Grid(frm))))
        Assert.StartsWith("New Position Requests - 01 - ", TestApp.Run(Function() frm.Text))
        ' F3 and Shift+F11 work on the panel once the request form is closed.
        TestApp.Run(Sub()
                        ' Only the low bound changes. High stays 3 and status stays A, so requests
                        ' 2 and 3 come back.
                        ctl.txtWarrLow.Text = "2"
                        frm.tsmView.PerformClick()
                    End Sub)
        Assert.Equal("2,3", Grid(frm))
        TestApp.Run(Sub() frm.tsmGridOutput.PerformClick())
        ' The menu's grid output writes one CSV, just as the toolbar button does.
        Assert.Single(Directory.GetFiles(Path.Combine(TestApp.UserFolder, "temp"), "*.csv"))
    End Sub
End Class
