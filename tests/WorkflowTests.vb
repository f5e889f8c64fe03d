Imports System.IO
Imports Newtonsoft.Json.Linq

''' <summary>The workflow view as the search panel's Show opens it.</summary>
Public Class WorkflowTests
    ''' <summary>Fresh data (changed by prepare), the program started, "New Position Requests"
    ''' (HR01) opened from the tree and the district's requests retrieved with status All.</summary>
    Private Shared Function SearchAll(Optional prepare As Action = Nothing, Optional district As String = "01") As uctReqNewPosition
        ' OpenPanel copies fresh data and runs prepare before the program starts, so edits that
        ' prepare makes to the data copy are what the program reads.
        Dim ctl = TestApp.OpenPanel(prepare).ctlReqNewPositionFund
        ' The district and status are set before PerformSearch so that the search uses them; "A"
        ' is the status value that the summary calls All.
        TestApp.Run(Sub()
                        ctl.cboDistrict.SelectedValue = district
                        ctl.cboStatus.SelectedValue = "A"
                        ctl.PerformSearch()
                    End Sub)
        ' Lets the message loop handle work queued by the search before the panel is handed to the
        ' test.
        TestApp.Pump()
        Return ctl
    End Function

    ''' <summary>Moves the panel's grid to request no through its own navigation (which sets the
    ''' context menu's Submit/Show for the row).</summary>
    Private Shared Sub SelectRequest(ctl As uctReqNewPosition, no As Integer)
        ' Steps forward from the first row until the number matches or Next is disabled at the
        ' last row, so a missing number ends the loop and the assert reports it. For example,
        ' request 3 with rows 1 to 4 takes First, Next and Next.
        TestApp.Run(Sub()
                        ctl.MoveToFirstInGrid()
                        Do While ctl.SelectedRequestNumber <> CStr(no) AndAlso ctl.NextButtonEnabled
                            ctl.MoveToNextInGrid()
                        Loop
                        ' The comparison is done on text, so request 3 must show exactly "3".
                        Assert.Equal(CStr(no), ctl.SelectedRequestNumber)
                    End Sub)
    End Sub

    ''' <summary>Selects request no and clicks Show; while the (modal) view is up, runs check on
    ''' it (all kinds of lines shown first unless asked to keep the choices), then closes it with
    ''' its Close item (F12).</summary>
    Private Shared Sub Show(ctl As uctReqNewPosition, no As Integer, check As Action(Of frmShowHRWF), Optional keepChoices As Boolean = False)
        SelectRequest(ctl, no)
        ' Both flags are written by the posted delegate, which runs inside the view's modal loop,
        ' and are read only after the click returns.
        Dim failure As Exception = Nothing
        Dim seen As Boolean = False
        TestApp.Run(Sub()
                        Assert.True(ctl.cmnuShow.Enabled, "Show is offered for a request that is not pending")
                        ' Posted before the click, so it runs in the dialog's own message loop.
                        ctl.BeginInvoke(New MethodInvoker(
                            Sub()
                                ' The posted delegate runs once the view's modal loop pumps
                                ' messages. If cmnuShow opened no view, it exits and seen stays
                                ' False for the final assert.
                                Dim view = Application.OpenForms.OfType(Of frmShowHRWF).FirstOrDefault
                                If view Is Nothing Then Exit Sub
                                seen = True
                                ' The check is caught so that mnuExit still runs when it fails;
                                ' otherwise the modal view would stay open and PerformClick would
                                ' never return.
                                Try
                                    If Not keepChoices Then
                                        ' Ticking all three boxes puts every kind of line into
                                        ' lstData, whatever choices the view opened with.
                                        view.chkHistory.Checked = True
                                        view.chkApprove.Checked = True
                                        view.chkChange.Checked = True
                                    End If
                                    check(view)
                                Catch ex As Exception
                                    failure = ex
                                End Try
                                view.mnuExit.PerformClick()
                            End Sub))
                        ' This click returns only after the view closes, which is why the check
                        ' had to be posted before it.
                        ctl.cmnuShow.PerformClick()
                    End Sub)
        ' The failure is rethrown on the test thread, with the original exception kept as the
        ' inner exception.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Assert.True(seen, "the workflow view did not open")
    End Sub

    Private Shared Function Lines(view As frmShowHRWF) As List(Of String)
        ' Each item in lstData is one displayed line, read as text.
        Return view.lstData.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToList
    End Function

    ''' <summary>The index of the first line holding each text, in the order given.</summary>
    Private Shared Sub AssertInOrder(lines As List(Of String), ParamArray texts() As String)
        ' last starts at -1 so the first text may sit at index 0. A missing text gets index -1,
        ' which never passes i > last. Only the first occurrence counts: with lines A, B, A, the
        ' order A then B passes, but B then A fails (1, then 0).
        Dim last As Integer = -1
        For Each t In texts
            Dim i As Integer = lines.FindIndex(Function(l) l.Contains(t))
            Assert.True(i > last, $"'{t}' at line {i}, after line {last}:{vbLf}{String.Join(vbLf, lines)}")
            last = i
        Next
    End Sub

    Private Shared Function Setting(key As String) As String
        ' Single throws unless exactly one settings file and exactly one matching GENERAL line
        ' exist. The value is the text after the first "=", up to any second "=".
        Dim file As String = Directory.GetFiles(TestApp.UserFolder, "settings_*.txt").Single
        Return IO.File.ReadAllLines(file).Single(Function(l) l.StartsWith("GENERAL|" & key & "=")).Split("="c)(1)
    End Function

    <Fact>
    Public Sub ShowListsHistoryApproversAndChangesOfAnUpdatedAndSubmittedRequest()
        ' Request 1's routing group (CERTNP) given eleven steps, so sequence 10 and 11 follow 9.
        Dim ctl = SearchAll(Sub()
                                Dim groupsFile As String = Path.Combine(TestApp.DataFolder, "api", "groups.json")
                                Dim groups = JArray.Parse(IO.File.ReadAllText(groupsFile))
                                ' Each added step has sequence n, queue "STEP n" and the one
                                ' member "Un", which the view later lists as "STEP n" followed by
                                ' "Un".
                                For n As Integer = 4 To 11
                                    CType(groups(0)("Steps"), JArray).Add(JObject.FromObject(New With {.Seq = n, .Queue = "STEP " & n, .Rule = "ANY ONE",
                                        .Members = {New With {.UserId = "U" & n, .Name = "User " & n}}}))
                                Next
                                IO.File.WriteAllText(groupsFile, groups.ToString)
                            End Sub)

        ' A field changed in the request form (Inspect) and saved.
        SelectRequest(ctl, 1)
        ' OpenModal keeps frmReqNewPosition from being answered. It waits until the form shows
        ' "000000001", meaning request 1 has loaded.
        Dim req = TestApp.OpenModal(Of frmReqNewPosition)(Sub() EntryPoint.MainForm.tsbInspect.PerformClick(), Function(f) f.txtReqNumber.Text = "000000001")
        TestApp.Run(Sub()
                        req.txtPositionName.Text = "ALGEBRA TEACHER"
                        ' Any message box that the save raises is answered Yes by the watcher and
                        ' recorded.
                        req.tsbSave.PerformClick()
                    End Sub)
        ' After closing, the panel is searched again so that its grid shows the saved request.
        TestApp.CloseModals()
        TestApp.Run(Sub() ctl.PerformSearch())
        ' Submitted from the panel's context menu.
        SelectRequest(ctl, 1)
        ' Drops the messages recorded so far so that the next assert sees only the submit's.
        TestApp.TakeMessages()
        TestApp.Run(Sub() ctl.cmnuSubmit.PerformClick())
        Assert.Equal({"Status Updated."}, TestApp.TakeMessages())
        TestApp.Run(Sub() ctl.PerformSearch())

        Show(ctl, 1, Sub(v)
                         Assert.Equal("1 - Additional math section for grade 9", v.lblReqNo.Text)
                         Dim l = Lines(v)
                         ' STEP 9 must come before STEP 10 and STEP 11, an order that a plain text
                         ' sort would reverse.
                         AssertInOrder(l, "REQUESTOR", "$POSTITLE", "STATUS", "SITE PRINCIPAL", "Authorized Approvers:", "PRIVERA", "LCHEN",
                                       "HR DIRECTOR", "DBROOKS", "BUSINESS OFFICE", "SORTIZ", "KPATEL",
                                       "STEP 9", "U9", "STEP 10", "U10", "STEP 11", "U11")
                         Assert.Contains("SUBMITTED", l.Single(Function(x) x.Contains("REQUESTOR")))
                         Assert.Contains("PENDING", l.Single(Function(x) x.Contains("SITE PRINCIPAL")))
                         Dim change = l(l.FindIndex(Function(x) x.Contains("$POSTITLE")))
                         Assert.Matches("FM: Mathematics Teacher +TO: ALGEBRA TEACHER$", change)
                         ' The line just above the changed field is its "Chgd By" header, naming
                         ' HRCLERK as the user who saved it.
                         Assert.StartsWith("  Chgd By:  HRCLERK", l(l.FindIndex(Function(x) x.Contains("$POSTITLE")) - 1))
                         Assert.Matches("FM: P +TO: O$", l.Single(Function(x) x.Contains("STATUS")))
                     End Sub)
    End Sub

    <Fact>
    Public Sub ShowOnARequestOfAnotherDistrictListsThatRequestsLines()
        Dim ctl = SearchAll(district:="02")
        Show(ctl, 2, Sub(v)
                         Assert.Equal("HR Requests - 01 - Pelvotor Unified School Dist - TELTANOR/OASIS", v.Text)
                         Assert.Equal("2 - Driver for the new east route", v.lblReqNo.Text)
                         Dim l = Lines(v)
                         AssertInOrder(l, "REQUESTOR", "STATUS", "HR OFFICE", "Authorized Approvers:", "CLANE", "SUPERINTENDENT", "MHALE")
                         ' AYOUNG belongs to request 2 of district 01, as the navigation test
                         ' shows, so its absence shows the lines came from district 02's request
                         ' 2.
                         Assert.DoesNotContain(l, Function(x) x.Contains("AYOUNG"))

                         ' The view is itself modal, so without KeepOpen the watcher would close
                         ' it while answering the attachments window. It is removed again so that
                         ' closing works as usual.
                         TestApp.KeepOpen.Add(GetType(frmShowHRWF))
                         v.tsbAttachments.PerformClick()
                         TestApp.KeepOpen.Remove(GetType(frmShowHRWF))
                         ' The only recorded text is the attachments window's.
                         Assert.Equal({"Attachments - Request 2 (district 02, 2026)"}, TestApp.TakeMessages())
                     End Sub)
    End Sub

    <Fact>
    Public Sub CheckBoxesFilterEachKindAndAreSavedOnClose()
        ' The default district is "01".
        Dim ctl = SearchAll()
        ' Each line's kind by its layout: history "01  ...", change "  Chgd By:" and "     field", approvers the rest.
        Dim kinds As Func(Of frmShowHRWF, String) =
            Function(v) String.Join(" ", {"History", "Approvers", "Changes"}.Select(Function(k) k & "=" & Lines(v).Where(
                Function(x) k = If(x.StartsWith("01  "), "History", If(x.StartsWith("  Chgd By:") OrElse x.StartsWith("     "), "Changes", "Approvers"))).Count))
        Show(ctl, 3, Sub(v)
                         ' With all boxes ticked, request 3 shows every kind; each box below hides
                         ' only its own kind.
                         Assert.Equal("History=4 Approvers=8 Changes=4", kinds(v))
                         v.chkHistory.Checked = False
                         Assert.Equal("History=0 Approvers=8 Changes=4", kinds(v))
                         v.chkHistory.Checked = True
                         v.chkApprove.Checked = False
                         Assert.Equal("History=4 Approvers=0 Changes=4", kinds(v))
                         v.chkChange.Checked = False
                         Assert.Equal("History=4 Approvers=0 Changes=0", kinds(v))
                         v.chkHistory.Checked = False
                         Assert.Empty(Lines(v))
                         ' History is ticked again before closing, so Y, N, N is saved.
                         v.chkHistory.Checked = True
                     End Sub)
        ' These settings are written when the view closes and match the box states at that moment.
        Assert.Equal({"Y", "N", "N"}, {Setting("frmShowHistory"), Setting("frmShowApprovers"), Setting("frmShowChangeLog")})
        ' The next view opens with the choices made, and putting them back is saved too.
        Show(ctl, 4, Sub(v)
                         Assert.False(v.chkApprove.Checked OrElse v.chkChange.Checked)
                         ' keepChoices leaves the saved choices in place, so only history lines
                         ' show for request 4.
                         Assert.Equal("History=3 Approvers=0 Changes=0", kinds(v))
                         v.chkApprove.Checked = True
                         v.chkChange.Checked = True
                         Assert.Equal("History=3 Approvers=5 Changes=2", kinds(v))
                     End Sub, keepChoices:=True)
        ' Ticking the boxes back during the second view is saved in the same way.
        Assert.Equal({"Y", "Y", "Y"}, {Setting("frmShowHistory"), Setting("frmShowApprovers"), Setting("frmShowChangeLog")})
    End Sub

    <Fact>
    Public Sub NavigationReloadsFromThePanelGridAndPrintWorks()
        Dim ctl = SearchAll()
        ' The text lists the enabled state of First, Previous, Next and Last, in that order.
        Dim buttons As Func(Of frmShowHRWF, String) = Function(v) $"{v.tsbFirst.Enabled} {v.tsbPrevious.Enabled} {v.tsbNext.Enabled} {v.tsbLast.Enabled}"
        Show(ctl, 4, Sub(v)
                         ' Request 4 is the last grid row, so Next and Last are disabled.
                         Assert.Equal("True True False False", buttons(v))
                         ' Previous loads request 3 from the panel's grid, with its own change
                         ' lines.
                         v.tsbPrevious.PerformClick()
                         Assert.Equal("3 - Speech therapist for special education", v.lblReqNo.Text)
                         Assert.Contains(Lines(v), Function(x) x.Contains("$POSHRSDAY"))
                         Assert.Equal("True True True True", buttons(v))
                         ' The menu item tsmFirst navigates like the toolbar button.
                         v.tsmFirst.PerformClick()
                         Assert.Equal("1 - Additional math section for grade 9", v.lblReqNo.Text)
                         Assert.DoesNotContain(Lines(v), Function(x) x.Contains("$POSHRSDAY"))
                         Assert.Equal("False False True True", buttons(v))
                         v.tsbNext.PerformClick()
                         Assert.StartsWith("2 - ", v.lblReqNo.Text)
                         Assert.Contains(Lines(v), Function(x) x.Contains("Alex Young"))
                         v.tsbLast.PerformClick()
                         Assert.StartsWith("4 - ", v.lblReqNo.Text)
                         Assert.Equal("True True False False", buttons(v))

                         ' Printing leaves exactly one frmShowHRWF_*.png in the user folder's temp
                         ' folder.
                         v.mnuPrint.PerformClick()
                     End Sub)
        Assert.Single(Directory.GetFiles(Path.Combine(TestApp.UserFolder, "temp"), "frmShowHRWF_*.png"))
    End Sub
End Class
