Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass

Partial Public Class frmReqNewPosition
    Inherits System.Windows.Forms.Form

    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel

    Private WithEvents inpMain As New TELTANORSystem.TELTANORInstaPrint

    Public Property Mode As DATA_FORM_MODE
        Set(value As DATA_FORM_MODE)
            _Mode = value
            EnableDisableFields()
        End Set
        Get
            Return _Mode
        End Get
    End Property

    Private _SavedClicked As Boolean = False

    Private _AcctCol As New TELTANORAccountClassColumn
    Private _PercentCol As New TELTANORMoneyTextBoxColumn
    Private _LookupCol As New DataGridViewButtonColumn
    Private internalAcctControl As New TELTANORAccountClass

    ''' <summary>
    ''' This variable is used to hold the currently displayed account string.
    ''' </summary>
    ''' <remarks>Can also be used to revert back to the original text incase the user changes a field.</remarks>
    Private _holdAccount As String = ""

    ''' <summary>
    ''' Used as the caption of the unsaved-changes prompt.
    ''' </summary>
    Private _holdScreenName As String = "New Position"

    Private _Account_DataTable As New Data.DataTable

    ''' <summary>
    ''' Load waits on this flag before calling GetData. Whatever LoadDropdowns starts must set it to
    ''' True.
    ''' </summary>
    Private _GroupsLoaded As Boolean = False

    Private _CurrentDist As String = ""
    Private _FunctionId As String = ""
    Private _CurrentRecord As New TELTANORNetRestClients.DTO.HRSPay.HrrqRequestDto
    Private _CopyRequest As Boolean = False
    ''' <summary>
    ''' The dropdowns start sorted by code until a sort button or menu item changes this.
    ''' </summary>
    Private _ComboSort As SortMode = SortMode.Code

    Public Sub New(ByVal mode As DATA_FORM_MODE, ByVal pLN As LinkNode, ByVal pParent As Control, ByVal pDistrict As String, ByVal pCopyRequest As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Parent = pParent
        _LN = pLN

        _CurrentDist = pDistrict
        _CopyRequest = pCopyRequest

        ' Assigned through the property rather than _Mode so that EnableDisableFields runs for the
        ' starting mode.
        Me.Mode = mode

    End Sub

    Private Sub frmReqNewPosition_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        SetFormDisplayStatus(Me, "")
    End Sub

    ''' <summary>
    ''' Any pointer movement over the form clears the status text.
    ''' </summary>
    Private Sub frmReqNewPosition_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        SetFormDisplayStatus(Me, "")
    End Sub

    ''' <summary>
    ''' Load order matters. Status strip setup uses the function id and Mode. The account control
    ''' needs its dataset first. GetData must wait until the dropdowns are loaded.
    ''' </summary>
    Private Sub frmReqNewPosition_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'Set function id for status strip settings
        GetFunctionId()

        'Setup navigation icons
        SetupIcons()

        LoadSettings()

        'Set up the grid for the first time
        FormatMainGrid()

        SetupFormCaption()

        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANORStatusStripMode.TransactionalPartialChildren, Mode)

        ' _InitialLoad stays True through clearing, dropdown loading and GetData. It is reset only
        ' after the data is in place.
        _IsDirty = False
        _InitialLoad = True

        'Clean up the form
        ClearForm(Me)

        'Bring in the tables for the account drop down
        SetupDataAccountDataset()

        'Set up account selection control
        SetUpAccountDataEntry(internalAcctControl, MasterfileDataCache.GLDSYS_DISTRICT_CACHE.GetARecordAsDLL(UserYear, _CurrentDist))

        LoadDropdowns()

        ' Setup up our combo boxes and grid boxes
        Do Until _GroupsLoaded
            System.Windows.Forms.Application.DoEvents()
        Loop

        ' Get our data and fill in the combo boxes and grid boxes
        GetData()

        _InitialLoad = False

    End Sub

    Private Sub frmReqNewPosition_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Cancel keeps the form open. Yes closes only if SaveData succeeds. No closes and discards
        ' the edits.
        If _IsDirty Then
            Dim i As DialogResult = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", _holdScreenName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If i = DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If

            If i = DialogResult.Yes Then
                If Not SaveData(False, False) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' This runs only when the close goes ahead, so settings are saved after both Yes and No.
        Me.Invoke(Sub()
                      SaveSettings()
                  End Sub)

    End Sub

    Private Sub tsbSortByCode_Click(sender As Object, e As EventArgs) Handles tsbSortByCode.Click, mnuSortByCode.Click
        ' _ComboSort must be set before the dropdowns are reloaded.
        _ComboSort = SortMode.Code
        LoadSortableDropDowns(False)
    End Sub

    Private Sub tsbSortByDesc_Click(sender As Object, e As EventArgs) Handles tsbSortByDesc.Click, mnuSortByDesc.Click
        _ComboSort = SortMode.Description
        LoadSortableDropDowns(False)
    End Sub

    Private Sub mnuCopy_Click(sender As Object, e As EventArgs) Handles tsbCopy.Click, mnuCopy.Click

        Try
            Dim GetPos As New frmGetPosition(_CurrentDist, UserYear)

            'Act 142220
            'Define Event Handler only once
            Try
                RemoveHandler GetPos.PositionSelected, AddressOf LoadPosition
            Catch ex As Exception

            End Try

            ' LoadPosition receives the chosen position number through PositionSelected. An error
            ' opening the picker is shown in a message.
            AddHandler GetPos.PositionSelected, AddressOf LoadPosition
            GetPos.ShowDialog()
            GetPos.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, _holdScreenName)
        End Try

    End Sub

    ''' <summary>
    ''' Copies an already existing position into the fields
    ''' </summary>
    ''' <param name="PositionNumber"></param>
    Private Sub LoadPosition(ByVal PositionNumber As String)

        ' An exception stops the copy partway. Fields already assigned keep their new values and
        ' the error is shown in a message.
        Try

            ' The two branches read different position tables but fill the same fields in the same
            ' way. A change to one branch must be repeated in the other.
            If UserSecurityManager.USERSEC_POSCTL.EnhancedMode Then

                'User is in the new Position Control module...draw from the new table
                Dim Position As PERPAY.D_PC_POSITION = MasterfileDataCache.PERPAY_D_PC_POSITION_CACHE.GetARecordAsDLL(_CurrentDist, UserYear, PositionNumber)

                ' Codes are zero-padded to match the combo box values. Job code and supervisor
                ' position use 6 digits, so 42 becomes "000042". Category, location and work
                ' calendar use 4 digits.
                cboJobCode.SelectedValue = Position.JobCode.ToString.PadLeft(6, "0"c)
                cboJobCategory.SelectedValue = Position.JobCat.ToString.PadLeft(4, "0"c)
                cboSupPosition.SelectedValue = Position.SupPos.ToString.PadLeft(6, "0"c)

                txtPositionName.Text = Position.Name

                ' A zero date is skipped, so the picker keeps its current value.
                If Not isZeroDate(Position.StartDate) Then
                    dtpStart.Value = Position.StartDate
                End If

                If Not isZeroDate(Position.EndDate) Then
                    dtpEnd.Value = Position.EndDate
                End If

                ' FTE keeps 4 decimals, so 0.5 shows as 0.5000 in the current culture. The other
                ' workload figures keep 2, so 10 shows as 10.00.
                txtFTE.Text = FormatNumber(Position.JobFte, 4, , , )
                txtMonthYear.Text = FormatNumber(Position.MonthsYear, 2, , , )
                txtDaysYear.Text = FormatNumber(Position.DaysYear, 2, , , )
                txtHoursDay.Text = FormatNumber(Position.HoursDay, 2, , , )
                txtDaysWeek.Text = FormatNumber(Position.DaysWeek, 2, , , )

                'Only set this value if there is a value in the current position. Otherwise it changes "All" to " " and the user thinks they have an error!
                If Position.SchedNo.Trim <> "" Then
                    Placement1.SalarySchedule = Position.SchedNo
                End If

                If Position.SchedRange.Trim <> "" Then
                    Placement1.Range = Position.SchedRange
                End If

                If Position.SchedStep.Trim <> "" Then
                    Placement1.Step = Position.SchedStep
                End If

                cboLocation.SelectedValue = Position.Location.ToString.PadLeft(4, "0"c)
                cboWorkCal.SelectedValue = Position.WorkCalendar.ToString.PadLeft(4, "0"c)

            Else

                'User is in the old position control module...draw from the old table
                Dim Position As PERPAY.D_DIST_POSITION = MasterfileDataCache.PERPAY_D_DIST_POSITION_CACHE.GetARecordAsDLL(_CurrentDist, UserYear, PositionNumber)

                cboJobCode.SelectedValue = Position.JobCode.ToString.PadLeft(6, "0"c)
                cboJobCategory.SelectedValue = Position.JobCat.ToString.PadLeft(4, "0"c)
                cboSupPosition.SelectedValue = Position.SupPos.ToString.PadLeft(6, "0"c)

                txtPositionName.Text = Position.Name

                If Not isZeroDate(Position.StartDate) Then
                    dtpStart.Value = Position.StartDate
                End If

                If Not isZeroDate(Position.EndDate) Then
                    dtpEnd.Value = Position.EndDate
                End If

                txtFTE.Text = FormatNumber(Position.JobFte, 4, , , )
                txtMonthYear.Text = FormatNumber(Position.MonthsYear, 2, , , )
                txtDaysYear.Text = FormatNumber(Position.DaysYear, 2, , , )
                txtHoursDay.Text = FormatNumber(Position.HoursDay, 2, , , )
                txtDaysWeek.Text = FormatNumber(Position.DaysWeek, 2, , , )

                'Only set this value if there is a value in the current position. Otherwise it changes "All" to " " and the user thinks they have an error!
                If Position.SchedNo.Trim <> "" Then
                    Placement1.SalarySchedule = Position.SchedNo
                End If

                If Position.SchedRange.Trim <> "" Then
                    Placement1.Range = Position.SchedRange
                End If

                If Position.SchedStep.Trim <> "" Then
                    Placement1.Step = Position.SchedStep
                End If

                cboLocation.SelectedValue = Position.Location.ToString.PadLeft(4, "0"c)
                cboWorkCal.SelectedValue = Position.WorkCalendar.ToString.PadLeft(4, "0"c)

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, _holdScreenName)
        End Try


    End Sub


    Private Sub tsbFirst_Click(sender As Object, e As EventArgs) Handles tsbFirst.Click, mnuFirst.Click

        ' Disabling the form blocks further clicks while the parent grid moves and the record
        ' reloads.
        Me.Enabled = False

        'Mark the item on the previous form
        DirectCast(_Parent, uctReqNewPosition).MoveToFirstInGrid()

        ' This matches Load, which also keeps _InitialLoad True while GetData runs.
        _InitialLoad = True
        GetData()
        _InitialLoad = False

        Me.Enabled = True

    End Sub


End Class
