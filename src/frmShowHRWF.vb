' Shows one scrolling list for the request selected in the parent control: routing history,
' authorized approvers and change-log lines, each fetched from a REST endpoint by district, year
' and request number. Every record change goes through GetDataRecords, which refills the one
' shared table _dtHoldData and then calls DisplayData. DisplayData filters that table by three
' shared show flags and sorts it on the Seq key. The flags are read from user settings once per
' process, toggled by the checkboxes and written back when the form closes. _IsLoading keeps the
' checkbox events from redrawing while LoadSettings sets the boxes.
Imports TELTANORSystem.Windows.Forms
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Controls.TELTANORCheckBox
Imports TELTANORSystem.WCFServices.Wrappers
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORNetRestClients


Public Class frmShowHRWF

    Private _intRecordCount As Integer = 0
    Private _booHeaderReceived As Boolean
    ''' <summary>
    ''' The three show flags are Shared, so every instance of this form uses the same values, and a
    ''' form opened later starts from the last values held in memory.
    ''' </summary>
    Private Shared _booShowHistory As Boolean = False
    Private Shared _booShowApprove As Boolean = False
    Private Shared _booShowChange As Boolean = False
    Private _booNoHistory As Boolean = False
    ''' <summary>
    ''' True only while LoadSettings sets the checkboxes, so their CheckedChanged handlers neither
    ''' change the flags nor redraw the list.
    ''' </summary>
    Private _IsLoading As Boolean = False

    Private _Parent As Control
    ''' <summary>
    ''' Holds every kind of line in three text columns: Type ("1History", "2Approve" or "3Change"),
    ''' Seq (the sort key) and LineDisplay (the text put in the list).
    ''' </summary>
    Private _dtHoldData As New DataTable("_dtHoldData")
    ''' <summary>
    ''' Rebuilt on each DisplayData call with the current filter and sort.
    ''' </summary>
    Private _dvHoldData As New DataView

    ''' <summary>
    ''' The navigation, attachment and fetch code casts this parent to uctReqNewPosition, so that is
    ''' the type these features need.
    ''' </summary>
    Public Sub New(ByVal pParent As System.Windows.Forms.Control)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Parent = pParent
        
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Runs once, before first use of the class. A setting that is missing defaults to "Y", so the
    ''' section is shown. Any stored value other than exactly "Y", such as "N" or "y", hides it.
    ''' </summary>
    Shared Sub New()
        'Added code to load user defaults
        Dim strResult As String = ""

        strResult = QSSXDSProxy.SettingValue("GENERAL", "frmShowHistory", "Y")
        If strResult = "Y" Then
            _booShowHistory = True
        Else
            _booShowHistory = False
        End If

        strResult = QSSXDSProxy.SettingValue("GENERAL", "frmShowApprovers", "Y")
        If strResult = "Y" Then
            _booShowApprove = True
        Else
            _booShowApprove = False
        End If

        strResult = QSSXDSProxy.SettingValue("GENERAL", "frmShowChangeLog", "Y")
        If strResult = "Y" Then
            _booShowChange = True
        Else
            _booShowChange = False
        End If
    End Sub


    Private Sub frmShow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    ''' <summary>
    ''' LoadSettings must come before GetDataRecords so the checkboxes already match the flags. With
    ''' _IsLoading set, the list is drawn only once, by DisplayData inside GetDataRecords.
    ''' </summary>
    Private Sub frmShowHRWF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'set up button toolbar
        TELTANORGlobal.CloseProgress()
        SetupToolbar()
        ' setup menu icons
        SetupMenuIcons()
        ' Load settings for this form
        LoadSettings()
        'status strips setup override
        TELTANORStatusStripManager.SetUpStatusStrips( _
         Me, True, True, True, True, False, True, True, True, True, _
         TELTANOREnumerations.TELTANORStatusStripMode.OpaqueStatusStrip, _
         TELTANOREnumerations.DATA_FORM_MODE.MODIFY_ENABLED)
        ' Fetches the three lists for the parent's current selection, fills the list box and sets
        ' the navigation buttons.
        GetDataRecords()
        BuildFormCaption()

    End Sub

#Region "Navigation"

    ''' <summary>
    ''' Each navigation handler first moves the parent's grid selection and then refetches all three
    ''' lists for the new selection. The toolbar buttons and the menu items do the same thing in
    ''' pairs.
    ''' </summary>
    Private Sub tsbFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirst.Click
        DirectCast(_Parent, uctReqNewPosition).MoveToFirstInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click
        DirectCast(_Parent, uctReqNewPosition).MoveToPreviousInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNext.Click
        DirectCast(_Parent, uctReqNewPosition).MoveToNextInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsbLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLast.Click
        DirectCast(_Parent, uctReqNewPosition).MoveToLastInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsmFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFirst.Click
        DirectCast(_Parent, uctReqNewPosition).MoveToFirstInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsmPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPrevious.Click
        DirectCast(_Parent, uctReqNewPosition).MoveToPreviousInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsmNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNext.Click
        DirectCast(_Parent, uctReqNewPosition).MoveToNextInGrid()
        GetDataRecords()
    End Sub

    Private Sub tsmLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmLast.Click
        DirectCast(_Parent, uctReqNewPosition).MoveToLastInGrid()
        GetDataRecords()
    End Sub

    ''' <summary>
    ''' Opens the attachment tool for the selected request, keyed by document type, district, year
    ''' and request number.
    ''' </summary>
    Private Sub tsbAttachments_Click(sender As System.Object, e As System.EventArgs) Handles tsbAttachments.Click
        Dim docType As MarshallerObjects.AttachmentDocType
        Dim selRequestNumber As String
        Dim selSeries As String
        Dim selSourceId As String

        ' Any error while opening attachments is shown in a message and the form stays as it is.
        Try

            selRequestNumber = DirectCast(_Parent, uctReqNewPosition).SelectedRequestNumber
            ' The series is fixed, so the Select Case below always chooses PositionRequest and its
            ' other cases are not reached from here.
            selSeries = "001001"
            selSourceId = DirectCast(_Parent, uctReqNewPosition).SelectedRequestDistrict
            Dim selAttYear As String = DirectCast(_Parent, uctReqNewPosition).SelectedRequestYear

            Select Case selSeries
                Case "001001"
                    docType = MarshallerObjects.AttachmentDocType.PositionRequest
                Case "001002"
                    docType = MarshallerObjects.AttachmentDocType.PositionReview
                Case "001003"
                    docType = MarshallerObjects.AttachmentDocType.Transaction
            End Select

            AttachmentsManager.LaunchAttachmentTool(docType, selSourceId, selAttYear, selRequestNumber)
            Dim attLookupData As MarshallerObjects.AttachmentLookupdata = Nothing
            attLookupData = AttachmentsManager.GetAttachmentsList(docType, selSourceId, selAttYear, selRequestNumber)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The checkbox handlers only change which rows the current table shows. DisplayData rebuilds
    ''' the view from _dtHoldData without calling the REST endpoints again.
    ''' </summary>
    Private Sub chkHistory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHistory.CheckedChanged
        If _IsLoading Then
            Exit Sub
        End If
        If chkHistory.Checked Then
            _booShowHistory = True
        Else
            _booShowHistory = False
        End If
        DisplayData()
    End Sub

    Private Sub chkApprove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApprove.CheckedChanged
        If _IsLoading Then
            Exit Sub
        End If
        If chkApprove.Checked Then
            _booShowApprove = True
        Else
            _booShowApprove = False
        End If
        DisplayData()
    End Sub

    Private Sub chkChange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChange.CheckedChanged
        If _IsLoading Then
            Exit Sub
        End If
        If chkChange.Checked Then
            _booShowChange = True
        Else
            _booShowChange = False
        End If
        DisplayData()
    End Sub


#End Region

    Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        'close the form
        Me.Close()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        'close the form
        Me.Close()
    End Sub

    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click
        'print the form
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        'print the form
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    ''' <summary>
    ''' Mirrors the parent grid's button state onto each toolbar button and its matching menu item.
    ''' Next has no state of its own and follows LastButtonEnabled. If reading the parent throws,
    ''' the buttons keep their previous state.
    ''' </summary>
    Private Sub EnableDisableFields()
        Try
            If DirectCast(_Parent, uctReqNewPosition).FirstButtonEnabled Then
                Me.tsbFirst.Enabled = True
                Me.tsmFirst.Enabled = True
            Else
                Me.tsbFirst.Enabled = False
                Me.tsmFirst.Enabled = False
            End If

            If DirectCast(_Parent, uctReqNewPosition).PreviousButtonEnabled Then
                Me.tsbPrevious.Enabled = True
                Me.tsmPrevious.Enabled = True
            Else
                Me.tsbPrevious.Enabled = False
                Me.tsmPrevious.Enabled = False
            End If


            If DirectCast(_Parent, uctReqNewPosition).LastButtonEnabled Then
                Me.tsbLast.Enabled = True
                Me.tsmLast.Enabled = True
                Me.tsbNext.Enabled = True
                Me.tsmNext.Enabled = True
            Else
                Me.tsbNext.Enabled = False
                Me.tsmNext.Enabled = False
                Me.tsbLast.Enabled = False
                Me.tsmLast.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores each flag as "Y" or "N", the values the shared constructor reads back. All three
    ''' updates are added before the single UpdateSettings call.
    ''' </summary>
    Private Sub SaveSettings()

        Dim strResult As String = ""

        If _booShowHistory Then
            strResult = "Y"
        Else
            strResult = "N"
        End If
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmShowHistory", strResult, "frmShowHistory", False)

        If _booShowApprove Then
            strResult = "Y"
        Else
            strResult = "N"
        End If
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmShowApprovers", strResult, "frmShowApprovers", False)


        If _booShowChange Then
            strResult = "Y"
        Else
            strResult = "N"
        End If
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmShowChangeLog", strResult, "frmShowChangeLog", False)


        QSSXDSProxy.UpdateSettings()

        'save form sizing and location
        SaveCustomSettings.SaveFormSettings(Me, "")

    End Sub

    ''' <summary>
    ''' The Finally block resets _IsLoading even if setting a checkbox throws. If that happens,
    ''' later clicks still update the flags.
    ''' </summary>
    Private Sub LoadSettings()

        Try

            _IsLoading = True
            If _booShowHistory Then
                chkHistory.Checked = True
            Else
                chkHistory.Checked = False
            End If
            If _booShowApprove Then
                chkApprove.Checked = True
            Else
                chkApprove.Checked = False
            End If
            If _booShowChange Then
                chkChange.Checked = True
            Else
                chkChange.Checked = False
            End If

        Catch ex As Exception

        Finally
            _IsLoading = False
        End Try

        'New code for screen sizing
        SaveCustomSettings.LoadFormSettings(Me, 970, 601, "")

    End Sub

    ''' <summary>
    ''' If looking up the district display name throws, the caption uses the user's district number
    ''' with "NO NAME" in its place.
    ''' </summary>
    Private Sub BuildFormCaption()

        Try
            ' Set form caption
            Dim strDistrictDataDisplayName = DistrictRecord.DisplayDistrict(MainForm.CurrentDistrict, MainForm.CurrentYear)
            CoreRoutines.SetupFormCaption(Me, _
                       "HR Requests", _
                       strDistrictDataDisplayName, _
                       "TELTANOR/OASIS")

        Catch ex As Exception
            CoreRoutines.SetupFormCaption(Me, _
                         "HR Requests", _
                         TELTANORClass.UserDiNo & " - " & "NO NAME", _
                         "TELTANOR/OASIS")
        End Try

    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' The order is required: GetHRWFReqHistory clears all rows of the shared table, and the other
    ''' two fetches only append. Calling history later would wipe the approver and change lines.
    ''' </summary>
    Private Sub GetDataRecords()

        GetHRWFReqHistory()
        GetHRWFReqApprovers()
        GetHRWFReqChangeLog()
        DisplayData()
        DisplayStatus("")
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Appends approver rows grouped by routing sequence. A header row is written whenever Seq
    ''' differs from the previous item's Seq, so approvers for one sequence get a single header only
    ''' when they arrive next to each other.
    ''' </summary>
    Private Sub GetHRWFReqApprovers()

        Dim strTempSeq As String
        Dim strErrorMsg As String = ""

        Dim drHold As DataRow


        ' Each fetch method adds the columns if the table has none, so any of them can run first
        ' on a new table.
        If _dtHoldData.Columns.Count = 0 Then
            _dtHoldData.Columns.Add("Type")
            _dtHoldData.Columns.Add("Seq")
            _dtHoldData.Columns.Add("LineDisplay")
        End If

        Dim lstAppsFromREST As List(Of HrrqValidApproversDto) = Nothing
        Dim RestApi As New WebApiSyncCalls(Of HrrqValidApproversDto)
        Dim success As Boolean = RestApi.GetListOfRecords(String.Format("/hrrqAppRoute/ValidApprovers/{0}/{1}/{2}", DirectCast(_Parent, uctReqNewPosition).SelectedRequestDistrict, DirectCast(_Parent, uctReqNewPosition).SelectedRequestYear, DirectCast(_Parent, uctReqNewPosition).SelectedRequestNumber), lstAppsFromREST, strErrorMsg)

        If lstAppsFromREST.Count = 0 Then
            Exit Sub
        End If

        strTempSeq = ""

        For Each app As HrrqValidApproversDto In lstAppsFromREST

            '1st record for this seq displays header
            If app.Seq <> strTempSeq Then
                drHold = _dtHoldData.NewRow
                drHold("Type") = "2Approve"
                ' Seq is padded to two characters so text sorting follows number order, for
                ' example "3" becomes "032Approve" and sorts before "122Approve". The header uses
                ' the same key as its approvers, which keeps them together.
                drHold("Seq") = app.Seq.PadLeft(2, "0"c) & "2Approve"
                drHold("LineDisplay") = " Authorized Approvers:"
                _dtHoldData.Rows.Add(drHold)
                strTempSeq = app.Seq
            End If

            drHold = _dtHoldData.NewRow
            drHold("Type") = "2Approve"
            drHold("Seq") = app.Seq.PadLeft(2, "0"c) & "2Approve"
            ' AppUser and the trimmed AppUserInfo are joined with no separator between them.
            drHold("LineDisplay") = "  " & app.AppUser & app.AppUserInfo.Trim
            _dtHoldData.Rows.Add(drHold)

        Next

        _dtHoldData.AcceptChanges()


    End Sub

    ''' <summary>
    ''' Appends two rows per change-log entry: one with who made the change and when, and one with
    ''' the changed field and its from and to values. Both use the same padded Seq key.
    ''' </summary>
    Private Sub GetHRWFReqChangeLog()

        Dim strErrorMsg As String = ""

        Dim drHold As DataRow


        If _dtHoldData.Columns.Count = 0 Then
            _dtHoldData.Columns.Add("Type")
            _dtHoldData.Columns.Add("Seq")
            _dtHoldData.Columns.Add("LineDisplay")
        End If

        Dim lstChgsFromREST As List(Of HrrqChgLogDto) = Nothing
        Dim RestApi As New WebApiSyncCalls(Of HrrqChgLogDto)
        Dim success As Boolean = RestApi.GetListOfRecords(String.Format("/hrrqAppRoute/ChangeLog/{0}/{1}/{2}", DirectCast(_Parent, uctReqNewPosition).SelectedRequestDistrict, DirectCast(_Parent, uctReqNewPosition).SelectedRequestYear, DirectCast(_Parent, uctReqNewPosition).SelectedRequestNumber), lstChgsFromREST, strErrorMsg)

        If lstChgsFromREST.Count = 0 Then
            Exit Sub
        End If

        For Each changelog As HrrqChgLogDto In lstChgsFromREST

            drHold = _dtHoldData.NewRow
            drHold("Type") = "3Change"
            drHold("Seq") = changelog.Seq.PadLeft(2, "0"c) & "3Change"
            ' "3Change" sorts after "2Approve", so for the same padded sequence the change lines
            ' follow the approver lines.
            drHold("LineDisplay") = "  Chgd By:  " & changelog.ChgUser & Space(3) & "Date: " & changelog.AuditDate & Space(8) & "Time: " & changelog.AuditTime
            _dtHoldData.Rows.Add(drHold)

            drHold = _dtHoldData.NewRow
            drHold("Type") = "3Change"
            drHold("Seq") = changelog.Seq.PadLeft(2, "0"c) & "3Change"
            ' The field name is padded to 19 characters and the old value to 20, so the FM: and
            ' TO: values line up across rows when the list uses a fixed-width font.
            drHold("LineDisplay") = Space(5) & changelog.ChgField.PadRight(19, " "c) & changelog.AuditDate & " FM: " & changelog.ChgFrom.PadRight(20, " "c) & " TO: " & changelog.ChgTo
            _dtHoldData.Rows.Add(drHold)
        Next

        _dtHoldData.AcceptChanges()


    End Sub

    ''' <summary>
    ''' Writes one history row per routing step, laid out in the column order of the headings set in
    ''' DisplayData.
    ''' </summary>
    Private Sub GetHRWFReqHistory()

        Dim strErrorMsg As String = ""

        Dim drHold As DataRow

        If _dtHoldData.Columns.Count = 0 Then
            _dtHoldData.Columns.Add("Type")
            _dtHoldData.Columns.Add("Seq")
            _dtHoldData.Columns.Add("LineDisplay")
        End If

        Dim lstHistFromREST As List(Of HRRQRoutingHistoryDto) = Nothing
        Dim RestApi As New WebApiSyncCalls(Of HRRQRoutingHistoryDto)
        Dim success As Boolean = RestApi.GetListOfRecords(String.Format("/hrrqAppRoute/RoutingHistory/{0}/{1}/{2}", DirectCast(_Parent, uctReqNewPosition).SelectedRequestDistrict, DirectCast(_Parent, uctReqNewPosition).SelectedRequestYear, DirectCast(_Parent, uctReqNewPosition).SelectedRequestNumber), lstHistFromREST, strErrorMsg)
        ' Clearing happens right after the fetch and before the empty check. A record with no
        ' history therefore still drops the previous record's lines of all three kinds.
        _dtHoldData.Rows.Clear()
        If lstHistFromREST.Count = 0 Then
            Exit Sub
        End If

        For Each history As HRRQRoutingHistoryDto In lstHistFromREST

            drHold = _dtHoldData.NewRow
            drHold("Type") = "1History"
            ' Unlike the other two kinds, the history Seq is used here without padding.
            drHold("Seq") = history.Seq & "1History"
            ' Fixed pad widths (queue 22, rule 12, user 12, date 10, time 10) keep the columns
            ' aligned under the heading text.
            drHold("LineDisplay") = history.Series & Space(2) & history.Seq & Space(2) & history.Suffix & Space(2) & history.Queue.PadRight(22, " "c) & history.Rule.PadRight(12, " "c) & Space(1) & history.PermissionUser.PadRight(12, " "c) & Space(3) & history.Date.PadRight(10, " "c) & Space(2) & history.Time.PadRight(10, " "c) & history.Status
            _dtHoldData.Rows.Add(drHold)

        Next

        _dtHoldData.AcceptChanges()

    End Sub

    ''' <summary>
    ''' The F12 and F11 hints are tooltip text only; nothing in this method binds those keys.
    ''' </summary>
    Private Sub SetupToolbar()
        ' Setup toolbar buttons
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbFirst.ToolTipText = "First"
        tsbFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap

        tsbNext.ToolTipText = "Next"
        tsbNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap

        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap

        tsbLast.ToolTipText = "Last"
        tsbLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap

        tsbAttachments.ToolTipText = "View Attachments"
        tsbAttachments.Image = GetTELTANORIcon("icoFOLDER24").ToBitmap
    End Sub

    ''' <summary>
    ''' The menu items reuse the toolbar icons so each pair looks the same.
    ''' </summary>
    Private Sub SetupMenuIcons()
        'setup main menu icons
        'Set the Me.Icon property
        Me.Icon = GetTELTANORIcon("icoGLAPPLICATION24")

        'Exit or Close depending on form
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap


        tsmFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap

        tsmNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap

        tsmPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap

        tsmLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap

    End Sub

    ''' <summary>
    ''' Redraws the list from _dtHoldData without calling the endpoints. The request label and
    ''' headings are set even when every flag is off.
    ''' </summary>
    Private Sub DisplayData()

        lblReqNo.Text = DirectCast(_Parent, uctReqNewPosition).SelectedRequestNumber & " - " & DirectCast(_Parent, uctReqNewPosition).SelectedRequestDescription

        lblHeadings.Text = "Ser Seq Suf Queue                  Rule         User           Date        Time    Status"

        lstData.Items.Clear()

        ' The filter is built as an OR of the selected types. For example, with history and change
        ' on it becomes "Type = '1History' OR Type = '3Change'".
        Dim strFilter As String = ""

        If _booShowHistory Then
            strFilter = "Type = '1History'"
        End If

        If _booShowApprove Then
            If strFilter = "" Then
                strFilter = "Type = '2Approve'"
            Else
                strFilter &= " OR Type = '2Approve'"
            End If
        End If

        If _booShowChange Then
            If strFilter = "" Then
                strFilter = "Type = '3Change'"
            Else
                strFilter &= " OR Type = '3Change'"
            End If
        End If
        ' With no section selected, the list stays empty after the Clear above.
        If strFilter = "" Then Exit Sub

        ' Sorting is a text sort on Seq, so the padding and the type suffix on each key decide the
        ' final line order.
        _dvHoldData = New DataView(_dtHoldData, strFilter, "Seq ASC", DataViewRowState.CurrentRows)

        If _dvHoldData.Count = 0 Then Exit Sub

        Dim dr As DataRow
        ' The rows are read from ToTable, a copy of the view in its filtered and sorted order.
        For Each dr In _dvHoldData.ToTable.Rows
            lstData.Items.Add(dr("LineDisplay"))
        Next

    End Sub

End Class
