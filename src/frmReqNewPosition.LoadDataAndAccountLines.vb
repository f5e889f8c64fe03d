' Fills and edits the new-position request form and its account distribution grid. LoadData copies
' each tagged field of a request into its control, collects salary placement values to apply
' afterwards, then gathers numbered account and percent fields into slots and rebuilds the account
' table through SetupDataAccountDataset and AddAccountToDataTable. The add and delete helpers keep
' the gLine column numbered from 1 without gaps. GetFunctionId looks up the workflow function of
' type 001001 for the current district and closes the form when none exists.
Partial Public Class frmReqNewPosition
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region
#Region "Data Load Into Form"
    Private Sub LoadData(ByRef rec As TELTANORNetRestClients.DTO.HRSPay.HrrqRequestDto)
        Try
            ' A copied request has no number yet, so a placeholder is shown; otherwise the number
            ' is zero-padded to nine characters, e.g. 1234 becomes "000001234".
            If _CopyRequest Then
                txtReqNumber.Text = "** New **"
            Else

                txtReqNumber.Text = rec.WfReqNo.ToString.PadLeft(9, "0"c)
            End If

            ' Salary schedule, range and step are held back until the loop ends and applied only
            ' when non-blank, so Placement1 keeps its own values when the request carries none.
            Dim salSchedule As String = ""
            Dim nRange As String = ""
            Dim nStep As String = ""
            ' Field names are trimmed before matching; a name with no matching case, including the
            ' account fields handled below, is ignored in this pass.
            For Each custField In rec.HrwfAppData
                Select Case custField.FieldName.Trim
                    Case "$POSTYPE"
                        cboType.SelectedValue = custField.FieldData.TrimEnd()
                    Case "$POSRQSTBY"
                        txtRequestedBy.Text = custField.FieldData.TrimEnd()
                    Case "$POSTITLE"
                        txtPositionName.Text = custField.FieldData.TrimEnd()
                    Case "$POSJOBCODE"
                        cboJobCode.SelectedValue = custField.FieldData.TrimEnd()
                    Case "$POSJOBCAT"
                        cboJobCategory.SelectedValue = custField.FieldData.TrimEnd()
                    Case "$POSSUPPOSNO"
                        cboSupPosition.SelectedValue = custField.FieldData.TrimEnd()
                    Case "$POSDESC"
                        txtDescription.Text = custField.FieldData.TrimEnd()
                    Case "$POSRQSTCOMT"
                        txtComments.Text = custField.FieldData.TrimEnd()
                    Case "$POSSTARTDT"
                        dtpStart.Value = getDateFromCCYYMMDDString(custField.FieldData.TrimEnd())
                    Case "$POSENDDT"
                        dtpEnd.Value = getDateFromCCYYMMDDString(custField.FieldData.TrimEnd())
                    Case "$ROUTEGROUP"
                        cboGroups.SelectedValue = custField.FieldData.TrimEnd()
                    Case "$POSASNPOSNO:001"
                        txtAssignedPosNo.Text = custField.FieldData.TrimEnd()
                    Case "$POSEXPPOSNO"
                        txtExpectedPosNum.Text = custField.FieldData.TrimEnd()
                    Case "$POSFTE"
                        txtFTE.Text = custField.FieldData.TrimEnd()
                    Case "$POSMONTHSYR"
                        txtMonthYear.Text = custField.FieldData.TrimEnd()
                    Case "$POSDAYSYR"
                        txtDaysYear.Text = custField.FieldData.TrimEnd()
                    Case "$POSHRSDAY"
                        txtHoursDay.Text = custField.FieldData.TrimEnd()
                    Case "$POISDAYSWK"
                        txtDaysWeek.Text = custField.FieldData.TrimEnd()
                    Case "$POSTOTPOS"
                        cboNumberOfPositions.SelectedValue = custField.FieldData.TrimEnd()
                    Case "$POSSS"
                        salSchedule = custField.FieldData.TrimEnd()
                    Case "$POSSSRNG"
                        nRange = custField.FieldData.TrimEnd()
                    Case "$POSSSSTEP"
                        nStep = custField.FieldData.TrimEnd()
                    Case "$BARGUNIT"
                        cboBU.SelectedValue = custField.FieldData.TrimEnd()
                    Case "$EMPTYPE"
                        cboEmpType.SelectedValue = custField.FieldData.TrimEnd()
                    Case "$POSFY"
                        cboFiscalYear.SelectedValue = custField.FieldData.TrimEnd()
                    Case "$POSLOC"
                        cboLocation.SelectedValue = custField.FieldData.TrimEnd()
                    Case "$POSWORKCAL"
                        cboWorkCal.SelectedValue = custField.FieldData.TrimEnd()
                End Select
            Next
            If salSchedule.Trim <> "" Then
                Placement1.SalarySchedule = salSchedule
            End If
            If nRange.Trim <> "" Then
                Placement1.Range = nRange
            End If
            If nStep.Trim <> "" Then
                Placement1.Step = nStep
            End If

            ' Slots 0 to 23 hold up to 24 account lines, indexed by the numeric suffix minus one.
            Dim gl(23) As String
            Dim gp(23) As String

            For Each custField In rec.HrwfAppData
                ' A name such as "$POSACCTCLSS:003" yields suffix "003" and slot 2; a non-numeric
                ' suffix or one outside 1 to 24 throws and the empty Catch drops that field.
                If custField.FieldName.Contains("$POSACCTCLSS") Then 'Account Distribute
                    Try
                        Dim lineSuffix As String = custField.FieldName.Replace("$POSACCTCLSS:", "").Trim
                        Dim idx As Integer = CType(lineSuffix, Integer) - 1
                        gl(idx) = custField.FieldData.TrimEnd()

                    Catch ex As Exception

                    End Try
                End If
                If custField.FieldName.Contains("$POSACCTPCT") Then
                    'Account Distribution ptn
                    Try
                        Dim lineSuffix As String = custField.FieldName.Replace("$POSACCTPCT:", "").Trim
                        Dim idx As Integer = CType(lineSuffix, Integer) - 1
                        gp(idx) = custField.FieldData.TrimEnd()

                    Catch ex As Exception

                    End Try
                End If
            Next

            ' The table is rebuilt before rows are added, discarding any earlier account rows.
            SetupDataAccountDataset()
            For cnt As Integer = 0 To 23
                If Not IsNothing(gl(cnt)) Then
                    If gl(cnt).Trim <> "" Then
                        ' A percent slot may still be Nothing here; AddAccountToDataTable turns
                        ' that into "0.00".
                        AddAccountToDataTable(gl(cnt), gp(cnt))
                    End If
                End If

            Next

            ' An error earlier in this method ends the load with its message, and the grid is then
            ' not rebound.
            _AccountsBindingSource.DataSource = _Account_DataTable
            grdMain.DataSource = _AccountsBindingSource
            grdMain.ReadOnly = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, _holdScreenName)
        End Try


    End Sub


#End Region


#Region "Account Array Section"
    Private Sub SetupDataAccountDataset()
        Dim c As DataColumn
        ' If building the columns fails, the table is set to Nothing, and the later row helpers
        ' then fail inside their own Try blocks and add nothing.
        _Account_DataTable = New DataTable
        Try
            _Account_DataTable = New DataTable
            c = New DataColumn()
            c.ColumnName = "gLine"
            c.DataType = Type.GetType("System.Decimal")
            _Account_DataTable.Columns.Add(c)
            c = New DataColumn()
            c.ColumnName = "gPercent"
            c.DataType = Type.GetType("System.String")
            c.MaxLength = 60
            _Account_DataTable.Columns.Add(c)
            c = New DataColumn()
            c.ColumnName = "gAccount"
            c.DataType = Type.GetType("System.String")
            c.MaxLength = 60
            _Account_DataTable.Columns.Add(c)


            ' The empty schema is committed, so rows added afterwards are in the Added state.
            _Account_DataTable.AcceptChanges()
        Catch
            _Account_DataTable = Nothing
        End Try
    End Sub

    Friend Sub AddAccountToDataTable(pAccount As String, pPercent As String)
        Try
            Dim r As DataRow
            r = _Account_DataTable.NewRow
            ' The line number is one past the current row count, which matches the gLine numbering
            ' only while the lines already in the table run 1 to N.
            r.Item("gLine") = _Account_DataTable.Rows.Count + 1
            Dim op As String = "0.00"
            If Not IsNothing(pPercent) Then
                If pPercent.Trim <> "" Then
                    Try
                        ' A numeric percent is stored with two decimals, e.g. "12.5" becomes
                        ' "12.50"; text that fails to convert leaves "0.00".
                        op = CType(pPercent, Double).ToString("F2")
                    Catch ex As Exception

                    End Try
                End If
            End If
            r.Item("gPercent") = op
            ' The raw account is written through internalAcctControl and its FormattedText is
            ' stored, so the grid shows the account in that control's format.
            internalAcctControl.ClipText = pAccount
            r.Item("gAccount") = internalAcctControl.FormattedText
            _Account_DataTable.Rows.Add(r)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Unlike AddAccountToDataTable, the caller supplies the line number, and the account is that
    ''' control's formatted text for a blank value.
    ''' </summary>
    Friend Sub AddRowToDetailRecords(RowNumber As Integer)
        Try
            Dim r As DataRow
            r = _Account_DataTable.NewRow
            r.Item("gLine") = RowNumber
            r.Item("gPercent") = "0.00"
            internalAcctControl.ClipText = ""
            r.Item("gAccount") = internalAcctControl.FormattedText
            _Account_DataTable.Rows.Add(r)


        Catch ex As Exception

        End Try
    End Sub

    Friend Sub DeleteRowFromDetailRecords(RowToDelete As Integer)
        Try
            Dim i As Integer = 0
            Dim lNewItemNo As Integer = 0
            ' The loop walks a copied list, so deleting a row does not disturb the enumeration;
            ' RowToDelete is a zero-based position in that list.
            For Each m_Row As DataRow In _Account_DataTable.Rows.Cast(Of DataRow).ToList
                If i = RowToDelete Then
                    m_Row.Delete()
                Else
                    lNewItemNo = lNewItemNo + 1
                    m_Row.Item("gLine") = lNewItemNo
                End If
                i = i + 1
            Next
        Catch ex As Exception

        End Try

        ' This runs even after an error and removes rows that Delete marked as deleted but left in
        ' the table.
        _Account_DataTable.AcceptChanges()

    End Sub

#End Region

    Private Sub GetFunctionId()
        Dim msg As String = ""
        Dim recs As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfFunctionDto) = Nothing
        Dim syncCall As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfFunctionDto)
        ' Workflow functions are fetched for the request's district.
        Dim success As Boolean = syncCall.GetListOfRecords($"/hrwffunctions/{_CurrentDist}", recs, msg)
        ' Only the first function whose trimmed type is "001001" is used; others of that type are
        ' ignored.
        Dim f As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfFunctionDto) = recs.
            Where(Function(x) x.FunctionType.TrimEnd = "001001").ToList
        If f.Count = 0 Then
            ' Invoke runs the message and Close on the thread that owns the form, so this path
            ' also works when GetFunctionId runs on another thread.
            Invoke(New MethodInvoker(Sub() NoValidFunctionType()))
        Else
            _FunctionId = f(0).FunctionId
        End If


    End Sub
    Private Sub NoValidFunctionType()
        MsgBox("A function record is not setup for type 001001, this program cannot be used.", MsgBoxStyle.OkOnly, _holdScreenName)
        ' The form closes once the message is dismissed, because it cannot be used without a
        ' function ID.
        Me.Close()
    End Sub
End Class
