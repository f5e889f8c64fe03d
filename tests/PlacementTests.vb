Imports System.Text.RegularExpressions
Imports TELTANORSystem.TELTANORNetBase

''' <summary>
''' Salary placement (J25) and the position picker (J26) in both position-control modes, the mode
''' switched by the POSCTL security record of the data copy. The placement control is driven as a
''' plain instance set up as frmReqNewPosition's LoadDropdowns sets Placement1 (mode from the
''' security record, then district and fiscal year of the session).
''' </summary>
Public Class PlacementTests

    ''' <summary>Fresh data with the POSCTL parms starting "Y" (enhanced) or "N" (standard), the program started.</summary>
    Private Shared Sub StartInMode(enhanced As Boolean)
        TestApp.ResetData()
        Dim file As String = IO.Path.Combine(TestApp.DataFolder, "MF", "QSSCUSTM", "USERSEC256.dat")
        Dim lines As String() = IO.File.ReadAllLines(file)
        For i As Integer = 0 To lines.Length - 1
            If lines(i).Substring(6, 8) = "POSCTL  " Then lines(i) = lines(i).Substring(0, 14) & If(enhanced, "Y", "N") & lines(i).Substring(15)
        Next
        IO.File.WriteAllLines(file, lines)
        ' The security cache loads once per process: drop it so this data is read.
        MasterfileDataCache.QSSCUSTM_USERSEC256_CACHE.ClearMasterfiles()
        TestApp.Start()
    End Sub

    ''' <summary>Back to the seed's (enhanced) security record for the tests that follow.</summary>
    Private Shared Sub RestoreMode()
        TestApp.ResetData()
        MasterfileDataCache.QSSCUSTM_USERSEC256_CACHE.ClearMasterfiles()
    End Sub

    Private Shared Function NewPlacement(host As Form) As uctlPlacement
        Dim p As New uctlPlacement
        host.Controls.Add(p)
        host.Show()
        If UserSecurityManager.USERSEC_POSCTL.EnhancedMode Then
            p.Mode = uctlPlacement.PlacementMode.Enhanced
        Else
            p.Mode = uctlPlacement.PlacementMode.Standard
        End If
        p.District = TELTANORClass.UserDiNo
        p.FiscalYear = TELTANORClass.UserYear
        Return p
    End Function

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
    Public Sub PlacementListsTheModesScheduleRangesAndStepsAndShowsTheCellAmount(enhanced As Boolean)
        StartInMode(enhanced)
        Try
            TestApp.Run(Sub()
                            Dim host As New Form
                            Try
                                Dim p As uctlPlacement = NewPlacement(host)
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
                                Assert.Equal("53800.00", p.GetCellAmount())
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
                                p.Step = "03"
                                Assert.Equal("20.30 H", Squeeze(p.CellAmount))
                            Finally
                                host.Close()
                            End Try
                        End Sub)
        Finally
            RestoreMode()
        End Try
    End Sub

    <Fact>
    Public Sub StoredPlacementIsShownAgainAsTheRequestFormLoadsIt()
        StartInMode(True)
        TestApp.Run(Sub()
                        Dim host As New Form
                        Try
                            Dim p As uctlPlacement = NewPlacement(host)
                            p.cboPlacementSS.SelectedIndex = 2
                            p.cboPlacementRange.SelectedIndex = 2
                            p.cboPlacementStep.SelectedIndex = 2
                            Dim saved As String() = {p.SalarySchedule, p.Range, p.Step}
                            Assert.Equal({"02", "B   ", "03"}, saved)

                            ' LoadData reads each stored value with TrimEnd and sets the three properties.
                            Dim shown As uctlPlacement = NewPlacement(host)
                            shown.SalarySchedule = saved(0).TrimEnd
                            shown.Range = saved(1).TrimEnd
                            shown.Step = saved(2).TrimEnd
                            Assert.Equal(saved, {shown.SalarySchedule, shown.Range, shown.Step})
                            Assert.Equal("23.35 H", Squeeze(shown.CellAmount))
                        Finally
                            host.Close()
                        End Try
                    End Sub)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub PositionPickerListsTheDistrictsPositionsAndReportsTheChoice(enhanced As Boolean)
        StartInMode(enhanced)
        Try
            TestApp.Run(Sub()
                            Dim picked As New List(Of String)
                            Dim picker As New frmGetPosition(TELTANORClass.UserDiNo, TELTANORClass.UserYear)
                            AddHandler picker.PositionSelected, Sub(number) picked.Add(number)
                            picker.Show()
                            Assert.Equal({"", "000001", "000002", "000003", "000004"}, Texts(picker.cboPosition).Select(Function(t) t.Split(" "c)(0)).ToArray)

                            TestApp.TakeMessages()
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
