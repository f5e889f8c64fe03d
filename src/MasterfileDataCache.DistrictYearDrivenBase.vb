Imports System
Imports System.Activator
Imports System.Linq
Imports System.Collections.Generic
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls


Partial Public NotInheritable Class MasterfileDataCache

    Partial Public MustInherit Class DistrictYearDrivenMasterfileBaseClass(Of T As {DistrictYearDrivenMasterfileBaseClass(Of T, K), New}, K As IMasterfileRetriever)
        Inherits MasterfileBaseClass(Of T, K)



        ''' <summary>
        ''' Returns a sorted copy of all cached records for every district and year. (using Sortmode for returned collection's sort order)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetAll(ByVal sortMode As MasterfileSortMode) As DataTable
            Dim dt As DataTable = Nothing
            Try
                Dim key As String = GetAllKey()
                With _mySingleton._internalDS
                    If Not .Tables.Contains(key) Then

                        Try 'need to raise an exception somehow on db failures?
                            ' Set before the load and reset in Finally, so a failed load cannot
                            ' leave later single district loads writing under the all-key.
                            GettingAllMasterfiles = True
                            _mySingleton.GetRecordsFromDatabaseForDistrictYear("", "")

                        Catch ex As Exception
                        Finally
                            GettingAllMasterfiles = False
                        End Try

                    End If

                    ' If the load failed, Tables(key) returns Nothing and Copy throws. The outer
                    ' catch then makes this method return Nothing, so callers must handle Nothing.
                    dt = _mySingleton._internalDS.Tables(key).Copy()
                    Try 'sort the copy

                        Dim sb As New System.Text.StringBuilder
                        If sortMode = MasterfileSortMode.ByName Then
                            sb.Append(STR_ComboName)
                        Else
                            sb.Append(STR_ComboCode)
                        End If
                        sb.Append(" ASC")
                        dt.DefaultView.Sort = sb.ToString()
                        ' Setting Sort only orders the view. ToTable produces a table whose Rows
                        ' are in that order. If the sort fails, the unsorted copy is returned.
                        dt = dt.DefaultView.ToTable() 'try
                    Catch ex As Exception
                    End Try
                End With
            Catch ex As Exception
            End Try
            Return dt
        End Function


        ''' <summary>
        ''' Return a DLL that corresponds to the district, year, and code
        ''' </summary>
        ''' <param name="dist"></param>
        ''' <param name="year"></param>
        ''' <param name="Code"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetARecordAsDLL(dist As String, year As String, ByVal Code As String) As K

            Dim ret As K = Nothing

            ' An empty district or a Nothing code returns Nothing without loading anything. An
            ' empty code is still padded and searched.
            If String.IsNullOrEmpty(dist) Then
                Return ret
            End If
            If IsNothing(Code) Then
                Return ret
            End If

            Try
                Dim key As String = GetDistFYKey(dist, year)
                With _mySingleton._internalDS
                    'INSURE MASTERFILE IS PRESENT
                    If Not .Tables.Contains(key) Then
                        _mySingleton.GetRecordsFromDatabaseForDistrictYear(dist, year)
                    End If
                    'CREATE FILTER EXPRESSION
                    Dim filter As String = ""
                    If _mySingleton.CodeSpecInt.CodePadRight Then
                        ' Codes are padded to CodeLength before matching. With a length of 6 and
                        ' padding character "0", left padding turns "42" into "000042". A code
                        ' already longer than CodeLength is left as is.
                        filter = "ComboCode = '" & Code.PadRight(CodeLength, CodePaddingChar) & "'"
                    Else
                        filter = "ComboCode = '" & Code.PadLeft(CodeLength, CodePaddingChar) & "'"
                    End If

                    'APPLY FILTER TO RETRIEVE NEEDED ROW
                    Dim rows() As DataRow = .Tables(key).Select(filter)

                    'RETURN THE DLL BUILT FROM THE STORED RECORD
                    If rows.Length > 0 Then
                        ' Only the first matching row is used, and the record is rebuilt from the
                        ' string stored in its DLL record column.
                        Return GetDLLObjectFromString(rows(0)(STR_DllRecord).ToString)
                    End If
                End With
            Catch ex As Exception
            End Try
            Return ret
        End Function

        ''' <summary>
        ''' Returns the specific record (masterfile row as a DataRowView) based on the passed district and year
        ''' </summary>
        ''' <param name="Code"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetARecordAsDataRow(ByVal dist As String, ByVal year As String, ByVal Code As String) As DataRowView
            Dim dr As DataRowView = Nothing

            If String.IsNullOrEmpty(dist) Then
                Return dr
            End If
            If IsNothing(Code) Then
                Return dr
            End If

            Try
                Dim key As String = GetDistFYKey(dist, year)
                With _mySingleton._internalDS
                    If Not .Tables.Contains(key) Then
                        _mySingleton.GetRecordsFromDatabaseForDistrictYear(dist, year)
                    End If
                End With
                ' The view wraps the cached table itself, not a copy, so edits through the
                ' returned DataRowView change the cached row.
                Dim dv As New DataView(_mySingleton._internalDS.Tables(key))
                If CodePadRight Then
                    dv.RowFilter = "ComboCode = '" & Code.PadRight(CodeLength, CodePaddingChar) & "'"
                Else
                    dv.RowFilter = "ComboCode = '" & Code.PadLeft(CodeLength, CodePaddingChar) & "'"
                End If
                If dv.Count > 0 Then
                    dr = dv(0)
                End If
            Catch ex As Exception
            End Try
            Return dr
        End Function

        Public Overloads Shared Sub PopulateComboBox(ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal displayStyle As DisplayMode, ByRef ctl As TELTANORComboBox)
            ' Uses the logon district and fiscal year.
            PopulateComboBox(GetLogonDist(), GetLogonFY(), IncludeBlankLine, sortMode, displayStyle, ctl)
        End Sub

        Public Overloads Shared Sub PopulateComboBox(ByVal dist As String, ByVal year As String, ByVal IncludeBlankLine As Boolean, Optional ByVal sortMode As MasterfileSortMode = MasterfileSortMode.ByCode, Optional ByVal display As DisplayMode = DisplayMode.CodeFirst, Optional ByRef ctl As TELTANORComboBox = Nothing)
            ' No zero-code row is added through this overload.
            PopulateComboBox(dist, year, IncludeBlankLine, False, sortMode, display, ctl)
        End Sub

        Public Overloads Shared Sub PopulateComboBox(ByVal dist As String, ByVal year As String, ByVal IncludeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)

            ' An empty district leaves the combo untouched and loads nothing.
            If String.IsNullOrEmpty(dist) Then
                Exit Sub
            End If

            Try 'do not report a failure
                Dim key As String = GetDistFYKey(dist, year)
                With _mySingleton._internalDS
                    'INSURE MASTERFILE IS PRESENT
                    If Not .Tables.Contains(key) Then
                        _mySingleton.GetRecordsFromDatabaseForDistrictYear(dist, year)
                    End If

                    'BUILD LOCAL DT SUPPORTING MASTERFILE
                    Dim dt As New DataTable
                    ' The cached table is copied, so the blank row, the zero row and the sort
                    ' never alter the cache.
                    dt = _mySingleton._internalDS.Tables(key).Copy()

                    'ADD IN SPECIAL BLANK LINE IF NEEDED
                    Dim dr As DataRow = Nothing
                    If IncludeBlankLine Then
                        dr = dt.NewRow()
                        ' The blank row's value is CodeLength spaces, not an empty string, so
                        ' selecting it yields a space-filled code.
                        dr(STR_ComboCode) = New String(" "c, CodeLength)
                        dr(STR_ComboName) = ""
                        dr(STR_DisplayCodeFirst) = ""
                        dr(STR_DisplayNameFirst) = ""
                        dt.Rows.Add(dr)
                    End If
                    'ADD IN 0 CODE
                    Dim dr0 As DataRow = Nothing
                    If includeZeroCode Then
                        Dim zeroCode As String = New String("0"c, CodeLength)
                        'add in zero code ("000000") if not already going to be added in otherwise!
                        Dim filter As String = CodeSpec.CodeFieldName & " = '" & zeroCode & "'"

                        ' The zero row is added only when no row already has the all-zero code, so
                        ' it never appears twice. With CodeLength 6 the code is "000000".
                        Dim rows() As DataRow = dt.Select(filter)
                        If rows Is Nothing OrElse rows.Length <= 0 Then
                            'let's add it in!

                            dr0 = dt.NewRow()
                            dr0(STR_ComboCode) = zeroCode
                            dr0(STR_ComboName) = STR_NOCODE
                            ' Display texts become, for example, "000000 - NO CODE" and "NO CODE -
                            ' (000000)".
                            dr0(STR_DisplayCodeFirst) = zeroCode & " - NO CODE"
                            dr0(STR_DisplayNameFirst) = "NO CODE" & " - (" & zeroCode & ")"
                            dt.Rows.Add(dr0)
                        End If
                    End If

                    'SORT
                    Try
                        Dim sb As New System.Text.StringBuilder
                        If sortMode = MasterfileSortMode.ByName Then
                            sb.Append(STR_ComboName)
                        Else
                            sb.Append(STR_ComboCode)
                        End If
                        sb.Append(" ASC")
                        dt.DefaultView.Sort = sb.ToString()
                        dt = dt.DefaultView.ToTable() 'try
                    Catch ex As Exception
                    End Try

                    ' The current value is captured before DataSource is replaced, so the same
                    ' code can be reselected after rebinding.
                    Dim previousSelection As String = ""
                    Try
                        If Not IsNothing(ctl.SelectedValue) Then
                            previousSelection = ctl.SelectedValue.ToString
                        End If
                    Catch ex As Exception
                    End Try

                    Try
                        With ctl
                            ' DataSource and ValueMember are set before SelectedValue, because the
                            ' saved value is matched against the ValueMember column.
                            .DataSource = dt
                            If display = DisplayMode.CodeFirst Then
                                .DisplayMember = STR_DisplayCodeFirst
                            Else
                                .DisplayMember = STR_DisplayNameFirst
                            End If
                            .ValueMember = STR_ComboCode
                            .SelectedValue = previousSelection
                        End With
                    Catch ex As Exception
                    End Try

                End With
            Catch ex As Exception
            End Try

        End Sub

        Public Overloads Shared Sub PopulateComboBoxCustomDesc(ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox, customDescField As String)
            ' Uses the logon district and fiscal year.
            PopulateComboBoxCustomDesc(GetLogonDist(), GetLogonFY, IncludeBlankLine, sortMode, display, ctl, customDescField)
        End Sub

        Public Overloads Shared Sub PopulateComboBoxCustomDesc(ByVal dist As String, ByVal year As String, ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox, customDescField As String)
            ' No zero-code row is added through this overload.
            PopulateComboBoxCustomDesc(dist, year, IncludeBlankLine, False, sortMode, display, ctl, customDescField)
        End Sub

        Public Overloads Shared Sub PopulateComboBoxCustomDesc(ByVal dist As String, ByVal year As String, ByVal IncludeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox, customDescField As String)

            ' An empty district leaves the combo untouched and loads nothing.
            If String.IsNullOrEmpty(dist) Then
                Exit Sub
            End If

            Try 'do not report a failure
                Dim key As String = GetDistFYKey(dist, year)
                With _mySingleton._internalDS
                    'INSURE MASTERFILE IS PRESENT
                    If Not .Tables.Contains(key) Then
                        _mySingleton.GetRecordsFromDatabaseForDistrictYear(dist, year)
                    End If

                    'BUILD LOCAL DT SUPPORTING MASTERFILE
                    Dim dt As New DataTable
                    dt = _mySingleton._internalDS.Tables(key).Copy()

                    'ADD IN SPECIAL BLANK LINE IF NEEDED
                    Dim dr As DataRow = Nothing
                    If IncludeBlankLine Then
                        dr = dt.NewRow()
                        dr(STR_ComboCode) = New String(" "c, CodeLength)
                        dr(STR_ComboName) = ""
                        dr(STR_DisplayCodeFirst) = ""
                        dr(STR_DisplayNameFirst) = ""
                        dt.Rows.Add(dr)
                    End If
                    'ADD IN 0 CODE
                    Dim drZeroCode As DataRow = Nothing
                    If includeZeroCode Then
                        Dim zeroCode As String = New String("0"c, CodeLength)
                        'add in zero code ("000000") if not already going to be added in otherwise!
                        Dim filter As String = CodeSpec.CodeFieldName & " = '" & zeroCode & "'"

                        Dim rows() As DataRow = dt.Select(filter)
                        If rows Is Nothing OrElse rows.Length <= 0 Then
                            'let's add it in!

                            drZeroCode = dt.NewRow()
                            drZeroCode(STR_ComboCode) = zeroCode
                            drZeroCode(STR_ComboName) = STR_NOCODE
                            drZeroCode(STR_DisplayCodeFirst) = zeroCode & " - NO CODE"
                            drZeroCode(STR_DisplayNameFirst) = "NO CODE" & " - (" & zeroCode & ")"
                            dt.Rows.Add(drZeroCode)
                        End If
                    End If

                    'Creating an abbreviated description column from the custom expression
                    Dim column As New DataColumn(STR_ComboAbbr, GetType(String), customDescField)
                    With dt
                        .Columns.Add(column)
                        For Each z As DataRow In .Rows
                            ' The blank and zero rows are skipped so their fixed display texts
                            ' stay as set above.
                            If z Is dr OrElse z Is drZeroCode Then
                            Else
                                ' DBNull values become Nothing through TryCast. Trim of Nothing is
                                ' "", so rows without a code keep their stored display text.
                                Dim combocode As String = TryCast(z(STR_ComboCode), String)
                                Dim comboabbr As String = TryCast(z(STR_ComboAbbr), String)

                                If Not String.IsNullOrEmpty(Trim(combocode)) Then
                                    'set the display codes for codefirst and namefirst cases
                                    If CodePadRight Then
                                        If String.IsNullOrEmpty(comboabbr) Then
                                            z(STR_DisplayCodeFirst) = combocode.PadRight(CodeLength, CodePaddingChar)
                                        Else
                                            z(STR_DisplayCodeFirst) = combocode.PadRight(CodeLength, CodePaddingChar) & " - " & comboabbr
                                        End If
                                        ' With length 6, padding "0" and abbreviation "ABC", code
                                        ' "42" shows as "000042 - ABC" and "ABC (000042)". An
                                        ' empty abbreviation gives " (000042)" here, because
                                        ' name-first text has no empty check.
                                        z(STR_DisplayNameFirst) = comboabbr & " (" & combocode.PadRight(CodeLength, CodePaddingChar) & ")"
                                    Else
                                        If String.IsNullOrEmpty(comboabbr) Then
                                            z(STR_DisplayCodeFirst) = combocode.PadLeft(CodeLength, CodePaddingChar)
                                        Else
                                            z(STR_DisplayCodeFirst) = combocode.PadLeft(CodeLength, CodePaddingChar) & " - " & comboabbr
                                        End If
                                        z(STR_DisplayNameFirst) = comboabbr & " (" & combocode.PadLeft(CodeLength, CodePaddingChar) & ")"
                                    End If
                                End If
                            End If
                        Next
                    End With


                    'LAST OF ALL, TRY TO SORT IT
                    Try
                        Dim sb As New System.Text.StringBuilder
                        If sortMode = MasterfileSortMode.ByName Then
                            ' Name order uses the custom abbreviation column, not the stored name.
                            sb.Append(STR_ComboAbbr)
                        Else
                            sb.Append(STR_ComboCode)
                        End If
                        sb.Append(" ASC")
                        dt.DefaultView.Sort = sb.ToString()
                        dt = dt.DefaultView.ToTable() 'try
                    Catch ex As Exception
                    End Try


                    Dim previousSelection As String = ""
                    Try
                        If Not IsNothing(ctl.SelectedValue) Then
                            previousSelection = ctl.SelectedValue.ToString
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
                            .SelectedValue = previousSelection
                        End With
                    Catch ex As Exception
                    End Try

                End With
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Both the district and the year are required. Only that district/year table is removed;
        ''' the all-records table stays. If it exists, the next load for this key is rebuilt from it
        ''' rather than from the database.
        ''' </summary>
        Public Overloads Shared Sub ClearMasterfiles(ByVal dist As String, ByVal year As String)
            If String.IsNullOrEmpty(dist) Then
                Exit Sub
            End If
            If String.IsNullOrEmpty(year) Then
                Exit Sub
            End If
            Dim key As String = GetDistFYKey(dist, year)
            With _mySingleton._internalDS
                If .Tables.Contains(key) Then
                    .Tables.Remove(key)
                End If
            End With
        End Sub


        ''' <summary>
        ''' Gets all the masterfile records for the current fiscal year and district into the cache.  
        ''' (throws away the returned datatable from get 'records from database'
        ''' </summary>
        ''' <remarks></remarks>
        Public Overloads Shared Sub PreloadRecords()
            ' Uses the logon district and fiscal year.
            PreloadRecords(GetLogonDist(), GetLogonFY())
        End Sub


        Public Overloads Shared Sub PreloadRecords(ByVal dist As String, ByVal year As String)

            If String.IsNullOrEmpty(dist) Then
                Exit Sub
            End If

            ' A failed preload is swallowed. The next lookup retries only if no table was
            ' registered under the key.
            Try 'do not report a failure
                Dim key As String = GetDistFYKey(dist, year)
                With _mySingleton._internalDS
                    'If the cache already has the masterfile do nothing
                    'if not, then query to get it;
                    'then actually caching the new record set under the key

                    'INSURE MASTERFILE IS PRESENT
                    If .Tables.Contains(key) Then
                        'NOTHING TO DO - already loaded
                    Else
                        'do it
                        _mySingleton.GetRecordsFromDatabaseForDistrictYear(dist, year)
                    End If
                End With
            Catch ex As Exception
                'simply don't preload the datatable into the cache
            End Try
        End Sub

        ''' <summary>
        ''' This method is responsible for retrieving all records for a supported
        ''' masterfile type in the database.  Is then stored in a data table which
        ''' is returned.
        ''' </summary>
        ''' <return>DataTable of masterfile records</return>
        Protected Overrides Function GetRecordsFromDatabase() As DataTable
            ' Loads for the logon district and fiscal year.
            Return GetRecordsFromDatabaseForDistrictYear(GetLogonDist(), GetLogonFY)
        End Function

        Protected Overridable Function GetRecordsFromDatabaseForDistrictYear(dist As String, year As String) As DataTable
            Try
                'If we are caching all masterfiles for any Year District, then lets return from the _AllMasterfiles
                With _internalDS
                    ' Once the all-records table is cached, a district/year table is built by
                    ' filtering it rather than by querying the database.
                    If .Tables.Contains(GetAllKey()) Then
                        Dim filteredMasterfileDT As New DataTable
                        ' Copy then Clear keeps the column schema without the rows, so ImportRow
                        ' can fill it with the matching rows only.
                        filteredMasterfileDT = _mySingleton._internalDS.Tables(GetAllKey()).Copy()
                        filteredMasterfileDT.Clear()
                        ' The name must be the district/year key, because callers look the table
                        ' up by that key. Adding a second table with the same name to the DataSet
                        ' throws, so callers check Contains first.
                        filteredMasterfileDT.TableName = GetDistFYKey(dist, year)
                        Dim filter As String = CodeSpec.DistFieldName & " = '" & dist & "' AND " & CodeSpec.YearFieldName & " = '" & year & "'"
                        Dim selectedrows() As DataRow = _mySingleton._internalDS.Tables(GetAllKey()).Select(filter)
                        For Each dr As DataRow In selectedrows
                            Try
                                filteredMasterfileDT.ImportRow(dr)
                            Catch ex As Exception

                            End Try
                        Next
                        _internalDS.Tables.Add(filteredMasterfileDT)
                        Return filteredMasterfileDT
                    End If
                End With
            Catch ex As Exception

            End Try

            Dim rv As DataTable = Nothing
            Dim structureTable As DataTable = Nothing
            Try
                Dim retrieverType As Type = GetType(K)

                'Use Activator to create an instance
                Dim retriever As IMasterfileRetriever = DirectCast(System.Activator.CreateInstance(retrieverType, New Object() {String.Empty}), IMasterfileRetriever)

                Dim key As String = GetDistFYKey(dist, year)
                ' When GetAll is running, the table is registered under the all-key so that GetAll
                ' finds it under the key it reads.
                If GettingAllMasterfiles Then
                    key = GetAllKey()
                End If
                structureTable = GetStructureAsDataTableExpanded(retriever, key)
                ' Callers read the result through Tables(key), not through the return value. This
                ' table must therefore be added under the same key they compute, and it is added
                ' before the records are fetched.
                _internalDS.Tables.Add(structureTable)

                Dim msgstatus As String = "Masterfile Data Cache Start Get: " & retrieverType.Name & " for district: " & dist & " year: " & year
                TELTANORGlobal.AddStatus(TELTANORStatusType.CacheManagerProcessEvents, msgstatus)

                'This section comes from the BuildMasterFileDLLTables sub
                sw = Stopwatch.StartNew()

                'updated all calls to this routine to pass the DataTable which 
                'contains the metadata about all the fields, so their types can be set correctly now.
                rv = GetMasterFileRecords(dist, year, structureTable, "")

                sw.Stop()
                ' The elapsed milliseconds are shown as a TimeSpan, for example 1500 ms becomes
                ' "00:00:01.5000000".
                msgstatus = "Masterfile Data Cache End Get: " & retrieverType.Name & "*************************" & TimeSpan.FromMilliseconds(sw.ElapsedMilliseconds).ToString()
                TELTANORGlobal.AddStatus(TELTANORStatusType.CacheManagerProcessEvents, msgstatus)

            Catch ex As Exception
                'Assume you can just continue just fine, and let it try again next time
                'just fail silently, to Not disturb the client, if the cache can't Get primed
                If _internalDS.Tables.CanRemove(structureTable) Then _internalDS.Tables.Remove(structureTable)
            End Try

            Return rv
        End Function

        Public Overrides ReadOnly Property TypeOfMasterfile() As MasterfileType
            Get
                Return MasterfileType.DistrictYearDriven
            End Get
        End Property

    End Class

    Partial Public MustInherit Class YearDrivenMasterfileBaseClass(Of T As {YearDrivenMasterfileBaseClass(Of T, K), New}, K As IMasterfileRetriever)
        Inherits MasterfileBaseClass(Of T, K)
        ''' <summary>
        ''' This flag is separate from the district/year flag, and one exists per closed generic
        ''' type.
        ''' </summary>
        Private Shared GettingAllMasterfiles As Boolean = False

        Protected Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Returns a sorted copy of all cached records for the current fiscal year (but will fetch all the records).
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetAllForYear(sortMode As MasterfileDataCache.MasterfileSortMode) As DataTable
            ' The passed sortMode is not used; the result is always sorted by code.
            Return GetAllForYear(GetLogonFY(), MasterfileSortMode.ByCode) 'use whatever sort comes out of database (ModStatus is not a code field!)
        End Function

        ''' <summary>
        ''' Returns a sorted copy of all cached records for the current fiscal year (but will fetch all the records).
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetAllForYear() As DataTable
            Return GetAllForYear(GetLogonFY(), MasterfileSortMode.ByCode) 'use whatever sort comes out of database (ModStatus is not a code field!)
        End Function

        ''' <summary>
        ''' Returns a sorted copy of all cached records for the specific fiscal year (but will fetch all the records).
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetAllForYear(ByVal year As String) As DataTable
            Return GetAllForYear(year, MasterfileSortMode.ByCode) 'use whatever sort comes out of database (ModStatus is not a code field!)
        End Function

        ''' <summary>
        ''' Returns a copy of all cached records for the specific fiscal year (but will fetch all the records) - using passed sortmode.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetAllForYear(ByVal year As String, sortMode As MasterfileSortMode) As DataTable
            Dim dt As DataTable = Nothing
            ' An empty year returns Nothing without loading anything.
            If String.IsNullOrEmpty(year) Then
                Return dt
            End If
            Try
                Dim key As String = GetYearKey(year)
                With _mySingleton._internalDS
                    If Not .Tables.Contains(key) Then
                        _mySingleton.GetRecordsFromDatabaseForYear(year)
                    End If
                    ' If the load failed, Tables(key) returns Nothing and Copy throws. The outer
                    ' catch then returns Nothing.
                    dt = _mySingleton._internalDS.Tables(key).Copy()
                    Try 'sort the copy

                        Dim sb As New System.Text.StringBuilder
                        If sortMode = MasterfileSortMode.ByName Then
                            sb.Append(STR_ComboName)
                        Else
                            sb.Append(STR_ComboCode)
                        End If
                        sb.Append(" ASC")
                        dt.DefaultView.Sort = sb.ToString()
                        dt = dt.DefaultView.ToTable() 'try
                    Catch ex As Exception
                    End Try
                End With
            Catch ex As Exception
            End Try
            Return dt
        End Function

        ''' <summary>
        ''' Returns all records for every fiscal year (leveraging the cache)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetAll() As DataTable
            Return GetAll(MasterfileSortMode.ByCode)
        End Function

        ''' <summary>
        ''' Returns a copy of all cached records for every fiscal year. (using Sortmode for returned collection's sort order)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetAll(ByVal sortMode As MasterfileSortMode) As DataTable
            Dim dt As DataTable = Nothing
            Try
                Dim key As String = GetAllKey()
                With _mySingleton._internalDS
                    If Not .Tables.Contains(key) Then

                        Try 'need to raise an exception somehow on db failures?
                            ' Set before the load and reset in Finally, so it is cleared even when
                            ' the load throws.
                            GettingAllMasterfiles = True
                            _mySingleton.GetRecordsFromDatabaseForYear("")

                        Catch ex As Exception
                        Finally
                            GettingAllMasterfiles = False
                        End Try

                    End If

                    ' If no all-records table was loaded, Copy throws on Nothing and this method
                    ' returns Nothing.
                    dt = _mySingleton._internalDS.Tables(key).Copy()
                    Try 'sort the copy

                        Dim sb As New System.Text.StringBuilder
                        If sortMode = MasterfileSortMode.ByName Then
                            sb.Append(STR_ComboName)
                        Else
                            sb.Append(STR_ComboCode)
                        End If
                        sb.Append(" ASC")
                        dt.DefaultView.Sort = sb.ToString()
                        dt = dt.DefaultView.ToTable() 'try
                    Catch ex As Exception
                    End Try
                End With
            Catch ex As Exception
            End Try
            Return dt
        End Function

    End Class

End Class
