' A user control that lets the user pick a schedule, a range within it and a step within that
' range from three combo boxes, and shows the amount for that cell in a label. Setting District,
' FiscalYear or Mode, or switching EditMode to Edit, fills the schedule list from a cache. A
' schedule selection then refills the ranges, a range selection refills the steps, and a step
' selection looks up the amount and writes it with the schedule's Kind into lblCellAmount. Mode
' picks the data source at every level: Enhanced reads the enhanced schedule cache, range
' definitions and per-step cell rows, while Standard reads the standard schedule cache and a
' schedule matrix whose Amount array is indexed by step. In NoEdits mode the boxes accept typed
' text, the cascade handlers exit early and the Validated handlers pad the text instead, and each
' change raises an event for the host form.
Imports System.Linq
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Client

Public Class uctlPlacement


#Region "Public Enumerations"

    ''' <summary>
    ''' Chooses the data source for schedules, ranges and amounts; every lookup below branches on
    ''' this value.
    ''' </summary>
    Public Enum PlacementMode
        Enhanced = 1
        Standard = 0
    End Enum

    ''' <summary>
    ''' Edit binds the combos to cached lists, reads them through SelectedValue and runs the
    ''' cascade; NoEdits makes them typeable and reads them through Text.
    ''' </summary>
    Public Enum EditModes
        Edit
        NoEdits
    End Enum

#End Region

#Region "Control Level Variables"

    ''' <summary>
    ''' District and FiscalYear start as Nothing; the schedule, range and step loaders do nothing
    ''' until both have been assigned.
    ''' </summary>
    Private _District As String = Nothing
    Private _FiscalYear As String = Nothing
    Private _Mode As PlacementMode = PlacementMode.Enhanced

    Private _CurrSSDistrict As String = ""
    Private _CurrSSFiscalYear As String = ""
    Private _CurrSSMode As PlacementMode = PlacementMode.Enhanced

    ''' <summary>
    ''' Key of the last step list built by GetStepAmounts(); while district, year, schedule and
    ''' range all match it, that list is not rebuilt.
    ''' </summary>
    Private _CurrStepDistrict As String = ""
    Private _CurrStepFiscalYear As String = ""
    Private _CurrStepSS As String = ""
    Private _CurrStepRange As String = ""

    ''' <summary>
    ''' Backing table for the step combo, reused for every rebuild: its two columns are added once,
    ''' guarded by _StepColumnsAdded, and its rows are cleared each time.
    ''' </summary>
    Private _StepDataSet As New DataTable("_StepDataSet")
    Private _StepColumnsAdded As Boolean = False


    ''' <summary>
    ''' Starts as Edit, the enum's zero value, so the District and FiscalYear setters load schedules
    ''' even if EditMode is never assigned; the combo styles change only when the property is set.
    ''' </summary>
    Private _EditMode As EditModes

#End Region

#Region "Public Events"

    ''' <summary>
    ''' Raised from the step handler with the schedule record's Kind after a valid step has produced
    ''' an amount.
    ''' </summary>
    Public Event ScheduleTypeChanged(ByVal newType As String)

    ''' <summary>
    ''' ScheduleChanged, RangeChanged and StepChanged fire after the matching combo changes in Edit
    ''' mode or is validated in NoEdits mode, once the cell label has been updated or cleared.
    ''' </summary>
    Public Event ScheduleChanged()

    Public Event RangeChanged()

    Public Event StepChanged()


#End Region

#Region "Constructor"

    ''' <summary>
    ''' ClearTextFields resets whichever combos already hold items and blanks the cell label.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Call ClearTextFields()

    End Sub

#End Region

#Region "Public Properties"

    Friend Property EditMode() As EditModes
        Get
            Return _EditMode
        End Get
        Set(ByVal value As EditModes)
            _EditMode = value
            ' DropDown lets the user type values that the properties read back through Text;
            ' DropDownList limits the choice to bound items read through SelectedValue.
            If _EditMode = EditModes.NoEdits Then
                cboPlacementSS.DropDownStyle = ComboBoxStyle.DropDown
                cboPlacementRange.DropDownStyle = ComboBoxStyle.DropDown
                cboPlacementStep.DropDownStyle = ComboBoxStyle.DropDown
            Else
                ' Switching to Edit also reloads the schedule list for the current district, year
                ' and mode.
                cboPlacementSS.DropDownStyle = ComboBoxStyle.DropDownList
                cboPlacementRange.DropDownStyle = ComboBoxStyle.DropDownList
                cboPlacementStep.DropDownStyle = ComboBoxStyle.DropDownList
                'populate the control
                Call PopulatePlacementSchedule()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each assignment reloads the schedule list, and the reload is skipped while FiscalYear is
    ''' still Nothing, so District and FiscalYear can be set in either order.
    ''' </summary>
    Public Property District() As String
        Get
            Return _District
        End Get
        Set(ByVal value As String)
            _District = value
            Call PopulatePlacementSchedule()
        End Set
    End Property

    ''' <summary>
    ''' Assigning the year reloads schedules once District is also set.
    ''' </summary>
    Public Property FiscalYear() As String
        Get
            Return _FiscalYear
        End Get
        Set(ByVal value As String)
            _FiscalYear = value
            Call PopulatePlacementSchedule()
        End Set
    End Property

    ''' <summary>
    ''' Changing the mode reloads schedules from the other cache; the existing range and step lists
    ''' remain until the next schedule selection.
    ''' </summary>
    Friend Property Mode() As PlacementMode
        Get
            Return _Mode
        End Get
        Set(ByVal value As PlacementMode)
            _Mode = value
            Call PopulatePlacementSchedule()
        End Set
    End Property

    Public Property Title() As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property
    
    ''' <summary>
    ''' Edit mode reads SelectedValue and NoEdits mode reads the typed text; both are padded to two
    ''' digits, so "5" reads as "05" and no selection reads as "00".
    ''' </summary>
    Public Property SalarySchedule() As String
        Get

            Try
                Dim retStr As String = ""

                If EditMode = EditModes.Edit Then
                    Try
                        If Not IsNothing(cboPlacementSS.SelectedValue) Then
                            retStr = cboPlacementSS.SelectedValue.ToString
                        End If
                    Catch ex As Exception

                    End Try

                    ' SelectedValue can be a DataRowView when no ValueMember applies; its type
                    ' name from ToString is treated as no selection.
                    If retStr.Trim = "System.Data.DataRowView" Then
                        retStr = ""
                    End If
                    retStr = retStr.Trim.PadLeft(2, "0")
                Else
                    Try
                        retStr = cboPlacementSS.Text.Trim.PadLeft(2, "0")
                    Catch ex As Exception

                    End Try

                End If
                Return retStr
            Catch ex As Exception
                ' Any unexpected failure reads as "00", the same as having nothing selected.
                Return "00"
            End Try

        End Get
        Set(ByVal value As String)
            ' Edit mode selects by value, so the string must match a list value exactly; in
            ' NoEdits mode "00" is shown as blank, mirroring the getter, which turns blank into
            ' "00".
            Try
                If EditMode = EditModes.Edit Then
                    cboPlacementSS.SelectedValue = value
                Else
                    If value = "00" Then
                        cboPlacementSS.Text = ""
                    Else
                        cboPlacementSS.Text = value
                    End If
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Edit mode returns the bound value unchanged; NoEdits mode pads non-empty text on the right
    ''' to four characters, so "A" reads as "A   ", and blank text stays empty.
    ''' </summary>
    Public Property Range() As String
        Get
            Try
                Dim retStr As String = ""

                If EditMode = EditModes.Edit Then

                    Try
                        If cboPlacementRange.SelectedValue IsNot Nothing Then
                            retStr = cboPlacementRange.SelectedValue.ToString
                        End If
                    Catch ex As Exception

                    End Try


                    If retStr.Trim = "System.Data.DataRowView" Then
                        retStr = ""
                    End If
                Else
                    Try
                        If Not String.IsNullOrEmpty(cboPlacementRange.Text) Then retStr = cboPlacementRange.Text.PadRight(4, " ")
                    Catch ex As Exception

                    End Try
                End If
                Return retStr
            Catch ex As Exception
                ' A failure reads as an empty range, which GetStepAmounts() treats as no range
                ' chosen.
                Return ""
            End Try


        End Get
        Set(ByVal value As String)
            Try
                If EditMode = EditModes.Edit Then
                    cboPlacementRange.SelectedValue = If(value = "", value, value.PadRight(4, " "c)) ' list codes are 4 wide; stored ranges come back trimmed
                Else
                    ' Typed text is stored as given; the Validated handler pads it when the box
                    ' loses focus.
                    cboPlacementRange.Text = value
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Edit mode always yields at least two characters, so no selection reads as "00"; NoEdits mode
    ''' pads only non-empty text, so blank stays "".
    ''' </summary>
    Public Property [Step]() As String
        Get
            Try
                Dim retStr As String = ""
                If EditMode = EditModes.Edit Then
                    Try
                        If cboPlacementStep.SelectedValue IsNot Nothing Then
                            retStr = cboPlacementStep.SelectedValue.ToString
                        End If
                    Catch ex As Exception

                    End Try


                    If retStr.Trim = "System.Data.DataRowView" Then
                        retStr = ""
                    End If
                    retStr = retStr.PadLeft(2, "0")
                Else
                    Try
                        If Not String.IsNullOrEmpty(cboPlacementStep.Text) Then retStr = cboPlacementStep.Text.PadLeft(2, "0")
                    Catch ex As Exception

                    End Try
                End If
                Return retStr
            Catch ex As Exception
                Return "00"
            End Try
        End Get
        Set(ByVal value As String)
            ' As with SalarySchedule, Edit mode matches list values exactly and NoEdits mode shows
            ' "00" as blank.
            Try
                If EditMode = EditModes.Edit Then
                    cboPlacementStep.SelectedValue = value
                Else

                    If value = "00" Then
                        cboPlacementStep.Text = ""
                    Else
                        cboPlacementStep.Text = value
                    End If

                End If
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Raw label text, which the step handler writes as the padded amount followed by a space and
    ''' the schedule Kind; GetCellAmount returns the amount alone.
    ''' </summary>
    Public Property CellAmount() As String
        Get
            Return lblCellAmount.Text
        End Get
        Set(ByVal value As String)
            lblCellAmount.Text = value
        End Set
    End Property

#End Region

#Region "Events"

#Region "PlacementSS"

    ''' <summary>
    ''' Rebuilds the ranges for the newly chosen schedule while keeping the previous range and step
    ''' where possible: both are captured first, the range list is reloaded, index 0 is selected,
    ''' and then the old values are reselected by value.
    ''' </summary>
    Private Sub cboPlacementSS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPlacementSS.SelectedIndexChanged


        If EditMode = EditModes.NoEdits Then Exit Sub

        ' Clearing the saved range key forces GetStepAmounts() to rebuild the step list on the
        ' next range change, even if the range string is unchanged.
        _CurrStepRange = ""

        Dim currRange As String = ""
        Dim currStep As String = ""

        If cboPlacementRange.Items.Count > 0 Then
            'preserve the range value before changing the SS
            Try
                If cboPlacementRange.SelectedIndex > -1 Then
                    currRange = cboPlacementRange.SelectedValue.ToString
                End If
            Catch ex As Exception

            End Try

        End If

        If cboPlacementStep.Items.Count > 0 Then
            'preserve the step value before changing the SS
            Try
                If cboPlacementStep.SelectedIndex > -1 Then
                    currStep = cboPlacementStep.SelectedValue.ToString
                End If
            Catch ex As Exception

            End Try

        End If

        ' GetSalaryScheduleRanges reads SalarySchedule, so it already sees the new selection here.
        GetSalaryScheduleRanges()

        Dim rangeFound As Boolean = False

        Try
            If cboPlacementRange.Items.Count > 0 Then
                'Reset cbo ranges to blank
                cboPlacementRange.SelectedIndex = 0
                Try
                    If Not currRange.Trim = "" Then
                        cboPlacementRange.SelectedValue = currRange
                        ' rangeFound only records that a previous range existed and was
                        ' reassigned; it does not confirm that the value is in the new list.
                        rangeFound = True
                    End If
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try

        ' The amount is cleared here; reselecting the old step below runs the step handler, which
        ' can fill it again for the new schedule.
        lblCellAmount.Text = ""
        Try
            If cboPlacementStep.Items.Count > 0 Then
                'Reset cbo steps to blank
                cboPlacementStep.SelectedIndex = 0
                ' The old step is restored only when a range was carried over, because the step
                ' list depends on the range.
                If rangeFound Then
                    Try
                        If Not currStep.Trim = "" Then
                            cboPlacementStep.SelectedValue = currStep
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
        Catch ex As Exception

        End Try

        RaiseEvent ScheduleChanged()
    End Sub

    ''' <summary>
    ''' In NoEdits mode the typed schedule is normalised on leaving the box, so "7" becomes "07",
    ''' and the amount is cleared because typed values are not looked up.
    ''' </summary>
    Private Sub cboPlacementSS_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPlacementSS.Validated

        If EditMode = EditModes.Edit Then Exit Sub
        Try
            If Not cboPlacementSS.Text.Trim = "" Then
                cboPlacementSS.Text = cboPlacementSS.Text.PadLeft(2, "0")
            End If
        Catch ex As Exception

        End Try

        'Reset
        lblCellAmount.Text = ""

        RaiseEvent ScheduleChanged()
    End Sub

#End Region


#Region "PlacementRange"

    ''' <summary>
    ''' Keeps the current step across a range change: the step list is rebuilt for the new range,
    ''' and the previous step value is reselected, which reruns the step handler when that step
    ''' exists in the new list.
    ''' </summary>
    Private Sub cboPlacementRange_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPlacementRange.SelectedIndexChanged

        If EditMode = EditModes.NoEdits Then Exit Sub

        Dim currStep As String = ""
        'do not reset step
        Try
            ' SelectedValue is Nothing before the step list is bound; the exception then leaves
            ' currStep blank.
            currStep = cboPlacementStep.SelectedValue.ToString
        Catch ex As Exception

        End Try

        'get the step values based on range just selected
        GetStepAmounts()

        'setting the index to -1 - causes the cell value to clear
        'need to reset to preserve the value in the step cbo
        Try
            cboPlacementStep.SelectedIndex = 0
        Catch ex As Exception

        End Try
        ' The label is cleared between the reset to index 0 and the reselection, so it shows an
        ' amount only if the old step is found again.
        lblCellAmount.Text = ""
        Try
            cboPlacementStep.SelectedValue = currStep
        Catch ex As Exception

        End Try

        RaiseEvent RangeChanged()
    End Sub

    ''' <summary>
    ''' Typed ranges are padded with trailing spaces to four characters, matching the width of the
    ''' listed range codes.
    ''' </summary>
    Private Sub cboPlacementRange_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPlacementRange.Validated

        If EditMode = EditModes.Edit Then Exit Sub
        Try
            If Not cboPlacementRange.Text.Trim = "" Then
                cboPlacementRange.Text = cboPlacementRange.Text.PadRight(4, " ")
            End If
        Catch ex As Exception

        End Try

        'Reset
        lblCellAmount.Text = ""


        RaiseEvent RangeChanged()
    End Sub

#End Region


#Region "PlacementStep"

    ''' <summary>
    ''' When schedule, range and step are all non-empty and the step lies within the schedule's
    ''' bounds, the amount from GetStepAmounts(step) is shown with the schedule's Kind; an amount of
    ''' 1234.5 is shown as seven spaces and "1234.50", then a space and the Kind.
    ''' </summary>
    Private Sub cboPlacementStep_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPlacementStep.SelectedIndexChanged

        If EditMode = EditModes.NoEdits Then Exit Sub

        If SalarySchedule <> String.Empty And Range <> String.Empty And [Step] <> String.Empty Then
            If IsValidStep([Step]) Then
                Dim currentschedule As TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE
                If Mode = PlacementMode.Enhanced Then
                    ' The schedule record is fetched by the combo's selected value rather than
                    ' through the padded SalarySchedule property.
                    currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE.GetARecordAsDLL _
                                           (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
                Else
                    currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_STANDARD_CACHE.GetARecordAsDLL _
                                           (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
                End If

                Dim stepAmount As String = GetStepAmounts([Step])

                lblCellAmount.Text = stepAmount + " " + currentschedule.Kind
                RaiseEvent ScheduleTypeChanged(currentschedule.Kind) 'This is for the Comp field
            Else
                lblCellAmount.Text = ""
            End If
        Else
            lblCellAmount.Text = ""
        End If

        RaiseEvent StepChanged()
    End Sub

    ''' <summary>
    ''' Typed steps are padded to two digits on leaving the box, so "3" becomes "03", and the amount
    ''' is cleared because typed values are not looked up.
    ''' </summary>
    Private Sub cboPlacementStep_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPlacementStep.Validated

        If EditMode = EditModes.Edit Then Exit Sub
        Try
            If Not cboPlacementStep.Text.Trim = "" Then
                cboPlacementStep.Text = cboPlacementStep.Text.PadLeft(2, "0")
            End If
        Catch ex As Exception

        End Try
 
        lblCellAmount.Text = ""
        RaiseEvent StepChanged()

    End Sub

#End Region

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Loads the schedule combo from the cache that matches Mode, and returns early in NoEdits mode
    ''' or while District or FiscalYear is Nothing.
    ''' </summary>
    Private Sub PopulatePlacementSchedule()
        If _EditMode = EditModes.NoEdits Then Exit Sub

        If IsNothing(_District) Then
            Exit Sub
        End If

        If IsNothing(_FiscalYear) Then
            Exit Sub
        End If

        If Mode = PlacementMode.Enhanced Then
            MasterfileDataCache.PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE.PopulateComboBox(_District, _FiscalYear, True, , , cboPlacementSS)
        Else
            MasterfileDataCache.PERPAY_D_PC_SCHEDULE_STANDARD_CACHE.PopulateComboBox(_District, _FiscalYear, True, , , cboPlacementSS)
        End If

    End Sub

    ''' <summary>
    ''' Validates Step
    ''' </summary>
    ''' <param name="stepValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsValidStep(ByVal stepValue As String) As Boolean


        ' The step must lie within BegStep..MaxStep, both inclusive, of the schedule selected in
        ' cboPlacementSS; Val turns blank text into 0, so with BegStep 1 and MaxStep 12, "03"
        ' passes and "13" and "" fail.
        Dim currentschedule As TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE

        If Mode = PlacementMode.Enhanced Then
            currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE.GetARecordAsDLL _
                        (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
        Else
            currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_STANDARD_CACHE.GetARecordAsDLL _
                        (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
        End If

        Return (Val(currentschedule.MaxStep) >= Val(stepValue) And Val(currentschedule.BegStep) <= Val(stepValue))


    End Function

    ''' <summary>
    ''' Gets the schedule value in D_PC_SCHEDULE.AdvanceType
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function SalaryScheduleAdvancedType() As String

        ' No selection throws on ToString and a blank selection takes the Else branch; both give
        ' an empty string.
        Try
            Dim currValue As String = cboPlacementSS.SelectedValue.ToString
            If Not currValue.Trim = "" Then

                Dim currentschedule As TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE

                If Mode = PlacementMode.Enhanced Then
                    currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE.GetARecordAsDLL _
                                           (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
                Else
                    currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_STANDARD_CACHE.GetARecordAsDLL _
                                           (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
                End If

                Return currentschedule.AdvanceType
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Gets the schedule value in D_PC_SCHEDULE.AdvanceVector
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function SalaryScheduleAdvancedVector() As String

        ' Same lookup as SalaryScheduleAdvancedType, returning AdvanceVector instead, with "" for
        ' no selection or any failure.
        Try
            Dim currValue As String = cboPlacementSS.SelectedValue.ToString
            If Not currValue.Trim = "" Then


                Dim currentschedule As TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE

                If Mode = PlacementMode.Enhanced Then
                    currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE.GetARecordAsDLL _
                                           (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
                Else
                    currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_STANDARD_CACHE.GetARecordAsDLL _
                                           (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
                End If

                Return currentschedule.AdvanceVector
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Gets the schedule value in D_PC_SCHEDULE.MaxStep
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function MaxStep() As String

        ' Returns MaxStep as stored in the schedule record, or "" when nothing is selected or the
        ' lookup fails.
        Try
            Dim currValue As String = cboPlacementSS.SelectedValue.ToString
            If Not currValue.Trim = "" Then

                Dim currentschedule As TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE

                If Mode = PlacementMode.Enhanced Then
                    currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE.GetARecordAsDLL _
                                           (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
                Else
                    currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_STANDARD_CACHE.GetARecordAsDLL _
                                           (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
                End If

                Return currentschedule.MaxStep
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Gets the next step based on STEP value passed
    ''' </summary>
    ''' <param name="CurrStep"></param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Friend Function NextStep(ByVal CurrStep As String) As String
        ' Walks upward from CurrStep and returns the first higher step that IsValidStep accepts,
        ' padded to two digits; with BegStep 3 and MaxStep 12, "05" gives "06", "00" gives "03"
        ' and "12" gives "".
        Try
            Dim currValue As String = cboPlacementSS.SelectedValue.ToString

            If Not currValue.Trim = "" Then

                Dim currentschedule As TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE
                ' CInt rejects blank or non-numeric text, and the Catch then returns "".
                Dim currentStep As Integer = CInt(CurrStep)
                Dim hasNextStep As Boolean = False

                If Mode = PlacementMode.Enhanced Then
                    currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE.GetARecordAsDLL _
                                           (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
                Else
                    currentschedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_STANDARD_CACHE.GetARecordAsDLL _
                                           (District, FiscalYear, cboPlacementSS.SelectedValue.ToString)
                End If

                ' The loop bound is fixed on entry, so MaxStep - CurrStep + 1 candidates are
                ' tried, the last being MaxStep + 1, which IsValidStep rejects.
                For i As Integer = currentStep To CInt(currentschedule.MaxStep)
                    currentStep = currentStep + 1
                    If IsValidStep(currentStep.ToString.PadLeft(2, "0")) Then
                        hasNextStep = True
                        Exit For
                    End If
                Next i

                If hasNextStep Then
                    Return currentStep.ToString.PadLeft(2, "0")
                Else
                    Return ""
                End If

            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

#Region "SS Ranges"

    ''' <summary>
    ''' Fills the range combo for the selected schedule, from the range-definition cache in Enhanced
    ''' mode or the schedule-matrix cache in Standard mode, with "00" passed as the fourth argument;
    ''' it returns "" on every path.
    ''' </summary>
    Private Function GetSalaryScheduleRanges() As String
        If IsNothing(_District) Then
            Return ""
        End If

        If IsNothing(_FiscalYear) Then
            Return ""
        End If


        Dim SS As String = ""
        Try
            ' The property gives the two-digit code of the schedule combo, or "00" if nothing is
            ' selected.
            SS = SalarySchedule
        Catch ex As Exception

        End Try


        ' Because "00" means no schedule, no range list is loaded and the current range items stay
        ' as they were.
        If SS = "00" Then
            Return ""
        End If


        If Mode = PlacementMode.Enhanced Then
            MasterfileDataCache.PERPAY_D_PC_RANGE_DEF_CACHE.PopulateComboBox(_District, _FiscalYear, SS.PadLeft(2, "0"), "00", True, , , cboPlacementRange)
        Else
            MasterfileDataCache.PERPAY_D_SCHED_MATRIX_CACHE.PopulateComboBox(_District, _FiscalYear, SS.PadLeft(2, "0"), "00", True, , , cboPlacementRange)
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Get Available Steps for the District + FiscalYear + SS + Range
    ''' </summary>
    ''' <param name="stepNo"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' When the ability to retrieve salary increases was added and passed on the construct
    ''' CellAmount, the cell value was always the same, 0.00.  In this case,  Amount(stepNo) had to be changed
    ''' to Amount(stepNo - 1) so the array index would reflect the correct value.
    ''' </remarks>
    Private Function GetStepAmounts(ByVal stepNo As String) As String

        ' Returns one step's amount with two decimals, right-aligned in 14 characters, or "" when
        ' none is found; Enhanced mode filters cell rows by the control's current Step, while
        ' Standard mode indexes the matrix Amount array with stepNo.
        Dim retStr As String = ""
        Dim SS As String = ""

        Try
            SS = SalarySchedule
        Catch ex As Exception

        End Try

        Dim currRange As String = ""
        Try
            currRange = Range
        Catch ex As Exception

        End Try

        ' Enhanced amounts come from individual cell rows, and Standard amounts come from one
        ' matrix record per schedule and range.
        If Mode = PlacementMode.Enhanced Then

            Dim currStep As String = ""
            Try
                currStep = Me.Step
            Catch ex As Exception
            End Try

            ' All cell rows for the district and year are loaded, and the DataView filter narrows
            ' them to one schedule, range and step, with model and iteration fixed at "00".
            Dim dtCellValues As DataTable = MasterfileDataCache.PERPAY_D_PC_CELL_VALUE_CACHE.GetAllForDistrictYear(_District, _FiscalYear)
            Try

                ' A stored step may lack the leading zero that the step list adds ("3" listed as
                ' "03"), so both forms match.
                Dim rowFilter As String = _
                                      "PstStepC IN ('" & currStep & "', '" & currStep.TrimStart("0"c) & "') AND " & _
                                      "PstDiNo = '" & _District & "' AND " & _
                                      "PstYrNo = '" & _FiscalYear & "' AND " & _
                                      "PstSsNo = '" & SS & "' AND " & _
                                      "PstRangeR = '" & currRange & "' AND " & _
                                      "PstModelNo = '00' AND " & _
                                      "PstIterationR = '00'"
                Dim dvCellValue As New DataView(dtCellValues, rowFilter, "PstDiNo", DataViewRowState.CurrentRows)

                ' When several rows match, the last one in the view sets the result.
                For Each rowSelected As DataRowView In dvCellValue
                    retStr = String.Format("{0:f2}", rowSelected("PstAmount")).PadLeft(14, " ")
                Next

            Catch ex As Exception

            End Try
        Else
            Dim SchedData As TELTANORSystem.Databases.PERPAY.D_SCHED_MATRIX = MasterfileDataCache.PERPAY_D_SCHED_MATRIX_CACHE.GetARecordAsDLL _
                                  (_District, _FiscalYear, SS, currRange, "00")


            Try

                ' A blank step fails CInt and an index outside the array throws; either case
                ' leaves the result empty.
                retStr = String.Format("{0:f2}", SchedData.Amount(CInt(stepNo) - 1)).PadLeft(14, " ")

            Catch ex As Exception

            End Try

        End If

        Return retStr

    End Function


    ''' <summary>
    ''' Loads the steps from STEP and AMOUNTS
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetStepAmounts() As String

        ' Rebuilds the step list for the current schedule and range and binds it to
        ' cboPlacementStep: a blank first row, then one row per step that IsValidStep accepts,
        ' with a two-digit value and a "step - amount" description.
        If EditMode = EditModes.NoEdits Then Return ""

        If IsNothing(_District) Then
            Return ""
        End If

        If IsNothing(_FiscalYear) Then
            Return ""
        End If

        Dim SS As String = ""
        Try
            SS = SalarySchedule
        Catch ex As Exception

        End Try


        Dim currRange As String = ""

        Try
            currRange = Range
        Catch ex As Exception

        End Try

        ' A match with the key saved below leaves the bound list untouched.
        If _District = _CurrStepDistrict And _FiscalYear = _CurrStepFiscalYear And SS = _CurrStepSS And currRange = _CurrStepRange Then
            Return ""
        End If

        ' Clear removes only the rows; the column guard stops a second Add from failing on a
        ' duplicate column name.
        _StepDataSet.Clear()
        If Not _StepColumnsAdded Then
            _StepDataSet.Columns.Add("Value", Type.GetType("System.String"))
            _StepDataSet.Columns.Add("Description", Type.GetType("System.String"))
            _StepColumnsAdded = True
        End If

        'blank entry
        Dim newRow As DataRow = _StepDataSet.NewRow
        newRow.Item("Value") = ""
        newRow.Item("Description") = "       "

        _StepDataSet.Rows.Add(newRow)

        ' In Edit mode SalarySchedule reads "00" rather than blank when nothing is chosen, so in
        ' practice a blank range is what leaves only the blank row.
        If Not SS.Trim = "" And Not currRange.Trim = "" Then
            If Mode = PlacementMode.Enhanced Then
                Dim dtCellValues As DataTable = MasterfileDataCache.PERPAY_D_PC_CELL_VALUE_CACHE.GetAllForDistrictYear(_District, _FiscalYear)
                Try
                    Dim rowFilter As String = _
                                        "PstDiNo = '" & _District & "' AND " & _
                                        "PstYrNo = '" & _FiscalYear & "' AND " & _
                                        "PstSsNo = '" & SS & "' AND " & _
                                        "PstRangeR = '" & currRange & "' AND " & _
                                        "PstModelNo = '00' AND " & _
                                        "PstIterationR = '00'"
                    Dim dvCellValue As New DataView(dtCellValues, rowFilter, "PstDiNo", DataViewRowState.CurrentRows)

                    For Each rowSelected As DataRowView In dvCellValue
                        Dim amount As String = String.Format("{0:f2}", rowSelected("PstAmount")).PadLeft(14, " ")
                        ' Stored steps may lack the leading zero, so "3" becomes "03" for both the
                        ' listed value and the bounds check.
                        Dim step1 As String = rowSelected("PstStepC").ToString.PadLeft(2, "0")

                        If IsValidStep(step1) Then
                            newRow = _StepDataSet.NewRow
                            newRow.Item("Value") = step1
                            newRow.Item("Description") = step1 + " - " + amount
                            _StepDataSet.Rows.Add(newRow)
                        End If
                    Next
                Catch ex As Exception

                End Try
            Else
                Dim SchedData As TELTANORSystem.Databases.PERPAY.D_SCHED_MATRIX = MasterfileDataCache.PERPAY_D_SCHED_MATRIX_CACHE.GetARecordAsDLL _
                                      (_District, _FiscalYear, SS, currRange, "00")
                Dim amountText As String = Nothing
                ' The matrix is read as 30 amounts for steps 01 to 30; an index the array lacks
                ' throws into the Catch, and steps outside the schedule bounds fail IsValidStep,
                ' so both are skipped.
                For i As Integer = 0 To 29

                    Try
                        amountText = String.Format("{0:f2}", SchedData.Amount(i)).PadLeft(14, " ")
                        ' IsValidStep receives the unpadded number, such as "7", which Val reads
                        ' the same as "07".
                        If IsValidStep(CStr(i + 1)) Then
                            newRow = _StepDataSet.NewRow
                            newRow.Item("Value") = CStr(i + 1).PadLeft(2, "0")
                            newRow.Item("Description") = CStr(i + 1).PadLeft(2, "0") + " - " + amountText
                            _StepDataSet.Rows.Add(newRow)
                        End If
                    Catch ex As Exception

                    End Try

                Next i
            End If
        End If

        ' The key is saved even when the lookups found nothing, so the same inputs are not queried
        ' again until one of them changes.
        _CurrStepDistrict = _District
        _CurrStepFiscalYear = _FiscalYear
        _CurrStepSS = SS
        _CurrStepRange = currRange

        Dim column, sortlevel, sortdirection, sortsetting As String
        column = ""
        sortlevel = ""
        sortdirection = ""
        sortsetting = ""

        column = "Description"
        sortdirection = " ASC"

        sortsetting = "{0} {1}"

        'sort the datatable
        Try
            ' Steps sort as text on Description; the two-digit padding keeps "02" ahead of "10".
            _StepDataSet.DefaultView.Sort = String.Format(sortsetting, column, sortdirection)
        Catch ex As Exception

        End Try

        ' Rebinding replaces the items, which is why both combo handlers reselect index 0 and then
        ' the old value after calling here.
        cboPlacementStep.DataSource = _StepDataSet
        cboPlacementStep.DisplayMember = "Description"
        cboPlacementStep.ValueMember = "Value"

        Return ""
    End Function

    ''' <summary>
    ''' Returns False when the current cell's amount is 0.00, or when the Enhanced lookup throws;
    ''' NoEdits mode, a missing district or year, and a step with no stored amount all return True.
    ''' </summary>
    Public Function ValidateStep(ByVal hldStep As String) As Boolean
        'If the step is 0.00 then this needed to alert user
        If EditMode = EditModes.NoEdits Then Return True

        If IsNothing(_District) Then
            Return True
        End If

        If IsNothing(_FiscalYear) Then
            Return True
        End If

        Dim SS As String = ""
        Try
            SS = SalarySchedule
        Catch ex As Exception

        End Try


        Dim currStep As String = ""
        Try
            currStep = [Step]
        Catch ex As Exception

        End Try

        Dim currRange As String = ""
        Try
            currRange = Range
        Catch ex As Exception

        End Try

        If Mode = PlacementMode.Enhanced Then

            Dim dtCellValues As DataTable = MasterfileDataCache.PERPAY_D_PC_CELL_VALUE_CACHE.GetAllForDistrictYear(_District, _FiscalYear)
            Try

                ' A stored step may lack the leading zero that the step list adds ("3" listed as
                ' "03"), so both forms match.
                Dim rowFilter As String = _
                                      "PstStepC IN ('" & currStep & "', '" & currStep.TrimStart("0"c) & "') AND " & _
                                      "PstDiNo = '" & _District & "' AND " & _
                                      "PstYrNo = '" & _FiscalYear & "' AND " & _
                                      "PstSsNo = '" & SS & "' AND " & _
                                      "PstRangeR = '" & currRange & "' AND " & _
                                      "PstModelNo = '00' AND " & _
                                      "PstIterationR = '00'"
                Dim dvCellValue As New DataView(dtCellValues, rowFilter, "PstDiNo", DataViewRowState.CurrentRows)

                For Each rowSelected As DataRowView In dvCellValue
                    ' Any matching row with a zero amount fails the check; when no row matches,
                    ' the loop never runs and the method falls through to True.
                    Dim value As Double = rowSelected("PstAmount")
                    If value = 0.0 Then

                        Return False
                    End If

                Next

            Catch ex As Exception
                Return False
            End Try
        Else
            Dim SchedData As TELTANORSystem.Databases.PERPAY.D_SCHED_MATRIX = MasterfileDataCache.PERPAY_D_SCHED_MATRIX_CACHE.GetARecordAsDLL _
                                  (_District, _FiscalYear, SS, currRange, "00")
            Dim stepAmount As Double = 0.0

            ' Step "03" reads Amount(2). No step ("00") or no matrix record leaves no amount to
            ' check, so the step passes, as a step with no cell row does in Enhanced mode.
            Try
                stepAmount = SchedData.Amount(CInt(currStep) - 1)
            Catch ex As Exception
                Return True
            End Try
            If stepAmount = 0.0 Then
                Return False
            End If

        End If

        Return True

    End Function

#End Region

    ''' <summary>
    ''' Returns whatever the cache selected by Mode yields for the given schedule code.
    ''' </summary>
    Private Function GetPlacementSchedule(ByVal code As String) As TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE
        Dim retSchedule As New TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE
        Dim scheduleExists As Boolean = False


        If Mode = PlacementMode.Enhanced Then
            retSchedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE.GetARecordAsDLL _
                          (District, FiscalYear, code)
        Else
            retSchedule = MasterfileDataCache.PERPAY_D_PC_SCHEDULE_STANDARD_CACHE.GetARecordAsDLL _
                          (District, FiscalYear, code)
        End If

        If IsNothing(retSchedule) Then
            scheduleExists = False
        Else
            scheduleExists = True
        End If

        Return retSchedule


    End Function

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns the Cell Amount
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCellAmount() As String
        ' The label holds the padded amount, a space and the Kind; after trimming the padding, the
        ' first space-separated token is the amount, so "   1234.50 K" gives "1234.50".
        Dim retStr As String = ""

        If Not lblCellAmount.Text.Trim = String.Empty Then
            Dim tmpAry As String() = lblCellAmount.Text.Trim.Split(" ")
            If tmpAry.Length > 0 Then
                retStr = tmpAry(0)
            End If
        Else
            retStr = ""
        End If
        Return retStr
    End Function

    ''' <summary>
    ''' Selecting index 0 fires each combo's SelectedIndexChanged handler when the index actually
    ''' changes; in Edit mode a schedule change then reloads the ranges.
    ''' </summary>
    Public Sub ClearTextFields()
        Try
            If cboPlacementSS.Items.Count > 0 Then cboPlacementSS.SelectedIndex = 0
        Catch ex As Exception

        End Try

        Try
            If cboPlacementRange.Items.Count > 0 Then cboPlacementRange.SelectedIndex = 0
        Catch ex As Exception

        End Try

        Try
            If cboPlacementStep.Items.Count > 0 Then cboPlacementStep.SelectedIndex = 0
        Catch ex As Exception

        End Try
        lblCellAmount.Text = Nothing
    End Sub

    ''' <summary>
    ''' Returns the Placement Schedule In Use
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCurrentPlacementSchedule() As TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE
        ' Uses the bound value; when nothing is bound, ToString throws and the typed text is used
        ' instead, which is the path NoEdits mode takes.
        Try
            Return GetPlacementSchedule(cboPlacementSS.SelectedValue.ToString)
        Catch ex As Exception
            Return GetPlacementSchedule(cboPlacementSS.Text)
        End Try
    End Function

#End Region

End Class
