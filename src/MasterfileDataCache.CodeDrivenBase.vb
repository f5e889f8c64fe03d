' Caches masterfile lookup tables in a DataSet owned by a per-type singleton and serves copies,
' single records and combo-box bindings from them. One generic base keys its tables by code alone;
' the other also keys them by district. Each public shared method looks in the singleton's
' _internalDS under a key from GetAllKey or GetDistKey, loads the table on a miss, and then
' copies, filters or binds it. A district table is carved out of the all-district table when that
' table is already cached, and is read for that district otherwise. Lookups pad the code to
' CodeLength before matching ComboCode, and exceptions are swallowed, so failures yield Nothing or
' leave the combo unchanged.
Partial Public NotInheritable Class MasterfileDataCache

    Partial Public MustInherit Class CodeDrivenMasterfileBaseClass(Of T As {MasterfileDataCache.CodeDrivenMasterfileBaseClass(Of T, K), New}, K As TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)
        Inherits MasterfileDataCache.MasterfileBaseClass(Of T, K)
        ''' <summary>
        ''' retrieves a datatbale containing the masterfile code and description
        ''' </summary>
        Public Shadows Shared Function GetAll(ByVal sortMode As MasterfileSortMode) As DataTable
            ' The first call loads the table into the cache, and later calls reuse it. If the load
            ' fails, GetRecordsFromDatabase removes the table again, so the lookup by sKey finds
            ' nothing, .Copy throws, the outer catch swallows it, and the caller gets Nothing.
            Dim dt As DataTable = Nothing
            Try
                Dim sKey As String = MasterfileDataCache.GetAllKey()

                With MasterfileBaseClass(Of T, K)._mySingleton._internalDS
                    If Not .Tables.Contains(sKey) Then
                        'didn't find table lets try to get it
                        MasterfileBaseClass(Of T, K)._mySingleton.GetRecordsFromDatabase()
                    End If

                    ' A copy is returned so callers can add, edit or sort rows without changing
                    ' the cached table that every other caller shares.
                    dt = MasterfileDataCache.MasterfileBaseClass(Of T, K)._mySingleton._internalDS.Tables(sKey).Copy
                    Dim sSortOrder As String = ""
                    Try
                        If sortMode = MasterfileSortMode.ByName Then
                            sSortOrder = MasterfileDataCache.STR_ComboName
                        Else
                            sSortOrder = MasterfileDataCache.STR_ComboCode
                        End If

                        ' Only DefaultView is sorted. The rows of the returned table stay in
                        ' cached order, so a caller sees this order only by reading through
                        ' dt.DefaultView.
                        dt.DefaultView.Sort = sSortOrder & " ASC"
                    Catch ex As Exception
                        'bury it
                    End Try
                End With
            Catch ex As Exception
                'bury it
            End Try
            Return dt
        End Function
        Public Shared Function GetARecordAsDLL(ByVal Code As String) As K
            ' Returns the first cached record whose ComboCode equals the padded code, rebuilt as a
            ' K. It returns Nothing when Code is Nothing, when nothing matches, or when any step
            ' throws.
            Dim dll As K = Nothing

            ' Only Nothing is rejected here. An empty string goes on and is padded to a full run
            ' of padding characters.
            If IsNothing(Code) Then
                Return dll
            End If

            Try
                Dim sKey As String = MasterfileDataCache.GetAllKey()


                With MasterfileBaseClass(Of T, K)._mySingleton._internalDS
                    If Not .Tables.Contains(sKey) Then
                        'didn't find table lets try to get it
                        MasterfileBaseClass(Of T, K)._mySingleton.GetRecordsFromDatabase()
                    End If

                    Dim f As String = ""
                    ' Codes are stored padded, so the filter pads the same way. With a CodeLength
                    ' of 4 and a padding char of "0", left padding turns "7" into "0007". A code
                    ' already longer than CodeLength is matched unchanged, because PadLeft and
                    ' PadRight never truncate.
                    If MasterfileBaseClass(Of T, K)._mySingleton.CodeSpecInt.CodePadRight Then
                        f = "ComboCode = '" & Code.PadRight(CodeLength, CodePaddingChar) & "'"
                    Else
                        f = "ComboCode = '" & Code.PadLeft(CodeLength, CodePaddingChar) & "'"
                    End If

                    ' Select can return several rows for duplicate codes. Only rows(0) is used,
                    ' and the K object is rebuilt from the text held in the STR_DllRecord column.
                    Dim rows() As DataRow = .Tables(sKey).Select(f)
                    If rows.Length > 0 Then
                        Dim dr As DataRow = rows(0)
                        Return MasterfileDataCache.MasterfileBaseClass(Of T, K).GetDLLObjectFromString(dr(MasterfileDataCache.STR_DllRecord).ToString)
                    End If
                End With
            Catch ex As Exception
                'bury it
            End Try
            Return dll
        End Function
        Public Shared Function GetARecordAsDataRow(ByVal Code As String) As DataRowView

            ' Same lookup as GetARecordAsDLL, but it returns the matching row itself, or Nothing
            ' on a Nothing code, no match or any exception.
            Dim dv As DataRowView = Nothing

            If IsNothing(Code) Then
                Return dv
            End If

            Try
                Dim sKey As String = MasterfileDataCache.GetAllKey()


                With MasterfileBaseClass(Of T, K)._mySingleton._internalDS
                    If Not .Tables.Contains(sKey) Then
                        'didn't find table lets try to get it
                        MasterfileBaseClass(Of T, K)._mySingleton.GetRecordsFromDatabase()
                    End If

                    ' The view is built over the cached table itself, not a copy. The returned
                    ' DataRowView therefore points at a cached row, and editing it changes what
                    ' every later caller reads.
                    Dim odv As New DataView(MasterfileDataCache.MasterfileBaseClass(Of T, K)._mySingleton._internalDS.Tables(sKey))

                    If MasterfileBaseClass(Of T, K).CodePadRight Then
                        odv.RowFilter = "ComboCode = '" & Code.PadRight(CodeLength, CodePaddingChar) & "'"
                    Else
                        odv.RowFilter = "ComboCode = '" & Code.PadLeft(CodeLength, CodePaddingChar) & "'"
                    End If

                    If odv.Count > 0 Then
                        Return odv(0)
                    End If
                End With
            Catch ex As Exception
                'bury it
            End Try

            Return dv
        End Function


        Protected Overrides Function GetRecordsFromDatabase() As DataTable
            Dim dt As DataTable = Nothing
            ' codeTable starts as Nothing, so if creating K or building the structure fails, the
            ' catch's CanRemove check returns false and nothing is removed.
            Dim codeTable As DataTable = Nothing
            'we can get everthing
            Try
                Dim tt As Type = GetType(K)
                ' K is built through a constructor taking one String argument, here String.Empty.
                ' A K without such a constructor makes this line throw, and the load fails.
                Dim t As TELTANORSystem.TELTANORNetBase.IMasterfileRetriever = CType(Activator.CreateInstance(tt, New Object() {String.Empty}), TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)

                Dim sKey As String = MasterfileDataCache.GetAllKey

                ' Builds the empty cache table for this masterfile. Every caller checks
                ' Tables.Contains(sKey) and then reads Tables(sKey), so the table has to be found
                ' under that key after it is added.
                codeTable = MasterfileDataCache.GetStructureAsDataTableExpanded(t, sKey)
                ' The table is added before the records are read. If the read throws, the table
                ' is removed again, so later calls read again.
                _internalDS.Tables.Add(codeTable)

                Dim msg As String = ("Masterfile Data Cache Start Get: " & tt.Name)
                TELTANORSystem.TELTANORNetBase.TELTANORGlobal.AddStatus(TELTANORSystem.TELTANORNetBase.TELTANORStatusCategoryEnum.Performance, msg)
                sw = Stopwatch.StartNew()

                ' The cache entry is codeTable, which was added above and is passed in here.
                ' Callers ignore the returned dt and read the cached table back from _internalDS.
                ' The start and end status messages bracket only this read, so the logged time is
                ' the record-fetch time.
                dt = MasterfileBaseClass(Of T, K).GetMasterFileRecords("", "", codeTable, "")
                sw.Stop()
                msg = ("Masterfile Data Cache End Get: " & tt.Name) + "*************************" + System.TimeSpan.FromMilliseconds(sw.ElapsedMilliseconds).ToString
                TELTANORSystem.TELTANORNetBase.TELTANORGlobal.AddStatus(TELTANORSystem.TELTANORNetBase.TELTANORStatusCategoryEnum.Performance, msg)
            Catch ex As Exception
                'bury it
                If _internalDS.Tables.CanRemove(codeTable) Then _internalDS.Tables.Remove(codeTable)
            End Try
            Return dt
        End Function

        Public Shared Sub PopulateComboBox(ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox)
            ' Convenience overload that never adds the zero-code row.
            PopulateComboBox(IncludeBlankLine, False, sortMode, display, ctl)
        End Sub
        ''' <summary>
        ''' Binds ctl to a copy of the cached table, with an optional blank row and an optional
        ''' zero-code row, a chosen sort and a chosen display column. It tries to keep the combo's
        ''' current selection.
        ''' </summary>
        Public Shared Sub PopulateComboBox(ByVal IncludeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox)
            Try
                Dim sKey As String = MasterfileDataCache.GetAllKey
                With MasterfileBaseClass(Of T, K)._mySingleton._internalDS
                    If Not .Tables.Contains(sKey) Then
                        'didn't find table lets try to get it
                        MasterfileBaseClass(Of T, K)._mySingleton.GetRecordsFromDatabase()
                    End If

                    Dim odt As New DataTable
                    ' The extra rows added below go into this copy only, so the cached table never
                    ' holds the blank row or the zero-code row.
                    odt = MasterfileDataCache.MasterfileBaseClass(Of T, K)._mySingleton._internalDS.Tables(sKey).Copy

                    Dim drBlankLine As DataRow
                    ' The blank row is appended to the rows. Where it shows in the list depends on
                    ' the sort set below, not on this append. Its ComboCode is CodeLength spaces,
                    ' for example "   " when CodeLength is 3.
                    If IncludeBlankLine Then
                        'add blank line at first 
                        drBlankLine = odt.NewRow

                        drBlankLine(MasterfileDataCache.STR_ComboCode) = New String(" "c, MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeLength)
                        drBlankLine(MasterfileDataCache.STR_ComboName) = ""
                        drBlankLine(MasterfileDataCache.STR_DisplayCodeFirst) = ""
                        drBlankLine(MasterfileDataCache.STR_DisplayNameFirst) = ""

                        odt.Rows.Add(drBlankLine)
                    End If

                    If includeZeroCode Then
                        ' With a CodeLength of 3, sCode is "000". The row is added only when no
                        ' existing row already carries that code, so a real zero code is never
                        ' duplicated.
                        Dim sCode As String = New String("0"c, MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeLength)
                        ' The existence check filters on CodeSpec.CodeFieldName, while the new row
                        ' fills ComboCode. Both columns have to be present in the copied table for
                        ' this branch to run without throwing.
                        Dim where As String = MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeSpec.CodeFieldName & " = '" & sCode & "'"
                        Dim rows() As DataRow = odt.Select(where)
                        If (rows Is Nothing) OrElse rows.Length <= 0 Then
                            'no 0 code so add.
                            Dim drRow As DataRow = odt.NewRow
                            drRow(MasterfileDataCache.STR_ComboCode) = sCode
                            drRow(MasterfileDataCache.STR_ComboName) = MasterfileDataCache.STR_NOCODE
                            ' For "000" this row displays as "000 - NO CODE" when the code is
                            ' shown first, and as "NO CODE - (000)" when the name is shown first.
                            drRow(MasterfileDataCache.STR_DisplayCodeFirst) = (sCode & " - NO CODE")
                            drRow(MasterfileDataCache.STR_DisplayNameFirst) = ("NO CODE - (" & sCode & ")")
                            odt.Rows.Add(drRow)
                        End If
                    End If

                    'set the Sort Order
                    Try
                        Dim sSortOrder As String = ""
                        If sortMode = MasterfileSortMode.ByName Then
                            sSortOrder = MasterfileDataCache.STR_ComboName
                        Else
                            sSortOrder = MasterfileDataCache.STR_ComboCode
                        End If

                        odt.DefaultView.Sort = sSortOrder & " ASC"
                    Catch ex As Exception
                        'bury it
                    End Try

                    'save the selection of combo
                    Dim sSelValue As String = ""
                    ' The selection is read before DataSource is replaced, because rebinding
                    ' resets the combo's selection. It is restored after the new binding.
                    Try
                        If Not IsNothing(ctl.SelectedValue) Then
                            sSelValue = ctl.SelectedValue.ToString
                        End If
                    Catch ex As Exception
                        'bury it
                    End Try

                    'add the datasource
                    Try
                        With ctl
                            ' The binding gets its own copied table, so a later repopulate
                            ' replaces it without affecting the cache or any other combo.
                            .DataSource = odt
                            If display = DisplayMode.CodeFirst Then
                                .DisplayMember = MasterfileDataCache.STR_DisplayCodeFirst
                            Else
                                .DisplayMember = MasterfileDataCache.STR_DisplayNameFirst
                            End If
                            ' ValueMember is ComboCode, so SelectedValue, and the value saved and
                            ' restored around the rebind, is the padded code.
                            .ValueMember = MasterfileDataCache.STR_ComboCode
                            .SelectedValue = sSelValue
                        End With
                    Catch ex As Exception
                        'bury it
                    End Try
                End With
            Catch ex As Exception
                'bury it
            End Try
        End Sub
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox, ByVal customDescField As String)
            ' Convenience overload that never adds the zero-code row.
            PopulateComboBoxCustomDesc(IncludeBlankLine, False, sortMode, display, ctl, customDescField)
        End Sub
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal includeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox, ByVal customDescField As String)
            ' Works like PopulateComboBox, except that the description comes from a computed
            ' column built from customDescField instead of from STR_ComboName.
            Try
                Dim sKey As String = MasterfileDataCache.GetAllKey()
                With MasterfileBaseClass(Of T, K)._mySingleton._internalDS
                    If Not .Tables.Contains(sKey) Then
                        'didn't find table lets try to get it
                        MasterfileBaseClass(Of T, K)._mySingleton.GetRecordsFromDatabase()
                    End If

                    Dim dt As New DataTable
                    dt = MasterfileDataCache.MasterfileBaseClass(Of T, K)._mySingleton._internalDS.Tables(sKey).Copy

                    If includeBlankLine Then
                        'add blank line at first
                        Dim drBlankLine As DataRow = dt.NewRow

                        drBlankLine(MasterfileDataCache.STR_ComboCode) = New String(" "c, MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeLength)
                        drBlankLine(MasterfileDataCache.STR_ComboName) = ""
                        drBlankLine(MasterfileDataCache.STR_DisplayCodeFirst) = ""
                        drBlankLine(MasterfileDataCache.STR_DisplayNameFirst) = ""

                        dt.Rows.Add(drBlankLine)
                    End If

                    If includeZeroCode Then
                        Dim sCode As String = New String("0"c, MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeLength)
                        Dim where As String = MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeSpec.CodeFieldName & " = '" & sCode & "'"
                        Dim rows() As DataRow = dt.Select(where)
                        If (rows Is Nothing) OrElse rows.Length <= 0 Then
                            'no 0 code so add.
                            Dim drRow As DataRow = dt.NewRow
                            drRow(MasterfileDataCache.STR_ComboCode) = sCode
                            drRow(MasterfileDataCache.STR_ComboName) = MasterfileDataCache.STR_NOCODE
                            drRow(MasterfileDataCache.STR_DisplayCodeFirst) = (sCode & " - NO CODE")
                            drRow(MasterfileDataCache.STR_DisplayNameFirst) = ("NO CODE - (" & sCode & ")")
                            dt.Rows.Add(drRow)
                        End If
                    End If

                    ' The third DataColumn argument is an expression, so customDescField is
                    ' evaluated per row as a DataColumn expression over the copied table's
                    ' columns, for example a single column name.
                    Dim dc As New DataColumn(MasterfileDataCache.STR_ComboAbbr, GetType(System.String), customDescField)
                    With dt
                        .Columns.Add(dc)

                        ' Rewrites both display columns from the computed description. This covers
                        ' the zero-code row added above, so its display text comes from the custom
                        ' expression, not from the NO CODE labels.
                        For Each dr As DataRow In .Rows
                            Dim sCode As String = TryCast(dr(MasterfileDataCache.STR_ComboCode), String)
                            Dim sDesc As String = TryCast(dr(MasterfileDataCache.STR_ComboAbbr), String)

                            ' TryCast gives Nothing for DBNull, and Trim of Nothing gives "". Rows
                            ' with a null or all-space code, including the blank row, keep their
                            ' existing display text.
                            If Not String.IsNullOrEmpty(Trim(sCode)) Then
                                ' With a CodeLength of 3, left padding with "0", code "7" and
                                ' description "Red", the results are "007 - Red" and "Red (007)".
                                ' An empty description gives "007" and " (007)".
                                If MasterfileBaseClass(Of T, K).CodePadRight Then
                                    If String.IsNullOrEmpty(sDesc) Then
                                        dr(MasterfileDataCache.STR_DisplayCodeFirst) = sCode.PadRight(MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeLength, MasterfileDataCache.MasterfileBaseClass(Of T, K).CodePaddingChar)
                                    Else
                                        dr(MasterfileDataCache.STR_DisplayCodeFirst) = (sCode.PadRight(MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeLength, MasterfileDataCache.MasterfileBaseClass(Of T, K).CodePaddingChar) & " - " & sDesc)
                                    End If
                                    dr(MasterfileDataCache.STR_DisplayNameFirst) = (sDesc & " (" & sCode.PadRight(MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeLength, MasterfileDataCache.MasterfileBaseClass(Of T, K).CodePaddingChar) & ")")
                                Else
                                    If String.IsNullOrEmpty(sDesc) Then
                                        dr(MasterfileDataCache.STR_DisplayCodeFirst) = sCode.PadLeft(MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeLength, MasterfileDataCache.MasterfileBaseClass(Of T, K).CodePaddingChar)
                                    Else
                                        dr(MasterfileDataCache.STR_DisplayCodeFirst) = (sCode.PadLeft(MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeLength, MasterfileDataCache.MasterfileBaseClass(Of T, K).CodePaddingChar) & " - " & sDesc)
                                    End If
                                    dr(MasterfileDataCache.STR_DisplayNameFirst) = (sDesc & " (" & sCode.PadLeft(MasterfileDataCache.MasterfileBaseClass(Of T, K).CodeLength, MasterfileDataCache.MasterfileBaseClass(Of T, K).CodePaddingChar) & ")")
                                End If
                            End If
                        Next dr
                    End With

                    'set the Sort Order
                    Try
                        Dim sSortOrder As String = ""
                        If sortMode = MasterfileSortMode.ByName Then
                            ' Sorting by name here uses the computed description column, so the
                            ' order matches the text the user sees.
                            sSortOrder = MasterfileDataCache.STR_ComboAbbr
                        Else
                            sSortOrder = MasterfileDataCache.STR_ComboCode
                        End If

                        dt.DefaultView.Sort = sSortOrder & " ASC"
                    Catch ex As Exception
                        'bury it
                    End Try

                    'save the selection of combo
                    Dim sSelValue As String = ""
                    Try
                        If Not IsNothing(ctl.SelectedValue) Then
                            sSelValue = ctl.SelectedValue.ToString
                        End If
                    Catch ex As Exception
                        'bury it
                    End Try

                    'add the datasource
                    Try
                        With ctl
                            .DataSource = dt
                            If display = DisplayMode.CodeFirst Then
                                .DisplayMember = MasterfileDataCache.STR_DisplayCodeFirst
                            Else
                                .DisplayMember = MasterfileDataCache.STR_DisplayNameFirst
                            End If
                            .ValueMember = MasterfileDataCache.STR_ComboCode
                            .SelectedValue = sSelValue
                        End With
                    Catch ex As Exception
                        'bury it
                    End Try
                End With
            Catch ex As Exception
                'bury it
            End Try
        End Sub

        Public Overrides ReadOnly Property TypeOfMasterfile() As MasterfileType
            Get
                ' Every code-driven masterfile reports the CodeDriven type. The district base
                ' class does not override this property in this file.
                Return MasterfileDataCache.MasterfileType.CodeDriven
            End Get
        End Property
    End Class

    Partial Public MustInherit Class DistrictDrivenMasterfileBaseClass(Of T As {MasterfileDataCache.DistrictDrivenMasterfileBaseClass(Of T, K), New}, K As TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)
        Inherits MasterfileDataCache.MasterfileBaseClass(Of T, K)

#Region "dist"
        ''' <summary>
        ''' This is a shared field, so a single value exists for each closed (T, K) type. GetAll
        ''' sets it for the duration of one load so that GetRecordsFromDatabaseForDistrict builds
        ''' the table under the all key instead of a district key.
        ''' </summary>
        Private Shared GettingAllMasterfiles As Boolean = False

        ''' <summary>
        ''' Protected, so only derived masterfile types can construct an instance.
        ''' </summary>
        Protected Sub New()
        End Sub

        ''' <summary>
        ''' retrieves a datatable containing the masterfile code and description for the current login district
        ''' </summary>
        Public Shared Function GetAllForDistrict() As DataTable
            ' Defaults to the logon district, sorted by code.
            Return GetAllForDistrict(MasterfileSortMode.ByCode)
        End Function
        ''' <summary>
        ''' retrieves a datatable containing the masterfile code and description for the current login district
        ''' </summary>
        Public Shared Function GetAllForDistrict(ByVal sortMode As MasterfileSortMode) As DataTable
            ' Uses the district returned by GetLogonDist.
            Return GetAllForDistrict(GetLogonDist, sortMode)
        End Function

        Public Shared Function GetAllForDistrict(ByVal dist As String) As DataTable
            ' Sorted by code by default.
            Return GetAllForDistrict(dist, MasterfileSortMode.ByCode)
        End Function
        ''' <summary>
        ''' retrieves a datatale containing the masterfile code and description for the 
        ''' </summary>
        Public Shared Function GetAllForDistrict(ByVal dist As String, ByVal sortMode As MasterfileSortMode) As DataTable
            ' Returns a sorted copy of one district's cached table, loading it on a miss. It
            ' returns Nothing for a null or empty district, or when any step throws.
            Dim dt As DataTable = Nothing

            If String.IsNullOrEmpty(dist) Then
                Return dt
            End If

            Try
                Dim sKey As String = MasterfileDataCache.GetDistKey(dist)
                With MasterfileDataCache.MasterfileBaseClass(Of T, K)._mySingleton._internalDS
                    If Not .Tables.Contains(sKey) Then
                        'didn't find table lets try to get it
                        MasterfileDataCache.MasterfileBaseClass(Of T, K)._mySingleton.GetRecordsFromDatabaseForDistrict(dist)
                    End If

                    dt = MasterfileDataCache.MasterfileBaseClass(Of T, K)._mySingleton._internalDS.Tables(sKey).Copy

                    Try
                        Dim sSortOrder As String = ""
                        If sortMode = MasterfileSortMode.ByName Then
                            sSortOrder = MasterfileDataCache.STR_ComboName
                        Else
                            sSortOrder = MasterfileDataCache.STR_ComboCode
                        End If

                        dt.DefaultView.Sort = sSortOrder & " ASC"
                        ' ToTable materializes the view in sorted order. Unlike the code-driven
                        ' GetAll, the rows of the returned table are physically ordered.
                        dt = dt.DefaultView.ToTable

                    Catch ex As Exception
                        'bury it
                    End Try
                End With
            Catch ex As Exception
                'bury it
            End Try
            Return dt
        End Function
#End Region

        ''' <summary>
        ''' retrieves a datatable containing the masterfile code and description
        ''' </summary>
        Public Shared Function GetAll() As DataTable
            ' Sorted by code by default.
            Return GetAll(MasterfileSortMode.ByCode)
        End Function
        Public Shared Function GetAll(ByVal sortMode As MasterfileSortMode) As DataTable
            ' Returns a sorted copy of the table that covers every district. It loads that table
            ' under the all key on a miss.
            Dim dt As DataTable = Nothing
            Try
                Dim sKey As String = MasterfileDataCache.GetAllKey()
                With MasterfileBaseClass(Of T, K)._mySingleton._internalDS
                    If Not .Tables.Contains(sKey) Then
                        'didn't find table lets try to get it
                        Try
                            'GetAllKey because were getting all masterfiles for all districts
                            GettingAllMasterfiles = True
                            ' The empty district together with the flag makes the loader read
                            ' records for all districts and cache them under the all key. The all
                            ' key is absent at this point, so the loader's subset-from-all branch
                            ' cannot fire.
                            MasterfileDataCache.MasterfileBaseClass(Of T, K)._mySingleton.GetRecordsFromDatabaseForDistrict("") 'since we are getting all we can
                        Catch ex As Exception
                            'bury it
                        Finally
                            ' The flag is reset in Finally, so a failed load cannot leave later
                            ' district loads building their tables under the all key.
                            GettingAllMasterfiles = False
                        End Try
                    End If

                    ' If the load failed, no table exists under the all key, .Copy throws, the
                    ' outer catch swallows it, and the result is Nothing.
                    dt = MasterfileDataCache.MasterfileBaseClass(Of T, K)._mySingleton._internalDS.Tables(sKey).Copy
                    Try
                        Dim sSortOrder As String = ""
                        If sortMode = MasterfileSortMode.ByName Then
                            sSortOrder = MasterfileDataCache.STR_ComboName
                        Else
                            sSortOrder = MasterfileDataCache.STR_ComboCode
                        End If

                        dt.DefaultView.Sort = sSortOrder & " ASC"
                        dt = dt.DefaultView.ToTable
                    Catch ex As Exception
                        'bury it
                    End Try
                End With
            Catch ex As Exception
                'bury it
            End Try
            Return dt
        End Function
        Public Shared Function GetARecordAsDLL(ByVal dist As String, ByVal Code As String) As K
            ' District version of the code lookup. It needs a non-empty district and a non-Nothing
            ' code, pads the code the same way as the code-driven lookup, and returns the first
            ' match rebuilt as K, or Nothing.
            Dim dll As K = Nothing

            If String.IsNullOrEmpty(dist) Then
                Return dll
            End If

            If IsNothing(Code) Then
                Return dll
            End If

            Try
                ' The district key selects that district's own cached table, so the same code can
                ' be looked up independently in each district.
                Dim sKey As String = MasterfileDataCache.GetDistKey(dist)

                With MasterfileBaseClass(Of T, K)._mySingleton._internalDS
                    If Not .Tables.Contains(sKey) Then
                        'didn't find table lets try to get it
                        MasterfileBaseClass(Of T, K)._mySingleton.GetRecordsFromDatabaseForDistrict(dist)
                    End If
                    Dim f As String = ""
                    If MasterfileBaseClass(Of T, K)._mySingleton.CodeSpecInt.CodePadRight Then
                        f = "ComboCode = '" & Code.PadRight(CodeLength, CodePaddingChar) & "'"
                    Else
                        f = "ComboCode = '" & Code.PadLeft(CodeLength, CodePaddingChar) & "'"
                    End If

                    Dim rows() As DataRow = .Tables(sKey).Select(f)
                    If rows.Length > 0 Then
                        Dim dr As DataRow = rows(0)
                        Return MasterfileDataCache.MasterfileBaseClass(Of T, K).GetDLLObjectFromString(dr(MasterfileDataCache.STR_DllRecord).ToString)
                    End If
                End With
            Catch ex As Exception
                'bury it
            End Try
            Return dll
        End Function
        Public Shared Function GetARecordAsDataRow(ByVal dist As String, ByVal Code As String) As DataRowView

            ' Returns the first matching row of the district's cached table, or Nothing for an
            ' empty district, a Nothing code, no match, or any exception.
            Dim dv As DataRowView = Nothing

            If String.IsNullOrEmpty(dist) Then
                Return dv
            End If

            If IsNothing(Code) Then
                Return dv
            End If
            Try
                Dim sKey As String = MasterfileDataCache.GetDistKey(dist)
                With MasterfileBaseClass(Of T, K)._mySingleton._internalDS
                    If Not .Tables.Contains(sKey) Then
                        'didn't find table lets try to get it
                        MasterfileBaseClass(Of T, K)._mySingleton.GetRecordsFromDatabaseForDistrict(dist)
                    End If

                    ' Like the code-driven version, this view is built over the cached table, so
                    ' the returned row view is live cache data, not a copy.
                    Dim odv As New DataView(MasterfileBaseClass(Of T, K)._mySingleton._internalDS.Tables(sKey))

                    If MasterfileBaseClass(Of T, K).CodePadRight Then
                        odv.RowFilter = "ComboCode = '" & Code.PadRight(CodeLength, CodePaddingChar) & "'"
                    Else
                        odv.RowFilter = "ComboCode = '" & Code.PadLeft(CodeLength, CodePaddingChar) & "'"
                    End If


                    If odv.Count > 0 Then
                        Return odv(0)
                    End If
                End With
            Catch ex As Exception
                'bury it
            End Try

            Return dv
        End Function


        Protected Overrides Function GetRecordsFromDatabase() As DataTable
            ' Plain cache misses load the logon district's table.
            Return GetRecordsFromDatabaseForDistrict(GetLogonDist)
        End Function

        Protected Function GetRecordsFromDatabaseForDistrict(ByVal dist As String) As DataTable
            ' Loads one district's table. It first tries to carve the table out of an already
            ' cached all-district table, which avoids a database read. If that is not possible, it
            ' reads the records for the district.
            Dim dt As DataTable = Nothing
            '1st try to subset from all 
            Try
                'see we are creating this district from the all if all exists
                If _internalDS.Tables.Contains(MasterfileDataCache.GetAllKey) Then
                    'lets subset from data
                    Dim newDT As New DataTable
                    ' Copy followed by Clear keeps the full schema, including any extra columns,
                    ' with no rows. The renamed table can then be cached under the district key
                    ' beside the all table.
                    newDT = MasterfileBaseClass(Of T, K)._mySingleton._internalDS.Tables(MasterfileDataCache.GetAllKey).Copy
                    newDT.Clear()
                    newDT.TableName = MasterfileDataCache.GetDistKey(dist)
                    ' For district "12" this filters on "<DistFieldName> = '12'" over the all
                    ' table. The value is placed between quotes exactly as given.
                    Dim where As String = MasterfileBaseClass(Of T, K).CodeSpec.DistFieldName & " = '" & dist & "'"

                    Dim rows() As DataRow = MasterfileBaseClass(Of T, K)._mySingleton._internalDS.Tables(MasterfileDataCache.GetAllKey).Select(where)

                    For Each dr As DataRow In rows
                        Try
                            ' A row that fails to import is skipped on its own, so the district
                            ' table still gets every row that can be imported.
                            newDT.ImportRow(dr)
                        Catch ex As Exception
                            'some error bury it
                        End Try
                    Next dr
                    ' If adding the table throws, for example because a table with that name is
                    ' already present, the catch below swallows it and the method falls through to
                    ' a database read.
                    _internalDS.Tables.Add(newDT)
                    Return newDT
                End If
            Catch ex As Exception
                'bury it
            End Try

            Dim codeTable As DataTable = Nothing
            Try
                Dim tt As Type = GetType(K)
                Dim t As TELTANORSystem.TELTANORNetBase.IMasterfileRetriever = CType(Activator.CreateInstance(tt, New Object() {String.Empty}), TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)
                Dim sKey As String = MasterfileDataCache.GetDistKey(dist)
                ' While GetAll is loading, the structure is built under the all key, so the
                ' finished table is the one GetAll looks up.
                If GettingAllMasterfiles Then
                    'we are getting everything
                    sKey = GetAllKey() 'so get the all structure instead of just the district
                End If

                codeTable = MasterfileDataCache.GetStructureAsDataTableExpanded(t, sKey)

                ' The table is added before the records are read. If the read throws, the table
                ' is removed again, so later lookups read again.
                _internalDS.Tables.Add(codeTable)

                Dim msg As String = ("Masterfile Data Cache Start Get: " & tt.Name & " for district: " & dist)
                TELTANORSystem.TELTANORNetBase.TELTANORGlobal.AddStatus(TELTANORSystem.TELTANORNetBase.TELTANORStatusCategoryEnum.Performance, msg)
                sw = Stopwatch.StartNew()
                ' The district goes to the record read, which is an empty string for the
                ' all-districts load. As in the code-driven loader, the cache entry is codeTable,
                ' and callers read it back from _internalDS.
                dt = MasterfileBaseClass(Of T, K).GetMasterFileRecords(dist, "", codeTable, "")
                sw.Stop()
                msg = ("Masterfile Data Cache End Get: " & tt.Name) + "*************************" + System.TimeSpan.FromMilliseconds(sw.ElapsedMilliseconds).ToString
                TELTANORSystem.TELTANORNetBase.TELTANORGlobal.AddStatus(TELTANORSystem.TELTANORNetBase.TELTANORStatusCategoryEnum.Performance, msg)

            Catch ex As Exception
                'bury it
                If _internalDS.Tables.CanRemove(codeTable) Then _internalDS.Tables.Remove(codeTable)
            End Try
            Return dt
        End Function

        Public Shared Sub PopulateComboBox(ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox)
            ' Passes the logon district as the first argument of the five-argument overload, so
            ' the combo is filled with the current district's entries.
            PopulateComboBox(GetLogonDist, IncludeBlankLine, sortMode, display, ctl)
        End Sub
    End Class
End Class
