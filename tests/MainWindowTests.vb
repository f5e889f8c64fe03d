Imports System.IO
Imports System.Reflection
Imports TELTANORSystem.TELTANORNetBase

Public Class MainWindowTests
    ''' <summary>
    ''' Flattens the tree depth-first into one line per node: its text and image key, then its
    ''' expanded state only when it has children. Each nesting level adds two spaces, so a node
    ''' under a root's child reads "    Approval Queue|DOCOPTIONS", while a leaf never carries a
    ''' True or False.
    ''' </summary>
    Private Shared Function NodeTexts(nodes As TreeNodeCollection) As List(Of String)
        Dim texts As New List(Of String)
        For Each node As TreeNode In nodes
            texts.Add(node.Text & "|" & node.ImageKey & If(node.Nodes.Count > 0, "|" & node.IsExpanded, ""))
            ' The recursion indents every line of the children's list once more, so a node at
            ' depth d starts with 2*d spaces and the result stays in tree order.
            texts.AddRange(NodeTexts(node.Nodes).Select(Function(t) "  " & t))
        Next
        Return texts
    End Function

    ''' <summary>
    ''' The private FormClosing handler is called by reflection with a user close that isn't
    ''' cancelled. The settings are handled as on a real close, but the window stays open and
    ''' nothing ends the test process, so a later Start can read back what was saved.
    ''' </summary>
    Private Shared Sub CloseMainWindowSettings(frm As frmMain)
        ' What closing the window does before FormClosed ends the program.
        Dim handler As MethodInfo = GetType(frmMain).GetMethod("frmMain_FormClosing", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' The handler's signature is (sender, e), so the form passes itself as the sender.
        handler.Invoke(frm, {frm, New FormClosingEventArgs(CloseReason.UserClosing, False)})
    End Sub

    <Fact>
    Public Sub StartShowsTheWaitMessageThenTheDistrictAndTheTreeOfTheMenuRecords()
        TestApp.ResetData()
        ' The start is checked in two steps. The first checks the wait window right after
        ' EntryPoint.Start, then shows the main form and pumps messages so loading can finish. The
        ' second checks the settled state.
        TestApp.Run(Sub()
                        EntryPoint.Start({})
                        Assert.True(PELVOTOR.My.MyProject.Forms.frmWait.Visible)
                        Assert.Equal("Loading HR Requisitions ...", frmWait.WaitMessage)
                        EntryPoint.MainForm.Show()
                        TestApp.Pump()
                    End Sub)
        Dim frm As frmMain = EntryPoint.MainForm
        TestApp.Run(Sub()
                        Dim wait As frmWait = PELVOTOR.My.MyProject.Forms.frmWait
                        ' After the pump the wait window is hidden again, though not closed.
                        Assert.False(wait.Visible)
                        ' Only the user's or the code's close is turned into hiding; a shutdown closes it.
                        Dim shutdown As New FormClosingEventArgs(CloseReason.WindowsShutDown, False)
                        ' OnFormClosing is protected on Form, so it is reached by reflection on
                        ' the wait window itself; the assertion after it holds for a shutdown
                        ' reason only.
                        GetType(Form).GetMethod("OnFormClosing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(wait, {shutdown})
                        Assert.False(shutdown.Cancel)
                        ' A message never set paints nothing.
                        frmWait.WaitMessage = Nothing
                        ' A 10 by 10 bitmap supplies a Graphics to paint into. The check is only
                        ' that the picture box's protected OnPaint returns without throwing once
                        ' the message is Nothing.
                        Using canvas As New Bitmap(10, 10), g As Graphics = Graphics.FromImage(canvas)
                            GetType(Control).GetMethod("OnPaint", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(wait.picMessage, {New PaintEventArgs(g, wait.picMessage.ClientRectangle)})
                        End Using
                        Assert.Equal("HR Requisitions - 01 - Pelvotor Unified School Dist - TELTANOR/OASIS", frm.Text)
                        ' The first status strip item starts empty, and View, Add and Grid Output
                        ' stay disabled until an entry is opened.
                        Assert.Equal("", frm.Controls.OfType(Of StatusStrip).Single.Items(0).Text)
                        Assert.False(frm.tsbView.Enabled OrElse frm.tsbAdd.Enabled OrElse frm.tsbGridOutput.Enabled)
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
        TestApp.ResetData()
        Dim frm As frmMain = TestApp.Start()
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        TestApp.Run(Sub()
                        ' Double-click.
                        TestApp.OpenEntry(frm, "New Position Requests - All Districts")
                        Assert.Equal("You do not have access to New Position Requests - All Districts", frm.Label1.Text)
                        Assert.False(frm.tsbView.Enabled)
                        ' A single click, in the single-click mode of a start with nothing saved.
                        Dim node As TreeNode = TestApp.FindNode(frm.treeAP.Nodes, "Replacement Position Requests")
                        ' OnNodeMouseClick is protected on TreeView, so one left click is raised
                        ' by reflection. The entry chosen has no panel yet, hence the coming soon
                        ' text.
                        GetType(TreeView).GetMethod("OnNodeMouseClick", flags).Invoke(frm.treeAP, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
                        Assert.Equal("Replacement Position Requests IS COMING SOON", frm.Label1.Text)
                        ' Enter on the selected entry.
                        frm.treeAP.Focus()
                        frm.treeAP.SelectedNode = TestApp.FindNode(frm.treeAP.Nodes, "New Position Requests")
                        Dim enter As New KeyEventArgs(Keys.Enter)
                        ' The Enter key is sent as a down then an up event, as a real key press,
                        ' and the checks hold after both.
                        GetType(TreeView).GetMethod("OnKeyDown", flags).Invoke(frm.treeAP, {enter})
                        GetType(TreeView).GetMethod("OnKeyUp", flags).Invoke(frm.treeAP, {enter})
                        Assert.True(frm.ctlReqNewPositionFund.Visible)
                        ' The opened entry's control is shown as the first control of the split
                        ' container's first panel. The caption names the entry, View and Add are
                        ' enabled, and Inspect stays disabled.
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
                        ' Single-click mode puts a hand cursor on the tree. Clicking the menu item
                        ' turns the mode off, which restores the default cursor and stops hot
                        ' tracking.
                        Assert.Equal(Cursors.Hand, frm.treeAP.Cursor)
                        frm.tsmSingleClick.PerformClick()
                        Assert.Equal(Cursors.Default, frm.treeAP.Cursor)
                        Assert.False(frm.treeAP.HotTracking)
                        ' The new size and mode are written only by the closing handler called
                        ' next. The following Start rebuilds the window from them.
                        frm.Size = New Size(900, 600)
                        CloseMainWindowSettings(frm)
                    End Sub)
        ' A fresh Start keeps the mode off and restores the 900 by 600 size.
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
                        ' The queued answer is what the confirmation box returns. No leaves the
                        ' settings in place, so the closing handler stores single-click mode as
                        ' off.
                        TestApp.Answers.Enqueue(DialogResult.No)
                        frm.tsmClearSettings.PerformClick()
                        CloseMainWindowSettings(frm)
                    End Sub)
        ' The messages shown while running are collected and taken here; the confirmation question
        ' must be among them.
        Assert.Contains("Are you sure you want to proceed?", String.Join("", TestApp.TakeMessages()))
        ' The GENERAL section holds frmMainSingleClick as "False", the mode switched off above.
        Assert.Equal("False", QSSXDSProxy.SettingValue("GENERAL", "frmMainSingleClick", "True"))

        TestApp.Run(Sub()
                        ' With Yes the settings are cleared. After the close and a restart the
                        ' window comes back in the default single-click mode, so the menu item is
                        ' checked.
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
                        ' Print screen writes one frmMain_*.png into the user folder's temp
                        ' folder. Single fails if there is none or more than one, and a non-empty
                        ' file shows the image was written.
                        Dim png As String = Directory.GetFiles(Path.Combine(TestApp.UserFolder, "temp"), "frmMain_*.png").Single
                        Assert.True(New FileInfo(png).Length > 0)

                        ' The status window lists what the program logged: its masterfile cache's lines.
                        frm.tsmShowStatus.PerformClick()
                        ' Application.OpenForms finds the open status and about windows by form
                        ' name, so each can be checked and closed here.
                        Dim status As Form = Application.OpenForms("frmShowStatus")
                        Assert.Equal("HR Requisitions Client-Server Status", status.Text)
                        Dim lines = DirectCast(status.Controls("lstStatus"), ListBox).Items.Cast(Of String)
                        Assert.Contains(lines, Function(l) l.Contains("Masterfile Data Cache Start Serialize masterfiles"))
                        status.Close()

                        frm.tsmAbout.PerformClick()
                        Dim about As Form = Application.OpenForms("frmAbout")
                        Assert.Equal("About PELVOTOR", about.Text)
                        about.Close()
                    End Sub)
    End Sub

    ''' <summary>Runs xdotool (on the tests' display) and returns what it printed.</summary>
    Private Shared Function XDoTool(args As String) As String
        ' The tool is started directly with its output redirected, and the output is read to the
        ' end before waiting. This way a full output pipe can't stall the wait. For a search the
        ' text is one window id per line.
        Using tool As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output As String = tool.StandardOutput.ReadToEnd
            tool.WaitForExit()
            Return output
        End Using
    End Function

    <Fact>
    Public Sub ExitSavesTheSettingsClosesTheSessionAndEndsTheProgram()
        ' The program in a process of its own (Exit ends the process), from a copy of its folder.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pelvotor-exit-" & Process.GetCurrentProcess().Id)
        ' A folder left behind by an earlier run with the same process id is removed first,
        ' because File.Copy below throws when a target file exists.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        Dim seed As String = Path.Combine(bin, "data")
        ' Copies the assemblies, every file starting with PELVOTOR.exe, and the whole seed data
        ' tree. Each target keeps its path relative to the bin folder: bin/data/MF/stamps.txt
        ' becomes folder/data/MF/stamps.txt.
        For Each file As String In Directory.GetFiles(bin, "*.dll").Concat(Directory.GetFiles(bin, "PELVOTOR.exe*")).Concat(Directory.GetFiles(seed, "*", SearchOption.AllDirectories))
            Dim target As String = folder & file.Substring(bin.Length)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            IO.File.Copy(file, target)
        Next
        Dim sessions As String = Path.Combine(folder, "data", "sessions.txt")
        Const Caption As String = "^HR Requisitions - 01 - "
        ' The ids of windows already showing the caption are taken first, so the loop below only
        ' accepts a new window. The caption is a pattern anchored at the start of the title.
        Dim before As String() = XDoTool("search --name """ & Caption & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        ' The path is quoted so a temporary folder with spaces stays one argument to mono.
        Using program As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(folder, "PELVOTOR.exe") & """") With {.UseShellExecute = False})
            Try
                Dim window As String = Nothing
                ' Polls up to 600 times at 100 ms, about a minute, for a captioned window not in
                ' the earlier list.
                For i As Integer = 1 To 600
                    window = XDoTool("search --name """ & Caption & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Except(before).FirstOrDefault
                    If window IsNot Nothing Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Assert.NotNull(window)
                ' While the program runs, the sessions file holds exactly one line.
                Assert.Single(IO.File.ReadAllLines(sessions))
                Threading.Thread.Sleep(1000)
                ' F12 is sent to that window to exit, and the program must end within 30 seconds.
                XDoTool("key --window " & window & " F12")
                Assert.True(program.WaitForExit(30000), "the program did not end")
            Finally
                ' If an assertion fails while the program still runs, it is killed so it doesn't
                ' outlive the test.
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
        ' After the exit the sessions file is empty. The settings file of user HRCLERK holds
        ' single-click mode as True, the default of a start with nothing saved.
        Assert.Empty(IO.File.ReadAllLines(sessions))
        Dim settings As String() = IO.File.ReadAllLines(Path.Combine(folder, "UserData", "settings_HRCLERK.txt"))
        Assert.Contains("GENERAL|frmMainSingleClick=True", settings)
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>How many handlers the event of the GL callback holds.</summary>
    Private Shared Function Handlers(eventName As String) As Integer
        ' A VB event without custom accessors keeps its handlers in a private field named after
        ' the event with "Event" appended. Reading that field from the GL callback gives the
        ' combined delegate, and Nothing there means no handler.
        Dim field As FieldInfo = GetType(MySocketCallBack).GetField(eventName & "Event", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim handler = CType(field.GetValue(EntryPoint.GLSCB), [Delegate])
        Return If(handler Is Nothing, 0, handler.GetInvocationList.Length)
    End Function

    <Fact>
    Public Sub TheProgressBarShowsWhileAGLRequestRunsAndItsHandlersDoNotPileUp()
        TestApp.ResetData()
        Dim frm As frmMain = TestApp.Start()
        TestApp.Run(Sub()
                        Dim strip As StatusStrip = frm.Controls.OfType(Of StatusStrip).Single
                        Dim bar As ToolStripProgressBar = strip.Items.OfType(Of ToolStripProgressBar).Single
                        Dim shown As Boolean = False
                        ' The handler records whether the progress bar is visible while a Progress
                        ' event is raised. Delegates run in the order they were added, so it runs
                        ' after any handler the window already has.
                        Dim onProgress As MySocketCallBack.ProgressEventHandler = Sub() shown = bar.Visible
                        AddHandler EntryPoint.GLSCB.Progress, onProgress
                        ' Two identical requests run back to back, so handlers added per request
                        ' without removal would show up in the counts checked below.
                        For i As Integer = 1 To 2
                            Assert.Equal("010000111010001100", GlobalServerCalls.GetResolvedAcctClassFromPseudoCode("01", "2026", "TCHREG"))
                        Next
                        ' The test's own handler is removed first, so only the window's handlers
                        ' are counted. The bar was visible during a request and is hidden after
                        ' it.
                        RemoveHandler EntryPoint.GLSCB.Progress, onProgress
                        Assert.True(shown)
                        Assert.False(bar.Visible)
                        ' Between requests the window waits for the next start only.
                        Assert.Equal("1 0 1", $"{Handlers("StartProgress")} {Handlers("Progress")} {Handlers("CloseProgress")}")
                    End Sub)
    End Sub
End Class
