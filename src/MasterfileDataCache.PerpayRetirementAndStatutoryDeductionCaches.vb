' Nested caches for PERPAY masterfile tables, each built on a generic base class keyed by code or
' by district, which supplies the shared _mySingleton, its _internalDS DataSet and the column-name
' constants. Each method loads the base table only when the table under GetAllKey is missing from
' _internalDS, and then works on a copy or filtered subset so the cached rows stay unchanged.
' Statutory deduction profiles are narrowed to a district through county-link rows, and vol-ded
' frequencies through godfather rows with RecID 'VF'. The PopulateLinkedComboBox overloads build
' on those linked tables, add optional blank and zero rows, sort, bind, and keep the prior
' selection. Exceptions are caught and dropped throughout, so a failure leaves a control unbound
' or returns an empty or partial table.
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports System.Windows.Forms

Partial Public NotInheritable Class MasterfileDataCache
#Region "Singleton Classes"

#Region " Perpay Classes "

#Region "Code Driven"

    Partial Public Class PERPAY_M_PAY_TYPE_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_PAY_TYPE_CACHE, Databases.PERPAY.M_PAY_TYPE)

        ''' <summary>
        ''' Binds a grid combo column to a copy of the cached pay-type table, so adding a blank row
        ''' or setting a sort never alters the shared cache; any exception leaves the column as it
        ''' was.
        ''' </summary>
        Public Shared Shadows Sub PopulateGridComboBox(ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As DataGridViewComboBoxColumn)
            Try
                Dim TableName As String = GetAllKey()
                With _mySingleton._internalDS
                    ' The table is read from the database only the first time; every later call
                    ' reuses the copy held in _internalDS.
                    If Not .Tables.Contains(TableName) Then _mySingleton.GetRecordsFromDatabase()
                    'Copy to secondary DS 
                    Dim secondaryDT As New DataTable
                    ' The Copy replaces the empty table created on the line above; the blank row
                    ' and the sort below apply only to this copy.
                    secondaryDT = _mySingleton._internalDS.Tables(TableName).Copy

                    'add a blank line after the copy to not mess up the sort.
                    If IncludeBlankLine Then
                        Dim dr As DataRow
                        dr = secondaryDT.NewRow()
                        ' The blank row's code is spaces padded to CodeLength rather than empty,
                        ' so it has the same width as the real codes it is listed and sorted with.
                        dr(STR_ComboCode) = New String(" "c, CodeLength)
                        dr(STR_ComboName) = ""
                        dr(STR_DisplayCodeFirst) = ""
                        dr(STR_DisplayNameFirst) = ""
                        secondaryDT.Rows.Add(dr)
                    End If
                    Try
                        Dim SortColumnName As String = ""
                        If sortMode = MasterfileSortMode.ByName Then
                            SortColumnName = STR_ComboName
                        Else
                            SortColumnName = STR_ComboCode
                        End If
                        ' The sort is set on DefaultView, which is what the binding reads, and it
                        ' is set after the blank row is added so that row is ordered with the
                        ' rest.
                        secondaryDT.DefaultView.Sort = SortColumnName & " " & "ASC"
                    Catch ex As Exception

                    End Try

                    Try
                        With ctl
                            .DataSource = secondaryDT
                            ' The display mode only picks which precomputed text column is shown;
                            ' ValueMember stays the code column, so the selected value is a code
                            ' in both modes.
                            If display = DisplayMode.CodeFirst Then
                                .DisplayMember = STR_DisplayCodeFirst
                            Else
                                .DisplayMember = STR_DisplayNameFirst
                            End If
                            .ValueMember = STR_ComboCode
                        End With
                    Catch ex As Exception
                    End Try
                End With

            Catch ex As Exception

            End Try

        End Sub

    End Class

#End Region

#Region "District Driven"
    ''' <summary>
    ''' District-driven cache: the base class keys bargaining-unit records by district as well as by
    ''' code.
    ''' </summary>
    Public Class PERPAY_M_BARG_UNIT_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_BARG_UNIT_CACHE, Databases.PERPAY.M_BARG_UNIT)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, "0"c, False, "Code", "Name", "Dist", "", "Bargaining Units")
            End Get
        End Property


    End Class

#End Region

#End Region

#Region "Retirement Systems"

    Public Class PERPAY_RET_EDITS_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_RET_EDITS_CACHE, Databases.PERPAY.RET_EDITS)


        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, "0"c, False, "Rs", "Rs", "", "", "Retirement Edits")
            End Get
        End Property
        ''' <summary>
        ''' Checks an 8-character code against retirement edits for one system. Characters 1-2, 4-5
        ''' and 7-8 become Ac, Pc and Cc, and characters 3 and 6 are skipped, so "01-02-03" gives Ac
        ''' '01', Pc '02', Cc '03'. RetSystem is left-padded with '0', so "5" becomes '05'. On a
        ''' match it returns True and fills objRET_EDITS; otherwise it returns False and leaves
        ''' objRET_EDITS unchanged.
        ''' </summary>
        Public Shared Shadows Function IsACPCValid(ByVal code As String, ByVal RetSystem As String, ByRef objRET_EDITS As Databases.PERPAY.RET_EDITS) As Boolean

            Dim ret As Boolean = False
            Dim obj As New Databases.PERPAY.RET_EDITS, TableName As String, SELECT_STRING As String, tempDV As DataView
            ' VB Trim returns an empty string for Nothing, so a Nothing code returns False here
            ' before code.Length is read.
            If Trim(code) = "" Then Return False
            If code.Length <> 8 Then Return False
            TableName = GetAllKey()
            If Not _mySingleton._internalDS.Tables.Contains(TableName) Then _mySingleton.GetRecordsFromDatabase()
            SELECT_STRING = "Rs= '" & RetSystem.PadLeft(2, "0"c) & "'" & "and Ac= '" & Mid(code, 1, 2) & "' and Pc= '" & Mid(code, 4, 2) & "' and Cc= '" & Mid(code, 7, 2) & "'"


            ' A filtered view over the cached table. If a matching row's record text fails to
            ' deserialize, the Catch skips it and the next matching row is tried.
            tempDV = New DataView(_mySingleton._internalDS.Tables(TableName), SELECT_STRING, "Rs", DataViewRowState.CurrentRows)
            For Each records As DataRowView In tempDV
                Try
                    objRET_EDITS = GetDLLObjectFromString(records(STR_DllRecord).ToString())
                    ret = True
                    Exit For
                Catch ex As Exception
                End Try
            Next

            Return ret
        End Function


    End Class

#End Region

#Region "Statutory Deduction Profile"

    Public Class PERPAY_M_STA_DED_PROFLE_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_STA_DED_PROFLE_CACHE, Databases.PERPAY.M_STA_DED_PROFLE)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(6, " "c, True, "MspProfile", "MspName", "", "", "Statutory Deduction Profiles")
            End Get
        End Property

        ''' <summary>
        ''' Returns the profiles linked to a district. Candidates are rows with MspDiNo '00' and,
        ''' unless SendAll is set, MspSeqNo '01'. A candidate is kept only if the district's
        ''' county-link table holds a row with DiNo set to the padded district, YrNo 'XX', XxNo set
        ''' to the profile padded right to 8, and RecID 'SP'. For district "7" and profile "ABC" the
        ''' filter uses '07' and 'ABC     '. A null or empty dist returns Nothing, not an empty
        ''' table.
        ''' </summary>
        Public Shared Function GetLinkedStaDedProfile(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal SendAll As Boolean) As DataTable
            Dim toReturn As New DataTable
            Try
                ' The default return value if you get nothing is nothing.
                Dim Ret As DataTable = Nothing
                If String.IsNullOrEmpty(dist) Then Return Ret

                Dim tableName As String = GetAllKey()
                If Not _mySingleton._internalDS.Tables.Contains(tableName) Then _mySingleton.GetRecordsFromDatabase()

                toReturn = _mySingleton._internalDS.Tables(tableName).Copy
                ' Clear drops the copied rows but keeps the columns, so the imported rows and the
                ' blank row match the cached schema.
                toReturn.Clear()
                toReturn.TableName = tableName

                'add a blank line after the copy to not mess up the sort.
                If IncludeBlankLine Then
                    Dim dr As DataRow
                    dr = toReturn.NewRow()
                    ' This blank row uses an empty code, while the combo methods pad theirs with
                    ' spaces; those methods pass False and add their own blank row.
                    dr(STR_ComboCode) = ""
                    dr(STR_ComboName) = ""
                    dr(STR_DisplayCodeFirst) = ""
                    dr(STR_DisplayNameFirst) = ""
                    toReturn.Rows.Add(dr)
                End If
                Dim SELECT_STRING As String = "MspDiNo='00'"
                If SendAll = False Then SELECT_STRING = SELECT_STRING & " and MspSeqNo ='01'"
                Dim result As DataRow() = _mySingleton._internalDS.Tables(tableName).Select(SELECT_STRING)

                Dim dtM_COUNTY_LINK As New DataTable
                ' The county-link rows for the district and year "XX" are fetched once before the
                ' loop, and each candidate is tested with a DataView filter over them.
                dtM_COUNTY_LINK = PERPAY_M_COUNTY_LINK_CACHE.GetAllForDistrictYear(dist, "XX")
                For Each dr As DataRow In result
                    Try
                        Dim SelectStringLink As String = "DiNo= '" & dist.PadLeft(2, "0"c) & "' and YrNo= 'XX' and XxNo= '" & dr("MspProfile").ToString.PadRight(8, " "c) & "' and RecID= 'SP'"
                        Dim dvLink As New DataView(dtM_COUNTY_LINK, SelectStringLink, "RecID", DataViewRowState.CurrentRows)
                        ' ImportRow copies the row into the result table, so the cached row is
                        ' left in place.
                        If dvLink.Count > 0 Then toReturn.ImportRow(dr)
                    Catch ex As Exception

                    End Try

                Next

            Catch ex As Exception

            End Try

            Return toReturn
        End Function
        ''' <summary>
        ''' Overload without includeZeroCode: it delegates with False, so no zero row is added.
        ''' </summary>
        Public Shared Shadows Sub PopulateLinkedComboBox(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)
            PopulateLinkedComboBox(dist, IncludeBlankLine, False, sortMode, display, ctl)
        End Sub

        ''' <summary>
        ''' Fills a combo with the district's linked profiles, which are sequence '01' only because
        ''' GetLinkedStaDedProfile is called with SendAll False. The zero row's code is CodeLength
        ''' '0' characters; if CodeLength is 6, it shows as "000000 - " followed by STR_NOCODE in
        ''' code-first mode.
        ''' </summary>
        Public Shared Shadows Sub PopulateLinkedComboBox(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)

            If String.IsNullOrEmpty(dist) Then Return

            Try
                Dim secondaryDT As New DataTable
                ' The blank row is not requested here, so the padded blank row below is the only
                ' one added.
                secondaryDT = GetLinkedStaDedProfile(dist, False, False)
                'add a blank line after the copy to not mess up the sort.
                If IncludeBlankLine Then
                    Dim dr As DataRow
                    dr = secondaryDT.NewRow()
                    dr(STR_ComboCode) = New String(" "c, CodeLength)
                    dr(STR_ComboName) = ""
                    dr(STR_DisplayCodeFirst) = ""
                    dr(STR_DisplayNameFirst) = ""
                    secondaryDT.Rows.Add(dr)
                End If

                If includeZeroCode Then
                    Dim noCodeValue As New String("0"c, CodeLength)
                    Dim filter As String = CodeSpec.CodeFieldName & " = '" & noCodeValue & "'"

                    ' The zero row is added only when no existing row already has the all-zero
                    ' code in the spec's code column, which avoids a duplicate entry.
                    Dim drs() As DataRow = secondaryDT.Select(filter)
                    If drs Is Nothing OrElse drs.Length <= 0 Then
                        Dim dr As DataRow
                        dr = secondaryDT.NewRow()
                        dr(STR_ComboCode) = noCodeValue
                        dr(STR_ComboName) = STR_NOCODE
                        dr(STR_DisplayCodeFirst) = noCodeValue + " - " + STR_NOCODE
                        dr(STR_DisplayNameFirst) = STR_NOCODE + " - (" + noCodeValue + ")"
                        secondaryDT.Rows.Add(dr)
                    End If
                End If

                Try
                    Dim SortColumnName As String = ""
                    If sortMode = MasterfileSortMode.ByName Then
                        SortColumnName = STR_ComboName
                    Else
                        SortColumnName = STR_ComboCode
                    End If
                    secondaryDT.DefaultView.Sort = SortColumnName & " " & "ASC"
                Catch ex As Exception

                End Try

                ' The current selection is read before DataSource is replaced, because rebinding
                ' resets it. It is written back at the end, so an item still in the new list stays
                ' selected. With no prior selection, an empty string is assigned.
                Dim selectedvalue As String = ""
                Try
                    If IsNothing(ctl.SelectedValue) = False Then
                        selectedvalue = ctl.SelectedValue.ToString
                    End If
                Catch ex As Exception

                End Try

                Try
                    With ctl
                        .DataSource = secondaryDT
                        If display = DisplayMode.CodeFirst Then
                            .DisplayMember = STR_DisplayCodeFirst
                        Else
                            .DisplayMember = STR_DisplayNameFirst
                        End If
                        .ValueMember = STR_ComboCode
                        .SelectedValue = selectedvalue
                    End With
                Catch ex As Exception
                End Try

            Catch ex As Exception

            End Try

        End Sub


        ''' <summary>
        ''' Finds one linked profile for a district by code. The code is padded to CodeLength with
        ''' CodePaddingChar, on the right or the left according to CodePadRight; with length 6 and
        ''' right padding with spaces, "AB" becomes "AB    ". It returns the first match
        ''' deserialized. A Nothing code, no match, or any error returns a new, empty
        ''' M_STA_DED_PROFLE.
        ''' </summary>
        Public Shared Shadows Function GetLinkedRecordAsDLL(ByVal dist As String, ByVal Code As String) As Databases.PERPAY.M_STA_DED_PROFLE
            Dim toReturn As New Databases.PERPAY.M_STA_DED_PROFLE
            If IsNothing(Code) Then Return toReturn

            Try
                Dim secondaryDT As New DataTable
                ' Called with False, False, so only sequence '01' profiles are searched and no
                ' blank row is added.
                secondaryDT = GetLinkedStaDedProfile(dist, False, False)
                With secondaryDT
                    Dim SELECT_STRING As String = ""
                    If _mySingleton.CodeSpecInt.CodePadRight Then
                        SELECT_STRING = STR_ComboCode & " = '" & Code.PadRight(CodeLength, CodePaddingChar) & "'"
                    Else
                        SELECT_STRING = STR_ComboCode & " = '" & Code.PadLeft(CodeLength, CodePaddingChar) & "'"
                    End If

                    Dim result As DataRow() = secondaryDT.Select(SELECT_STRING)
                    If result.Length > 0 Then
                        ' Only the first matching row is used; any later rows with the same padded
                        ' code are ignored.
                        Return GetDLLObjectFromString(result(0)(STR_DllRecord).ToString())
                    End If
                End With
            Catch ex As Exception

            End Try
            Return toReturn
        End Function

    End Class

    Public Class PERPAY_M_STA_DEDUCTIONS_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_STA_DEDUCTIONS_CACHE, Databases.PERPAY.M_STA_DEDUCTIONS)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(6, " "c, True, "MsdStaDedCode", "MsdStaDedName", "", "", "Statutory Deduction Codes")
            End Get
        End Property
    End Class

#End Region

#Region "Godfather"

    ''' <summary>
    ''' District-driven godfather cache. GetLinkedVolDeds reads its RecID 'VF' rows to find the
    ''' frequency codes enabled for a district.
    ''' </summary>
    Public Class PERPAY_GODFATHER_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_GODFATHER_CACHE, Databases.PERPAY.GODFATHER)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "RecId", "XxNo", "DiNo", "", "Godfather")
            End Get
        End Property

    End Class
    'WA-38    	IRC_Deduction code tables	
    Public Class PERPAY_VOLDED_FREQ_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_VOLDED_FREQ_CACHE, Databases.PERPAY.VOLDED_FREQ)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, "0"c, False, "Freq", "Name", "", "", "Vol-ded Frequency Codes")
            End Get
        End Property

        ''' <summary>
        ''' Returns the vol-ded frequencies enabled for a district. For each godfather row with
        ''' RecID 'VF', characters 3-4 of XxNo give a frequency code, so an XxNo of "xx12" selects
        ''' Freq '12'. Every cached row with that code is then imported. Results are not
        ''' deduplicated, so two godfather rows naming the same frequency import its rows twice.
        ''' </summary>
        Public Shared Function GetLinkedVolDeds(ByVal dist As String, ByVal IncludeBlankLine As Boolean) As DataTable
            Dim toReturn As New DataTable
            Try
                Dim tableName As String = GetAllKey()
                ' Here the cache is loaded before dist is checked, so a null or empty dist still
                ' triggers the load and then returns Nothing.
                If Not _mySingleton._internalDS.Tables.Contains(tableName) Then _mySingleton.GetRecordsFromDatabase()

                Dim Ret As DataTable = Nothing
                If String.IsNullOrEmpty(dist) Then Return Ret

                toReturn = _mySingleton._internalDS.Tables(tableName).Copy
                toReturn.Clear()
                ' The result table is named by the district key, not the all-records key used for
                ' the cached table.
                toReturn.TableName = GetDistKey(dist)

                'add a blank line after the copy to not mess up the sort.
                If IncludeBlankLine Then
                    Dim dr As DataRow
                    dr = toReturn.NewRow()
                    dr(STR_ComboCode) = ""
                    dr(STR_ComboName) = ""
                    dr(STR_DisplayCodeFirst) = ""
                    dr(STR_DisplayNameFirst) = ""
                    toReturn.Rows.Add(dr)
                End If
                Dim dtM_GODFATHER As New DataTable
                dtM_GODFATHER = PERPAY_GODFATHER_CACHE.GetAllForDistrict(dist)
                Dim SelectStringGF As String = "DiNo= '" & dist.PadLeft(2, "0"c) & "'and RecID= 'VF'"
                ' The view narrows the district's godfather rows to those flagged 'VF'; each
                ' flagged row drives one lookup in the loop below.
                Dim dvGF As New DataView(dtM_GODFATHER, SelectStringGF, "RecID", DataViewRowState.CurrentRows)
                tableName = GetAllKey()
                For Each drv As DataRowView In dvGF
                    Dim SELECT_STRING As String = "Freq= '" & Mid(drv("XxNo").ToString(), 3, 2) & "'"
                    Dim rows() As DataRow = _mySingleton._internalDS.Tables(tableName).Select(SELECT_STRING)

                    ' Add all of the rows that have a matching district
                    For Each row As DataRow In rows
                        Try
                            ' A row that cannot be imported is skipped by the Catch, and the
                            ' remaining rows are still added.
                            toReturn.ImportRow(row)
                        Catch ex As Exception

                        End Try
                    Next

                Next
            Catch ex As Exception

            End Try

            Return toReturn
        End Function
        ''' <summary>
        ''' Overload without includeZeroCode: it delegates with False.
        ''' </summary>
        Public Shared Shadows Sub PopulateLinkedComboBox(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)

            PopulateLinkedComboBox(dist, IncludeBlankLine, False, sortMode, display, ctl)

        End Sub


        ''' <summary>
        ''' Follows the same steps as the profile version, but over GetLinkedVolDeds: optional
        ''' padded blank row, a zero row only if its code is missing, sort on DefaultView, then
        ''' rebind while keeping the prior selection.
        ''' </summary>
        Public Shared Shadows Sub PopulateLinkedComboBox(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)

            If String.IsNullOrEmpty(dist) Then Return

            Try
                Dim secondaryDT As New DataTable
                ' The blank row is not requested here, so the space-padded blank row below is the
                ' only one in the list.
                secondaryDT = GetLinkedVolDeds(dist, False)

                'add a blank line after the copy to not mess up the sort.
                If IncludeBlankLine Then
                    Dim dr As DataRow
                    dr = secondaryDT.NewRow()
                    dr(STR_ComboCode) = New String(" "c, CodeLength)
                    dr(STR_ComboName) = ""
                    dr(STR_DisplayCodeFirst) = ""
                    dr(STR_DisplayNameFirst) = ""
                    secondaryDT.Rows.Add(dr)
                End If

                If includeZeroCode Then
                    Dim noCodeValue As New String("0"c, CodeLength)
                    Dim filter As String = CodeSpec.CodeFieldName & " = '" & noCodeValue & "'"

                    Dim drs() As DataRow = secondaryDT.Select(filter)
                    If drs Is Nothing OrElse drs.Length <= 0 Then
                        Dim dr As DataRow
                        dr = secondaryDT.NewRow()
                        dr(STR_ComboCode) = noCodeValue
                        dr(STR_ComboName) = STR_NOCODE
                        dr(STR_DisplayCodeFirst) = noCodeValue + " - " + STR_NOCODE
                        dr(STR_DisplayNameFirst) = STR_NOCODE + " - (" + noCodeValue + ")"
                        secondaryDT.Rows.Add(dr)
                    End If
                End If

                Try
                    Dim SortColumnName As String = ""
                    If sortMode = MasterfileSortMode.ByName Then
                        SortColumnName = STR_ComboName
                    Else
                        SortColumnName = STR_ComboCode
                    End If
                    secondaryDT.DefaultView.Sort = SortColumnName & " " & "ASC"
                Catch ex As Exception

                End Try

                ' The prior selection is captured before DataSource changes, since rebinding would
                ' otherwise lose it.
                Dim selectedvalue As String = ""
                Try
                    If IsNothing(ctl.SelectedValue) = False Then
                        selectedvalue = ctl.SelectedValue.ToString
                    End If
                Catch ex As Exception

                End Try

                Try
                    With ctl
                        .DataSource = secondaryDT
                        If display = DisplayMode.CodeFirst Then
                            .DisplayMember = STR_DisplayCodeFirst
                        Else
                            .DisplayMember = STR_DisplayNameFirst
                        End If
                        .ValueMember = STR_ComboCode
                        .SelectedValue = selectedvalue
                    End With
                Catch ex As Exception
                End Try

            Catch ex As Exception

            End Try

        End Sub

    End Class

    Partial Public Class PERPAY_VOL_DEDS_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_VOL_DEDS_CACHE, Databases.PERPAY.VOL_DEDS)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, "0"c, False, "No", "Name", "", "", "Voluntary Deductions")
            End Get
        End Property

    End Class

#End Region


#End Region

End Class
