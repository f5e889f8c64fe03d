Imports System.Text.RegularExpressions

''' <summary>
''' Salary placement as the request form hosts it (Placement1, the form opened by Add or
''' Inspect in the main window), in both position-control modes: the mode is switched by the
''' POSCTL security record of the data copy. (The position picker is in RequestFormTests.)
''' </summary>
Public Class PlacementTests

    ''' <summary>Fresh data in enhanced or standard position control, the program started and
    ''' "New Position Requests" (HR01) opened from the tree.</summary>
    Private Shared Function OpenPanel(enhanced As Boolean) As frmMain
        Return TestApp.OpenPanel(Sub() TestApp.SetPositionControl(enhanced))
    End Function

    ''' <summary>Clicks a command that opens the request form and, once it is ready, runs work on
    ''' it on the UI thread and closes it.</summary>
    Private Shared Sub OnRequestForm(command As ToolStripItem, ready As Func(Of frmReqNewPosition, Boolean), work As Action(Of frmReqNewPosition))
        Dim req = TestApp.OpenModal(Sub() command.PerformClick(), ready)
        Try
            TestApp.Run(Sub() work(req))
        Finally
            TestApp.CloseModals()
        End Try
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
        OnRequestForm(main.tsbAdd, Function(req) req.txtReqNumber.Text <> "",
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
                ' No step chosen leaves no amount to check.
                Assert.True(p.ValidateStep(p.Step))
            End Sub)
    End Sub

    <Fact>
    Public Sub PlacementIsSavedWithTheRequestAndShownWhenItIsOpened()
        Dim main As frmMain = OpenPanel(True)
        OnRequestForm(main.tsbAdd, Function(req) req.txtReqNumber.Text <> "",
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
        OnRequestForm(main.tsbInspect, Function(req) req.txtReqNumber.Text = added.PadLeft(9, "0"c),
            Sub(req) shown = String.Join("|", req.Placement1.SalarySchedule, req.Placement1.Range, req.Placement1.Step, Squeeze(req.Placement1.CellAmount)))
        Assert.Equal("02|B   |03|23.35 H", shown)
    End Sub

End Class
