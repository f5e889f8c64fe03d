Imports System.Reflection
Imports System.Text.RegularExpressions
Imports TELTANORSystem.TELTANORNetBase

''' <summary>
''' Salary placement (J25) as the request form hosts it (Placement1, the form opened by Add or
''' Inspect in the main window) and the position picker (J26), in both position-control modes:
''' the mode is switched by the POSCTL security record of the data copy.
''' </summary>
Public Class PlacementTests

    ''' <summary>Fresh data with the POSCTL parms starting "Y" (enhanced) or "N" (standard), the
    ''' program started and "New Position Requests" (HR01) opened from the tree.</summary>
    Private Shared Function OpenPanel(enhanced As Boolean) As frmMain
        TestApp.ResetData()
        Dim file As String = IO.Path.Combine(TestApp.DataFolder, "MF", "QSSCUSTM", "USERSEC256.dat")
        Dim lines As String() = IO.File.ReadAllLines(file)
        For i As Integer = 0 To lines.Length - 1
            If lines(i).Substring(6, 8) = "POSCTL  " Then lines(i) = lines(i).Substring(0, 14) & If(enhanced, "Y", "N") & lines(i).Substring(15)
        Next
        IO.File.WriteAllLines(file, lines)
        ' The security cache loads once per process: drop it so this data is read.
        MasterfileDataCache.QSSCUSTM_USERSEC256_CACHE.ClearMasterfiles()
        Dim main As frmMain = TestApp.Start()
        TestApp.Run(Sub()
                        Dim node As LinkNode = FindNode(main.treeAP.Nodes)
                        main.treeAP.SelectedNode = node
                        main.GetType.GetMethod("treeAP_NodeMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                            Invoke(main, {main.treeAP, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 2, 0, 0)})
                    End Sub)
        TestApp.TakeMessages()
        Return main
    End Function

    Private Shared Function FindNode(nodes As TreeNodeCollection) As LinkNode
        For Each n As TreeNode In nodes
            Dim ln = TryCast(n, LinkNode)
            If ln IsNot Nothing AndAlso ln.MasterFileID.Trim = "HR01" AndAlso ln.AccessFlag <> "X" Then Return ln
            Dim found = FindNode(n.Nodes)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Back to the seed's (enhanced) security record for the tests that follow.</summary>
    Private Shared Sub RestoreMode()
        TestApp.ResetData()
        MasterfileDataCache.QSSCUSTM_USERSEC256_CACHE.ClearMasterfiles()
    End Sub

    ''' <summary>Clicks a command that opens a dialog of type T and, in the dialog's own message
    ''' loop once it is ready, runs work on it and closes it.</summary>
    Private Shared Sub InDialog(Of T As Form)(command As ToolStripButton, ready As Func(Of T, Boolean), work As Action(Of T))
        Dim failure As Exception = Nothing
        Dim done As Boolean = False, returned As Boolean = False
        Dim deadline As DateTime = DateTime.Now.AddSeconds(10)
        Dim attempt As MethodInvoker = Nothing
        ' Posted messages come before timers: the work runs before TestApp answers the dialog, and
        ' the polling ends at the deadline so that a dialog that never gets ready is answered.
        attempt = Sub()
                      If returned OrElse DateTime.Now > deadline Then Exit Sub
                      Dim dlg As T = Application.OpenForms.OfType(Of T).FirstOrDefault
                      If dlg Is Nothing OrElse Not dlg.Visible OrElse Not ready(dlg) Then
                          EntryPoint.MainForm.BeginInvoke(attempt)
                          Exit Sub
                      End If
                      done = True
                      Try
                          work(dlg)
                      Catch ex As Exception
                          failure = ex
                      End Try
                      dlg.Close()
                  End Sub
        TestApp.Run(Sub()
                        EntryPoint.MainForm.BeginInvoke(attempt)
                        command.PerformClick()
                        returned = True
                    End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Assert.True(done, GetType(T).Name & " did not open")
    End Sub

    ''' <summary>The texts the user sees in the list, runs of blanks shown as one.</summary>
    Private Shared Function Texts(cbo As ComboBox) As String()
        Return cbo.Items.Cast(Of Object).Select(Function(i) Squeeze(cbo.GetItemText(i))).ToArray
    End Function

    Private Shared Function Squeeze(s As String) As String
        Return Regex.Replace(If(s, ""), " +", " ").Trim
    End Function

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub PlacementListsTheModesSchedulesRangesAndStepsAndShowsTheCellAmount(enhanced As Boolean)
        Dim main As frmMain = OpenPanel(enhanced)
        Try
            InDialog(Of frmReqNewPosition)(main.tsbAdd, Function(req) req.txtReqNumber.Text <> "",
                Sub(req)
                    Dim p As uctlPlacement = req.Placement1
                    Assert.Equal({"", "01 - Certificated Salary Schedule", "02 - Classified Salary Schedule"}, Texts(p.cboPlacementSS))

                    p.cboPlacementSS.SelectedIndex = 1
                    ' Enhanced ranges come with their names (D_PC_RANGE_DEF), standard ones are the matrix codes.
                    If enhanced Then
                        Assert.Equal({"", "I - Class I - BA", "II - Class II - BA+30"}, Texts(p.cboPlacementRange))
                    Else
                        Assert.Equal({"", "I", "II"}, Texts(p.cboPlacementRange))
                    End If

                    ' Step 04 has an amount in both tables but lies above the schedule's MaxStep 03.
                    p.cboPlacementRange.SelectedIndex = 1
                    Assert.Equal({"", "01 - 52000.00", "02 - 53800.00", "03 - 55600.00"}, Texts(p.cboPlacementStep))

                    p.cboPlacementStep.SelectedIndex = 2
                    Assert.Equal("53800.00 A", Squeeze(p.CellAmount))
                    Assert.Equal({"01", "I   ", "02"}, {p.SalarySchedule, p.Range, p.Step})

                    ' A step outside BegStep-MaxStep is refused: above (04) and below (schedule 02 begins at 02).
                    p.Step = "04"
                    Assert.Equal("00", p.Step)
                    Assert.Equal("", Squeeze(p.CellAmount))
                    p.SalarySchedule = "02"
                    p.Range = "A   "
                    Assert.Equal({"", "02 - 19.40", "03 - 20.30"}, Texts(p.cboPlacementStep))
                    p.Step = "01"
                    Assert.Equal("00", p.Step)
                End Sub)
        Finally
            RestoreMode()
        End Try
    End Sub

    <Fact>
    Public Sub PlacementIsSavedWithTheRequestAndShownWhenItIsOpened()
        Dim main As frmMain = OpenPanel(True)
        InDialog(Of frmReqNewPosition)(main.tsbAdd, Function(req) req.txtReqNumber.Text <> "",
            Sub(req)
                req.cboType.SelectedValue = "C"
                req.cboGroups.SelectedIndex = 1
                req.Placement1.cboPlacementSS.SelectedValue = "02"
                req.Placement1.cboPlacementRange.SelectedValue = "B   "
                req.Placement1.cboPlacementStep.SelectedValue = "03"
                req.tsbSave.PerformClick()
            End Sub)
        Dim added As String = TestApp.TakeMessages().Single(Function(m) m.StartsWith("New Request Number: ")).Substring(20)

        Dim grid = main.ctlReqNewPositionFund.grdMain
        TestApp.Run(Sub()
                        main.tsbView.PerformClick()
                        grid.GoToRow(Enumerable.Range(0, grid.RowCount).First(Function(r) CStr(grid.GetCellValue(0, r)) = added))
                    End Sub)
        Dim shown As String = Nothing
        InDialog(Of frmReqNewPosition)(main.tsbInspect, Function(req) req.txtReqNumber.Text = added.PadLeft(9, "0"c),
            Sub(req) shown = String.Join("|", req.Placement1.SalarySchedule, req.Placement1.Range, req.Placement1.Step, Squeeze(req.Placement1.CellAmount)))
        Assert.Equal("02|B   |03|23.35 H", shown)
    End Sub

    ''' <summary>The picker as the request form's Copy Position builds it (district and session year),
    ''' shown modeless so that it stays open after its message.</summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub PositionPickerListsTheDistrictsPositionsAndReportsTheChoice(enhanced As Boolean)
        OpenPanel(enhanced)
        Try
            TestApp.Run(Sub()
                            Dim picked As New List(Of String)
                            Dim picker As New frmGetPosition(TELTANORClass.UserDiNo, TELTANORClass.UserYear)
                            AddHandler picker.PositionSelected, Sub(number) picked.Add(number)
                            picker.Show()
                            Assert.Equal({"", "000001", "000002", "000003", "000004"}, Texts(picker.cboPosition).Select(Function(t) t.Split(" "c)(0)).ToArray)

                            picker.btnOK.PerformClick()
                            Assert.Equal({"You must select a position"}, TestApp.TakeMessages())
                            Assert.True(picker.Visible)
                            Assert.Empty(picked)

                            picker.cboPosition.SelectedIndex = 3
                            picker.btnOK.PerformClick()
                            Assert.Equal({"000003"}, picked)
                            Assert.True(picker.IsDisposed)

                            Dim cancelled As New frmGetPosition(TELTANORClass.UserDiNo, TELTANORClass.UserYear)
                            AddHandler cancelled.PositionSelected, Sub(number) picked.Add(number)
                            cancelled.Show()
                            cancelled.cboPosition.SelectedIndex = 1
                            cancelled.btnCancel.PerformClick()
                            Assert.True(cancelled.IsDisposed)
                            Assert.Equal({"000003"}, picked)
                        End Sub)
        Finally
            RestoreMode()
        End Try
    End Sub
End Class
