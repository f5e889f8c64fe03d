' Serves district-keyed and district-and-year-keyed masterfile records from an in-memory DataSet
' held by the type's shared singleton. A table is loaded from the database the first time its key
' is asked for. The combo-box routines copy the cached district table and can add a blank row and
' a zero-code "NO CODE" row. They then sort the copy and bind it to a TELTANORComboBox or a WPF
' ComboBox, keeping the value that was selected before. The custom-description variants also add a
' computed column from a caller-supplied expression and rebuild each row's display text from it.
' ClearMasterfiles drops cached tables so the next request reloads them, and the district-year
' class hands out sorted copies of its tables.
Partial Public NotInheritable Class MasterfileDataCache


    Partial Public MustInherit Class DistrictDrivenMasterfileBaseClass(Of T As {New, DistrictDrivenMasterfileBaseClass(Of T, K)}, K As TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)
        Inherits MasterfileBaseClass(Of T, K)


#Region "Comboboxes"

        'Populates the drop-down list with all the items for that district.
        Public Shared Sub PopulateComboBox(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox)
            ' Delegates with includeZeroCode set to False, so this overload never adds the NO CODE
            ' row.
            MasterfileDataCache.DistrictDrivenMasterfileBaseClass(Of T, K).PopulateComboBox(dist, IncludeBlankLine, False, sortMode, display, ctl)
        End Sub

        ''' <summary>
        ''' Binds the control to a copy of the district's cached table; the cache itself is never
        ''' changed by the rows added here. An empty or null district returns at once and leaves the
        ''' control as it was. Any failure in loading or copying is caught by the outer handler and
        ''' ignored, so the control also keeps its old contents then.
        ''' </summary>
        Public Shared Sub PopulateComboBox(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox)
            If String.IsNullOrEmpty(dist) Then Exit Sub
            Try
                ' The table name inside the shared DataSet comes from the district; the same key
                ' is used for the lookup, the load and the copy below.
                Dim tbKey As String = GetDistKey(dist)
                ' _mySingleton is a shared member of MasterfileBaseClass(Of T, K), so each closed
                ' generic type has its own DataSet and its own set of district tables.
                Dim ds = _mySingleton._internalDS
                'Get the districts records
                If ds.Tables.Contains(tbKey) = False Then _mySingleton.GetRecordsFromDatabaseForDistrict(dist)

                ' The New DataTable is replaced at once by the copy. Copying lets blank and zero
                ' rows be added without showing up in later calls that read the cache. If the load
                ' did not leave a table under tbKey, Tables(tbKey) is Nothing, Copy throws, and
                ' the outer catch ends the call silently.
                Dim dt As New DataTable
                dt = _mySingleton._internalDS.Tables(tbKey).Copy

                If IncludeBlankLine Then
                    Dim dr = dt.NewRow
                    ' The blank row's code is spaces to the full code length. For example, with
                    ' CodeLength 3 the value is "   ", so a blank selection still has a
                    ' fixed-width value. Its name is empty, which places it first when sorting by
                    ' name.
                    dr(STR_ComboCode) = New String(" "c, MasterfileBaseClass(Of T, K).CodeLength)
                    dr(STR_ComboName) = ""
                    dr(MasterfileDataCache.STR_DisplayCodeFirst) = ""
                    dr(MasterfileDataCache.STR_DisplayNameFirst) = ""
                    dt.Rows.Add(dr)
                End If

                'Add the zero code item if we are asked
                If includeZeroCode Then
                    ' With CodeLength 4 the zero code is "0000", and the filter becomes "<code
                    ' field> = '0000'".
                    Dim zeroCode As String = New String("0"c, MasterfileBaseClass(Of T, K).CodeLength)
                    Dim zeroCodeFilterStr As String = MasterfileBaseClass(Of T, K).CodeSpec.CodeFieldName & " = '" & zeroCode & "'"
                    Dim zeroCodeRows() As DataRow = dt.Select(zeroCodeFilterStr)
                    ' The NO CODE row is added only when no existing record already carries the
                    ' all-zero code, so that code never appears twice.
                    If zeroCodeRows Is Nothing OrElse zeroCodeRows.Length <= 0 Then
                        Dim dr = dt.NewRow
                        dr(STR_ComboCode) = zeroCode
                        dr(STR_ComboName) = STR_NOCODE
                        ' For "000" the two display texts are "000 - NO CODE" and "NO CODE -
                        ' (000)", matching the code-first and name-first display modes.
                        dr(STR_DisplayCodeFirst) = zeroCode & " - NO CODE"
                        dr(STR_DisplayNameFirst) = "NO CODE - (" & zeroCode & ")"
                        dt.Rows.Add(dr)
                    End If
                End If

                ' Any value other than ByName sorts by code. ToTable builds a new table whose rows
                ' are physically in sorted order. If sorting throws, for example because a column
                ' is missing, the exception is ignored and the unsorted copy is bound.
                Try
                    Dim sortBy = ""
                    If sortMode = MasterfileSortMode.ByName Then
                        sortBy = STR_ComboName
                    Else
                        sortBy = STR_ComboCode
                    End If

                    dt.DefaultView.Sort = sortBy & " ASC"
                    dt = dt.DefaultView.ToTable
                Catch ex As Exception

                End Try


                'Set the combobox to the table.
                Dim selVal As String = ""
                ' The current selection is read before the data source is replaced, because
                ' rebinding would lose it. It is put back below. If nothing was selected, "" is
                ' used.
                Try
                    If Not IsNothing(ctl.SelectedValue) Then
                        selVal = ctl.SelectedValue.ToString
                    End If
                Catch ex As Exception

                End Try

                Try
                    With ctl

                        .DataSource = dt
                        If display = DisplayMode.CodeFirst Then
                            .DisplayMember = STR_DisplayCodeFirst
                        Else
                            .DisplayMember = STR_DisplayNameFirst
                        End If
                        .ValueMember = STR_ComboCode
                        ' Restoring by value means the same item stays selected when it still
                        ' exists in the new list. A value that is not in the list leaves nothing
                        ' matched.
                        .SelectedValue = selVal
                    End With
                Catch ex As Exception

                End Try

                ' Only clears the local reference; the cached DataSet stays in the singleton.
                ds = Nothing
            Catch ex As Exception

            End Try
        End Sub
        Public Shared Sub PopulateComboBox(ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As System.Windows.Controls.ComboBox)
            ' Uses the logon district and, through the next overload, no NO CODE row.
            MasterfileDataCache.DistrictDrivenMasterfileBaseClass(Of T, K).PopulateComboBox(GetLogonDist, IncludeBlankLine, sortMode, display, ctl)
        End Sub


        Public Shared Sub PopulateComboBox(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As System.Windows.Controls.ComboBox)
            ' Same defaulting as the TELTANORComboBox overload: the zero-code row is left out.
            MasterfileDataCache.DistrictDrivenMasterfileBaseClass(Of T, K).PopulateComboBox(dist, IncludeBlankLine, False, sortMode, display, ctl)
        End Sub

        ''' <summary>
        ''' Builds the list exactly as the TELTANORComboBox overload does. Only the binding differs:
        ''' the WPF ItemsSource, DisplayMemberPath and SelectedValuePath are used. Empty district or
        ''' any load failure leaves the control untouched.
        ''' </summary>
        Public Shared Sub PopulateComboBox(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As System.Windows.Controls.ComboBox)
            If String.IsNullOrEmpty(dist) Then Exit Sub
            Try


                Dim tbKey As String = GetDistKey(dist)
                Dim ds = _mySingleton._internalDS
                'Get the districts records
                If ds.Tables.Contains(tbKey) = False Then _mySingleton.GetRecordsFromDatabaseForDistrict(dist)

                Dim dt As New DataTable
                ' Works on a copy so the blank and zero rows stay out of the shared cached table.
                dt = _mySingleton._internalDS.Tables(tbKey).Copy

                If IncludeBlankLine Then
                    Dim dr = dt.NewRow
                    dr(STR_ComboCode) = New String(" "c, MasterfileBaseClass(Of T, K).CodeLength)
                    dr(STR_ComboName) = ""
                    dr(MasterfileDataCache.STR_DisplayCodeFirst) = ""
                    dr(MasterfileDataCache.STR_DisplayNameFirst) = ""
                    dt.Rows.Add(dr)
                End If

                'Add the zero code item if we are asked
                If includeZeroCode Then
                    ' All-zero code of CodeLength characters; for example "00" when the length is
                    ' 2.
                    Dim zeroCode As String = New String("0"c, MasterfileBaseClass(Of T, K).CodeLength)
                    Dim zeroCodeFilterStr As String = MasterfileBaseClass(Of T, K).CodeSpec.CodeFieldName & " = '" & zeroCode & "'"
                    Dim zeroCodeRows() As DataRow = dt.Select(zeroCodeFilterStr)
                    ' The NO CODE row is only added when the table has no record with that code
                    ' already.
                    If zeroCodeRows Is Nothing OrElse zeroCodeRows.Length <= 0 Then
                        Dim dr = dt.NewRow
                        dr(STR_ComboCode) = zeroCode
                        dr(STR_ComboName) = STR_NOCODE
                        dr(STR_DisplayCodeFirst) = zeroCode & " - NO CODE"
                        dr(STR_DisplayNameFirst) = "NO CODE - (" & zeroCode & ")"
                        dt.Rows.Add(dr)
                    End If
                End If

                Try
                    Dim sortBy = ""
                    If sortMode = MasterfileSortMode.ByName Then
                        sortBy = STR_ComboName
                    Else
                        sortBy = STR_ComboCode
                    End If

                    dt.DefaultView.Sort = sortBy & " ASC"
                    ' After ToTable the new table's rows are already in order, so its unsorted
                    ' DefaultView still shows them sorted.
                    dt = dt.DefaultView.ToTable
                Catch ex As Exception

                End Try


                'Set the combobox to the table.
                Dim selVal As String = ""
                ' The previous selection is read before ItemsSource is replaced and set again
                ' afterwards.
                Try
                    If Not IsNothing(ctl.SelectedValue) Then
                        selVal = ctl.SelectedValue.ToString
                    End If
                Catch ex As Exception

                End Try

                Try
                    With ctl
                        ' WPF binds to the view; SelectedValuePath maps each row's code column to
                        ' SelectedValue.
                        .ItemsSource = dt.DefaultView
                        If display = DisplayMode.CodeFirst Then
                            .DisplayMemberPath = STR_DisplayCodeFirst
                        Else
                            .DisplayMemberPath = STR_DisplayNameFirst
                        End If
                        .SelectedValuePath = STR_ComboCode
                        .SelectedValue = selVal
                    End With

                Catch ex As Exception

                End Try

                ds = Nothing
            Catch ex As Exception

            End Try
        End Sub

        'Populates the drop-down list with all the items for that district.
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox, ByVal customDescField As String)
            ' Uses the logon district; the chain ends in the overload that adds no NO CODE row.
            MasterfileDataCache.DistrictDrivenMasterfileBaseClass(Of T, K).PopulateComboBoxCustomDesc(GetLogonDist, IncludeBlankLine, sortMode, display, ctl, customDescField)
        End Sub
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox, ByVal customDescField As String)
            MasterfileDataCache.DistrictDrivenMasterfileBaseClass(Of T, K).PopulateComboBoxCustomDesc(dist, IncludeBlankLine, False, sortMode, display, ctl, customDescField)
        End Sub

        ''' <summary>
        ''' Like PopulateComboBox, but the description shown comes from customDescField, a
        ''' DataColumn expression evaluated per row. The display columns are rewritten from it for
        ''' every real record. The blank and zero rows are kept in variables so the rewrite loop can
        ''' tell them apart from the records.
        ''' </summary>
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox, ByVal customDescField As String)
            If String.IsNullOrEmpty(dist) Then Exit Sub
            Try
                Dim tbKey As String = GetDistKey(dist)
                Dim ds = _mySingleton._internalDS
                'Get the districts records
                If ds.Tables.Contains(tbKey) = False Then _mySingleton.GetRecordsFromDatabaseForDistrict(dist)

                Dim dt As New DataTable
                dt = _mySingleton._internalDS.Tables(tbKey).Copy
                Dim blankRow As DataRow = Nothing
                If IncludeBlankLine Then
                    blankRow = dt.NewRow
                    blankRow(STR_ComboCode) = New String(" "c, MasterfileBaseClass(Of T, K).CodeLength)
                    blankRow(STR_ComboName) = ""
                    blankRow(MasterfileDataCache.STR_DisplayCodeFirst) = ""
                    blankRow(MasterfileDataCache.STR_DisplayNameFirst) = ""
                    dt.Rows.Add(blankRow)
                End If

                Dim zeroCodeRow As DataRow = Nothing
                'Add the zero code item if we are asked
                If includeZeroCode Then
                    Dim zeroCode As String = New String("0"c, MasterfileBaseClass(Of T, K).CodeLength)
                    Dim zeroCodeFilterStr As String = MasterfileBaseClass(Of T, K).CodeSpec.CodeFieldName & " = '" & zeroCode & "'"
                    Dim zeroCodeRows() As DataRow = dt.Select(zeroCodeFilterStr)
                    If zeroCodeRows Is Nothing OrElse zeroCodeRows.Length <= 0 Then
                        zeroCodeRow = dt.NewRow
                        zeroCodeRow(STR_ComboCode) = zeroCode
                        zeroCodeRow(STR_ComboName) = STR_NOCODE
                        zeroCodeRow(STR_DisplayCodeFirst) = zeroCode & " - NO CODE"
                        zeroCodeRow(STR_DisplayNameFirst) = "NO CODE - (" & zeroCode & ")"
                        dt.Rows.Add(zeroCodeRow)
                    End If
                End If

                ' The expression is evaluated by the DataTable for every row. If it is invalid, or
                ' the copy already has a column named STR_ComboAbbr, adding the column throws, and
                ' the outer handler leaves the control unchanged.
                Dim newColumn As New DataColumn(STR_ComboAbbr, GetType(System.String), customDescField)
                With dt
                    .Columns.Add(newColumn)
                    For Each dr As DataRow In .Rows
                        ' The added rows are skipped so their empty text and their NO CODE text
                        ' are not overwritten by values built from the expression.
                        If dr Is blankRow OrElse dr Is zeroCodeRow Then
                            Continue For
                        End If
                        ' TryCast yields Nothing for DBNull or non-string values. A null code
                        ' trims to empty and the row keeps its original display text; a null desc
                        ' counts as empty.
                        Dim code As String = TryCast(dr(STR_ComboCode), String)
                        Dim desc As String = TryCast(dr(STR_ComboAbbr), String)
                        If Not String.IsNullOrEmpty(Trim(code)) Then
                            ' Worked example with left padding: code "7", CodeLength 3 and padding
                            ' char "0" give "007". With desc "Main" the texts are "007 - Main" and
                            ' "Main (007)". With an empty desc they are "007" and " (007)".
                            If CodePadRight Then
                                'If desc is blank, do not append the description.
                                If String.IsNullOrEmpty(desc) Then
                                    ' With right padding and the same padding char, code "7"
                                    ' becomes "700". The desc part is left out when empty, just as
                                    ' in the left-padding branch.
                                    dr(STR_DisplayCodeFirst) = code.PadRight(CodeLength, CodePaddingChar)
                                Else
                                    dr(STR_DisplayCodeFirst) = code.PadRight(CodeLength, CodePaddingChar) & " - " & desc
                                End If
                                dr(STR_DisplayNameFirst) = desc & " (" & code.PadRight(CodeLength, CodePaddingChar) & ")"
                            Else
                                'If desc is blank, do not append the description.
                                If String.IsNullOrEmpty(desc) Then
                                    dr(STR_DisplayCodeFirst) = code.PadLeft(CodeLength, CodePaddingChar)
                                Else
                                    dr(STR_DisplayCodeFirst) = code.PadLeft(CodeLength, CodePaddingChar) & " - " & desc
                                End If
                                dr(STR_DisplayNameFirst) = desc & " (" & code.PadLeft(CodeLength, CodePaddingChar) & ")"
                            End If
                        End If
                    Next
                End With

                ' Here ByName sorts by the custom description column, not the stored name. Only
                ' DefaultView.Sort is set, with no ToTable. The control therefore shows the sorted
                ' view of the same table, while the row order in dt stays as it was.
                Try
                    Dim sortBy = ""
                    If sortMode = MasterfileSortMode.ByName Then
                        sortBy = STR_ComboAbbr
                    Else
                        sortBy = STR_ComboCode
                    End If
                    dt.DefaultView.Sort = sortBy & " ASC"
                Catch ex As Exception

                End Try


                'Set the combobox to the table.
                Dim selVal As String = ""
                ' The selection is kept across rebinding, as in PopulateComboBox.
                Try
                    If Not IsNothing(ctl.SelectedValue) Then
                        selVal = ctl.SelectedValue.ToString
                    End If
                Catch ex As Exception

                End Try

                Try
                    With ctl
                        ' The table is bound directly; the sort set on its DefaultView above
                        ' determines the order shown.
                        .DataSource = dt
                        If display = DisplayMode.CodeFirst Then
                            .DisplayMember = STR_DisplayCodeFirst
                        Else
                            .DisplayMember = STR_DisplayNameFirst
                        End If
                        .ValueMember = STR_ComboCode
                        .SelectedValue = selVal
                    End With

                Catch ex As Exception

                End Try

                ' Only the local reference is released; the cache stays in the singleton.
                ds = Nothing
            Catch ex As Exception

            End Try
        End Sub

        'Populates the drop-down list with all the items for that district.
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As System.Windows.Controls.ComboBox, ByVal customDescField As String)
            ' Logon-district shortcut for the WPF control.
            MasterfileDataCache.DistrictDrivenMasterfileBaseClass(Of T, K).PopulateComboBoxCustomDesc(GetLogonDist, IncludeBlankLine, sortMode, display, ctl, customDescField)
        End Sub
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As System.Windows.Controls.ComboBox, ByVal customDescField As String)
            MasterfileDataCache.DistrictDrivenMasterfileBaseClass(Of T, K).PopulateComboBoxCustomDesc(dist, IncludeBlankLine, False, sortMode, display, ctl, customDescField)
        End Sub

        ''' <summary>
        ''' WPF counterpart of the TELTANORComboBox custom-description overload. It builds the same
        ''' table and computed column, then binds dt.DefaultView so that the Sort set below takes
        ''' effect.
        ''' </summary>
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As System.Windows.Controls.ComboBox, ByVal customDescField As String)
            If String.IsNullOrEmpty(dist) Then Exit Sub
            Try
                Dim tbKey As String = GetDistKey(dist)
                Dim ds = _mySingleton._internalDS
                'Get the districts records
                If ds.Tables.Contains(tbKey) = False Then _mySingleton.GetRecordsFromDatabaseForDistrict(dist)

                Dim dt As New DataTable
                dt = _mySingleton._internalDS.Tables(tbKey).Copy
                Dim blankRow As DataRow = Nothing
                If IncludeBlankLine Then
                    blankRow = dt.NewRow
                    blankRow(STR_ComboCode) = New String(" "c, MasterfileBaseClass(Of T, K).CodeLength)
                    blankRow(STR_ComboName) = ""
                    blankRow(MasterfileDataCache.STR_DisplayCodeFirst) = ""
                    blankRow(MasterfileDataCache.STR_DisplayNameFirst) = ""
                    dt.Rows.Add(blankRow)
                End If

                ' Kept so the display rebuild can skip this row when it is added. It stays Nothing
                ' when the zero code already exists, and then the existing record is rebuilt like
                ' any other.
                Dim zeroCodeRow As DataRow = Nothing
                'Add the zero code item if we are asked
                If includeZeroCode Then
                    Dim zeroCode As String = New String("0"c, MasterfileBaseClass(Of T, K).CodeLength)
                    Dim zeroCodeFilterStr As String = MasterfileBaseClass(Of T, K).CodeSpec.CodeFieldName & " = '" & zeroCode & "'"
                    Dim zeroCodeRows() As DataRow = dt.Select(zeroCodeFilterStr)
                    If zeroCodeRows Is Nothing OrElse zeroCodeRows.Length <= 0 Then
                        zeroCodeRow = dt.NewRow
                        zeroCodeRow(STR_ComboCode) = zeroCode
                        zeroCodeRow(STR_ComboName) = STR_NOCODE
                        zeroCodeRow(STR_DisplayCodeFirst) = zeroCode & " - NO CODE"
                        zeroCodeRow(STR_DisplayNameFirst) = "NO CODE - (" & zeroCode & ")"
                        dt.Rows.Add(zeroCodeRow)
                    End If
                End If

                ' The computed column holds the custom description. Its name must not already
                ' exist in the copied table.
                Dim newColumn As New DataColumn(STR_ComboAbbr, GetType(System.String), customDescField)
                With dt
                    .Columns.Add(newColumn)
                    For Each dr As DataRow In .Rows
                        If dr Is blankRow OrElse dr Is zeroCodeRow Then
                            Continue For
                        End If
                        Dim code As String = TryCast(dr(STR_ComboCode), String)
                        Dim desc As String = TryCast(dr(STR_ComboAbbr), String)
                        ' Rows with a blank or null code keep their stored display text. Only real
                        ' codes get padded text built from the custom description.
                        If Not String.IsNullOrEmpty(Trim(code)) Then
                            If CodePadRight Then
                                'If desc is blank, do not append the description.
                                If String.IsNullOrEmpty(desc) Then
                                    dr(STR_DisplayCodeFirst) = code.PadRight(CodeLength, CodePaddingChar)
                                Else
                                    dr(STR_DisplayCodeFirst) = code.PadRight(CodeLength, CodePaddingChar) & " - " & desc
                                End If
                                dr(STR_DisplayNameFirst) = desc & " (" & code.PadRight(CodeLength, CodePaddingChar) & ")"
                            Else
                                'If desc is blank, do not append the description.
                                If String.IsNullOrEmpty(desc) Then
                                    dr(STR_DisplayCodeFirst) = code.PadLeft(CodeLength, CodePaddingChar)
                                Else
                                    dr(STR_DisplayCodeFirst) = code.PadLeft(CodeLength, CodePaddingChar) & " - " & desc
                                End If
                                ' With CodePadRight False, PadLeft is used. For example, code "12"
                                ' with CodeLength 4 and padding char " " shows as "  12".
                                dr(STR_DisplayNameFirst) = desc & " (" & code.PadLeft(CodeLength, CodePaddingChar) & ")"
                            End If
                        End If
                    Next
                End With

                Try
                    Dim sortBy = ""
                    If sortMode = MasterfileSortMode.ByName Then
                        sortBy = STR_ComboAbbr
                    Else
                        sortBy = STR_ComboCode
                    End If
                    ' Sorting by STR_ComboAbbr uses the computed description, so a ByName list
                    ' follows the custom text.
                    dt.DefaultView.Sort = sortBy & " ASC"
                Catch ex As Exception

                End Try


                'Set the combobox to the table.
                Dim selVal As String = ""
                Try
                    If Not IsNothing(ctl.SelectedValue) Then
                        selVal = ctl.SelectedValue.ToString
                    End If
                Catch ex As Exception

                End Try

                Try
                    With ctl
                        ' ItemsSource takes the sorted DefaultView; the table itself is not
                        ' reordered.
                        .ItemsSource = dt.DefaultView
                        If display = DisplayMode.CodeFirst Then
                            .DisplayMemberPath = STR_DisplayCodeFirst
                        Else
                            .DisplayMemberPath = STR_DisplayNameFirst
                        End If
                        .SelectedValuePath = STR_ComboCode
                        .SelectedValue = selVal
                    End With

                Catch ex As Exception

                End Try

                ds = Nothing
            Catch ex As Exception

            End Try
        End Sub

#End Region

        ''' <summary>
        ''' An empty or null district replaces the whole DataSet, which drops every cached table for
        ''' this closed type. Otherwise only that district's table is removed. Either way, the next
        ''' Populate or Preload call reloads from the database. Removing a district that is not
        ''' cached does nothing.
        ''' </summary>
        Public Overloads Shared Sub ClearMasterfiles(dist As String)
            If String.IsNullOrEmpty(dist) Then
                _mySingleton._internalDS = New DataSet
                Exit Sub
            End If

            Dim tbKey As String = GetDistKey(dist)

            If _mySingleton._internalDS.Tables.Contains(tbKey) Then
                _mySingleton._internalDS.Tables.Remove(tbKey)
            End If
        End Sub


        Public Shared Sub PreloadRecords()
            ' Loads the logon district's table into the cache.
            PreloadRecords(GetLogonDist)
        End Sub

        ''' <summary>
        ''' Preloaded the records into the cache if they are not there already.
        ''' </summary>
        ''' <param name="dist"></param>
        ''' <remarks></remarks>
        Public Shared Sub PreloadRecords(ByVal dist As String)
            ' Fills the cache with the same check-then-load step the combo-box routines use. It
            ' returns no data and does nothing for an empty district or a table that is already
            ' cached. Load failures are swallowed.
            If String.IsNullOrEmpty(dist) Then Exit Sub
            Try
                Dim tbKey As String = GetDistKey(dist)
                Dim ds = _mySingleton._internalDS
                'Get the districts records
                If ds.Tables.Contains(tbKey) = False Then _mySingleton.GetRecordsFromDatabaseForDistrict(dist)

                ds = Nothing
            Catch ex As Exception

            End Try
        End Sub

        Public Overrides ReadOnly Property TypeOfMasterfile() As MasterfileType
            Get
                ' Marks every type built on this base as keyed by district alone.
                Return MasterfileType.DistrictDriven
            End Get
        End Property

    End Class

    Partial Public MustInherit Class DistrictYearDrivenMasterfileBaseClass(Of T As {New, DistrictYearDrivenMasterfileBaseClass(Of T, K)}, K As TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)
        Inherits MasterfileBaseClass(Of T, K)

        ''' <summary>
        ''' Shared per closed generic type, so each masterfile type has its own flag; it starts
        ''' False.
        ''' </summary>
        Protected Friend Shared GettingAllMasterfiles As Boolean = False

        ''' <summary>
        ''' Protected, so only derived types can create instances. The New constraint on T applies
        ''' to the derived type's own constructor.
        ''' </summary>
        Protected Sub New()
            MyBase.New()
        End Sub


        Public Shared Function GetAllForDistrictYear() As DataTable
            ' Defaults to code order, the logon district and the logon fiscal year.
            Return GetAllForDistrictYear(MasterfileSortMode.ByCode)
        End Function

        Public Shared Function GetAllForDistrictYear(ByVal sortMode As MasterfileSortMode) As DataTable
            Return GetAllForDistrictYear(GetLogonDist, GetLogonFY, sortMode)
        End Function

        ''' <summary>
        ''' Defaults to code order for the given district and year.
        ''' </summary>
        Public Shared Function GetAllForDistrictYear(ByVal dist As String, ByVal year As String) As DataTable
            Return GetAllForDistrictYear(dist, year, MasterfileSortMode.ByCode)
        End Function

        ''' <summary>
        ''' Returns Nothing when the district or year is empty, and also when loading or copying
        ''' throws, because the outer catch leaves dt as Nothing. Callers must check for it.
        ''' Otherwise the caller gets a sorted copy it may change freely.
        ''' </summary>
        Public Shared Function GetAllForDistrictYear(ByVal dist As String, ByVal year As String, ByVal sortMode As MasterfileSortMode) As DataTable
            Dim dt As DataTable = Nothing
            If String.IsNullOrEmpty(dist) Then Return dt
            If String.IsNullOrEmpty(year) Then Return dt

            Try
                ' Year tables use a key built from both district and year, so each year of a
                ' district is cached on its own.
                Dim tbKey As String = MasterfileDataCache.GetDistFYKey(dist, year)

                Dim ds = MasterfileBaseClass(Of T, K)._mySingleton._internalDS
                If ds.Tables.Contains(tbKey) = False Then MasterfileBaseClass(Of T, K)._mySingleton.GetRecordsFromDatabaseForDistrictYear(dist, year)

                ' As with district tables, the load must leave a table under tbKey. If it does
                ' not, Copy throws and Nothing is returned.
                dt = MasterfileBaseClass(Of T, K)._mySingleton._internalDS.Tables(tbKey).Copy

                ' Sorting failures are ignored and the unsorted copy is returned. ToTable makes
                ' the row order itself sorted, not just the view.
                Try
                    Dim sortBy = ""
                    If sortMode = MasterfileSortMode.ByName Then
                        sortBy = STR_ComboName
                    Else
                        sortBy = STR_ComboCode
                    End If

                    dt.DefaultView.Sort = sortBy & " ASC"
                    dt = dt.DefaultView.ToTable
                Catch ex As Exception
                End Try

                ds = Nothing
            Catch ex As Exception
            End Try
            Return dt
        End Function

        ''' <summary>
        ''' Delegates to the sort-mode overload of GetAll, using code order.
        ''' </summary>
        Public Overloads Shared Function GetAll() As DataTable
            Return GetAll(MasterfileSortMode.ByCode)
        End Function

    End Class

End Class
