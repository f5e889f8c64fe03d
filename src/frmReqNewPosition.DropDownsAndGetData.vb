' Builds the printable approval-transactions report and fills the new-position request form's
' dropdowns and fields. LoadDropdowns fills the fixed lists (type, fiscal year, number of
' positions), then calls LoadSortableDropDowns for the cache-backed lists and GetRoutingGroups for
' groups fetched from the web API, and finally sets up Placement1. GetData clears the form and
' then does one of three things: it loads an existing request through the API, copies one into a
' new request, or prepares a blank request with an empty account grid. These methods share
' _CurrentDist, UserYear, _CurrentRecord, _CopyRequest and the _dt tables that back the combos.
Imports System.Windows.Forms
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports System.Collections.Generic

Partial Public Class frmReqNewPosition
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#Region "Constants"

#End Region 'Constants


#Region "Structures and classes"
#End Region 'Structures and classes


#Region "Types"
#End Region 'Types


#Region "Variables"

#End Region 'Variables
#End Region 'Declarations

#Region "Controls"
#End Region 'Controls

    ''' <summary>
    ''' This method gathers all the information and prepares the  report
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateUpdateReport()
        ' When no save location is set, the report goes to a temp folder under the user data path.
        ' A location that is already set is kept.
        If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then
            inpMain.FileSaveLocation = TELTANORPathDataQCCUser & "\temp\"
        End If
        ' Courier New is monospaced, so the space padding below lines up the columns and centers
        ' the headers. ClearText drops the lines left from any earlier report.
        inpMain.SetDefaultFontSize = New System.Drawing.Font("Courier New", 10)
        inpMain.SetFormWidth = 1150
        inpMain.ClearText()

        ' Page margins are 50 on the left and right and 100 at the top and bottom, in hundredths
        ' of an inch as PageSettings uses them.
        Dim PS As New Printing.PageSettings
        PS.Margins = New Printing.Margins(50, 50, 100, 100)
        inpMain.SetDefaultPageSettings = PS

        Try
            Dim str As String = ""
            Dim str1 As String
            ' The condition is constant, so the header block always runs.
            If True Then
                str = "APPROVAL TRANSACTIONS"
                ' Each non-blank transaction type is appended with a trailing space, and blank
                ' ones are skipped. For example, types "JE", "" and "TF" give "...Transaction
                ' Types: JE TF ".
                str1 = "AUTOMATED APPROVAL      " & _
                    "Transaction Types: "
                If _UpdateParms.TransactionType1.Trim <> "" Then
                    str1 = str1 & _UpdateParms.TransactionType1 & " "
                End If
                If _UpdateParms.TransactionType2.Trim <> "" Then
                    str1 = str1 & _UpdateParms.TransactionType2 & " "
                End If
                If _UpdateParms.TransactionType3.Trim <> "" Then
                    str1 = str1 & _UpdateParms.TransactionType3 & " "
                End If
                ' The number is zero-padded to six characters, so "42" prints as "000042". A value
                ' already longer than six is left as is.
                If _UpdateParms.TransactionNumber.Trim <> "" Then
                    str1 = str1 & "     " & _
                        "Transaction Number: " & _UpdateParms.TransactionNumber.PadLeft(6, "0"c)
                End If

                Dim str2 As String = ""
                ' A range is printed only when its from-date is not a zero date per isZeroDate.
                ' The to-date is printed unchecked. Each range ends in six spaces as a separator.
                If Not isZeroDate(_UpdateParms.TransactionFromDate) Then
                    str2 = str2 & "DATE: "
                    str2 = str2 & _UpdateParms.TransactionFromDate.ToString("MM/dd/yyyy")
                    str2 = str2 & "-"
                    str2 = str2 & _UpdateParms.TransactionToDate.ToString("MM/dd/yyyy")
                    str2 = str2 & "      "
                End If
                If Not isZeroDate(_UpdateParms.DateEnteredFrom) Then
                    str2 = str2 & "DATE ENTERED: "
                    str2 = str2 & _UpdateParms.DateEnteredFrom.ToString("MM/dd/yyyy")
                    str2 = str2 & "-"
                    str2 = str2 & _UpdateParms.DateEnteredTo.ToString("MM/dd/yyyy")
                    str2 = str2 & "      "
                End If
                ' The number range is padded the same way as the single number: "5" and "120" give
                ' "000005-000120".
                If _UpdateParms.TransactionFrom.Trim <> "" Then
                    str2 = str2 & "NUMBER RANGE: "
                    str2 = str2 & _UpdateParms.TransactionFrom.PadLeft(6, "0"c)
                    str2 = str2 & "-"
                    str2 = str2 & _UpdateParms.TransactionTo.PadLeft(6, "0"c)
                End If
                ' Trim removes the trailing separator spaces, so they do not shift the centering
                ' below.
                str2 = str2.Trim

                Dim str3 As String = "DATE"
                str3 = str3.PadLeft(25, " "c)
                Dim str4 As String = "NUMBER     DATE      ENTERED   DESCRIPTION                      MESSAGE"

                Dim strline As String = ""
                ' The dash rule is 132 characters long to match CHARWIDTH, the width the headers
                ' are centered in.
                strline = strline.PadRight(132, "-"c)


                ' Each header is centered in 132 columns by prefixing half the leftover width.
                ' "APPROVAL TRANSACTIONS" has 21 characters, so DIFF is 111 and 111/2 = 55.5.
                ' Math.Round's default round-half-to-even gives 56 leading spaces. A line longer
                ' than 132 makes PadNum negative, and PadRight then throws. The empty Catch ends
                ' the report at that point, keeping the lines already added.
                Dim StrLength As Integer = str.Length
                Dim CHARWIDTH As Integer = 132
                Dim DIFF As Integer = CHARWIDTH - StrLength
                Dim PadNum As Integer = CInt(Math.Round(DIFF / 2, 0))
                Dim HeaderPadding As String = ""
                HeaderPadding = HeaderPadding.PadRight(PadNum, " "c)
                str = HeaderPadding & str
                inpMain.AddLine(str, 0)
                StrLength = str1.Length
                DIFF = CHARWIDTH - StrLength
                PadNum = CInt(Math.Round(DIFF / 2, 0))
                HeaderPadding = ""
                HeaderPadding = HeaderPadding.PadRight(PadNum, " "c)
                str1 = HeaderPadding & str1
                inpMain.AddLine(str1, 0)
                ' The date and range line is printed only when no single transaction number was
                ' given. With a number, str1 already shows it.
                If _UpdateParms.TransactionNumber.Trim = "" Then
                    StrLength = str2.Length
                    DIFF = CHARWIDTH - StrLength
                    PadNum = CInt(Math.Round(DIFF / 2, 0))
                    HeaderPadding = ""
                    HeaderPadding = HeaderPadding.PadRight(PadNum, " "c)
                    str2 = HeaderPadding & str2
                    inpMain.AddLine(str2, 0)
                End If
                inpMain.AddLine("", 0)
                inpMain.AddLine(str3, 0)
                inpMain.AddLine(str4, 0)
                inpMain.AddLine(strline, 0)
            End If
            ' With no record array, the report shows a notice and Exit Try jumps straight to
            ' ShowInstaPrint.
            If IsNothing(_UpdateRecords) Then
                inpMain.AddLine("", 0)
                inpMain.AddLine("NO RECORDS FOUND", 0)
                Exit Try
            End If
            Dim strold1 As String = ""
            ' A group header is printed each time TransferType differs from the previous record's.
            ' Each type therefore appears once only if the records arrive ordered by type. A type
            ' other than the five listed still gets the two blank lines but no label.
            For i As Integer = 0 To UBound(_UpdateRecords)
                If _UpdateRecords(i).TransferType <> strold1 Then
                    inpMain.AddLine("", 0)
                    If _UpdateRecords(i).TransferType = "JE" Then
                        inpMain.AddLine("JE - Journals", 0)
                    End If
                    If _UpdateRecords(i).TransferType = "DC" Then
                        inpMain.AddLine("DC - Cash Deposits", 0)
                    End If
                    If _UpdateRecords(i).TransferType = "TF" Then
                        inpMain.AddLine("TF - Cash Transfers", 0)
                    End If
                    If _UpdateRecords(i).TransferType = "BT" Then
                        inpMain.AddLine("BT - Budget Transfers", 0)
                    End If
                    If _UpdateRecords(i).TransferType = "TV" Then
                        inpMain.AddLine("TV - Transfer Vouchers", 0)
                    End If
                    inpMain.AddLine("", 0)
                    strold1 = _UpdateRecords(i).TransferType
                End If
                ' The detail line is built as number, approval date, date entered, description,
                ' "User ID:" with AuditID, the approval date again, ApprovalID and the message.
                ' Fields are not padded, so columns line up only when the values have fixed
                ' widths.
                Dim strdetail As String = ""
                With _UpdateRecords(i)
                    strdetail = strdetail & .TransferNumber
                    strdetail = strdetail & "  "
                    strdetail = strdetail & .ApprovalDate
                    strdetail = strdetail & "  "
                    strdetail = strdetail & .DateEntered
                    strdetail = strdetail & " "
                    strdetail = strdetail & .Description
                    strdetail = strdetail & "   " & _
                    "User ID: "
                    strdetail = strdetail & .AuditID
                    strdetail = strdetail & "   "
                    strdetail = strdetail & .ApprovalDate
                    strdetail = strdetail & "   "
                    strdetail = strdetail & .ApprovalID
                    strdetail = strdetail & "  "
                    strdetail = strdetail & .ApprovalMessage
                End With
                inpMain.AddLine(strdetail, 0)
            Next

        Catch ex As Exception

        End Try
        ' This runs after the Try, so the report is shown even when building it stopped on an
        ' exception.
        inpMain.ShowInstaPrint(False)
    End Sub

    ''' <summary>
    ''' Sets the contents for the dropdowns on the form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadDropdowns()
        Dim dr As DataRow

        ' The type list starts with a blank row, which gives a no-selection choice. The other rows
        ' are C "Certificated" and L "Classified". Columns.Add here is not guarded, so a second
        ' call on the same table would throw on the duplicate column names.
        With _dtTransType
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            dr = .NewRow
            dr("Key") = " "
            dr("Description") = " "
            .Rows.Add(dr)
            dr = .NewRow
            dr("Key") = "C"
            dr("Description") = "Certificated"
            .Rows.Add(dr)
            dr = .NewRow
            dr("Key") = "L"
            dr("Description") = "Classified"
            .Rows.Add(dr)
        End With
        ' The sort string becomes "Description  ASC". The blank description sorts ahead of the
        ' letters, so the empty choice stays first.
        Dim sort_name As String = "Description"
        Dim sort_dir As String = " ASC"
        Dim sort_exp As String = "{0} {1}"
        Try
            _dtTransType.DefaultView.Sort = String.Format(sort_exp, sort_name, sort_dir)
        Catch ex As Exception

        End Try
        ' The combo is bound to the table, storing Key and showing Description. Selecting " "
        ' starts it on the blank row, and the Try swallows a failure to select it.
        With cboType
            .Clear()
            .DataSource = _dtTransType
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedValue = " "
            Catch ex As Exception
            End Try
        End With
        'Load the Fiscal Year dropdown
        Try
            ' The Try lets the method continue when the columns already exist from an earlier
            ' call. Clear empties the rows, but the columns stay.
            _dtYear.Clear()
            _dtYear.Columns.Add("Key", Type.GetType("System.String"))
            _dtYear.Columns.Add("Description", Type.GetType("System.String"))
        Catch ex As Exception
        End Try
        ' iyear starts at -1 and is incremented before use, so the 50 rows cover "00" through
        ' "49". Each Key is getFullYear of the two-digit string, and its Description is the
        ' two-digit string itself.
        Dim iyear As Integer = -1
        For i As Integer = 1 To 50
            iyear = iyear + 1
            dr = _dtYear.NewRow
            dr("Key") = getFullYear(iyear.ToString.PadLeft(2, "0"c))
            dr("Description") = iyear.ToString.PadLeft(2, "0"c)
            _dtYear.Rows.Add(dr)
        Next
        With cboFiscalYear
            .Clear()
            .DataSource = _dtYear
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' UserYear is selected by Key. If it matches no row, the exception is swallowed
                ' and the selection stays wherever binding left it.
                .SelectedValue = UserYear
            Catch ex As Exception
            End Try
        End With

        'Load the Number of Positions combo
        Try
            _dtPosition.Clear()
            _dtPosition.Columns.Add("Key", Type.GetType("System.String"))
            _dtPosition.Columns.Add("Description", Type.GetType("System.String"))
        Catch ex As Exception
        End Try
        ' The position counts run from "01" to "50", with Key and Description identical. Padding
        ' keeps the string keys in numeric order and matches the "01" default set here and in
        ' GetData.
        For i As Integer = 1 To 50
            dr = _dtPosition.NewRow
            dr("Key") = i.ToString.PadLeft(2, "0"c)
            dr("Description") = i.ToString.PadLeft(2, "0"c)
            _dtPosition.Rows.Add(dr)
        Next
        With cboNumberOfPositions
            .Clear()
            .DataSource = _dtPosition
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedValue = "01"
            Catch ex As Exception
            End Try
        End With

        ' True skips the save-and-restore of previous selections, since those combos have not been
        ' filled yet.
        LoadSortableDropDowns(True)

        GetRoutingGroups()

        ' EnhancedMode chooses Placement1's mode. The same flag also picks the supervisor-position
        ' cache in LoadSortableDropDowns, so the two stay consistent.
        If UserSecurityManager.USERSEC_POSCTL.EnhancedMode Then
            Placement1.Mode = Global.PELVOTOR.uctlPlacement.PlacementMode.Enhanced
        Else
            Placement1.Mode = Global.PELVOTOR.uctlPlacement.PlacementMode.Standard
        End If

        ' Placement1 is scoped to the current district and the user's fiscal year, and starts with
        ' an empty title.
        Placement1.District = _CurrentDist
        Placement1.FiscalYear = UserYear
        Placement1.Title = ""
    End Sub

    ''' <summary>
    ''' Layouts the sortable dropwdowns based on the sort type
    ''' </summary>
    ''' <param name="InitialLoad">Determines if it is the first time loading the dropdowns or not</param>
    Private Sub LoadSortableDropDowns(ByVal InitialLoad As Boolean)
        Dim strCboLocationValue As String = ""
        Dim strCboBUValue As String = ""
        Dim strCboEmpTypeValue As String = ""
        Dim strCboWorkCalValue As String = ""
        Dim strCboJobCodeValue As String = ""
        Dim strCboJobCategoryValue As String = ""
        Dim strCboSupPositionValue As String = ""

        ' On a reload, current selections are saved as strings so they survive repopulation. A
        ' combo with no selection makes ToString throw on Nothing. The Catch then leaves that
        ' value and all later ones as "".
        Try
            If Not InitialLoad Then
                strCboLocationValue = cboLocation.SelectedValue.ToString
                strCboBUValue = cboBU.SelectedValue.ToString
                strCboEmpTypeValue = cboEmpType.SelectedValue.ToString
                strCboWorkCalValue = cboWorkCal.SelectedValue.ToString
                strCboJobCodeValue = cboJobCode.SelectedValue.ToString
                strCboJobCategoryValue = cboJobCategory.SelectedValue.ToString
                strCboSupPositionValue = cboSupPosition.SelectedValue.ToString
            End If
        Catch ex As Exception
        End Try

        'Load the Location dropdown
        If _ComboSort = SortMode.Code Then
            ' In code mode, each list is sorted by key and shows codes. The other branch sorts by
            ' description and shows descriptions. Both branches fill the same seven combos from
            ' _CurrentDist, and the calendar and position lists are also scoped to UserYear.
            MasterfileDataCache.PERPAY_LOCATION_CACHE.PopulateComboBox(_CurrentDist, True, False, MasterfileDataCache.MasterfileSortMode.Key, MasterfileDataCache.DisplayMode.Code, cboLocation)
            MasterfileDataCache.PERPAY_M_BARG_UNIT_CACHE.PopulateComboBox(_CurrentDist, True, False, MasterfileDataCache.MasterfileSortMode.Key, MasterfileDataCache.DisplayMode.Code, cboBU)
            MasterfileDataCache.PERPAY_M_EMP_TYPE_CACHE.PopulateComboBoxCustomDesc(_CurrentDist, True, False, MasterfileDataCache.MasterfileSortMode.Key, MasterfileDataCache.DisplayMode.Code, cboEmpType, "NameAbbr")
            MasterfileDataCache.PERPAY_D_CALENDAR_CACHE.PopulateComboBox(_CurrentDist, UserYear, True, MasterfileDataCache.MasterfileSortMode.Key, MasterfileDataCache.DisplayMode.Code, cboWorkCal)
            MasterfileDataCache.PERPAY_M_JOB_CODE_CACHE.PopulateComboBox(_CurrentDist, True, MasterfileDataCache.MasterfileSortMode.Key, MasterfileDataCache.DisplayMode.Code, cboJobCode)
            MasterfileDataCache.PERPAY_M_JOB_CAT_CACHE.PopulateComboBox(_CurrentDist, True, MasterfileDataCache.MasterfileSortMode.Key, MasterfileDataCache.DisplayMode.Code, cboJobCategory)
            ' In enhanced mode, supervisor positions come from the PC position cache; otherwise
            ' they come from the district position cache.
            If UserSecurityManager.USERSEC_POSCTL.EnhancedMode Then MasterfileDataCache.PERPAY_D_PC_POSITION_CACHE.PopulateComboBox(_CurrentDist, UserYear, True, MasterfileDataCache.MasterfileSortMode.Key, MasterfileDataCache.DisplayMode.Code, cboSupPosition) Else MasterfileDataCache.PERPAY_D_DIST_POSITION_CACHE.PopulateComboBox(_CurrentDist, UserYear, True, MasterfileDataCache.MasterfileSortMode.Key, MasterfileDataCache.DisplayMode.Code, cboSupPosition)
        Else
            MasterfileDataCache.PERPAY_LOCATION_CACHE.PopulateComboBox(_CurrentDist, True, False, MasterfileDataCache.MasterfileSortMode.Description, MasterfileDataCache.DisplayMode.Description, cboLocation)
            MasterfileDataCache.PERPAY_M_BARG_UNIT_CACHE.PopulateComboBox(_CurrentDist, True, False, MasterfileDataCache.MasterfileSortMode.Description, MasterfileDataCache.DisplayMode.Description, cboBU)
            MasterfileDataCache.PERPAY_M_EMP_TYPE_CACHE.PopulateComboBoxCustomDesc(_CurrentDist, True, False, MasterfileDataCache.MasterfileSortMode.Description, MasterfileDataCache.DisplayMode.Description, cboEmpType, "NameAbbr")
            MasterfileDataCache.PERPAY_D_CALENDAR_CACHE.PopulateComboBox(_CurrentDist, UserYear, True, MasterfileDataCache.MasterfileSortMode.Description, MasterfileDataCache.DisplayMode.Description, cboWorkCal)
            MasterfileDataCache.PERPAY_M_JOB_CODE_CACHE.PopulateComboBox(_CurrentDist, True, MasterfileDataCache.MasterfileSortMode.Description, MasterfileDataCache.DisplayMode.Description, cboJobCode)
            MasterfileDataCache.PERPAY_M_JOB_CAT_CACHE.PopulateComboBox(_CurrentDist, True, MasterfileDataCache.MasterfileSortMode.Description, MasterfileDataCache.DisplayMode.Description, cboJobCategory)
            ' Unlike the other lists, supervisor positions are still displayed by code in
            ' description mode. Only their sort order changes.
            If UserSecurityManager.USERSEC_POSCTL.EnhancedMode Then MasterfileDataCache.PERPAY_D_PC_POSITION_CACHE.PopulateComboBox(_CurrentDist, UserYear, True, MasterfileDataCache.MasterfileSortMode.Description, MasterfileDataCache.DisplayMode.Code, cboSupPosition) Else MasterfileDataCache.PERPAY_D_DIST_POSITION_CACHE.PopulateComboBox(_CurrentDist, UserYear, True, MasterfileDataCache.MasterfileSortMode.Description, MasterfileDataCache.DisplayMode.Code, cboSupPosition)
        End If

        ' The saved values are reapplied in order. An exception on one combo skips the restore for
        ' all combos after it.
        Try
            If Not InitialLoad Then
                cboLocation.SelectedValue = strCboLocationValue
                cboBU.SelectedValue = strCboBUValue
                cboEmpType.SelectedValue = strCboEmpTypeValue
                cboWorkCal.SelectedValue = strCboWorkCalValue
                cboJobCode.SelectedValue = strCboJobCodeValue
                cboJobCategory.SelectedValue = strCboJobCategoryValue
                cboSupPosition.SelectedValue = strCboSupPositionValue
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the routing groups for the current district and year
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetRoutingGroups()
        Dim errorMessage As String = ""
        Dim dtos As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfGroupDto) = Nothing
        ' The sync client is typed by the DTO it deserializes, so GetListOfRecords fills dtos with
        ' group objects.
        Dim apiCall As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfGroupDto)

        ' The group list is fetched for _CurrentDist. Success is judged only by dtos being set.
        ' When dtos stays Nothing, cboGroups is left unchanged and _GroupsLoaded stays False.
        Dim blnSuccess As Boolean = apiCall.GetListOfRecords(String.Format("/hrwfgroups/{0}", _CurrentDist), dtos, errorMessage)

        If Not IsNothing(dtos) Then


            ' The table gets a blank first row for no group, then one row per group keyed by
            ' GroupId and showing Name. Duplicate GroupIds are added as separate rows.
            Try
                With _dtGroups
                    .Clear()
                    .Columns.Add("Key", Type.GetType("System.String"))
                    .Columns.Add("Description", Type.GetType("System.String"))

                    Dim dr As DataRow
                    dr = .NewRow
                    dr("Key") = " "
                    dr("Description") = " "
                    .Rows.Add(dr)

                    For Each group As TELTANORNetRestClients.DTO.HRSPay.HrwfGroupDto In dtos
                        dr = .NewRow
                        dr("Key") = group.GroupId
                        dr("Description") = group.Name
                        .Rows.Add(dr)
                    Next
                End With

                Dim sort_name As String = "Description"
                Dim sort_dir As String = " ASC"
                Dim sort_exp As String = "{0} {1}"
                Try
                    ' Sorting the default view by Name keeps the blank row on top, as with the
                    ' type list.
                    _dtGroups.DefaultView.Sort = String.Format(sort_exp, sort_name, sort_dir)
                Catch ex As Exception

                End Try

                ' Binding to cboGroups replaces whatever the combo held before. Selecting " "
                ' starts it on the blank row.
                With cboGroups
                    .Clear()
                    .DataSource = _dtGroups
                    .ValueMember = "Key"
                    .DisplayMember = "Description"
                    Try
                        .SelectedValue = " "
                    Catch ex As Exception
                    End Try
                End With

            Catch ex As Exception

            Finally
                ' Finally sets the flag whenever dtos arrived, even if building or binding the
                ' table threw partway.
                _GroupsLoaded = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gets the data for the form to load or setup a new form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetData()
        ' ClearForm blanks every control, so the fiscal year and position-count defaults are set
        ' again right after it.
        Call ClearForm(Me)
        cboFiscalYear.SelectedValue = UserYear
        cboNumberOfPositions.SelectedValue = "01"

        ' Edit and other non-add modes load the request picked in the parent control. _Parent must
        ' be a uctReqNewPosition, or DirectCast throws.
        If Not Mode = DATA_FORM_MODE.ADD_MODE Then
            Dim strReqNumber As String = DirectCast(_Parent, uctReqNewPosition).SelectedRequestNumber
            ' The record is reset before the fetch. A failed lookup then leaves Nothing here
            ' instead of a record from an earlier request.
            _CurrentRecord = Nothing
            Dim strErrorMsg As String = ""
            Dim apiCall As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrrqRequestDto)
            Dim blnSuccess = apiCall.GetSingleRecord($"/hrrqRequests/{_CurrentDist}/{strReqNumber}", _CurrentRecord, strErrorMsg)

            ' If the request is not found, _CurrentRecord stays Nothing, the service's message is
            ' shown and the form is left cleared with defaults.
            If Not IsNothing(_CurrentRecord) Then
                LoadData(_CurrentRecord)
                ' Field enabling runs only after LoadData, because it depends on the loaded record
                ' and the mode.
                EnableDisableFields()
            Else
                MsgBox(strErrorMsg, MsgBoxStyle.OkOnly, _holdScreenName)
            End If
        Else
            ' In add mode with the copy flag set, another request's values are loaded as the
            ' starting point for the new one.
            If _CopyRequest Then
                Dim strReqNumber As String = DirectCast(_Parent, uctReqNewPosition).SelectedRequestNumber
                _CurrentRecord = Nothing
                Dim strErrorMsg As String = ""
                Dim apiCall As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrrqRequestDto)
                Dim blnSuccess = apiCall.GetSingleRecord($"/hrrqRequests/{_CurrentDist}/{strReqNumber}", _CurrentRecord, strErrorMsg)

                If Not IsNothing(_CurrentRecord) Then
                    LoadData(_CurrentRecord)
                    ' After the copied fields are loaded, the copy flag and record are cleared so
                    ' the form saves as a new request. A second GetData will not copy again. If
                    ' the fetch fails, its message is shown and _CopyRequest stays True.
                    _CopyRequest = False
                    _CurrentRecord = Nothing
                    EnableDisableFields()
                Else
                    MsgBox(strErrorMsg, MsgBoxStyle.OkOnly, _holdScreenName)
                End If
            Else
                'Set the new request number
                txtReqNumber.Text = "** New **"
                'New account distributions record
                SetupDataAccountDataset()
                ' The account table is built fresh and bound through the binding source, so the
                ' grid edits _Account_DataTable directly.
                _AccountsBindingSource.DataSource = _Account_DataTable
                grdMain.DataSource = _AccountsBindingSource
                'Enable the add row button for that grid
                grdMain.ReadOnly = False
                EnableDisableFields()
            End If
        End If
    End Sub
End Class
