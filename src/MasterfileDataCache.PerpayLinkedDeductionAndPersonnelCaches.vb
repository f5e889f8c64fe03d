Imports TELTANORSystem
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.PERPAY
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Security

Imports System.Data
Imports System.Net.Http.Headers

Partial Public NotInheritable Class MasterfileDataCache


#Region "Code Driven Classes"

    Partial Public Class PERPAY_VOL_DEDS_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_VOL_DEDS_CACHE, VOL_DEDS)

        ''' <summary>
        ''' Returns a table with the cached VOL_DEDS schema that holds only the deductions linked to
        ''' dist, optionally preceded by a blank row. An empty or null dist returns Nothing rather
        ''' than an empty table, so callers must check for it. An exception before the copy returns
        ''' an empty table with no columns.
        ''' </summary>
        Public Shared Function GetLinkedVolDeds(ByVal dist As String, ByVal IncludeBlankLine As Boolean) As DataTable

            Dim dt As DataTable = New DataTable()

            Try
                ' Loads the whole VOL_DEDS table into the shared dataset on the first call; later
                ' calls reuse that cached table.
                Dim key As String = GetAllKey()
                If Not _mySingleton._internalDS.Tables.Contains(key) Then _mySingleton.GetRecordsFromDatabase()

                Dim VolDeds As DataTable = Nothing

                ' The load above still happens for an empty district, and only then is Nothing
                ' returned.
                If String.IsNullOrEmpty(dist) Then Return VolDeds

                ' Copy followed by Clear gives an empty table with the same columns and any
                ' constraints, so imported rows fit and the cached table keeps its rows. The
                ' district key is only a name here; the table is not added to the dataset.
                dt = _mySingleton._internalDS.Tables(key).Copy()
                dt.Clear()
                dt.TableName = GetDistKey(dist)

                ' The blank row is added before the scan, so it comes first in row order. This
                ' step assumes the four combo columns exist in the cached schema; if they do not,
                ' the outer catch returns the still-empty copy.
                If IncludeBlankLine Then
                    Dim newrow As DataRow = dt.NewRow()
                    newrow(STR_ComboCode) = ""
                    newrow(STR_ComboName) = ""
                    newrow(STR_DisplayCodeFirst) = ""
                    newrow(STR_DisplayNameFirst) = ""
                    dt.Rows.Add(newrow)
                End If

                ' The godfather table for the district supplies the links; the new DataTable is
                ' replaced at once by the call's result.
                Dim Godfather As New DataTable
                Godfather = PERPAY_GODFATHER_CACHE.GetAllForDistrict(dist)

                ' The district is left-padded with zeros to two characters, so '5' becomes '05'
                ' and gives the filter DiNo= '05'and RecID= 'VD'. Values of two or more characters
                ' are used unchanged.
                Dim filter As String = "DiNo= '" & dist.PadLeft(2, "0"c) & "'and RecID= 'VD'"
                Dim Dview As New DataView(Godfather, filter, "RecID", DataViewRowState.CurrentRows)

                Dim VolDedsKey As String = GetAllKey()

                ' Each 'VD' row names a deduction in XxNo, which is matched against the No column
                ' of the full cached table. If Select throws for some value, the outer catch ends
                ' the scan and the rows imported so far are returned.
                For Each drv As DataRowView In Dview
                    Dim sFilter As String

                    sFilter = "No= '" & drv("XxNo").ToString & "'"

                    Dim tmpDR() As DataRow
                    tmpDR = _mySingleton._internalDS.Tables(VolDedsKey).Select(sFilter)
                    For Each dr As DataRow In tmpDR
                        Try
                            ' ImportRow copies values and row state into the result. If the same
                            ' code is linked twice and the copied schema has a primary key, the
                            ' duplicate throws and this catch skips it; without a key the code
                            ' appears twice.
                            dt.ImportRow(dr)
                        Catch ex As Exception

                        End Try

                    Next

                Next

            Catch ex As Exception

            End Try

            Return dt

        End Function


        ''' <summary>
        ''' Shorthand that calls the full overload with includeZeroCode False.
        ''' </summary>
        Public Overloads Shared Sub PopulateLinkedComboBox( _
                ByVal dist As String, _
                ByVal IncludeBlankLine As Boolean, _
                ByVal sortMode As MasterfileSortMode, _
                ByVal display As DisplayMode, _
                ByRef ctl As TELTANORComboBox)

            PopulateLinkedComboBox(dist, IncludeBlankLine, False, sortMode, display, ctl)

        End Sub

        ''' <summary>
        ''' Fills ctl with the deductions linked to dist. The steps run in order: build the list,
        ''' add extra rows, set the sort, read the current selection, then bind, because binding a
        ''' new source replaces the list the old selection came from.
        ''' </summary>
        Public Overloads Shared Sub PopulateLinkedComboBox( _
                ByVal dist As String, _
                ByVal IncludeBlankLine As Boolean, _
                ByVal includeZeroCode As Boolean, _
                ByVal sortMode As MasterfileSortMode, _
                ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)

            ' With no district the control is left as it was, including its current data source.
            If String.IsNullOrEmpty(dist) Then
                Exit Sub
            End If

            Try
                Dim dt As New DataTable
                ' No blank line is requested from the lookup, so the blank row is added here with
                ' a code of CodeLength spaces instead of an empty string. With a CodeLength of 4
                ' the blank code is four spaces.
                dt = GetLinkedVolDeds(dist, False)
                If IncludeBlankLine Then
                    Dim newrow As DataRow = dt.NewRow()
                    newrow(STR_ComboCode) = New String(" "c, CodeLength)
                    newrow(STR_ComboName) = ""
                    newrow(STR_DisplayCodeFirst) = ""
                    newrow(STR_DisplayNameFirst) = ""
                    dt.Rows.Add(newrow)
                End If
                ' A 'NO CODE' row is added only when no row already has the all-zero code in the
                ' CodeSpec code column. With a CodeLength of 2 the code is '00', shown as '00 - NO
                ' CODE' or as 'NO CODE - (00)' depending on the display mode. The duplicate check
                ' reads CodeSpec.CodeFieldName, while the new row fills only the combo columns.
                If includeZeroCode Then
                    Dim ZeroCode As String = New String("0"c, CodeLength)
                    Dim filter As String = CodeSpec.CodeFieldName & " = '" & ZeroCode & "'"
                    Dim row() As DataRow = dt.[Select](filter)
                    If row Is Nothing OrElse row.Length <= 0 Then
                        Dim zeroRow As DataRow = dt.NewRow()
                        zeroRow(STR_ComboCode) = ZeroCode
                        zeroRow(STR_ComboName) = STR_NOCODE
                        zeroRow(STR_DisplayCodeFirst) = ZeroCode & " - NO CODE"
                        zeroRow(STR_DisplayNameFirst) = "NO CODE - (" & ZeroCode & ")"
                        dt.Rows.Add(zeroRow)
                    End If
                End If
                Try
                    Dim sort As String = ""
                    If sortMode = MasterfileSortMode.ByName Then
                        sort = STR_ComboName
                    Else
                        sort = STR_ComboCode
                    End If
                    ' The sort is set on DefaultView, not on the rows, so the rows keep their
                    ' insertion order and the ordering shows only through the view that a table
                    ' binding presents.
                    dt.DefaultView.Sort = sort & " ASC"
                Catch ex As Exception

                End Try

                ' The current value is read before DataSource changes and written back after
                ' ValueMember is set, so the choice survives a refresh. When nothing was selected,
                ' an empty string is assigned.
                Dim selectedValue As String = ""

                Try
                    If Not IsNothing(ctl.SelectedValue) Then
                        selectedValue = ctl.SelectedValue.ToString()
                    End If
                Catch ex As Exception

                End Try

                Try
                    With ctl
                        ' DisplayMember follows the display mode, while ValueMember is always the
                        ' combo code, so SelectedValue holds the code whatever text is shown.
                        .DataSource = dt
                        If display = DisplayMode.CodeFirst Then
                            .DisplayMember = STR_DisplayCodeFirst
                        Else
                            .DisplayMember = STR_DisplayNameFirst
                        End If
                        .ValueMember = STR_ComboCode
                        .SelectedValue = selectedValue
                    End With
                Catch ex As Exception

                End Try
            Catch ex As Exception

            End Try

        End Sub

    End Class

    ''' <summary>
    ''' District-and-year keyed cache of county links. GetLinkedDedSchedule reads its rows with
    ''' RecID 'DS' and matches their XxNo against a schedule code padded to eight characters.
    ''' </summary>
    Public Class PERPAY_M_COUNTY_LINK_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_M_COUNTY_LINK_CACHE, M_COUNTY_LINK)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                ' RecId and XxNo sit in the code and name positions, with DiNo and YrNo as the
                ' district and year columns.
                Return New MasterfileCodeSpec( _
                    2, _
                    " "c, _
                    True, _
                    "RecId", _
                    "XxNo", _
                    "DiNo", _
                    "YrNo", _
                    "County Link")
            End Get

        End Property
    End Class

    ''' <summary>
    ''' District-and-year keyed cache of deduction schedules with Mds-prefixed columns. Its linked
    ''' lookup always reads the district '00' table and uses the county-link cache to choose rows
    ''' for a real district.
    ''' </summary>
    Public Class PERPAY_M_DED_SCHEDULE_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_M_DED_SCHEDULE_CACHE, M_DED_SCHEDULE)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                    2, _
                    " "c, _
                    True, _
                    "MdsDedSched", _
                    "MdsDedSchedDesc", _
                    "MdsDiNo", _
                    "MdsYrNo", _
                    "Deduction Schedules")
            End Get
        End Property

        'Default district
        Public Shared Function GetLinkedDedSchedule(ByVal dist As String, ByVal year As String, ByVal IncludeBlankLine As Boolean, ByVal SendAll As Boolean) As DataTable

            ' Returns the deduction schedules defined under district '00' for the given year that
            ' some county-link 'DS' row assigns to dist, optionally preceded by a blank row. An
            ' empty or null dist or year returns Nothing, and an exception before the copy returns
            ' an empty table with no columns.
            Dim dt As New DataTable
            Try
                Dim DedSchedule As DataTable = Nothing
                If String.IsNullOrEmpty(dist) Then Return DedSchedule

                If String.IsNullOrEmpty(year) Then Return DedSchedule

                ' Schedules are always fetched from district '00' and loaded into the shared
                ' dataset once per year. The requested district is used only when checking county
                ' links.
                Dim key As String = GetDistFYKey("00", year)
                If Not _mySingleton._internalDS.Tables.Contains(key) _
                    Then _mySingleton.GetRecordsFromDatabaseForDistrictYear("00", year)

                ' This is an empty copy of the cached schema, so imported rows fit. It carries the
                ' same key as its name as the cached table but is not added to the dataset.
                dt = _mySingleton._internalDS.Tables(key).Copy()
                dt.Clear()
                dt.TableName = GetDistFYKey("00", year)

                If IncludeBlankLine Then
                    Dim newrow As DataRow = dt.NewRow()
                    newrow(STR_ComboCode) = ""
                    newrow(STR_ComboName) = ""
                    newrow(STR_DisplayCodeFirst) = ""
                    newrow(STR_DisplayNameFirst) = ""
                    dt.Rows.Add(newrow)
                End If

                Dim sFilter As String
                ' The year goes into the filter as given. With year '5' and SendAll False the
                ' filter is MdsYrNo='5' and MdsDiNo='00' and MdsSeqNo='01', so only sequence '01'
                ' rows are candidates; SendAll True keeps every sequence.
                sFilter = "MdsYrNo='" & year & "' and MdsDiNo='00'"
                If Not SendAll Then
                    sFilter = sFilter & " and MdsSeqNo='01'"
                End If
                Dim tmpDR() As DataRow
                tmpDR = _mySingleton._internalDS.Tables(key).Select(sFilter)

                Dim CountyLink As New DataTable
                ' These are the county links for the requested district and year, fetched through
                ' that cache's own loader. The filter below pads district and year to two digits,
                ' while the year in the schedule filter above is not padded.
                CountyLink = PERPAY_M_COUNTY_LINK_CACHE.GetAllForDistrictYear(dist, year)
                For Each dr As DataRow In tmpDR
                    Try
                        ' Example: dist '3', year '7' and schedule 'AB' give DiNo '03', YrNo '07'
                        ' and XxNo 'AB' followed by six spaces. The schedule is imported when at
                        ' least one 'DS' row matches, and a row whose filter throws is skipped
                        ' without stopping the loop.
                        Dim countyLinkFilter As String = "DiNo= '" & dist.PadLeft(2, "0"c) & "' and YrNo= '" & year.PadLeft(2, "0"c) & "' and XxNo= '" & dr("MdsDedSched").ToString.PadRight(8, " "c) & "' and RecID= 'DS'"
                        Dim Dview As New DataView(CountyLink, countyLinkFilter, "RecID", DataViewRowState.CurrentRows)
                        If Dview.Count > 0 Then
                            dt.ImportRow(dr)
                        End If
                    Catch ex As Exception

                    End Try
                Next

            Catch ex As Exception

            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Shorthand for the full overload with includeZeroCode False.
        ''' </summary>
        Public Overloads Shared Sub PopulateLinkedComboBox(ByVal dist As String, ByVal year As String, ByVal IncludeBlankLine As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)
            PopulateLinkedComboBox(dist, year, IncludeBlankLine, False, sortMode, display, ctl)
        End Sub

        ''' <summary>
        ''' Follows the same steps as the deduction overload above, applied to schedules. Only dist
        ''' is checked here. An empty year makes the lookup return Nothing; after that, asking for a
        ''' blank or zero-code row ends in the outer catch with the control unchanged, while asking
        ''' for neither assigns Nothing as DataSource.
        ''' </summary>
        Public Overloads Shared Sub PopulateLinkedComboBox(ByVal dist As String, ByVal year As String, ByVal IncludeBlankLine As Boolean, ByVal includeZeroCode As Boolean, ByVal sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)

            If String.IsNullOrEmpty(dist) Then
                Exit Sub
            End If

            Try
                Dim dt As New DataTable

                ' SendAll False limits the list to sequence '01' rows. No blank line is requested,
                ' so the fixed-width blank row is added below instead.
                dt = GetLinkedDedSchedule(dist, year, False, False)

                If IncludeBlankLine Then
                    Dim newrow As DataRow = dt.NewRow()
                    newrow(STR_ComboCode) = New String(" "c, CodeLength)
                    newrow(STR_ComboName) = ""
                    newrow(STR_DisplayCodeFirst) = ""
                    newrow(STR_DisplayNameFirst) = ""
                    dt.Rows.Add(newrow)
                End If

                If includeZeroCode Then
                    Dim ZeroCode As String = New String("0"c, CodeLength)
                    ' This uses the same zero-code check as the deduction overload: the all-zero
                    ' code is added as 'NO CODE' only if it is absent from the CodeSpec code
                    ' column.
                    Dim filter As String = CodeSpec.CodeFieldName & " = '" & ZeroCode & "'"
                    Dim row() As DataRow = dt.[Select](filter)

                    If row Is Nothing OrElse row.Length <= 0 Then
                        Dim zeroRow As DataRow = dt.NewRow()
                        zeroRow(STR_ComboCode) = ZeroCode
                        zeroRow(STR_ComboName) = STR_NOCODE
                        zeroRow(STR_DisplayCodeFirst) = ZeroCode & " - NO CODE"
                        zeroRow(STR_DisplayNameFirst) = "NO CODE - (" & ZeroCode & ")"

                        dt.Rows.Add(zeroRow)
                    End If
                End If

                Try
                    Dim sort As String = ""

                    If sortMode = MasterfileSortMode.ByName Then
                        sort = STR_ComboName
                    Else
                        sort = STR_ComboCode
                    End If

                    ' Sorts ascending on the combo name or combo code column of the default view,
                    ' which is the view a table data source is shown through.
                    dt.DefaultView.Sort = sort & " ASC"

                Catch ex As Exception
                End Try

                ' The value is read before the new DataSource replaces the list and written back
                ' as the last binding step.
                Dim selectedValue As String = ""

                Try
                    If Not IsNothing(ctl.SelectedValue) Then
                        selectedValue = ctl.SelectedValue.ToString()
                    End If
                Catch ex As Exception
                End Try

                Try
                    With ctl
                        .DataSource = dt

                        ' The display text follows the mode, but the bound value stays the combo
                        ' code in both modes.
                        If display = DisplayMode.CodeFirst Then
                            .DisplayMember = STR_DisplayCodeFirst
                        Else
                            .DisplayMember = STR_DisplayNameFirst
                        End If

                        .ValueMember = STR_ComboCode
                        .SelectedValue = selectedValue
                    End With
                Catch ex As Exception
                End Try

            Catch ex As Exception
            End Try

        End Sub
    End Class

    ''' <summary>
    ''' District keyed cache of deduction rule codes. An empty string fills the year column
    ''' position, as in the other district-driven specs here.
    ''' </summary>
    Public Class PERPAY_M_PAY_DED_RULE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_PAY_DED_RULE_CACHE, M_PAY_DED_RULE)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                2, _
                " "c, _
                True, _
                "PdrCode", _
                "PdrName", _
                "PdrDiNo", _
                "", _
                "Deduction Rule Codes")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' District keyed deduction rate cache. MdrVdNo sits in the position other specs use for the
    ''' name column, and the first argument is 4 rather than 2.
    ''' </summary>
    Public Class PERPAY_M_DED_RATE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_DED_RATE_CACHE, M_DED_RATE)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                4, _
                " "c, _
                True, _
                "MdrCode", _
                "MdrVdNo", _
                "MdrDiNo", _
                "", _
                "Deduction Rate")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Code keyed list of districts. Its spec names no district or year column and, unlike most
    ''' caches here, passes '0' with False.
    ''' </summary>
    Public Class PERPAY_DISTRICT_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_DISTRICT_CACHE, DISTRICT)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                'Here we set how to create code strings, 
                'i.e. expected input and output of format functions
                Return New MasterfileCodeSpec( _
                2, _
                "0"c, _
                False, _
                "No", _
                "Name", _
                "", _
                "", _
                "District Records")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Board dates use MbdYrNo in the code, name and year positions with MbdDiNo as the district,
    ''' so the year column serves as both code and display name.
    ''' </summary>
    Public Class PERPAY_M_BOARD_DATES_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_M_BOARD_DATES_CACHE, M_BOARD_DATES)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                2, _
                "0"c, _
                False, _
                "MbdYrNo", _
                "MbdYrNo", _
                "MbdDiNo", _
                "MbdYrNo", _
                "Board Dates")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Certificate levels and the certificate types below share the Code and Name columns but
    ''' differ in the second and third arguments: '0' with False here, and a space with True for
    ''' types.
    ''' </summary>
    Public Class PERPAY_M_CERTIF_LEVEL_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_CERTIF_LEVEL_CACHE, M_CERTIF_LEVEL)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                2, _
                "0"c, _
                False, _
                "Code", _
                "Name", _
                "", _
                "", _
                "Certificate Levels")
            End Get
        End Property

    End Class

    Public Class PERPAY_M_CERTIF_TYPE_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_CERTIF_TYPE_CACHE, M_CERTIF_TYPE)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                2, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "", _
                "", _
                "Certificate Types")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Credentials and the credentials master below are both code keyed with a first argument of 8;
    ''' the master uses Crm-prefixed columns.
    ''' </summary>
    Public Class PERPAY_M_CREDENTIAL_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_CREDENTIAL_CACHE, M_CREDENTIAL)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                8, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "", _
                "", _
                "Credentials")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_CRED_MASTERS_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_CRED_MASTERS_CACHE, M_CRED_MASTERS)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                8, _
                " "c, _
                True, _
                "CrmCode", _
                "CrmName", _
                "", _
                "", _
                "Credentials Master")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Degree types and the district-driven caches that follow, through subject codes, all name
    ''' their columns Code, Name and Dist and differ only in their first three arguments and
    ''' description.
    ''' </summary>
    Public Class PERPAY_M_DEGREE_TYPE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_DEGREE_TYPE_CACHE, M_DEGREE_TYPE)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                2, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Degree Types")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_HANDICAP_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_HANDICAP_CACHE, M_HANDICAP)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                ' Handicap codes take a first argument of 4 with a space and True, the same
                ' settings as hospital, immunization, insurance carrier, medical and skill codes.
                Return New MasterfileCodeSpec( _
                4, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Handicap")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_HOSPITAL_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_HOSPITAL_CACHE, M_HOSPITAL)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                4, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Hospital Codes")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_COMMENT_TYPE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_COMMENT_TYPE_CACHE, M_COMMENT_TYPE)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                2, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Comment Types")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_IMMUNIZATION_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_IMMUNIZATION_CACHE, M_IMMUNIZATION)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                4, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Immunization")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_INS_ED_COMP_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_INS_ED_COMP_CACHE, M_INS_ED_COMP)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                ' Inservice components take '0' with False and a first argument of 8, the largest
                ' among the district-driven specs here.
                Return New MasterfileCodeSpec( _
                8, _
                "0"c, _
                False, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Inservice ed component")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_INSTITUTION_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_INSTITUTION_CACHE, M_INSTITUTION)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                ' Institutions take '0' with False and a first argument of 6.
                Return New MasterfileCodeSpec( _
                6, _
                "0"c, _
                False, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Institutions (Colleges)")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_INSUR_CARRIER_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_INSUR_CARRIER_CACHE, M_INSUR_CARRIER)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                4, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Insurance carrier")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_MEDICAL_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_MEDICAL_CACHE, M_MEDICAL)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                4, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Medical Codes")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_PROGRAM_GRAD_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_PROGRAM_GRAD_CACHE, M_PROGRAM_GRAD)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                ' Program of graduation takes '0' with False and a first argument of 4, matching
                ' subject codes below.
                Return New MasterfileCodeSpec( _
                4, _
                "0"c, _
                False, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Program of Graduation")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_SKILL_CODE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_SKILL_CODE_CACHE, M_SKILL_CODE)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                4, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Skill Codes")
            End Get
        End Property
    End Class

    Public Class PERPAY_M_SUBJECT_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_SUBJECT_CACHE, M_SUBJECT)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                4, _
                "0"c, _
                False, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Subject Codes")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Benefit control is code keyed on Key and passes an empty string for the name column, so its
    ''' spec names no separate display column.
    ''' </summary>
    Public Class PERPAY_BENEFIT_CTL_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_BENEFIT_CTL_CACHE, BENEFIT_CTL)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                2, _
                " "c, _
                True, _
                "Key", _
                "", _
                "", _
                "", _
                "Benefit Control")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Absence reasons use the same Code, Name and Dist layout as the other district-driven
    ''' personnel caches, with a first argument of 2.
    ''' </summary>
    Public Class PERPAY_M_ABS_REASON_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_ABS_REASON_CACHE, M_ABS_REASON)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec( _
                2, _
                " "c, _
                True, _
                "Code", _
                "Name", _
                "Dist", _
                "", _
                "Absence Reasons")
            End Get
        End Property
    End Class
#End Region

End Class
