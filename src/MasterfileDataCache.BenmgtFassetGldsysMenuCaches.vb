' Provides per-table caches: each class derives from one of four generic masterfile base classes,
' and most only supply a MasterfileCodeSpec whose string arguments are column names. Which base
' class a cache uses lines up with which of its district and year column arguments are filled in.
' Two caches add their own lookups: the plan-code cache lists a district's unexpired plans that a
' package may assign, and the pay-schedule cache lists district '00' schedules of a year that have
' a county link for the requested district. Both lookups load the singleton's shared DataSet table
' on first use, copy only its schema, optionally add a blank row, then import the matching rows.
Partial Public NotInheritable Class MasterfileDataCache

    Partial Public Class BENMGT_M_PLAN_CODE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of BENMGT_M_PLAN_CODE_CACHE, TELTANORSystem.Databases.BENMGT.M_PLAN_CODE)

        ''' <summary>
        ''' Gives the plans of a district whose end date is empty or not yet past and that the
        ''' package PackageRec may assign, ready for a drop-down list.
        ''' </summary>
        Public Shared Function GetAllValidPlansForTodaysDate(ByVal dist As String, ByVal IncludeBlankLine As Boolean, ByVal PackageRec As TELTANORSystem.Databases.BENMGT.M_PACKAGE_CODE) As DataTable
            Dim dtb As DataTable = Nothing
            ' An empty or Nothing district returns Nothing rather than an empty table, so callers
            ' must check for Nothing.
            If String.IsNullOrEmpty(dist) Then Return dtb
            Try
                ' The cached table is found by the district key, and the base-class loader is
                ' called only when the shared DataSet lacks that table, so later calls for the
                ' same district reuse the loaded rows.
                Dim key As String = GetDistKey(dist)
                With _mySingleton._internalDS
                    If Not .Tables.Contains(key) Then
                        _mySingleton.GetRecordsFromDatabaseForDistrict(dist)
                    End If
                    Dim resultTable As New DataTable
                    ' Copy followed by Clear yields an empty table with the cached table's
                    ' columns, so ImportRow below can take cached rows without changing the shared
                    ' cache. If loading failed and the table is still absent, the lookup gives
                    ' Nothing and Copy throws; the outer Catch then returns dtb, which is still
                    ' Nothing.
                    resultTable = _mySingleton._internalDS.Tables.Item(key).Copy
                    resultTable.Clear()
                    resultTable.TableName = GetDistKey(dist)
                    ' The blank row fills only the four display columns and is added before any
                    ' plan row. Its empty code also sorts first under the ascending sort below.
                    If IncludeBlankLine Then
                        Dim dr As DataRow = resultTable.NewRow
                        dr.Item(STR_ComboCode) = ""
                        dr.Item(STR_ComboName) = ""
                        dr.Item(STR_DisplayCodeFirst) = ""
                        dr.Item(STR_DisplayNameFirst) = ""
                        resultTable.Rows.Add(dr)
                    End If
                    'Go Thru full set of rows.
                    For Each tblrow As DataRow In _mySingleton._internalDS.Tables.Item(key).Rows
                        ' EndDate starts at ZERO_DATE. A missing or unparsable BpcDateEnd makes
                        ' the string-to-Date conversion throw, the exception is swallowed, and
                        ' that default is kept.
                        Dim EndDate As Date = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker.ZERO_DATE
                        Try
                            EndDate = tblrow.Item("BpcDateEnd").ToString
                        Catch ex As Exception

                        End Try

                        ' A plan is dropped only when its end date is not a zero date and today is
                        ' strictly later. A plan whose end date is today is still offered, because
                        ' Today carries no time part and the test is greater-than.
                        If Not isZeroDate(EndDate) AndAlso DateAndTime.Today > EndDate Then Continue For
                        ' The plan code is padded to four characters before the package check, so
                        ' a stored "MED" is compared as "MED ".
                        If CanAssignPlan(PackageRec, tblrow.Item("BpcPlan").ToString().PadRight(4)) Then resultTable.ImportRow(tblrow)
                    Next
                    ' dtb is set before sorting, so a failure in the sort still returns the filled
                    ' table. The sort applies only to DefaultView; the rows themselves stay in
                    ' import order.
                    dtb = resultTable


                    'Try to sort by order
                    Try
                        Dim sortstring As String = ""
                        sortstring = STR_ComboCode
                        dtb.DefaultView.Sort = sortstring & " ASC"
                    Catch ex As Exception

                    End Try
                End With

            Catch ex As Exception

            End Try
            Return dtb
        End Function

        Private Shared Function CanAssignPlan(PackageRec As TELTANORSystem.Databases.BENMGT.M_PACKAGE_CODE, code As String) As Boolean
            Try
                ' Every entry of the package's BpkPlan array is scanned in index order, and the
                ' first match returns True.
                For i As Integer = 0 To UBound(PackageRec.BpkPlan, 1)
                    Dim tmp As String = PackageRec.BpkPlan(i).Trim
                    ' A "$USR" entry grants every plan code at once, whatever entries follow it.
                    If tmp = "$USR" Then Return True
                    If tmp Is Nothing OrElse tmp = "" Then Continue For
                    ' Both sides are right-padded to four characters and compared exactly. An
                    ' entry " MED " trims to "MED" and matches code "MED". PadRight never
                    ' truncates, so codes longer than four characters match only when identical.
                    If code.PadRight(4, " ") = tmp.PadRight(4) Then Return True
                Next
            Catch ex As Exception
            End Try
            ' Also reached when PackageRec or its BpkPlan array is Nothing, because the exception is
            ' swallowed, so no plan passes for such a package.
            Return False
        End Function

    End Class

    Public Class BENMGT_D_PLAN_LEVEL_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of BENMGT_D_PLAN_LEVEL_CACHE, TELTANORSystem.Databases.BENMGT.D_PLAN_LEVEL)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' The district-driven specs in this file fill the third string argument with a
                ' district column and leave the fourth empty. This one fills the first two with
                ' the plan and level columns.
                Return New MasterfileCodeSpec(4, " "c, True, "BplPlan", "BplLevel", "BplDist", "", "Plan Level Amounts")
            End Get
        End Property

    End Class
    Public Class BENMGT_M_BEN_FTE_TBL_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of BENMGT_M_BEN_FTE_TBL_CACHE, TELTANORSystem.Databases.BENMGT.M_BEN_FTE_TBL)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' Across this file, a "0"c second argument always comes with False and a " "c
                ' second argument always comes with True.
                Return New MasterfileCodeSpec(2, "0"c, False, "BftBuNo", "BftAllocOpt", "BftDist", "", "FTE Allocation Table")
            End Get
        End Property

    End Class
    Public Class BENMGT_M_PKG_ASSIGN_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of BENMGT_M_PKG_ASSIGN_CACHE, TELTANORSystem.Databases.BENMGT.M_PKG_ASSIGN)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, "0"c, False, "BpaSsNo", "BpaPackage", "BpaDiNo", "", "Package Assignment")
            End Get
        End Property

    End Class

    Public Class ECOMRC_D_ECOM_USER_XREF_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of ECOMRC_D_ECOM_USER_XREF_CACHE, TELTANORSystem.Databases.ECOMRC.D_ECOM_USER_XREF)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' Code-driven specs leave both the third and fourth string arguments empty,
                ' matching a base class that is neither district- nor year-driven.
                Return New MasterfileCodeSpec(8, " "c, True, "EcuxId", "EcuxUser", "", "", "Ecom User")
            End Get
        End Property

    End Class

    Public Class ECOMRC_M_ECOM_ID_MASTER_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of ECOMRC_M_ECOM_ID_MASTER_CACHE, TELTANORSystem.Databases.ECOMRC.M_ECOM_ID_MASTER)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(8, " "c, True, "EcidId", "EcidName", "", "", "Ecom ID")
            End Get
        End Property

    End Class


    Public Class FASSET_ACQ_REASON_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of FASSET_ACQ_REASON_CACHE, TELTANORSystem.Databases.FASSET.ACQ_REASON)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "Code", "Name", "Dist", "", "Acquisition Reason")
            End Get
        End Property

    End Class

    Public Class FASSET_CATEGORY_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of FASSET_CATEGORY_CACHE, TELTANORSystem.Databases.FASSET.CATEGORY)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' Uses "No" and "Name" with "DiNo" as the district column, like the asset type and
                ' site caches below, which differ only in the first argument, 4 instead of 2.
                Return New MasterfileCodeSpec(2, "0"c, False, "No", "Name", "DiNo", "", "Category")
            End Get
        End Property

    End Class

    Public Class FASSET_CONDITION_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of FASSET_CONDITION_CACHE, TELTANORSystem.Databases.FASSET.CONDITION)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "Code", "Name", "Dist", "", "Condition Code")
            End Get
        End Property

    End Class

    Public Class FASSET_DISP_REASON_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of FASSET_DISP_REASON_CACHE, TELTANORSystem.Databases.FASSET.DISP_REASON)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "Code", "Name", "Dist", "", "Disposition Code")
            End Get
        End Property

    End Class

    Public Class FASSET_D_BC_LOCATION_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of FASSET_D_BC_LOCATION_CACHE, TELTANORSystem.Databases.FASSET.D_BC_LOCATION)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(8, " "c, True, "BcLocn", "Descriptor", "DiNo", "", "Location")
            End Get
        End Property
    End Class


    Public Class FASSET_M_BUILDING_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of FASSET_M_BUILDING_CACHE, TELTANORSystem.Databases.FASSET.M_BUILDING)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(8, " "c, True, "BuBldg", "BuName", "BuDiNo", "", "Building")
            End Get
        End Property

    End Class

    Public Class FASSET_M_ROOM_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of FASSET_M_ROOM_CACHE, TELTANORSystem.Databases.FASSET.M_ROOM)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(8, " "c, True, "RmRoom", "RmName", "RmDiNo", "", "Room")
            End Get
        End Property

    End Class

    Public Class FASSET_ASSET_TYPE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of FASSET_ASSET_TYPE_CACHE, TELTANORSystem.Databases.FASSET.ASSET_TYPE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, "0"c, False, "No", "Name", "DiNo", "", "Asset Type")
            End Get
        End Property

    End Class

    Public Class FASSET_SITE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of FASSET_SITE_CACHE, TELTANORSystem.Databases.FASSET.SITE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, "0"c, False, "No", "Name", "DiNo", "", "Site")
            End Get
        End Property

    End Class

    Public Class FASSET_DISTRICT_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of FASSET_DISTRICT_CACHE, TELTANORSystem.Databases.FASSET.DISTRICT)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' "No" is passed both as the first column and as the district column, so this
                ' table's code column also serves as its district column.
                Return New MasterfileCodeSpec(2, "0"c, False, "No", "Name", "No", "", "Fixed Asset District")
            End Get
        End Property

    End Class


    Public Class FASSET_M_INV_SET_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of FASSET_M_INV_SET_CACHE, TELTANORSystem.Databases.FASSET.M_INV_SET)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(8, " "c, True, "InvSet", "InvSetDesc", "", "", "Inv Set")
            End Get
        End Property

    End Class


    Public Class GLDSYS_DISTRICT_CACHE
        Inherits YearDrivenMasterfileBaseClass(Of GLDSYS_DISTRICT_CACHE, TELTANORSystem.Databases.GLDSYS.DISTRICT)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' The year-driven district cache fills only the fourth string argument with a year
                ' column and leaves the district argument empty.
                Return New MasterfileCodeSpec(2, "0"c, False, "No", "Name", "", "YrNo", "Finance District Records")
            End Get
        End Property

    End Class

    Public Class GLDSYS_D_MSG_LIBRARY_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of GLDSYS_D_MSG_LIBRARY_CACHE, TELTANORSystem.Databases.GLDSYS.D_MSG_LIBRARY)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "MsgType", "MsgId", "MsgDist", "", "Message Library")
            End Get
        End Property

    End Class

    Public Class GLDSYS_M_BUYER_MASTER_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of GLDSYS_M_BUYER_MASTER_CACHE, TELTANORSystem.Databases.GLDSYS.M_BUYER_MASTER)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, " "c, True, "BuyBuyer", "BuyName", "BuyDist", "", "Buyer Code")
            End Get
        End Property

    End Class

    Public Class GLDSYS_M_COMMODITY_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of GLDSYS_M_COMMODITY_CACHE, TELTANORSystem.Databases.GLDSYS.M_COMMODITY)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' The first argument is 12 here, the largest among the district-driven specs in
                ' this file.
                Return New MasterfileCodeSpec(12, " "c, True, "CmtCode", "CmtName", "CmtDist", "", "Commodity Codes")
            End Get
        End Property

    End Class

    Public Class GLDSYS_M_FIELD_MASTER_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of GLDSYS_M_FIELD_MASTER_CACHE, TELTANORSystem.Databases.GLDSYS.M_FIELD_MASTER)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, " "c, True, "FieldId", "FieldName", "", "", "Field Master")
            End Get
        End Property

    End Class

    Public Class GLDSYS_M_PO_TYPE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of GLDSYS_M_PO_TYPE_CACHE, TELTANORSystem.Databases.GLDSYS.M_PO_TYPE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "PotType", "PotDesc", "PotDist", "", "Purchase Order Types")
            End Get
        End Property
    End Class

    Public Class GLDSYS_CSSF_OPTION_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of GLDSYS_CSSF_OPTION_CACHE, TELTANORSystem.Databases.GLDSYS.CSSF_OPTION)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "Key", "SuperName", "CssfDiNo", "", "CSSF Option")
            End Get
        End Property

    End Class

    Public Class GLDSYS_M_IC_RULE_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of GLDSYS_M_IC_RULE_CACHE, TELTANORSystem.Databases.GLDSYS.M_IC_RULE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' District-year specs fill both the third argument (district column) and the
                ' fourth (year column).
                Return New MasterfileCodeSpec(8, " "c, True, "IcrlRuleId", "IcrlDesc", "IcrlDiNo", "IcrlYrNo", "IC Rule")
            End Get
        End Property

    End Class

    Public Class GLDSYS_PROGRAM_OPTION_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of GLDSYS_PROGRAM_OPTION_CACHE, TELTANORSystem.Databases.GLDSYS.PROGRAM_OPTION)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(6, " "c, True, "PgName", "Data", "DiNo", "", "Program Option")
            End Get
        End Property

    End Class

    Public Class MENU_CONTROL_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of MENU_CONTROL_CACHE, TELTANORSystem.Databases.MENU.CONTROL)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "Key", "ProgName", "", "", "Control")
            End Get
        End Property

    End Class

    Public Class MENU_SCREEN_MASTER_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of MENU_SCREEN_MASTER_CACHE, TELTANORSystem.Databases.MENU.SCREEN_MASTER)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' Only the first column name is given here; the second, third and fourth string
                ' arguments are all empty. The system cache below has the same shape.
                Return New MasterfileCodeSpec(16, " "c, True, "Screen", "", "", "", "Screen Master")
            End Get
        End Property

    End Class

    Public Class MENU_SYSTEM_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of MENU_SYSTEM_CACHE, TELTANORSystem.Databases.MENU.SYSTEM)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(16, " "c, True, "SySystem", "", "", "", "System")
            End Get
        End Property

    End Class

    Public Class MENU_USERS_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of MENU_USERS_CACHE, TELTANORSystem.Databases.MENU.USERS)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' The code column is "UserName" and the second column is "UserId", with "DistNo"
                ' as the district column.
                Return New MasterfileCodeSpec(8, " "c, True, "UserName", "UserId", "DistNo", "", "USERS")
            End Get
        End Property

    End Class

    Public Class PERPAY_M_BONUS_CODE_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_M_BONUS_CODE_CACHE, TELTANORSystem.Databases.PERPAY.M_BONUS_CODE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(6, " "c, True, "MbcCode", "MbcName", "MbcDiNo", "MbcYrNo", "Bonus Codes")
            End Get
        End Property

    End Class

    Public Class PERPAY_M_PC_BONUS_CODE_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_M_PC_BONUS_CODE_CACHE, TELTANORSystem.Databases.PERPAY.M_PC_BONUS_CODE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(6, " "c, True, "MpbCode", "MpbName", "MpbDiNo", "MpbYrNo", "Position Control Bonus Codes")
            End Get
        End Property

    End Class

    Public Class PERPAY_D_CALENDAR_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_D_CALENDAR_CACHE, TELTANORSystem.Databases.PERPAY.D_CALENDAR)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, " "c, True, "Calendar", "Name", "DiNo", "YrNo", "Work Calendars")
            End Get
        End Property

    End Class

    Partial Public Class PERPAY_M_PAY_SCHEDULE_CACHE
        Inherits YearDrivenMasterfileBaseClass(Of PERPAY_M_PAY_SCHEDULE_CACHE, TELTANORSystem.Databases.PERPAY.M_PAY_SCHEDULE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' The year column "MpsYrNo" matches the year used in GetLinkedPaySchedules, and
                ' "MpsPaySched" is the column matched against county links there.
                Return New MasterfileCodeSpec(6, " "c, True, "MpsPaySched", "MpsPaySchedDesc", "", "MpsYrNo", "Pay Schedules")
            End Get
        End Property

        Public Shared Function GetLinkedPaySchedules(ByVal dist As String, ByVal year As String, ByVal IncludeBlankLine As Boolean, ByVal SendAll As Boolean) As DataTable
            ' dtb starts as an empty table with no columns, so a failure before the schema copy
            ' returns that table, while empty arguments return Nothing.
            Dim dtb As New DataTable
            Try
                Dim PaySchedules As DataTable = Nothing
                If String.IsNullOrEmpty(dist) Then Return PaySchedules
                If String.IsNullOrEmpty(year) Then Return PaySchedules
                ' The cache for this class is keyed by year only, so one loaded table serves every
                ' district. District filtering happens through the filter and the county links
                ' below.
                Dim key As String = GetYearKey(year)
                If Not _mySingleton._internalDS.Tables.Contains(key) Then
                    _mySingleton.GetRecordsFromDatabaseForYear(year)
                End If
                ' As in the plan lookup, Copy then Clear gives an empty table with the cached
                ' columns, and the shared cache is left untouched.
                dtb = _mySingleton._internalDS.Tables.Item(key).Copy
                dtb.Clear()
                dtb.TableName = key
                If IncludeBlankLine Then
                    Dim dr As DataRow = dtb.NewRow
                    dr.Item(STR_ComboCode) = ""
                    dr.Item(STR_ComboName) = ""
                    dr.Item(STR_DisplayCodeFirst) = ""
                    dr.Item(STR_DisplayNameFirst) = ""
                    dtb.Rows.Add(dr)
                End If

                ' Only district '00' schedules of the given year are candidates. Without SendAll,
                ' only sequence '01' rows are kept, so each schedule can appear at most once
                ' rather than once per sequence. The year enters this filter unpadded, while the
                ' link filter below pads it to two characters.
                Dim filter As String = "MpsDiNo ='00' and MpsYrNo ='" & year & "'"
                If Not SendAll Then
                    filter = filter & " and MpsSeqNo ='01'"
                End If

                Dim rowsFound As DataRow() = _mySingleton._internalDS.Tables.Item(key).Select(filter)
                Dim CountyLinkDT As New DataTable
                ' Loads the county-link rows of the requested district and year through the
                ' district-year base class. Every candidate schedule is tested against this one
                ' table.
                CountyLinkDT = DistrictYearDrivenMasterfileBaseClass(Of PERPAY_M_COUNTY_LINK_CACHE, TELTANORSystem.Databases.PERPAY.M_COUNTY_LINK).GetAllForDistrictYear(dist, year)
                For Each tblRow As DataRow In rowsFound
                    Try
                        ' Keys are padded to match the stored format: district "5" becomes "05",
                        ' and schedule "M1" becomes "M1" followed by four spaces. Only link rows
                        ' with RecID 'PS' count.
                        Dim linkfilter As String = "DiNo= '" & dist.PadLeft(2, "0"c) & "' " & "and YrNo= '" & year.PadLeft(2, "0"c) & "'" & " and RecID= 'PS' and XxNo= '" & tblRow.Item("MpsPaySched").ToString.PadRight(6, " "c) & "'"
                        Dim rows As New DataView(CountyLinkDT, linkfilter, "RecID", DataViewRowState.CurrentRows)
                        ' A schedule is kept when at least one link row matches. An exception for
                        ' one row drops only that row and the loop goes on.
                        If rows.Count > 0 Then dtb.ImportRow(tblRow)
                    Catch ex As Exception

                    End Try
                Next
            Catch ex As Exception

            End Try
            ' Rows keep the order of the Select result, and no sort is set on DefaultView here.
            Return dtb
        End Function

        Public Shared Sub PopulateLinkedComboBox(ByVal dist As String,
                                                 ByVal year As String,
                                                 ByVal IncludeBlankLine As Boolean,
                                                 sortMode As MasterfileSortMode,
                                                 display As DisplayMode,
                                                 ByRef ctl As TELTANORSystem.GUI.Controls.TELTANORComboBox)
            ' Forwards every argument to the longer overload, with False in the fourth position,
            ' and passes ctl by reference through to that overload.
            PopulateLinkedComboBox(dist, year, IncludeBlankLine, False, sortMode, display, ctl)
        End Sub

    End Class

End Class
