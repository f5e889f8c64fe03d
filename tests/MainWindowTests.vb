Imports System.IO
Imports System.Reflection
Imports TELTANORSystem.TELTANORNetBase

Public Class MainWindowTests
    Private Shared Function NodeTexts(nodes As TreeNodeCollection) As List(Of String)
        Dim texts As New List(Of String)
        For Each node As TreeNode In nodes
            texts.Add(node.Text & "|" & node.ImageKey & If(node.Nodes.Count > 0, "|" & node.IsExpanded, ""))
            texts.AddRange(NodeTexts(node.Nodes).Select(Function(t) "  " & t))
        Next
        Return texts
    End Function

    Private Shared Function FindNode(nodes As TreeNodeCollection, text As String) As TreeNode
        For Each node As TreeNode In nodes
            If node.Text = text Then Return node
            Dim found As TreeNode = FindNode(node.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Opens the entry as a double-click on it does.</summary>
    Friend Shared Sub OpenEntry(frm As frmMain, text As String)
        Dim node As TreeNode = FindNode(frm.treeAP.Nodes, text)
        frm.treeAP.SelectedNode = node
        Dim handler As MethodInfo = GetType(frmMain).GetMethod("treeAP_NodeMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        handler.Invoke(frm, {frm.treeAP, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 2, 0, 0)})
        TestApp.Pump()
    End Sub

    Private Shared Sub CloseMainWindowSettings(frm As frmMain)
        ' What closing the window does before FormClosed ends the program.
        Dim handler As MethodInfo = GetType(frmMain).GetMethod("frmMain_FormClosing", BindingFlags.NonPublic Or BindingFlags.Instance)
        handler.Invoke(frm, {frm, New FormClosingEventArgs(CloseReason.UserClosing, False)})
    End Sub

    <Fact>
    Public Sub StartShowsTheDistrictAndTheTreeOfTheMenuRecords()
        TestApp.ResetData()
        Dim frm As frmMain = TestApp.Start()
        TestApp.Run(Sub()
                        Assert.False(Application.OpenForms.OfType(Of frmWait).Any(Function(w) w.Visible))
                        Assert.Equal("HR Requisitions - 01 - Pelvotor Unified School Dist - TELTANOR/OASIS", frm.Text)
                        Assert.Equal("", frm.Controls.OfType(Of StatusStrip).Single.Items(0).Text)
                        Dim tree As List(Of String) = NodeTexts(frm.treeAP.Nodes)
                        ' Groups on three levels, all expanded; the omitted entry and the group
                        ' left empty by it are not there; an X entry carries the locked image.
                        Assert.Equal({"Position Requisitions|FOLDERCLOSED|True",
                                      "  New Position Requests|DOCOPTIONS",
                                      "  Replacement Position Requests|DOCOPTIONS",
                                      "  Position Change Requests|DOCLOCKED",
                                      "  Approvals|FOLDERCLOSED|True",
                                      "    Approval Queue|DOCOPTIONS",
                                      "    Approval Setup|FOLDERCLOSED|True",
                                      "      Routing Groups|DOCOPTIONS",
                                      "District Administration|FOLDERCLOSED|True",
                                      "  New Position Requests - All Districts|DOCLOCKED"}, tree)
                    End Sub)
    End Sub

    <Fact>
    Public Sub OpeningEntriesShowsThePanelTheNoAccessTextOrComingSoon()
        Dim frm As frmMain = TestApp.Start()
        TestApp.Run(Sub()
                        OpenEntry(frm, "New Position Requests - All Districts")
                        Assert.Equal("You do not have access to New Position Requests - All Districts", frm.Label1.Text)
                        Assert.False(frm.tsbView.Enabled)
                        OpenEntry(frm, "Replacement Position Requests")
                        Assert.Equal("Replacement Position Requests IS COMING SOON", frm.Label1.Text)
                        OpenEntry(frm, "New Position Requests")
                        Assert.True(frm.ctlReqNewPositionFund.Visible)
                        Assert.Same(frm.ctlReqNewPositionFund, frm.SplitContainer2.Panel1.Controls(0))
                        Assert.StartsWith("New Position Requests - 01 - ", frm.Text)
                        Assert.True(frm.tsbView.Enabled)
                        Assert.True(frm.tsbAdd.Enabled)
                        Assert.False(frm.tsbInspect.Enabled)
                    End Sub)
    End Sub

    <Fact>
    Public Sub SingleClickModeAndWindowPlaceAreKeptAcrossARestart()
        TestApp.ResetData()
        Dim frm As frmMain = TestApp.Start()
        TestApp.Run(Sub()
                        ' The default with nothing saved is single-click mode.
                        Assert.True(frm.tsmSingleClick.Checked)
                        Assert.Equal(Cursors.Hand, frm.treeAP.Cursor)
                        frm.tsmSingleClick.PerformClick()
                        Assert.Equal(Cursors.Default, frm.treeAP.Cursor)
                        Assert.False(frm.treeAP.HotTracking)
                        frm.Size = New Size(900, 600)
                        CloseMainWindowSettings(frm)
                    End Sub)
        frm = TestApp.Start()
        TestApp.Run(Sub()
                        Assert.False(frm.tsmSingleClick.Checked)
                        Assert.Equal(Cursors.Default, frm.treeAP.Cursor)
                        Assert.Equal(New Size(900, 600), frm.Size)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ClearSettingsOnExitClearsOnlyOnYes()
        TestApp.ResetData()
        Dim frm As frmMain = TestApp.Start()
        TestApp.Run(Sub()
                        frm.tsmSingleClick.PerformClick()
                        TestApp.Answers.Enqueue(DialogResult.No)
                        frm.tsmClearSettings.PerformClick()
                        CloseMainWindowSettings(frm)
                    End Sub)
        Assert.Contains("Are you sure you want to proceed?", String.Join("", TestApp.TakeMessages()))
        Assert.Equal("False", QSSXDSProxy.SettingValue("GENERAL", "frmMainSingleClick", "True"))

        TestApp.Run(Sub()
                        TestApp.Answers.Enqueue(DialogResult.Yes)
                        frm.tsmClearSettings.PerformClick()
                        CloseMainWindowSettings(frm)
                    End Sub)
        frm = TestApp.Start()
        Assert.True(TestApp.Run(Function() frm.tsmSingleClick.Checked))
    End Sub

    <Fact>
    Public Sub PrintScreenStatusAndAboutOpenTheirOutputs()
        TestApp.ResetData()
        Dim frm As frmMain = TestApp.Start()
        TestApp.Run(Sub()
                        frm.tsmPrintScreen.PerformClick()
                        Dim png As String = Directory.GetFiles(Path.Combine(TestApp.UserFolder, "temp"), "frmMain_*.png").Single
                        Assert.True(New FileInfo(png).Length > 0)

                        TELTANORGlobal.AddStatus(1, "status line from the test")
                        frm.tsmShowStatus.PerformClick()
                        Dim status As Form = Application.OpenForms("frmShowStatus")
                        Assert.Equal("HR Requisitions Client-Server Status", status.Text)
                        Dim lines = DirectCast(status.Controls("lstStatus"), ListBox).Items.Cast(Of String)
                        Assert.Contains(lines, Function(l) l.EndsWith("status line from the test"))
                        Assert.Contains(lines, Function(l) l.EndsWith("Session opened for HRCLERK"))
                        status.Close()

                        frm.tsmAbout.PerformClick()
                        Dim about As Form = Application.OpenForms("frmAbout")
                        Assert.StartsWith("About ", about.Text)
                        Assert.Contains(vbCrLf & "Version ", about.Controls("lblAbout").Text)
                        about.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub TheProgressBarShowsWhileAGLRequestRunsAndRepeatedRequestsStayQuick()
        Dim frm As frmMain = TestApp.Start()
        TestApp.Run(Sub()
                        Dim strip As StatusStrip = frm.Controls.OfType(Of StatusStrip).Single
                        Dim bar As ToolStripProgressBar = strip.Items.OfType(Of ToolStripProgressBar).Single
                        Dim shown As Boolean = False
                        AddHandler EntryPoint.GLSCB.Progress, Sub() shown = bar.Visible
                        Dim watch As Stopwatch = Stopwatch.StartNew
                        For i As Integer = 1 To 20
                            Assert.Equal("010000111010001100", GlobalServerCalls.GetResolvedAcctClassFromPseudoCode("01", "2026", "TCHREG"))
                        Next
                        Assert.True(watch.ElapsedMilliseconds < 5000, watch.ElapsedMilliseconds & " ms")
                        Assert.True(shown)
                        Assert.False(bar.Visible)
                    End Sub)
    End Sub
End Class
