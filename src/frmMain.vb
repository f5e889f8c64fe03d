' Main window that builds a navigation tree from link records fetched from a web service and hosts
' the requisition user control for HR01 nodes. A node is activated by a double click, by Enter in
' the tree, or by a single click when single-click mode is on; activation stores it in
' holdSelectedNode and swaps the right-hand panel content. Every toolbar button and menu action
' branches on that held node's master file ID and forwards the action to the one shared
' requisition control. EnableDisableFields runs after each action and on grid row changes, so
' button states follow the node's access flag and the grid contents. Load runs security, status
' strip, icons, settings and then the tree, in that order; closing saves settings first and then
' ends the process.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORConstants
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.QSSXDSProxy
Imports TELTANORNetRestClients

Public Class frmMain
    Implements ITerminator
    ''' <summary>
    ''' Node last activated through the tree or by the CallType 1 start-up path; every action
    ''' handler branches on it. Until the first activation it is Nothing, and that disables every
    ''' action.
    ''' </summary>
    Private holdSelectedNode As LinkNode
    Private ssManager As TELTANORStatusStripManager
    Private tspStatus As ToolStripProgressBar
    ''' <summary>
    ''' When True, one mouse click on a node activates it the same way a double click does. It is
    ''' loaded from user settings and toggled from the menu.
    ''' </summary>
    Private singleClickMode As Boolean = False
    ''' <summary>
    ''' Year and district are copied once, when the form is constructed, and feed the window
    ''' caption.
    ''' </summary>
    Private currYear As String = UserYear
    Private currDist As String = UserDiNo
    ''' <summary>
    ''' A single instance is created with the form and added to or removed from the panel as nodes
    ''' are activated, so its entered criteria survive switching between nodes.
    ''' </summary>
    Friend WithEvents ctlReqNewPositionFund As New uctReqNewPosition
    ''' <summary>
    ''' Set by any KeyDown in the tree and cleared on KeyUp. Enter therefore activates a node only
    ''' when the key also went down while the tree had focus.
    ''' </summary>
    Private enterKey As Boolean
    ''' <summary>
    ''' Set only by the Clear Settings confirmation. SaveSettings reads it while the form is
    ''' closing, so the deletion waits until exit.
    ''' </summary>
    Private ClearSettingsOnExit As Boolean = False



    ''' <summary>
    ''' EnableAllowFocusChange lets focus leave a control even when its validation fails. RowChanged
    ''' from the requisition grid is wired here so that button states track the grid's current row.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Application.EnableVisualStyles()
        Me.AutoValidate = AutoValidate.EnableAllowFocusChange
        AddHandler ctlReqNewPositionFund.RowChanged, AddressOf RowChangedOnGrid
    End Sub

    Public ReadOnly Property SelectedNode As LinkNode
        Get
            Return holdSelectedNode
        End Get
    End Property

    Public ReadOnly Property CurrentYear As String
        Get
            Return currYear
        End Get
    End Property

    Public ReadOnly Property CurrentDistrict As String
        Get
            Return currDist
        End Get
    End Property

    ''' <summary>
    ''' The start-up wait form is closed once the main window appears. Errors are ignored so that a
    ''' wait form that is missing or already closed does not interrupt start-up.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        'Close the inital form
        Try
            frmWait.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Closes the shared connection and ignores any failure, then End stops the whole process at
    ''' once, including any other open forms.
    ''' </summary>
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            TELTANORClass.TELTANORCloseQCC()
        Catch ex As Exception
        End Try
        End
    End Sub

    ''' <summary>
    ''' Settings are saved here, while the controls still exist to be read, and the status timer is
    ''' stopped before teardown.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        SaveSettings()
        tmrStatus.Enabled = False
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The module security request and retrieval run before the tree is built and before any
        ' node can be activated.
        QSSXDSProxy.SecurityRequestForModule("QPERSONNEL", "HRREQ")
        QSSXDSProxy.SecurityRetrieveForModule("QPERSONNEL", "HRREQ", False, True)
        CloseProgress()

        'Setup Status Strip
        setupStatusStrips()
        InitFormCaption()

        SetFormDisplayStatus(Me, "Application initialized")
        ' DoEvents lets the status text paint before the slower icon, settings and tree steps run.
        Application.DoEvents()
        SetupIcons()
        LoadSettings()
        Panel1.BringToFront()
        ' If the fetch fails, GetLinkNodes returns Nothing and SetupTree leaves the tree empty.
        SetupTree(GetLinkNodes(), True)
        SetTreeCursor()
        RegisterEventDelegates()
        Dim CallType As String = ""
        Try
            ' A missing CallType key throws, and the empty catch leaves CallType as "", so no
            ' automatic action runs.
            CallType = CmdLineDictionary.Item("CallType")
        Catch ex As Exception
        End Try

        Select Case CallType
            ' Command-line retrieval activates the first child of the first root node as if it had
            ' been double-clicked. It puts ReqNo in both the low and high range boxes, sets status
            ' "A", and clicks View so that exactly that requisition is searched.
            Case "1"
                'retrieve Data
                treeAP.SelectedNode = treeAP.Nodes(0).Nodes(0)
                SetFormDisplayStatus(Me, Nothing)
                Dim LN As LinkNode = TryCast(treeAP.SelectedNode, LinkNode)
                ' Leaving here skips the button refresh and the window-state reset below.
                If LN Is Nothing Then Exit Sub
                holdSelectedNode = LN
                HandleLinkNodeDblClick(LN)
                ctlReqNewPositionFund.txtWarrLow.Text = CmdLineDictionary.Item("ReqNo")
                ctlReqNewPositionFund.txtWarrHigh.Text = CmdLineDictionary.Item("ReqNo")
                ctlReqNewPositionFund.cboStatus.SelectedValue = "A"
                tsbView.PerformClick()


        End Select

        ' Button states are refreshed after any automatic retrieval. A held node of Nothing
        ' disables every action.
        EnableDisableFields(holdSelectedNode)
        Me.WindowState = FormWindowState.Normal
        SetFormDisplayStatus(Me, "")

    End Sub
    ''' <summary>
    ''' Shared across calls and instances. GetLinkNodes fills it from index 0 on each call and
    ''' returns it even when the fetch fails.
    ''' </summary>
    Shared linkNodes() As LinkNode = Nothing
    ''' <summary>
    ''' Each string from the service becomes one node via LinkNode.FromString. If the call fails or
    ''' returns no list, the error is shown and the previous shared array is returned, which is
    ''' Nothing on a first call. That leaves the tree empty.
    ''' </summary>
    Public Function GetLinkNodes() As LinkNode()
        Try
            Dim errorMessage As String = ""
            Dim linkData As List(Of String) = Nothing
            Dim syncApiCalls As New WebApiSyncCalls(Of String)
            Dim res = syncApiCalls.GetListOfRecords("/HrrqMetaData", linkData, errorMessage)
            ' A False result is raised as an exception so that the catch shows the service's own
            ' message.
            If Not res Then Throw New Exception(errorMessage)

            ' idx starts at -1, so the first record lands at index 0. Each record grows the array
            ' by one; three records give indexes 0 to 2.
            Dim idx As Integer = -1
            For Each record As String In linkData
                idx += 1
                ReDim Preserve linkNodes(idx)
                linkNodes(idx) = LinkNode.FromString(record)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, ApplicationFriendlyName)
        End Try
        Return linkNodes
    End Function

    ''' <summary>
    ''' This only records the choice, and SaveSettings acts on it at exit. DefaultButton2 makes No
    ''' the default, and answering No resets the flag, which undoes an earlier Yes.
    ''' </summary>
    Private Sub tsmClearSettings_Click(sender As Object, e As EventArgs) Handles tsmClearSettings.Click
        Dim msg As New System.Text.StringBuilder
        msg.AppendLine("This action will delete all your custom settings for this application.")
        msg.AppendLine("Are you sure you want to proceed?")

        ClearSettingsOnExit = (MsgBox(msg.ToString, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Settings Deletion") = vbYes)

    End Sub

    Private Sub mnuUserSecurity_Click(sender As Object, e As EventArgs) Handles mnuUserSecurity.Click
    End Sub

    Private Sub tsmAbout_Click(sender As Object, e As EventArgs) Handles tsmAbout.Click
        ShowAbout()
    End Sub

    ''' <summary>
    ''' The form is disabled during the call to block repeated clicks. The empty catch means it is
    ''' always re-enabled, and buttons are then re-evaluated because adding may change the grid.
    ''' </summary>
    Private Sub tsbAdd_Click(sender As Object, e As EventArgs) Handles tsbAdd.Click, tsmAdd.Click
        Me.Enabled = False
        Try
            If holdSelectedNode IsNot Nothing Then
                Dim masterfileID As String = holdSelectedNode.MasterFileID.Trim
                Select Case masterfileID
                    Case "HR01"
                        If ctlReqNewPositionFund.Visible = True Then
                            ctlReqNewPositionFund.AddRequest()
                        End If
                End Select
            End If
        Catch ex As Exception
        End Try
        Me.Enabled = True
        EnableDisableFields(SelectedNode)
    End Sub

    ''' <summary>
    ''' Follows the same pattern as Add: the form is disabled, the action is sent to the shared
    ''' control only for a visible HR01 control, then the form is re-enabled and the buttons
    ''' refreshed.
    ''' </summary>
    Private Sub tsmCopy_Click(sender As Object, e As EventArgs) Handles tsmCopy.Click, tsbCopy.Click
        Me.Enabled = False
        Try
            If holdSelectedNode IsNot Nothing Then
                Dim masterfileID As String = holdSelectedNode.MasterFileID.Trim
                Select Case masterfileID
                    Case "HR01"
                        If ctlReqNewPositionFund.Visible = True Then
                            ctlReqNewPositionFund.CopyRequest()
                        End If
                End Select
            End If
        Catch ex As Exception
        End Try
        Me.Enabled = True
        EnableDisableFields(SelectedNode)
    End Sub

    ''' <summary>
    ''' Unlike the other actions, this neither disables the form nor catches errors, so an exception
    ''' from ClearScreen escapes the handler.
    ''' </summary>
    Private Sub tsbClearSelection_Click(sender As Object, e As EventArgs) Handles tsbClearSelection.Click, tsmClearSelection.Click
        If holdSelectedNode IsNot Nothing Then
            Dim masterfileID As String = holdSelectedNode.MasterFileID.Trim
            Select Case masterfileID
                Case "HR01"
                    If ctlReqNewPositionFund.Visible = True Then
                        ctlReqNewPositionFund.ClearScreen()
                    End If
            End Select
        End If
        EnableDisableFields(SelectedNode)
    End Sub

    ''' <summary>
    ''' Button states are refreshed before the output call rather than after it, and there is no
    ''' error handling around GridOutput.
    ''' </summary>
    Private Sub tsbGridOutput_Click(sender As Object, e As EventArgs) Handles tsbGridOutput.Click, tsmGridOutput.Click
        EnableDisableFields(SelectedNode)
        If holdSelectedNode IsNot Nothing Then
            Dim masterfileID As String = holdSelectedNode.MasterFileID.Trim
            Select Case masterfileID
                Case "HR01"
                    If ctlReqNewPositionFund.Visible = True Then
                        ctlReqNewPositionFund.GridOutput()
                    End If
            End Select
        End If
    End Sub

    Private Sub tsmInspect_Click(sender As Object, e As EventArgs) Handles tsmInspect.Click, tsbInspect.Click
        Me.Enabled = False
        Try
            If holdSelectedNode IsNot Nothing Then
                Dim masterfileID As String = holdSelectedNode.MasterFileID.Trim
                Select Case masterfileID
                    Case "HR01"
                        If ctlReqNewPositionFund.Visible = True Then
                            ctlReqNewPositionFund.InspectRequest()
                        End If
                End Select
            End If
        Catch ex As Exception
        End Try
        Me.Enabled = True
        EnableDisableFields(SelectedNode)
    End Sub

    ''' <summary>
    ''' Load also reaches this handler through PerformClick for command-line retrieval.
    ''' </summary>
    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles tsbView.Click, tsmView.Click
        Me.Enabled = False
        Try
            If holdSelectedNode IsNot Nothing Then
                Dim masterfileID As String = holdSelectedNode.MasterFileID.Trim
                Select Case masterfileID
                    Case "HR01"
                        If ctlReqNewPositionFund.Visible = True Then
                            ctlReqNewPositionFund.PerformSearch()
                        End If
                End Select
            End If
        Catch ex As Exception
        End Try
        Me.Enabled = True
        EnableDisableFields(SelectedNode)
    End Sub

    Private Sub tsbPrintScreen_Click(sender As Object, e As EventArgs) Handles tsbPrintScreen.Click, tsmPrintScreen.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub tsmExit_Click(sender As Object, e As EventArgs) Handles tsmExit.Click
        Me.Close()
    End Sub

    Private Sub tsmShowStatus_Click(sender As Object, e As EventArgs) Handles tsmShowStatus.Click
        ShowStatus("HR Requisitions Client-Server Status")
    End Sub

    Private Sub tsmSingleClick_Click(sender As Object, e As EventArgs) Handles tsmSingleClick.Click
        ' Copies the menu check state into the mode flag and updates the tree cursor to show which
        ' mode is active.
        singleClickMode = tsmSingleClick.Checked
        SetTreeCursor()
    End Sub

    Private Sub treeAP_KeyDown(sender As Object, e As KeyEventArgs) Handles treeAP.KeyDown
        enterKey = True
    End Sub

    Private Sub treeAP_KeyUp(sender As Object, e As KeyEventArgs) Handles treeAP.KeyUp
        ' The key must be Enter and must have gone down in the tree. The flag is cleared on both
        ' paths, so one press activates at most once.
        If e.KeyCode <> Keys.Enter Or enterKey = False Then
            enterKey = False
            Exit Sub
        End If
        enterKey = False
        Dim tv As TreeView = CType(sender, TreeView)
        SetFormDisplayStatus(Me, Nothing)
        Dim LN As LinkNode = TryCast(tv.SelectedNode, LinkNode)
        If LN IsNot Nothing Then
            holdSelectedNode = LN
            HandleLinkNodeDblClick(LN)
        End If
    End Sub

    ''' <summary>
    ''' The double-click handler reads tv.SelectedNode, so the clicked node is selected first and
    ''' the handler is then reused unchanged.
    ''' </summary>
    Private Sub treeAP_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles treeAP.NodeMouseClick
        If singleClickMode = False Then Exit Sub
        If e.Node Is Nothing Then Exit Sub
        treeAP.SelectedNode = e.Node
        treeAP_NodeMouseDoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' Selected nodes that are not LinkNodes are ignored. The status text is cleared either way.
    ''' </summary>
    Private Sub treeAP_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles treeAP.NodeMouseDoubleClick
        Dim tv As TreeView = CType(sender, TreeView)
        SetFormDisplayStatus(Me, Nothing)
        Dim LN As LinkNode = TryCast(tv.SelectedNode, LinkNode)
        If LN IsNot Nothing Then
            holdSelectedNode = LN
            HandleLinkNodeDblClick(LN)
        End If
    End Sub

    ''' <summary>
    ''' A blank district leaves the designer caption unchanged. If the district lookup throws, the
    ''' caption falls back to UserDiNo followed by " - NO NAME".
    ''' </summary>
    Private Sub InitFormCaption()
        If CurrentDistrict.Trim = "" Then Exit Sub
        Try
            Dim districtStr = DistrictRecord.DisplayDistrict(CurrentDistrict, CurrentYear)
            CoreRoutines.SetupFormCaption(Me, ApplicationFriendlyName, districtStr, "TELTANOR/OASIS")
        Catch ex As Exception
            CoreRoutines.SetupFormCaption(Me, ApplicationFriendlyName, UserDiNo & " - NO NAME", "TELTANOR/OASIS")
        End Try
    End Sub

    ''' <summary>
    ''' Buttons are set before any early exit, so activating a node with no task still updates them.
    ''' A blank ModuleTaskFlag leaves the caption and panel unchanged.
    ''' </summary>
    Private Sub HandleLinkNodeDblClick(ByVal LN As LinkNode)
        EnableDisableFields(LN)
        If LN Is Nothing Then Exit Sub
        If LN.ModuleTaskFlag.Trim = "" Then Exit Sub
        Dim districtStr = DistrictRecord.DisplayDistrict(CurrentDistrict, CurrentYear)
        CoreRoutines.SetupFormCaption(Me, LN.Text, districtStr, "TELTANOR/OASIS")
        Dim MasterFileID As String = Trim(LN.MasterFileID)
        Select Case MasterFileID
            Case "HR01"
                Try
                    ' Access flag X clears the panel down to Label1 and shows a no-access message
                    ' instead of the control.
                    If LN.AccessFlag = "X" Then
                        RemoveUserControls() 'removeusercontrols may not be necessary now
                        Label1.Text = "You do not have access to " & LN.Text
                        Exit Sub
                    Else
                        ' RemoveUserControls returns True when the requisition control is already
                        ' in the panel. In that case it is kept as it is and not added again.
                        If RemoveUserControls("ReqNewPosition") Then Exit Sub
                        ShowReqNewPositionControl(LN)
                    End If
                Catch ex As Exception
                End Try
            ' Any other master file ID clears the panel and shows a placeholder message. This
            ' branch has no error handling.
            Case Else
                RemoveUserControls() 'removeusercontrols may not be necessary now
                Label1.Text = LN.Text & " IS COMING SOON"
        End Select
    End Sub

    ''' <summary>
    ''' Raised by the requisition control when its grid row changes, so Inspect and Copy follow
    ''' whether the grid has an entry.
    ''' </summary>
    Private Sub RowChangedOnGrid(ByVal Sender As Object, ByVal e As EventArgs)
        EnableDisableFields(SelectedNode)
    End Sub

    ''' <summary>
    ''' Collapsing Panel2 lets Panel1 fill the split container. The control is sized to Panel1 and
    ''' then anchored on all four sides so it follows later resizes; the control anchored is the one
    ''' most recently added.
    ''' </summary>
    Private Sub ShowReqNewPositionControl(ByVal LN As LinkNode)
        If ctlReqNewPositionFund Is Nothing Then ctlReqNewPositionFund = New uctReqNewPosition()
        With SplitContainer2
            ctlReqNewPositionFund.CallingLinkNode = LN
            .Panel2Collapsed = True
            ctlReqNewPositionFund.Visible = True
            Try
                .Panel1.Controls.Add(ctlReqNewPositionFund)
                ctlReqNewPositionFund.Height = .Panel1.Height
                ctlReqNewPositionFund.Width = .Panel1.Width
                .Panel1.Controls(.Panel1.Controls.Count - 1).Anchor = AnchorStyles.Left + AnchorStyles.Top + AnchorStyles.Right + AnchorStyles.Bottom
                ctlReqNewPositionFund.BringToFront()
                ctlReqNewPositionFund.cboDistrict.Focus()
            Catch ex As Exception
            End Try
        End With
    End Sub


    ''' <summary>
    ''' Empties Panel1 down to Label1 and, optionally, one control to keep. Returns True when the
    ''' control named in ControlNameToKeep was found and kept.
    ''' </summary>
    Private Function RemoveUserControls(Optional ByVal ControlNameToKeep As String = "") As Boolean
        Dim IsFoundAndRemoved As Boolean = False
        Dim keepAlreadyLoadedControl As Boolean = False

        ' At most one control is removed per pass, and the For Each then restarts, because
        ' removing from a collection while enumerating it breaks the enumeration. A pass that
        ' removes nothing ends the loop.
        Do While SplitContainer2.Panel1.Controls.Count > 1
            Dim ctl As Control
            For Each ctl In SplitContainer2.Panel1.Controls
                IsFoundAndRemoved = False
                Select Case ctl.Name
                    Case "Label1"
                    ' Matched by control Name. The shared instance is kept only when the caller
                    ' asks for ReqNewPosition; otherwise it is hidden and removed, and Panel2 is
                    ' shown again.
                    Case "uctReqNewPosition"
                        Try
                            If ControlNameToKeep = "ReqNewPosition" Then
                                If ctl.Equals(ctlReqNewPositionFund) Then
                                    keepAlreadyLoadedControl = True
                                    ' Exit Try skips the removal so that the control stays in
                                    ' place.
                                    Exit Try
                                End If
                            End If
                            If Not ctlReqNewPositionFund Is Nothing Then
                                With SplitContainer2
                                    .Panel2Collapsed = False
                                    ctlReqNewPositionFund.Visible = False
                                    .Panel1.Controls.Remove(ctlReqNewPositionFund)
                                End With
                            End If
                        Catch ex As Exception
                        End Try
                    Case "uctlMerge"
                        Try
                        Catch ex As Exception
                        End Try
                    ' Any other control is kept if its Name equals ControlNameToKeep; otherwise it
                    ' is removed. Example: a panel holding Label1 and the kept requisition control
                    ' removes nothing in its first pass, exits the loop and returns True.
                    Case Else
                        If ctl.Name = ControlNameToKeep Then
                            keepAlreadyLoadedControl = True
                            Continue For
                        End If

                        If ctl.Equals(ctlReqNewPositionFund) Then
                            If Not ctlReqNewPositionFund Is Nothing Then
                                With SplitContainer2
                                    .Panel2Collapsed = False
                                    ctlReqNewPositionFund.Visible = False
                                    .Panel1.Controls.Remove(ctlReqNewPositionFund)
                                End With
                            End If
                            IsFoundAndRemoved = True
                            Exit For
                        Else
                            SplitContainer2.Panel1.Controls.Remove(ctl)
                            IsFoundAndRemoved = True
                            Exit For
                        End If

                End Select
            Next
            If IsFoundAndRemoved = False Then Exit Do
        Loop
        Return keepAlreadyLoadedControl
    End Function

    ''' <summary>
    ''' Only HR01 nodes enable anything; a null node, any other ID or access flag X disables every
    ''' action. Flag R turns off Add and Copy, and makes Inspect follow whether the grid has an
    ''' entry. Any other flag turns on Add, and makes Inspect and Copy follow the grid too.
    ''' </summary>
    Private Sub EnableDisableFields(ByVal currentNode As LinkNode)
        Dim enable As Boolean = False
        If currentNode Is Nothing Then
            DisableAll()
        Else
            If currentNode.MasterFileID.Trim = "HR01" Then
                If Not currentNode.AccessFlag = "X" Then
                    If currentNode.AccessFlag = "R" Then
                        tsbAdd.Enabled = False
                        tsmAdd.Enabled = False
                        tsbCopy.Enabled = False
                        tsmCopy.Enabled = False
                        ' With flag R, Inspect is allowed only when the grid has an entry, while
                        ' Add and Copy stay off.
                        tsmInspect.Enabled = ctlReqNewPositionFund.GridHasEntry
                        tsbInspect.Enabled = ctlReqNewPositionFund.GridHasEntry
                    Else
                        tsbAdd.Enabled = True
                        tsmAdd.Enabled = True
                        If ctlReqNewPositionFund.GridHasEntry Then
                            tsmInspect.Enabled = True
                            tsbInspect.Enabled = True
                            tsbCopy.Enabled = True
                            tsmCopy.Enabled = True
                        Else
                            tsmInspect.Enabled = False
                            tsbInspect.Enabled = False
                            tsbCopy.Enabled = False
                            tsmCopy.Enabled = False
                        End If
                    End If
                    ' Clear, View and Grid Output are enabled for every HR01 node whose flag is
                    ' not X, whatever other flag it has.
                    tsbClearSelection.Enabled = True
                    tsmClearSelection.Enabled = True
                    tsbView.Enabled = True
                    tsmView.Enabled = True
                    tsbGridOutput.Enabled = True
                    tsmGridOutput.Enabled = True
                    enable = True

                End If
            End If
            ' enable is still False here for non-HR01 IDs and for flag X, and both cases end in
            ' DisableAll.
            If enable = False Then
                DisableAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns off every action that is sent to the requisition control. Print Screen, Exit and the
    ''' settings items are left as they are.
    ''' </summary>
    Private Sub DisableAll()
        tsbAdd.Enabled = False
        tsmAdd.Enabled = False
        tsbCopy.Enabled = False
        tsmCopy.Enabled = False
        tsbClearSelection.Enabled = False
        tsmClearSelection.Enabled = False
        tsbView.Enabled = False
        tsmView.Enabled = False
        tsbGridOutput.Enabled = False
        tsmGridOutput.Enabled = False
        tsmInspect.Enabled = False
        tsbInspect.Enabled = False
    End Sub

    ''' <summary>
    ''' Sorts records into three levels by which categories are blank: Category2 and Category3 both
    ''' blank gives level 1, only Category3 blank gives level 2, anything else gives level 3.
    ''' Omitted records are dropped at this point.
    ''' </summary>
    Private Sub SetupTree(ByVal linkNodes() As LinkNode, ByVal showIcons As Boolean)
        Dim GroupNode As System.Windows.Forms.TreeNode = Nothing
        treeAP.Nodes.Clear()
        If linkNodes Is Nothing Then Exit Sub
        Dim L1Collection As New ArrayList  'ArrayList(LinkNode)
        Dim L2Collection As New ArrayList  'ArrayList(LinkNode)
        Dim L3Collection As New ArrayList  'ArrayList(LinkNode)
        With treeAP
            For Each LN As LinkNode In linkNodes
                If Trim(LN.Category2).Length = 0 AndAlso Trim(LN.Category3).Length = 0 Then   'this is ap level record
                    If LN.Omit = True Then Continue For
                    L1Collection.Add(LN)
                ElseIf Trim(LN.Category3).Length = 0 Then
                    If LN.Omit = True Then Continue For
                    L2Collection.Add(LN)
                Else
                    If LN.Omit = True Then Continue For
                    L3Collection.Add(LN)
                End If
            Next
            ' Within each level, groups (G) are added before files (F), so that a parent exists
            ' when its children look it up by ID. Level-1 groups become root nodes.
            For Each LN As LinkNode In L1Collection
                If LN.RecordType = "G" Then
                    .Nodes.Add(LN)
                    .Nodes.Item(LN.Index).ImageKey = "FOLDERCLOSED"
                    .Nodes.Item(LN.Index).SelectedImageKey = "FOLDERMOVETO"
                End If
            Next
            For Each LN As LinkNode In L1Collection
                ' Level-1 files go under the group whose ID equals their Category1. Files that
                ' fail the display check, or whose group is not found, are skipped.
                If LN.RecordType = "F" AndAlso LinkNode.ShouldLinkNodeBeDisplayed(LN) Then
                    GroupNode = getGroupLinkNodeFromID(treeAP, LN.Category1)
                    If GroupNode Is Nothing Then Continue For
                    GroupNode.Nodes.Add(LN)
                    ' After Add, LN.Index is the node's position among its parent's children,
                    ' which is used here to set its images. Flag X shows a locked document icon in
                    ' both the normal and selected states.
                    If LN.AccessFlag = "X" Then
                        GroupNode.Nodes.Item(LN.Index).ImageKey = "DOCLOCKED"
                        GroupNode.Nodes.Item(LN.Index).SelectedImageKey = "DOCLOCKED"
                    Else
                        GroupNode.Nodes.Item(LN.Index).ImageKey = "DOCOPTIONS"
                        GroupNode.Nodes.Item(LN.Index).SelectedImageKey = "DOCRIGHTGREEN"
                    End If
                End If
            Next
            For Each LN As LinkNode In L2Collection
                If LN.RecordType = "G" Then
                    ' Level-2 groups nest under the group matching Category1. Level-2 files then
                    ' go under the group matching Category2; for example, an F record with
                    ' Category1 "A", Category2 "B" and a blank Category3 goes under group "B".
                    GroupNode = getGroupLinkNodeFromID(treeAP, LN.Category1)
                    If GroupNode Is Nothing Then Continue For
                    GroupNode.Nodes.Add(LN)
                    GroupNode.Nodes.Item(LN.Index).ImageKey = "FOLDERCLOSED"
                    GroupNode.Nodes.Item(LN.Index).SelectedImageKey = "FOLDERMOVETO"
                End If
            Next
            For Each LN As LinkNode In L2Collection
                If LN.RecordType = "F" AndAlso LinkNode.ShouldLinkNodeBeDisplayed(LN) Then
                    GroupNode = getGroupLinkNodeFromID(treeAP, LN.Category2)
                    If GroupNode Is Nothing Then Continue For
                    GroupNode.Nodes.Add(LN)
                    If LN.AccessFlag = "X" Then
                        GroupNode.Nodes.Item(LN.Index).ImageKey = "DOCLOCKED"
                        GroupNode.Nodes.Item(LN.Index).SelectedImageKey = "DOCLOCKED"
                    Else
                        GroupNode.Nodes.Item(LN.Index).ImageKey = "DOCOPTIONS"
                        GroupNode.Nodes.Item(LN.Index).SelectedImageKey = "DOCRIGHTGREEN"
                    End If
                End If
            Next
            For Each LN As LinkNode In L3Collection
                If LN.RecordType = "G" Then
                    ' Level-3 groups nest under Category2, and level-3 files go under the group
                    ' matching Category3.
                    GroupNode = getGroupLinkNodeFromID(treeAP, LN.Category2)
                    If GroupNode Is Nothing Then Continue For
                    GroupNode.Nodes.Add(LN)
                    GroupNode.Nodes.Item(LN.Index).ImageKey = "FOLDERCLOSED"
                    GroupNode.Nodes.Item(LN.Index).SelectedImageKey = "FOLDERMOVETO"
                End If
            Next
            For Each LN As LinkNode In L3Collection
                If LN.RecordType = "F" AndAlso LinkNode.ShouldLinkNodeBeDisplayed(LN) Then
                    GroupNode = getGroupLinkNodeFromID(treeAP, LN.Category3)
                    If GroupNode Is Nothing Then Continue For
                    GroupNode.Nodes.Add(LN)
                    If LN.AccessFlag = "X" Then
                        GroupNode.Nodes.Item(LN.Index).ImageKey = "DOCLOCKED"
                        GroupNode.Nodes.Item(LN.Index).SelectedImageKey = "DOCLOCKED"
                    Else
                        GroupNode.Nodes.Item(LN.Index).ImageKey = "DOCOPTIONS"
                        GroupNode.Nodes.Item(LN.Index).SelectedImageKey = "DOCRIGHTGREEN"
                    End If
                End If
            Next
        End With
        Dim reArrange As Boolean
' Removes root nodes that have no children, one per pass, and restarts the scan after each removal
' until a pass finds none. Only the root level is pruned.
Again:
        reArrange = False
        Try
            For Each tmpNd As TreeNode In treeAP.Nodes
                If tmpNd.Nodes.Count = 0 Then
                    treeAP.Nodes.Item(tmpNd.Index).Remove()
                    reArrange = True
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        If reArrange Then GoTo Again
        Try
            treeAP.ExpandAll()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A group's ID is its deepest non-blank category (Category3, else Category2, else Category1),
    ''' which matches the levels used in SetupTree. Returns the first matching group in depth-first
    ''' order, or Nothing.
    ''' </summary>
    Private Function getGroupLinkNodeFromID(ByVal TV As TreeView, ByVal id As String) As LinkNode
        Dim tn As TreeNode
        Dim ln As LinkNode = Nothing
        Dim groupNode As LinkNode = Nothing
        Dim groupId As String = Nothing
        Dim allNodes As ArrayList

        allNodes = GetAllNodes(TV)
        For Each tn In allNodes
            ' The exact type check skips plain TreeNodes and any type derived from LinkNode.
            If tn.GetType Is GetType(LinkNode) Then
                ln = CType(tn, LinkNode)
                If ln.RecordType <> "G" Then Continue For
                If Trim(ln.Category3).Length = 0 Then
                    If Trim(ln.Category2).Length = 0 Then
                        groupId = ln.Category1
                    Else
                        groupId = ln.Category2
                    End If
                Else
                    groupId = ln.Category3
                End If
                If groupId = id Then
                    groupNode = ln
                    Exit For
                End If
            End If
        Next
        Return groupNode
    End Function

    ''' <summary>
    ''' Lists every node in depth-first preorder: each root followed by all of its descendants.
    ''' </summary>
    Private Function GetAllNodes(ByVal TV As TreeView) As ArrayList
        Dim allNodes As New ArrayList
        Dim Nde As TreeNode
        Dim ndeCollection As ICollection

        For Each Nde In TV.Nodes
            allNodes.Add(Nde)
            ' Passing reset True starts a fresh collection for each root. AddRange copies it
            ' before the next root's call replaces it.
            ndeCollection = getAllSubNodes(Nde, True)
            allNodes.AddRange(ndeCollection)
        Next
        Return allNodes
    End Function

    ''' <summary>
    ''' The Static collection is shared by all the recursive calls, which pass reset False and
    ''' append to it; only the outer call resets it. Example: root R with child A (which has child
    ''' A1) and child B returns A, A1, B.
    ''' </summary>
    Private Function getAllSubNodes(ByVal n As TreeNode, Optional ByVal reset As Boolean = False) As ICollection
        Static subNodes As Microsoft.VisualBasic.Collection = New Microsoft.VisualBasic.Collection
        Dim cn As TreeNode

        If reset = True Then
            subNodes = New Microsoft.VisualBasic.Collection
        End If
        For Each cn In n.Nodes
            subNodes.Add(cn)
            getAllSubNodes(cn)
        Next
        Return subNodes
    End Function

    ''' <summary>
    ''' The progress bar panel is kept in tspStatus, and the data access mode panel is hidden.
    ''' </summary>
    Private Sub setUpStatusStrips()
        ssManager = New TELTANORStatusStripManager(Me)
        ssManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, TELTANORStatusStripMode.SingleMode, DATA_FORM_MODE.FormDisplay)
        tspStatus = ssManager.ProgressbarPanel
        ssManager.DataAccessModePanel.Visible = False
    End Sub

    Private Sub SetupIcons()
        tsmClearSettings.Image = TELTANORGlobal.GetTELTANORIcon("icoTRASH24").ToBitmap
        tsmShowStatus.Image = TELTANORGlobal.GetTELTANORIcon("icoQSSSTUDENTINFO24").ToBitmap
        tsmExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsmView.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR24").ToBitmap
        tsmAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap
        tsmCopy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY24").ToBitmap
        tsmClearSelection.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        tsmPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsmGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap

        tsbAdd.ToolTipText = "Add [Shift+F6]"
        tsbAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap
        tsbCopy.ToolTipText = "Copy [Ctrl+F6]"
        tsbCopy.Image = TELTANORGlobal.GetTELTANORIcon("icoCOPY24").ToBitmap
        tsbClearSelection.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        tsbClearSelection.ToolTipText = "Clear[Ctrl+F1]"
        tsbView.ToolTipText = "Retrieve Data [F3]"
        tsbView.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR24").ToBitmap
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbGridOutput.ToolTipText = "Grid Output [Shift + F11]"
        tsbGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
        tsmInspect.Image = TELTANORGlobal.GetTELTANORIcon("icoViewReqn_24").ToBitmap
        tsbInspect.Image = TELTANORGlobal.GetTELTANORIcon("icoViewReqn_24").ToBitmap
        tsbInspect.ToolTipText = "Inspect [F4]"


        'add folder
        imgList.Images.Add(TELTANORGlobal.GetTELTANORIcon("icoAP24").ToBitmap)
        imgList.Images.Add(TELTANORGlobal.GetTELTANORIcon("icoADDRBOOK24").ToBitmap)
        imgList.Images.Add("DOCLOCKED", TELTANORGlobal.GetTELTANORIcon("icoDOCLOCKED24").ToBitmap)
        imgList.Images.Add("DOCNOACCESS", TELTANORGlobal.GetTELTANORIcon("icoDOCNOACCESS24").ToBitmap)
        imgList.Images.Add("DOCOPTIONS", TELTANORGlobal.GetTELTANORIcon("icoDOCOPTIONS24").ToBitmap)
        imgList.Images.Add("DOCRIGHTGREEN", TELTANORGlobal.GetTELTANORIcon("icoDOCRIGHTGREEN24").ToBitmap)
        imgList.Images.Add("FOLDERCLOSED", TELTANORGlobal.GetTELTANORIcon("icoFOLDERCLOSED24").ToBitmap)
        imgList.Images.Add("FOLDERMOVETO", TELTANORGlobal.GetTELTANORIcon("icoFOLDERMOVETO24").ToBitmap)
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoBALLON24")

    End Sub

    Private Sub SetTreeCursor()
        If singleClickMode Then
            treeAP.Cursor = Cursors.Hand
            treeAP.HotTracking = True
        Else
            treeAP.Cursor = Cursors.Default
            treeAP.HotTracking = False
        End If
    End Sub

    ''' <summary>
    ''' Only the start and close events are wired at this point. The progress handler is attached
    ''' when progress starts.
    ''' </summary>
    Private Sub RegisterEventDelegates()
        AddHandler GLSCB.StartProgress, AddressOf StartProgressInStatusBar
        AddHandler GLSCB.CloseProgress, AddressOf CloseProgressInStatusBar
    End Sub

    ''' <summary>
    ''' Only the percentage is passed on. The message argument is ignored.
    ''' </summary>
    Private Sub UpdateProgressinStatusBar(ByVal sender As Object, ByVal progress As Integer, ByVal MSG As String)
        ssManager.setProgress(progress)
    End Sub

    ''' <summary>
    ''' Detaches itself so that repeated start events do not attach duplicate progress handlers,
    ''' then starts listening for progress.
    ''' </summary>
    Private Sub StartProgressInStatusBar(ByVal sender As Object)
        RemoveHandler GLSCB.StartProgress, AddressOf StartProgressInStatusBar
        AddHandler GLSCB.Progress, AddressOf UpdateProgressinStatusBar
        ssManager.ProgressbarPanel.Visible = True
    End Sub

    ''' <summary>
    ''' Stops listening for progress and re-arms the start handler, so each start and close cycle
    ''' switches between the two states.
    ''' </summary>
    Private Sub CloseProgressInStatusBar(ByVal sender As Object)
        RemoveHandler GLSCB.Progress, AddressOf UpdateProgressinStatusBar
        AddHandler GLSCB.StartProgress, AddressOf StartProgressInStatusBar
        ssManager.ProgressbarPanel.Visible = False
    End Sub

    Private Sub SaveSettings()
        ' When clearing was confirmed, a single update with blank section and key and the flag
        ' True is sent instead. The single-click setting and form layout are not saved in that
        ' case.
        If ClearSettingsOnExit = True Then
            QSSXDSProxy.AddSettingsUpdate("", "", "", True, False)
            QSSXDSProxy.UpdateSettings()
            Exit Sub
        End If

        ' The mode is stored as the string "True" or "False", which LoadSettings reads back
        ' through CBool.
        If tsmSingleClick.Checked Then
            QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMainSingleClick", "True", "frmMainSingleClick", False)
        Else
            QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMainSingleClick", "False", "frmMainSingleClick", False)
        End If
        QSSXDSProxy.UpdateSettings()
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    Private Sub LoadSettings()
        Dim boolValue As Boolean
        Try
            ' The default value "True" turns single-click mode on when no setting exists. A value
            ' CBool cannot convert throws, and the empty catch leaves the mode and menu check
            ' unchanged.
            boolValue = CBool(QSSXDSProxy.SettingValue("GENERAL", "frmMainSingleClick", "True"))
            If boolValue = True Then
                singleClickMode = True
                tsmSingleClick.Checked = True
            Else
                singleClickMode = False
                tsmSingleClick.Checked = False
            End If
        Catch ex As Exception
        End Try

        ' Restores the saved form layout, using 1050 by 680 as the default size.
        SaveCustomSettings.LoadFormSettings(Me, 1050, 680, "")
    End Sub

    ''' <summary>
    ''' Ends the process with exit code 0 straight away, without the form's closing handlers, so
    ''' settings are not saved on this path.
    ''' </summary>
    Sub TerminateApplication(sender As Object, reason As String) Implements ITerminator.TerminateApplication
        Environment.Exit(0)
    End Sub


End Class
