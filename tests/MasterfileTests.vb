Imports System.IO
Imports System.Reflection
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports SortMode = PELVOTOR.MasterfileDataCache.MasterfileSortMode
Imports Display = PELVOTOR.MasterfileDataCache.DisplayMode

''' <summary>The masterfile cache against the masterfile server stand-in's seed data.</summary>
Public Class MasterfileTests
    ''' <summary>What the combo box lists, in order.</summary>
    Private Shared Function Shown(ctl As ComboBox) As String()
        ' GetItemText gives the text the combo box shows for each item, so the array matches the
        ' display whatever the item type.
        Return ctl.Items.Cast(Of Object).Select(Function(item) ctl.GetItemText(item)).ToArray
    End Function

    ''' <summary>A combo box on a form of its own, filled by the action.</summary>
    Private Shared Function Fill(action As Action(Of TELTANORComboBox)) As String()
        ' The combo box sits on a shown form so it has a handle when filled. The form and the
        ' control are disposed when Using ends.
        Using frm As New Form
            Dim ctl As New TELTANORComboBox
            frm.Controls.Add(ctl)
            frm.Show()
            action(ctl)
            Return Shown(ctl)
        End Using
    End Function

    ''' <summary>
    ''' A stored cache is a text file named after its cache class in the user folder's MasterFiles
    ''' folder.
    ''' </summary>
    Private Shared Function CacheFile(name As String) As String
        Return Path.Combine(TestApp.UserFolder, "MasterFiles", name & ".txt")
    End Function

    Private Shared Sub SetStamp(table As String, stamp As String)
        Dim stamps As String = Path.Combine(TestApp.DataFolder, "MF", "stamps.txt")
        ' Rewrites only the line of the given table in the "table|stamp" stamp list. For example,
        ' SetStamp("PERPAY.LOCATION", s) replaces "PERPAY.LOCATION|old" with "PERPAY.LOCATION|" &
        ' s and keeps all other lines as they were.
        File.WriteAllLines(stamps, File.ReadAllLines(stamps).Select(Function(l) If(l.StartsWith(table & "|"), table & "|" & stamp, l)))
    End Sub

    Private Shared Sub Rename(table As String, oldName As String, newName As String)
        ' The dotted table name maps to a file path, so PERPAY.LOCATION is read from
        ' MF/PERPAY/LOCATION.dat. Both texts are padded to 30 characters, so the old text with its
        ' trailing spaces is replaced as one fixed-width run.
        Dim dat As String = Path.Combine(TestApp.DataFolder, "MF", table.Replace("."c, Path.DirectorySeparatorChar) & ".dat")
        File.WriteAllText(dat, File.ReadAllText(dat).Replace(oldName.PadRight(30), newName.PadRight(30)))
    End Sub

    ''' <summary>Closing the main window as the user does, short of the End that follows.</summary>
    Private Shared Sub RaiseClosing(frm As frmMain)
        ' OnFormClosing raises FormClosing and so runs the window's closing handlers with a user
        ' close, without closing the window.
        Dim onClosing As MethodInfo = GetType(Form).GetMethod("OnFormClosing", BindingFlags.NonPublic Or BindingFlags.Instance)
        onClosing.Invoke(frm, {New FormClosingEventArgs(CloseReason.UserClosing, False)})
    End Sub

    <Fact>
    Public Sub EachKindOfCacheLoadsOnFirstUseAndFillsCombosByCodeOrName()
        TestApp.ResetData()
        TestApp.Start()
        TestApp.Run(Sub()
                        ' Clearing every cache first makes each fill below load its table from the
                        ' masterfile server on first use.
                        MasterfileDataCache.ClearAllRecords()

                        ' District: district 02's job codes, the blank and NO CODE rows sorted in.
                        Assert.Equal({"", "000000 - NO CODE", "000101 - Teacher", "000205 - Instructional Aide", "000310 - Principal", "000420 - Custodian"},
                                     Fill(Sub(c) MasterfileDataCache.PERPAY_M_JOB_CODE_CACHE.PopulateComboBox("02", True, True, SortMode.ByCode, Display.CodeFirst, c)))
                        ' The first flag adds the blank row and the second the NO CODE row.
                        ' Name-first display puts the code in parentheses, and NO CODE reads "NO
                        ' CODE - (000000)" and sorts among the names.
                        Assert.Equal({"", "Custodian (000420)", "Instructional Aide (000205)", "NO CODE - (000000)", "Principal (000310)", "Teacher (000101)"},
                                     Fill(Sub(c) MasterfileDataCache.PERPAY_M_JOB_CODE_CACHE.PopulateComboBox("02", True, True, SortMode.ByName, Display.NameFirst, c)))
                        ' District, the description from another field (the employee types' abbreviation).
                        Assert.Equal({"CL - CLASS", "CT - CERT", "MG - MGMT"},
                                     Fill(Sub(c) MasterfileDataCache.PERPAY_M_EMP_TYPE_CACHE.PopulateComboBoxCustomDesc("02", False, SortMode.ByCode, Display.CodeFirst, c, "NameAbbr")))
                        Assert.Equal({"CERT (CT)", "CLASS (CL)", "MGMT (MG)"},
                                     Fill(Sub(c) MasterfileDataCache.PERPAY_M_EMP_TYPE_CACHE.PopulateComboBoxCustomDesc("02", False, SortMode.ByName, Display.NameFirst, c, "NameAbbr")))

                        ' District and year: the work calendars of district 02 in 2026.
                        Assert.Equal({"", "0000 - NO CODE", "CL11 - Classified 11-Month", "CT10 - Certificated 10-Month", "YR12 - Twelve-Month"},
                                     Fill(Sub(c) MasterfileDataCache.PERPAY_D_CALENDAR_CACHE.PopulateComboBox("02", "2026", True, True, SortMode.ByCode, Display.CodeFirst, c)))
                        ' With the flag False, neither the blank nor the NO CODE row is added.
                        Assert.Equal({"Certificated 10-Month (CT10)", "Classified 11-Month (CL11)", "Twelve-Month (YR12)"},
                                     Fill(Sub(c) MasterfileDataCache.PERPAY_D_CALENDAR_CACHE.PopulateComboBox("02", "2026", False, SortMode.ByName, Display.NameFirst, c)))

                        ' Year: the finance districts of each year.
                        Assert.Equal({"", "01 - Pelvotor Unified School Dist", "02 - Teltanor Valley Elementary"},
                                     Fill(Sub(c) MasterfileDataCache.GLDSYS_DISTRICT_CACHE.PopulateComboBox("2026", True, SortMode.ByCode, Display.CodeFirst, c)))
                        Assert.Equal({"Pelvotor Unified School Dist (01)"},
                                     Fill(Sub(c) MasterfileDataCache.GLDSYS_DISTRICT_CACHE.PopulateComboBox("2025", False, SortMode.ByName, Display.NameFirst, c)))

                        ' Code: every record, whatever the district.
                        Assert.Equal({"00 - NO CODE", "01 - Pelvotor Unified School Dist", "02 - Teltanor Valley Elementary"},
                                     Fill(Sub(c) MasterfileDataCache.QSSCUSTM_DISTRICT_CACHE.PopulateComboBox(False, True, SortMode.ByCode, Display.CodeFirst, c)))
                        ' With the single flag True only the blank row is added, with no NO CODE
                        ' row.
                        Assert.Equal({"", "Pelvotor Unified School Dist (01)", "Teltanor Valley Elementary (02)"},
                                     Fill(Sub(c) MasterfileDataCache.QSSCUSTM_DISTRICT_CACHE.PopulateComboBox(True, SortMode.ByName, Display.NameFirst, c)))
                    End Sub)
    End Sub

    <Fact>
    Public Sub ExitStoresTheCacheAndTheNextStartRestoresItUnlessTheServerStampChanged()
        TestApp.ResetData()
        Dim frm As frmMain = TestApp.Start()
        TestApp.Run(Sub()
                        MasterfileDataCache.ClearAllRecords()
                        ' Two district caches are loaded for district 01, and the window's closing
                        ' handlers then store them.
                        MasterfileDataCache.PERPAY_LOCATION_CACHE.GetAllForDistrict("01")
                        MasterfileDataCache.PERPAY_M_JOB_CODE_CACHE.GetAllForDistrict("01")
                        RaiseClosing(frm)
                    End Sub)
        Dim stored As String = File.ReadAllText(CacheFile("PERPAY_LOCATION_CACHE"))
        ' The stored location cache begins with the table's server stamp.
        Assert.StartsWith("2026121500000000", stored)
        Assert.DoesNotContain("Central Office", stored)
        Assert.True(File.Exists(CacheFile("PERPAY_M_JOB_CODE_CACHE")))

        ' The server changes both tables, but only the location table's stamp.
        Rename("PERPAY.LOCATION", "01    010010Central Office", "01    010010Central Office Annex")
        Rename("PERPAY.M_JOB_CODE", "01    01000101Teacher", "01    01000101Teacher II")
        SetStamp("PERPAY.LOCATION", "2026121600000000")
        ' A new process starts with empty caches.
        TestApp.Run(Sub()
                        ' ClearMasterfiles on each generic base empties the in-memory records, as
                        ' a new process would start.
                        MasterfileDataCache.MasterfileBaseClass(Of MasterfileDataCache.PERPAY_LOCATION_CACHE, PERPAY.LOCATION).ClearMasterfiles()
                        MasterfileDataCache.MasterfileBaseClass(Of MasterfileDataCache.PERPAY_M_JOB_CODE_CACHE, PERPAY.M_JOB_CODE).ClearMasterfiles()
                    End Sub)

        TestApp.Start()
        TestApp.Run(Sub()
                        ' The job code stamp is unchanged, so that cache comes back from its
                        ' stored file with the old name. The location stamp differs, so that table
                        ' is read anew with the new name and stamp.
                        Assert.Equal("Teacher", MasterfileDataCache.PERPAY_M_JOB_CODE_CACHE.GetARecordAsDLL("01", "101").Name)
                        Assert.Equal("Central Office Annex", MasterfileDataCache.PERPAY_LOCATION_CACHE.GetARecordAsDLL("01", "10").Name)
                        Assert.Equal("2026121600000000", MasterfileDataCache.PERPAY_LOCATION_CACHE.DateTimeStamp)
                    End Sub)
    End Sub

    <Fact>
    Public Sub RefreshCacheAndClearAllRecordsReachDistrictAndYearCaches()
        TestApp.ResetData()
        TestApp.Start()
        TestApp.Run(Sub()
                        ' Every cache cleared, so each holds an empty stamp.
                        MasterfileDataCache.ClearAllRecords()
                        MasterfileDataCache.PERPAY_LOCATION_CACHE.GetAllForDistrict("01")
                        MasterfileDataCache.GLDSYS_DISTRICT_CACHE.GetAllForYear("2026")
                        ' StoreCache writes both loaded caches before the location stamp changes.
                        ' RefreshCache then drops the location table, both in memory and its file,
                        ' while the year cache with an unchanged stamp keeps its one table.
                        MasterfileDataCache.StoreCache()
                        SetStamp("PERPAY.LOCATION", "2026121600000000")
                        MasterfileDataCache.RefreshCache()
                        ' A new instance reports the count, so a cache class's loaded tables are
                        ' shared by all its instances.
                        Assert.Equal(0, New MasterfileDataCache.PERPAY_LOCATION_CACHE().TableCount)
                        Assert.False(File.Exists(CacheFile("PERPAY_LOCATION_CACHE")))
                        Assert.Equal(1, New MasterfileDataCache.GLDSYS_DISTRICT_CACHE().TableCount)

                        ' ClearAllRecords also empties the year cache and deletes its stored file.
                        MasterfileDataCache.ClearAllRecords()
                        Assert.Equal(0, New MasterfileDataCache.GLDSYS_DISTRICT_CACHE().TableCount)
                        Assert.False(File.Exists(CacheFile("GLDSYS_DISTRICT_CACHE")))
                    End Sub)
    End Sub

    <Fact>
    Public Sub AReadThatFailsIsNotKeptAndTheNextReadsAgain()
        TestApp.ResetData()
        TestApp.Start()
        TestApp.Run(Sub()
                        MasterfileDataCache.ClearAllRecords()
                        ' Code, district, district and year, year, and both kinds of salary schedule.
                        Dim reads As Func(Of DataTable)() = {
                            Function() MasterfileDataCache.QSSCUSTM_DISTRICT_CACHE.GetAll(),
                            Function() MasterfileDataCache.PERPAY_LOCATION_CACHE.GetAllForDistrict("01"),
                            Function() MasterfileDataCache.PERPAY_D_CALENDAR_CACHE.GetAllForDistrictYear("02", "2026"),
                            Function() MasterfileDataCache.GLDSYS_DISTRICT_CACHE.GetAllForYear("2026"),
                            Function() MasterfileDataCache.PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE.GetAllForDistrictYear("01", "2026"),
                            Function() MasterfileDataCache.PERPAY_D_PC_SCHEDULE_STANDARD_CACHE.GetAllForDistrictYear("01", "2026")}
                        ' The server cannot read its tables for a moment.
                        Using New FileStream(Path.Combine(TestApp.DataFolder, "MF", "stamps.txt"), FileMode.Open, FileAccess.Read, FileShare.None)
                            MasterfileDataCache.RefreshCache()
                            Assert.All(reads, Sub(read) Assert.Null(read()))
                        End Using
                        ' Once the file is released, the same reads return 2, 3, 3, 2, 2 and 2
                        ' rows, so no failed read was kept as a loaded table.
                        Assert.Equal({2, 3, 3, 2, 2, 2}, reads.Select(Function(read) read().Rows.Count))
                    End Sub)
    End Sub

    <Fact>
    Public Sub ARecordIsNotEqualToNothing()
        Dim rec As New MasterfileRecordBase(New PERPAY.LOCATION(""))
        ' Comparing with Nothing gives False with the record on either side of = and through
        ' Equals.
        Assert.False(rec = Nothing)
        Assert.False(Nothing = rec)
        Assert.False(rec.Equals(Nothing))
    End Sub
End Class
