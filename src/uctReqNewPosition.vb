' Provides a search screen for new-position requests. The user sets filters for district, status,
' staff type, fiscal year, location, created dates and request-number range, and PerformSearch
' sends them to the REST service and fills a nine-column grid through LoadData. The columns are
' created by FormatMainGrid and read back by fixed index: 0 is the request number, 4 the
' description, 5 the fiscal year and 8 the status. The district used for a search is kept in
' _SearchedDistrict, and the selection properties, Inspect, Copy and Submit all read it. Load must
' run LoadDropdowns and FormatMainGrid before any search, because PerformSearch reads the combos
' and LoadData writes into the columns by index.
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports TELTANORNetRestClients

Public Class uctReqNewPosition

    ''' <summary>
    ''' Raised from SelectionChanged with Nothing as the EventArgs, so handlers can only use the
    ''' sender.
    ''' </summary>
    Public Delegate Sub RowChangedEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event RowChanged As RowChangedEventHandler
    ''' <summary>
    ''' Lets the RowEnter handler pass the entered row index to MyRowEnter through BeginInvoke.
    ''' </summary>
    Public Delegate Sub GetNotes(ByVal i As Integer)
    ''' <summary>
    ''' Lets MouseDown pass a hit-test result to SetCorrectRow_grdMain through BeginInvoke, so the
    ''' row change runs after the mouse message has been handled.
    ''' </summary>
    Public Delegate Sub SetCorrectRow(ByVal hti As System.Windows.Forms.DataGridView.HitTestInfo)

    ''' <summary>
    ''' Handed unchanged to every frmReqNewPosition this control opens.
    ''' </summary>
    Private _LN As LinkNode
    Property CallingLinkNode() As LinkNode
        Get
            Return _LN
        End Get
        Set(ByVal value As LinkNode)
            _LN = value
        End Set
    End Property


    ''' <summary>
    ''' Reads column 0 (ReqNo) of grdMain.RowIndex. If that read throws, for example on an empty
    ''' grid, the result is "" and no error is raised.
    ''' </summary>
    ReadOnly Property SelectedRequestNumber() As String
        Get
            Try
                Return CType(Me.grdMain(0, Me.grdMain.RowIndex).Value, String)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Reads column 5, the For FY column filled from rec.ForFY. Any failure gives "".
    ''' </summary>
    ReadOnly Property SelectedRequestYear() As String
        Get
            Try
                Return CType(Me.grdMain(5, Me.grdMain.RowIndex).Value, String)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>The district the grid was loaded for.</summary>
    ReadOnly Property SelectedRequestDistrict() As String
        Get
            Return _SearchedDistrict
        End Get
    End Property

    ''' <summary>
    ''' Reads column 4, the Description column. Any failure gives "".
    ''' </summary>
    ReadOnly Property SelectedRequestDescription() As String
        Get
            Try
                Return CType(Me.grdMain(4, Me.grdMain.RowIndex).Value, String)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ReadOnly Property GridHasEntry() As Boolean
        Get
            Try
                If Me.grdMain.RowCount > 0 Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Get

    End Property

    ''' <summary>
    ''' A row counts as pending only when column 8 (Status), trimmed, is exactly "P". If the cell
    ''' read throws, Code stays "" and the result is False. A null value is stopped by the IsNothing
    ''' check before Trim can be called on it.
    ''' </summary>
    ReadOnly Property SelectedRowPending() As Boolean
        Get
            Try
                Dim Code As String = ""
                Try
                    Code = CStr(Me.grdMain(8, Me.grdMain.RowIndex).Value)
                Catch ex As Exception

                End Try
                If IsNothing(Code) Then
                    Return False
                End If
                If Code.Trim = "P" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Set to True for the whole of LoadData and back to False at its end.
    ''' </summary>
    Private _LoadingGrid As Boolean = False

    Public Sub New()
        Me.InitializeComponent()
    End Sub
    ''' <summary>
    ''' True until the first Load has built the dropdowns and grid columns.
    ''' </summary>
    Private _InitialLoad As Boolean = True
    Private dontUseAttachmentsCache As Boolean = False
    ''' <summary>
    ''' The order matters. ClearControl resets the inputs first, then the combos get their data
    ''' sources and defaults, then the grid columns are created. The menu state is set last, when
    ''' the grid is empty, so Submit starts disabled and Show starts enabled.
    ''' </summary>
    Private Sub uctReqNewPosition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ClearControl(Me)
        Me.LoadDropdowns()
        Me.FormatMainGrid()
        _InitialLoad = False

        EnableDisableFields()
        On Error Resume Next
    End Sub

    Private Sub grdMain_CellDoubleClick(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMain.CellDoubleClick
        'ignore row header
        If e.RowIndex = -1 Then Exit Sub


        InspectRequest()
    End Sub
    ''' <summary>
    ''' Only a single right click moves the current row. The hit test is taken now, while e.X and
    ''' e.Y are valid, and the row change is queued with BeginInvoke so it runs after this mouse
    ''' event. Context-menu commands that read grdMain.RowIndex then act on the row under the
    ''' pointer.
    ''' </summary>
    Private Sub grdMain_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdMain.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If e.Clicks = 1 Then
                    Try
                        Dim MyBeginInvokeDelegate As New SetCorrectRow(AddressOf SetCorrectRow_grdMain)
                        grdMain.BeginInvoke(MyBeginInvokeDelegate, New Object() {grdMain.HitTest(e.X, e.Y)})
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cmnuInspect_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles cmnuInspect.Click
        Me.InspectRequest()
    End Sub

    Private Sub cmnuCopy_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCopy.Click
        Me.CopyRequest()

    End Sub

    Private Sub cmnuSubmit_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles cmnuSubmit.Click
        Me.SubmitRequest()

    End Sub
    ''' <summary>
    ''' Passes this control to frmShowHRWF. EnableDisableFields enables this item only when the
    ''' current row is not pending.
    ''' </summary>
    Private Sub cmnuShow_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles cmnuShow.Click
        Try
            Dim OpenRequest As New frmShowHRWF(Me)
            OpenRequest.ShowDialog(Me)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Queues MyRowEnter with the entered row index instead of calling it directly, so it runs
    ''' after the grid has finished its own row-enter processing.
    ''' </summary>
    Private Sub grdMain_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMain.RowEnter
        Try
            Dim MyBeginInvokeDelegate As New GetNotes(AddressOf MyRowEnter)
            grdMain.BeginInvoke(MyBeginInvokeDelegate, New Object() {e.RowIndex})
        Catch ex As Exception
        End Try

    End Sub

    Private Sub grdMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMain.SelectionChanged
        Try
            RaiseEvent RowChanged(Me, Nothing)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' A hit on a cell clears any multi-row selection before moving. A hit elsewhere moves without
    ''' clearing. If GoToRow throws, for example for a hit outside any row, the exception is
    ''' swallowed and EnableDisableFields is skipped, so the menu keeps its previous state.
    ''' </summary>
    Private Sub SetCorrectRow_grdMain(ByVal hti As System.Windows.Forms.DataGridView.HitTestInfo)
        If hti.Type = DataGridViewHitTestType.Cell Then
            Me.grdMain.ClearSelection()
        End If
        Try
            grdMain.GoToRow(hti.RowIndex)
            EnableDisableFields()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MyRowEnter(ByVal RowIndex As Integer)
    End Sub

    ''' <summary>
    ''' Submit and Show are always opposite. Example: a row with Status "P" enables Submit and
    ''' disables Show, and a row with "S" does the reverse. An empty grid reads as not pending, so
    ''' Show is enabled.
    ''' </summary>
    Private Sub EnableDisableFields()
        'disable buttons if necessary
        Try
            If Me.SelectedRowPending Then
                Me.cmnuSubmit.Enabled = True
                Me.cmnuShow.Enabled = False

            Else
                Me.cmnuSubmit.Enabled = False
                Me.cmnuShow.Enabled = True
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub LoadDropdowns()

        ' The district list is taken for the main form's current year and preselected to its
        ' current district. PerformSearch later converts this value with CInt.
        Me.cboDistrict.DataSource = EntryPoint.DistrictRecord.DistrictDropdown(EntryPoint.MainForm.CurrentYear, False, True)
        Me.cboDistrict.DisplayMember = "Display"
        Me.cboDistrict.ValueMember = "No"
        Me.cboDistrict.SelectedValue = EntryPoint.MainForm.CurrentDistrict

        'Load Location Combo
        Dim TempDataTable As DataTable
        Dim dr As DataRow

        Try
            TempDataTable = New System.Data.DataTable()
            ' Locations come from the user's own district (UserDiNo), not from the district combo.
            ' A blank row is inserted at index 0 to give an empty choice. PerformSearch ignores
            ' any non-numeric location value, so the blank choice means no location filter.
            TempDataTable = MasterfileDataCache.PERPAY_LOCATION_CACHE.GetAllForDistrict(UserDiNo)

            dr = TempDataTable.NewRow
            TempDataTable.Rows.InsertAt(dr, 0)

            With Me.cboLocation
                .DataSource = TempDataTable
                .DisplayMember = "DisplayCodeFirst"
                .ValueMember = "ComboCode"
                .SelectedValue = ""
            End With
        Catch ex As Exception
        End Try


        'Load For FY
        Dim tmpTable As New DataTable()
        Dim tmpYear As Integer
        Dim i As Integer
        Try
            tmpTable.Clear()
            tmpTable.Columns.Add("Key", Type.GetType("System.String"))
            tmpTable.Columns.Add("Description", Type.GetType("System.String"))
        Catch ex As Exception
        End Try

        'Load ForFY combo
        tmpYear = 1999
        ' The leading blank row lets the fiscal year be left unset. PerformSearch only sends ForFY
        ' when the value is numeric.
        dr = tmpTable.NewRow()
        dr("Key") = ""
        dr("Description") = ""
        tmpTable.Rows.Add(dr)

        ' tmpYear starts at 1999 and is incremented before each row, so the 50 passes add keys
        ' "2000" through "2049". PadLeft(2) has no effect on these four-digit strings.
        For i = 1 To 50
            tmpYear = tmpYear + 1
            dr = tmpTable.NewRow()
            dr("Key") = tmpYear.ToString.PadLeft(2, "0"c)
            dr("Description") = tmpYear.ToString.PadLeft(2, "0"c)
            tmpTable.Rows.Add(dr)
        Next

        With Me.cboForFY
            .DataSource = tmpTable
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedValue = ""
            Catch ex As Exception
            End Try
        End With

        'Load Search Type Combobox
        Dim tmpTable5 As New DataTable()
        Try
            tmpTable5.Clear()
            tmpTable5.Columns.Add("Key", Type.GetType("System.String"))
            tmpTable5.Columns.Add("Description", Type.GetType("System.String"))
        Catch ex As Exception
        End Try
        ' The keys "", "C" and "D" are matched by the Select Case in PerformSearch. Anything other
        ' than C or D is sent as Both.
        dr = tmpTable5.NewRow()
        dr("Key") = ""
        dr("Description") = "Both"
        tmpTable5.Rows.Add(dr)
        dr = tmpTable5.NewRow()
        dr("Key") = "C"
        dr("Description") = "Certificated"
        tmpTable5.Rows.Add(dr)
        dr = tmpTable5.NewRow()
        dr("Key") = "D"
        dr("Description") = "Classified"
        tmpTable5.Rows.Add(dr)

        With Me.cboSearchInfo
            .DataSource = tmpTable5
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedValue = ""
            Catch ex As Exception
            End Try
        End With

        Dim statusTable As New DataTable()
        Try
            statusTable.Clear()
            statusTable.Columns.Add("Key", Type.GetType("System.String"))
            statusTable.Columns.Add("Description", Type.GetType("System.String"))
        Catch ex As Exception
        End Try
        ' The keys A, P and S map to All, Pending and Submitted in PerformSearch. Both this method
        ' and ClearScreen default the combo to "P", so a first search shows pending requests.
        dr = statusTable.NewRow()
        dr("Key") = "A"
        dr("Description") = "All"
        statusTable.Rows.Add(dr)
        dr = statusTable.NewRow()
        dr("Key") = "P"
        dr("Description") = "Pending"
        statusTable.Rows.Add(dr)
        dr = statusTable.NewRow()
        dr("Key") = "S"
        dr("Description") = "Submitted"
        statusTable.Rows.Add(dr)

        With Me.cboStatus
            .DataSource = statusTable
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedValue = "P"
            Catch ex As Exception
            End Try
        End With

    End Sub
    ''' <summary>
    ''' The nine columns are added in the order LoadData fills them, and the properties and
    ''' SubmitRequest read them by index. Adding, removing or reordering these Columns.Add calls
    ''' shifts those indexes.
    ''' </summary>
    Private Sub FormatMainGrid()
        With Me.grdMain
            ' Used as the folder for files the grid saves, under the user's data path.
            .FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
            .GridFont = New System.Drawing.Font("Courier New", 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New System.Drawing.Font("Courier New", 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True


            .Columns.Add("ReqNo", "ReqNo")
            .Columns("ReqNo").HeaderText = "Req No"
            .Columns("ReqNo").Width = 90
            .Columns("ReqNo").ReadOnly = True
            .Columns("ReqNo").Visible = True
            .Columns("ReqNo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("ReqNo").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Type", "Type")
            .Columns("Type").HeaderText = "Type"
            .Columns("Type").Width = 95
            .Columns("Type").ReadOnly = True
            .Columns("Type").Visible = True
            .Columns("Type").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Type").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("RequestedBy", "RequestedBy")
            .Columns("RequestedBy").HeaderText = "Requested By"
            .Columns("RequestedBy").Width = 75
            .Columns("RequestedBy").ReadOnly = True
            .Columns("RequestedBy").Visible = True
            .Columns("RequestedBy").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("RequestedBy").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("PositionTitle", "PositionTitle")
            .Columns("PositionTitle").HeaderText = "Position Title"
            .Columns("PositionTitle").Width = 140
            .Columns("PositionTitle").ReadOnly = True
            .Columns("PositionTitle").Visible = True
            .Columns("PositionTitle").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("PositionTitle").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Desc", "Desc")
            .Columns("Desc").HeaderText = "Description"
            .Columns("Desc").Width = 140
            .Columns("Desc").ReadOnly = True
            .Columns("Desc").Visible = True
            .Columns("Desc").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Desc").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("FY", "FY")
            .Columns("FY").HeaderText = "For FY"
            .Columns("FY").Width = 40
            .Columns("FY").ReadOnly = True
            .Columns("FY").Visible = True
            .Columns("FY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("FY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Location", "Location")
            .Columns("Location").HeaderText = "Loc"
            .Columns("Location").Width = 40
            .Columns("Location").ReadOnly = True
            .Columns("Location").Visible = True
            .Columns("Location").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Location").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("AuditID", "AuditID")
            .Columns("AuditID").HeaderText = "Audit ID"
            .Columns("AuditID").Width = 75
            .Columns("AuditID").ReadOnly = True
            .Columns("AuditID").Visible = True
            .Columns("AuditID").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("AuditID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Status", "Status")
            .Columns("Status").HeaderText = "Status"
            .Columns("Status").Width = 75
            .Columns("Status").ReadOnly = True
            .Columns("Status").Visible = True
            .Columns("Status").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Status").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With
        ' Saved layout is applied only after every column exists. The key "uctReqNewPositionGrid"
        ' must match the one used in SaveGridSettings.
        TELTANORNetBase.SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "uctReqNewPositionGrid")
    End Sub
    Public Sub RemoveSelectedRow()
        grdMain.RemoveRow(Me.grdMain.RowIndex)
    End Sub
    ''' <summary>
    ''' Opens the selected request in update mode for _SearchedDistrict, the district the grid was
    ''' loaded from. The last argument is False, as in Add, while Copy passes True.
    ''' </summary>
    Sub InspectRequest()

        'open grid request form
        Dim OpenRequest As New frmReqNewPosition(DATA_FORM_MODE.DataModeUpdate, _LN, Me, _SearchedDistrict, False)
        Try
            OpenRequest.ShowDialog(Me)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Add mode with the copy flag False. The dialog is modal, so this call returns only after the
    ''' form closes.
    ''' </summary>
    Sub AddRequest()

        'Open grid request form for type = class
        Dim OpenRequest As New frmReqNewPosition(DATA_FORM_MODE.DataModeAdd, _LN, Me, UserDiNo, False)
        Try
            OpenRequest.ShowDialog(Me)
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Same Add mode as AddRequest, but with the copy flag True and the searched district. The form
    ''' gets this control as its owner argument.
    ''' </summary>
    Sub CopyRequest()

        'Open grid request form for type = class
        Dim OpenRequest As New frmReqNewPosition(DATA_FORM_MODE.DataModeAdd, _LN, Me, _SearchedDistrict, True)
        Try
            OpenRequest.ShowDialog(Me)
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Submits only a pending row. The flow fetches the full request record, copies its header
    ''' fields into an update DTO with Status set to "O", and sends that DTO to the updateheader
    ''' endpoint. Any exception in the outer Try ends the method with no message.
    ''' </summary>
    Sub SubmitRequest()
        Try
            ' A null status makes Trim throw. The outer Catch then ends Submit with no message.
            Dim returnedStatus As String = CType(Me.grdMain(8, Me.grdMain.RowIndex).Value, String)

            If returnedStatus.Trim <> "P" Then
                Exit Sub
            End If
            Dim existingRecord As DTO.HRSPay.HrrqRequestDto = Nothing
            Dim returnMessage2 As String = ""
            Dim rc As New WebApiSyncCalls(Of DTO.HRSPay.HrrqRequestDto)
            ' The record key is the searched district plus the ReqNo in column 0. Example:
            ' district 12 and request 345 give "/hrrqRequests/12/345".
            Dim found As Boolean = rc.GetSingleRecord($"/hrrqRequests/{_SearchedDistrict}/{Me.grdMain(0, Me.grdMain.RowIndex).Value.ToString}",
                                             existingRecord,
                                             returnMessage2)
            ' Success is judged by whether a record came back, not by the Boolean result of the
            ' call.
            If IsNothing(existingRecord) Then
                Me.Invoke(Sub()
                              MsgBox("Record not found.")
                          End Sub)
                Exit Sub
            End If
            Dim input As New DTO.HRSPay.HRRQRequestForUpdateHeaderDto
            With input
                ' CInt and CDec throw on values they cannot convert. That exception reaches the
                ' outer Catch, and nothing is updated.
                .WfReqNo = CInt(existingRecord.WfReqNo)
                .Status = "O"
                .ChangeUserId = UserXrefNo
                .FunctionId = existingRecord.FunctionId
                .YrNo = CDec(existingRecord.YrNo)
                .ReferenceValue = existingRecord.ReferenceValue
                .Descr = existingRecord.Descr
                .RequestUserId = existingRecord.RequestUserId
                ' Each date string is parsed on its own. A value that does not parse leaves only
                ' that property at its default and does not stop the update.
                Try
                    .RequestDate = Date.Parse(existingRecord.RequestDate)
                Catch ex As Exception
                End Try
                Try
                    .LastChgDate = Date.Parse(existingRecord.LastChgDate)
                Catch ex As Exception
                End Try
                Try
                    .LastActionDate = Date.Parse(existingRecord.LastActionDate)
                Catch ex As Exception
                End Try
                .MiscFlag01 = existingRecord.MiscFlag01
                .MiscFlag02 = existingRecord.MiscFlag02
                .MiscFlag03 = existingRecord.MiscFlag03
                .MiscFlag04 = existingRecord.MiscFlag04
                .MiscFlag05 = existingRecord.MiscFlag05
                .MiscFlag06 = existingRecord.MiscFlag06
                .MiscFlag07 = existingRecord.MiscFlag07
                .MiscFlag08 = existingRecord.MiscFlag08
                .MiscFlag09 = existingRecord.MiscFlag09
                .MiscFlag10 = existingRecord.MiscFlag10
                .Rfu = existingRecord.Rfu
            End With
            Dim returnMessage3 As String = ""
            Dim returnedRecord As DTO.HRSPay.HrrqRequestDto = Nothing
            Dim rc2 As New WebApiSyncCalls(Of DTO.HRSPay.HrrqRequestDto)
            ' The update goes to the searched district's updateheader endpoint. returnMessage3
            ' carries the service's reason when the call fails, and it is shown to the user.
            Dim success As Boolean = rc2.UpDateSingleRecord(
                $"/hrrqrequests/updateheader/{_SearchedDistrict}",
                returnedRecord,
                returnMessage3,
                input)
            If success Then
                MsgBox("Status Updated.")
            Else
                MsgBox("Update Failed: " & returnMessage3)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The And operator evaluates both sides, so GetCurrentRow is called even when the grid is
    ''' empty. Example: with 3 rows, the result is False on row 0 and True on rows 1 and 2. This
    ''' gives the same result as PreviousButtonEnabled.
    ''' </summary>
    Public Function FirstButtonEnabled() As Boolean
        'Has to have more than 1 record in grid
        'Has to not be the first record in the grid
        Dim TempReturnValue As Boolean = False
        If Me.grdMain.RowCount > 1 And Me.grdMain.GetCurrentRow <> 0 Then
            TempReturnValue = True
        End If
        Return TempReturnValue
    End Function
    ''' <summary>
    ''' True unless the current row is the last one. Example: with 3 rows, row 2 gives 2 + 1 = 3,
    ''' which equals RowCount, so the result is False. This gives the same result as
    ''' LastButtonEnabled.
    ''' </summary>
    Public Function NextButtonEnabled() As Boolean
        'Has to have more than 1 record in grid
        'Has to not be the last record in the grid
        Dim TempReturnValue As Boolean = False
        If Me.grdMain.RowCount > 1 And Not (Me.grdMain.GetCurrentRow + 1 = Me.grdMain.RowCount) Then
            TempReturnValue = True
        End If
        Return TempReturnValue
    End Function
    Public Function PreviousButtonEnabled() As Boolean
        'Has to have more than 1 record in grid
        'Has to not be the first record in the grid
        Dim TempReturnValue As Boolean = False
        If Me.grdMain.RowCount > 1 And Me.grdMain.GetCurrentRow <> 0 Then
            TempReturnValue = True
        End If
        Return TempReturnValue
    End Function
    Public Function LastButtonEnabled() As Boolean
        'Has to have more than 1 record in grid
        'Has to not be the last record in the grid
        Dim TempReturnValue As Boolean = False
        If Me.grdMain.RowCount > 1 And Not (Me.grdMain.GetCurrentRow + 1 = Me.grdMain.RowCount) Then
            TempReturnValue = True
        End If
        Return TempReturnValue
    End Function

    ''' <summary>
    ''' Each Move method swallows navigation errors but still refreshes the menu state afterwards.
    ''' </summary>
    Public Sub MoveToFirstInGrid()
        Try
            grdMain.GoToRow(0)
        Catch ex As Exception
        End Try
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' On row 0 this asks GoToRow for -1. Whatever the grid does with that index, any exception is
    ''' swallowed.
    ''' </summary>
    Public Sub MoveToPreviousInGrid()
        Dim i As Integer = 0
        Try
            i = grdMain.RowIndex
            grdMain.GoToRow(i - 1)
        Catch ex As Exception
        End Try
        EnableDisableFields()
    End Sub

    Public Sub MoveToNextInGrid()
        Dim i As Integer = 0
        Try
            i = grdMain.RowIndex
            grdMain.GoToRow(i + 1)
        Catch ex As Exception
        End Try
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' The last index is RowCount - 1. Example: 5 rows give index 4, and an empty grid gives -1.
    ''' </summary>
    Public Sub MoveToLastInGrid()
        Dim i As Integer = 0
        Try
            i = grdMain.RowCount
            grdMain.GoToRow(i - 1)
        Catch ex As Exception
        End Try
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' The last flag is True here but False in FormatMainGrid's load call. The key matches the one
    ''' used there.
    ''' </summary>
    Friend Sub SaveGridSettings()
        TELTANORNetBase.SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "uctReqNewPositionGrid")
    End Sub

    ''' <summary>
    ''' After ClearControl, the district, search type and status are set back to the same defaults
    ''' LoadDropdowns sets. _SearchedDistrict is not reset, so the selection properties and dialogs
    ''' keep using the last searched district.
    ''' </summary>
    Friend Sub ClearScreen()
        Try
            ClearControl(Me)
            Me.cboDistrict.SelectedValue = EntryPoint.MainForm.CurrentDistrict
            Me.cboSearchInfo.SelectedValue = ""
            Me.cboStatus.SelectedValue = "P"
            grdMain.ClearGrid()
            EnableDisableFields()

        Catch ex As Exception
        End Try

    End Sub

    Friend Sub GridOutput()
        Me.grdMain.OutputGrid()

    End Sub

    ''' <summary>
    ''' Set at search time and used by Inspect, Copy and Submit, so they act on the district the
    ''' grid was loaded for even if the combo has changed since. Add uses UserDiNo instead.
    ''' </summary>
    Dim _SearchedDistrict As String = ""
    ''' <summary>
    ''' There is no Try here. A missing or non-numeric district value raises out of this method
    ''' before any request is sent. Because _SearchedDistrict is assigned before the service call,
    ''' it changes even when the search then fails.
    ''' </summary>
    Friend Sub PerformSearch()
        SetFormDisplayStatus(EntryPoint.MainForm, "Starting Search...")

        Dim parms As New DTO.HRSPay.HRRQAddPosRqSearchParmsDto
        With parms
            .DiNo = CInt(Me.cboDistrict.SelectedValue.ToString)
            _SearchedDistrict = Me.cboDistrict.SelectedValue.ToString
            .AuditId = Me.txtAuditID.Text.Trim
            ' Pickers holding a zero date leave the created-date bounds unset, so they are not
            ' used as filters.
            If Not isZeroDate(Me.dtpStart.DateOnScreen) Then
                .CreatedDateStart = Me.dtpStart.DateOnScreen
            End If
            If Not isZeroDate(Me.dtpEnd.DateOnScreen) Then
                .CreatedDateEnd = Me.dtpEnd.DateOnScreen
            End If

            If Not IsNothing(Me.cboForFY.SelectedValue) Then
                If IsNumeric(Me.cboForFY.SelectedValue.ToString) Then
                    .ForFY = CInt(Me.cboForFY.SelectedValue.ToString)
                End If
            End If
            If Not IsNothing(Me.cboLocation.SelectedValue) Then
                If IsNumeric(Me.cboLocation.SelectedValue.ToString) Then
                    .Location = CInt(Me.cboLocation.SelectedValue.ToString)
                End If
            End If
            .PositionTitle = Me.txtPositionTitle.Text.Trim
            .RequestedBy = Me.txtRequestedBy.Text.Trim
            ' Non-numeric text becomes 0. For numeric text CInt rounds half to even, so "2.5"
            ' becomes 2 and "3.5" becomes 4. Text outside the Integer range passes IsNumeric but
            ' makes CInt throw, and nothing here catches that.
            If Not IsNumeric(Me.txtWarrLow.Text) Then
                .WfReqNoFrom = 0
            Else
                .WfReqNoFrom = CInt(Me.txtWarrLow.Text)
            End If
            If Not IsNumeric(Me.txtWarrHigh.Text) Then
                .WfReqNoTo = 0
            Else
                .WfReqNoTo = CInt(Me.txtWarrHigh.Text)
            End If
            Select Case Me.cboSearchInfo.SelectedValue.ToString
                Case "C"
                    .TypeOfSearch = DTO.HRSPay.HRRQAddPosRqSearchParmsDto.SearchType.Certificated
                Case "D"
                    .TypeOfSearch = DTO.HRSPay.HRRQAddPosRqSearchParmsDto.SearchType.Classified
                Case Else
                    .TypeOfSearch = DTO.HRSPay.HRRQAddPosRqSearchParmsDto.SearchType.Both
            End Select

            Select Case Me.cboStatus.SelectedValue.ToString
                Case "A"
                    .TypeOfRequest = DTO.HRSPay.HRRQAddPosRqSearchParmsDto.RequestType.All
                Case "S"
                    .TypeOfRequest = DTO.HRSPay.HRRQAddPosRqSearchParmsDto.RequestType.Submitted
                Case Else
                    .TypeOfRequest = DTO.HRSPay.HRRQAddPosRqSearchParmsDto.RequestType.Pending
            End Select

            ' The search also carries the current server user name.
            .CurrentUserAuditId = ServerUserName
        End With

        Dim returnMessage As String = ""
        Dim returnRecords As List(Of DTO.HRSPay.HRRQAddPosRqSearchResultsDto) = Nothing

        Dim rc As New TELTANORNetRestClients.WebApiSyncCalls(Of DTO.HRSPay.HRRQAddPosRqSearchResultsDto)
        ' The filters are sent as the query of a list request. On return, returnRecords holds the
        ' matches and returnMessage holds any failure text.
        Dim success As Boolean = rc.GetListFromQuery("/HrrqRequests/Search",
                                                     returnRecords,
                                                     returnMessage,
                                                     parms)

        ' The grid is reloaded even when the search failed, so a failure clears the old results
        ' before the message is shown.
        LoadData(returnRecords)
        If Not success Then MsgBox("Search Failed: " & returnMessage)
    End Sub

    ''' <summary>
    ''' The grid is cleared, and one row is appended per record. The counter i follows the newest
    ''' row, so three records fill rows 0, 1 and 2. The column indexes here must match the order in
    ''' FormatMainGrid.
    ''' </summary>
    Private Sub LoadData(ByVal Records As List(Of DTO.HRSPay.HRRQAddPosRqSearchResultsDto))
        Dim i As Integer
        _LoadingGrid = True

        Try
            'clear out grid
            grdMain.ClearGrid()

            'fill with search results
            If Not IsNothing(Records) Then
                i = -1
                For Each rec As DTO.HRSPay.HRRQAddPosRqSearchResultsDto In Records
                    grdMain.AddRow()
                    i = i + 1
                    grdMain.SetCellValue(0, i, rec.ReqNo)
                    grdMain.SetCellValue(1, i, rec.ApprovalType)
                    grdMain.SetCellValue(2, i, rec.RequestedBy)
                    grdMain.SetCellValue(3, i, rec.PositionTitle)
                    grdMain.SetCellValue(4, i, rec.Description)
                    grdMain.SetCellValue(5, i, rec.ForFY)
                    grdMain.SetCellValue(6, i, rec.Location)
                    grdMain.SetCellValue(7, i, rec.AuditID)
                    grdMain.SetCellValue(8, i, rec.Status)
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            ' After filling, the grid is sorted with no sort order and moved to the first row, and
            ' the status text is cleared. When exactly one request matched, it opens straight away
            ' in the modal inspect form.
            grdMain.SortByColumn(0, SortOrder.None)
            grdMain.GoToRow(0)
            SetFormDisplayStatus(EntryPoint.MainForm, "")
            If Me.grdMain.RowCount = 1 Then
                InspectRequest()
            End If

        Catch ex As Exception
        End Try

        ' This reset is outside both Try blocks, so the flag is cleared even if filling the grid
        ' failed.
        _LoadingGrid = False

    End Sub


End Class
