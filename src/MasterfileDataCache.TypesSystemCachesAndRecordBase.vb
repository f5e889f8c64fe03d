Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase

Partial Public NotInheritable Class MasterfileDataCache

    ''' <summary>
    ''' Holds only TableCount, so code that takes this interface can read that count from any
    ''' implementing cache and nothing else.
    ''' </summary>
    Public Interface IMasterfileDataCache
        ReadOnly Property TableCount As Integer
    End Interface

    ''' <summary>
    ''' Code, Description and PKOnly are aliases with the same underlying values as CodeFirst and
    ''' NameFirst (0 and 1). A check such as display = DisplayMode.CodeFirst in PopulateComboBox is
    ''' therefore also true for Code and PKOnly, and Description behaves exactly as NameFirst.
    ''' </summary>
    Public Enum DisplayMode
        CodeFirst
        NameFirst
        Code = CodeFirst
        Description = NameFirst
        PKOnly = CodeFirst
    End Enum

    ''' <summary>
    ''' Key and ByPK share the value of ByCode, and Description shares ByName. PopulateComboBox
    ''' sorts by the name column only when the mode equals ByName, so ByName and Description sort by
    ''' name and every other value sorts by the code column.
    ''' </summary>
    Public Enum MasterfileSortMode
        ByCode
        ByName
        Key = ByCode
        Description = ByName
        ByPK = ByCode
    End Enum

    ''' <summary>
    ''' The members take the implicit values 0 to 4 in declaration order. Adding a member anywhere
    ''' but the end renumbers the later ones for any code that stores or compares the numbers.
    ''' </summary>
    Public Enum MasterfileType
        Generic
        DistrictDriven
        DistrictYearDriven
        YearDriven
        CodeDriven
    End Enum

#Region " Masterfile Caching "

#Region " Caching for moved masterfiles "

#Region " PERPAY_M_DICTIONARY_CACHE "
    ''' <summary>
    ''' Each cache passes itself as the first type argument, so its generic base is a distinct
    ''' closed type. Shared members of that base, such as the DateTimeStamp set through
    ''' MasterfileBaseClass(Of ..., ...) in ProcessGetScheduleRecords, are therefore kept separately
    ''' for every cache. The second argument is the record type whose public fields the spec names.
    ''' </summary>
    Public Class PERPAY_M_DICTIONARY_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            PERPAY_M_DICTIONARY_CACHE,
           TELTANORSystem.Databases.PERPAY.M_DICTIONARY)

        ''' <summary>
        ''' Code-driven caches leave both the district and year field names empty. Where those names
        ''' are empty the district and year lookups are skipped, as in ProcessGetScheduleRecords, so
        ''' those columns stay blank.
        ''' </summary>
        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' The named fields are found by reflection with GetField, which is case-sensitive,
                ' so each name must match a public field of the record type exactly. Where codes
                ' are padded as in ProcessGetScheduleRecords, size 16 with a space on the right
                ' turns "PAYRATE" into "PAYRATE" followed by 9 spaces.
                Return New MasterfileCodeSpec(
                    16, 'Size
                    " "c, 'Pad char
                    True, 'Pad right
                    "MdcFieldName", 'Method 1,
                    "MdcName", 'Method 2,
                    "", 'Method 3,
                    "", 'Method 4,
                    "Dictionary") 'Desc
            End Get
        End Property

    End Class
#End Region

#Region " PERPAY_M_WORKSHIFT_CACHE "
    ''' <summary>
    ''' District-driven caches in this file supply a district field name and leave the year name
    ''' empty. The district-year-driven ones further down supply both.
    ''' </summary>
    Public Class PERPAY_M_WORK_SHIFT_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of
            PERPAY_M_WORK_SHIFT_CACHE,
            TELTANORSystem.Databases.PERPAY.M_WORK_SHIFT)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    2, 'Size
                    " "c, 'Pad char
                    True, 'Pad right
                    "Code", 'Method 1,
                    "Name", 'Method 2,
                    "Dist", 'Method 3,
                    "", 'Method 4,
                    "Work Shift") 'Desc
            End Get
        End Property

    End Class
#End Region

#Region " PERPAY_M_REFUSAL_REASON_CACHE "
    Public Class PERPAY_M_REFUSAL_REASON_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of
            PERPAY_M_REFUSAL_REASON_CACHE,
            TELTANORSystem.Databases.PERPAY.M_REFUSAL_REASON)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    2, 'Size
                    " "c, 'Pad char
                    True, 'Pad right
                    "Code", 'Method 1,
                    "Name", 'Method 2,
                    "Dist", 'Method 3,
                    "", 'Method 4,
                    "Refusal Reason") 'Desc
            End Get
        End Property

    End Class
#End Region

#Region " PERPAY_M_TEST_MASTER_CACHE "
    Public Class PERPAY_M_TEST_MASTER_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of
            PERPAY_M_TEST_MASTER_CACHE,
            TELTANORSystem.Databases.PERPAY.M_TEST_MASTER)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    2, 'Size
                    " "c, 'Pad char
                    True, 'Pad right
                    "Code", 'Method 1,
                    "Name", 'Method 2,
                    "Dist", 'Method 3,
                    "", 'Method 4,
                    "Test Master") 'Desc
            End Get
        End Property

    End Class
#End Region

#Region " PERPAY_PROG_OPTION_CACHE "
    Public Class PERPAY_PROG_OPTION_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of
            PERPAY_PROG_OPTION_CACHE,
            TELTANORSystem.Databases.PERPAY.PROG_OPTION)

        ''' <summary>
        ''' ProgName is the code and ParmData the description, so the name shown for each entry is
        ''' its parameter data. PadRight never cuts, so a program name longer than 6 characters is
        ''' kept whole.
        ''' </summary>
        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    6, 'Size
                    " "c, 'Pad char
                    True, 'Pad right
                    "ProgName", 'Method 1,
                    "ParmData", 'Method 2,
                    "DiNo", 'Method 3,
                    "", 'Method 4,
                    "Program Option") 'Desc
            End Get
        End Property

    End Class
#End Region

#End Region

#Region " QSSCUSTM caches "
    ''' <summary>
    ''' DistNo is used as the code here rather than as a district filter, because this cache is
    ''' code-driven. With size 2 and right padding, district "5" becomes "5 ".
    ''' </summary>
    Public Class QSSCUSTM_DISTRICT_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            QSSCUSTM_DISTRICT_CACHE,
            TELTANORSystem.Databases.QSSCUSTM.DISTRICT)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    2, 'Size
                    " "c, 'Pad char
                    True, 'Pad right
                    "DistNo", 'Method 1
                    "Description", 'Method 2
                    "", 'Method 3
                    "", 'Method 4
                    "District") 'Desc
            End Get
        End Property
    End Class

    ''' <summary>
    ''' True in the third position gives right padding, as in the specs labelled Pad right above. At
    ''' size 8, program "AB" becomes "AB" plus six spaces.
    ''' </summary>
    Public Class QSSCUSTM_USERSEC256_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            QSSCUSTM_USERSEC256_CACHE,
            TELTANORSystem.Databases.QSSCUSTM.USERSEC256)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    8, 'size
                    " "c, 'pad char
                    True, ' pad left
                    "Program", 'method 1
                    "Parms", 'method 2
                    "", 'method 3
                    "", 'method 4
                    "Usersec") 'desc
            End Get
        End Property

    End Class
#End Region

#Region " STRSYS caches "
    Public Class STRSYS_STOCK_CLASS_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of
            STRSYS_STOCK_CLASS_CACHE,
            TELTANORSystem.Databases.STRSYS.STOCK_CLASS)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    2, 'Size
                    " "c, 'PadChar
                    True, 'PadLeft
                    "No", 'Method1Name
                    "Name", 'Method2Name
                    "DiNo", 'Method3Name
                    "", 'Method4Name
                    "Stock Classes") 'Desc
            End Get
        End Property

    End Class

#Region " STOCK_SITE "
    Public Class STRSYS_SITE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of
            STRSYS_SITE_CACHE,
            TELTANORSystem.Databases.STRSYS.SITE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    4, 'Size
                    " "c, 'PadChar
                    True, 'PadLeft
                    "No", 'Method1Name
                    "Name", 'Method2Name
                    "DiNo", 'Method3Name
                    "", 'Method4Name
                    "Sites") 'Desc
            End Get
        End Property

    End Class
#End Region

    Public Class STRSYS_WAREHOUSE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of
            STRSYS_WAREHOUSE_CACHE,
            TELTANORSystem.Databases.STRSYS.WAREHOUSE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    2, 'Size
                    " "c, 'PadChar
                    True, 'PadLeft
                    "No", 'Method1Name
                    "Name", 'Method2Name
                    "DiNo", 'Method3Name
                    "", 'Method4Name
                    "Warehouses") 'Desc
            End Get
        End Property

    End Class

    ''' <summary>
    ''' DiNo and YrNo fill the district and year columns of each row. The code SiNo is padded to 4,
    ''' and WhouseNo supplies the description text.
    ''' </summary>
    Public Class STRSYS_WHOUSE_SITE_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of
            STRSYS_WHOUSE_SITE_CACHE,
            TELTANORSystem.Databases.STRSYS.WHOUSE_SITE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    4, 'Size
                    " "c, 'PadChar
                    True, 'PadLeft
                    "SiNo", 'Method1Name
                    "WhouseNo", 'Method2Name
                    "DiNo", 'Method3Name
                    "YrNo", 'Method4Name
                    "Warehouse Site Parameters") 'Desc
            End Get
        End Property

    End Class

    Public Class STRSYS_WHOUSE_LOCATOR_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of
            STRSYS_WHOUSE_LOCATOR_CACHE,
            TELTANORSystem.Databases.STRSYS.WHOUSE_LOCATOR)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' At size 8 with right padding, a locator "A1" is stored as "A1" plus six spaces.
                ' A lookup that compares codes must pad the same way to match.
                Return New MasterfileCodeSpec(
                    8, 'Size
                    " "c, 'PadChar
                    True, 'PadLeft
                    "No", 'Method1Name
                    "Name", 'Method2Name
                    "DiNo", 'Method3Name
                    "", 'Method4Name
                    "Warehouse Locators") 'Desc
            End Get
        End Property

    End Class

    Public Class STRSYS_STORES_SYSTEM_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of
            STRSYS_STORES_SYSTEM_CACHE,
            TELTANORSystem.Databases.STRSYS.STORES_SYSTEM)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    2, 'Size
                    " "c, 'PadChar
                    True, 'PadLeft
                    "WhNo", 'Method1Name
                    "", 'Method2Name
                    "DiNo", 'Method3Name
                    "YrNo", 'Method4Name
                    "Stores System") 'Desc
            End Get
        End Property

    End Class

    Public Class STRSYS_STOCK_SITE_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of
            STRSYS_STOCK_SITE_CACHE,
            TELTANORSystem.Databases.STRSYS.STOCK_SITE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                    4, 'Size
                    " "c, 'PadChar
                    True, 'PadLeft
                    "No", 'Method1Name
                    "SkNo", 'Method2Name
                    "DiNo", 'Method3Name
                    "YrNo", 'Method4Name
                    "Stock Site Parameters") 'Desc
            End Get
        End Property

    End Class

#End Region

#Region " SYSCTL caches "
    Public Class SYSCTL_D_USER_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_D_USER_CACHE,
            TELTANORSystem.Databases.SYSCTL.D_USER)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' With size 30, user ids are padded to 30 characters, so "USER1" becomes "USER1"
                ' plus 25 spaces. UsUserUser supplies the description column.
                Return New MasterfileCodeSpec(
                    30, 'Size
                    " "c, 'PadChar
                    True, 'PadLeft
                    "UserId", 'Method1Name
                    "UsUserUser", 'Method2Name
                    "", 'Method3Name
                    "", 'Method4Name
                    "User") 'Desc
            End Get
        End Property

    End Class

    Public Class SYSCTL_D_USER_CLASS_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_D_USER_CLASS_CACHE,
            TELTANORSystem.Databases.SYSCTL.D_USER_CLASS)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                30, 'Size
                " "c, 'PadChar
                True, 'PadLeft
                "UciUserId", 'Method1Name
                "UciClassId", 'Method2Name
                "", 'Method3Name
                "", 'Method4Name
                "User Class") 'Desc
            End Get
        End Property

    End Class

    Public Class SYSCTL_D_APPLICATION_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_D_APPLICATION_CACHE,
            TELTANORSystem.Databases.SYSCTL.D_APPLICATION)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                16, 'Size
                " "c, 'PadChar
                True, 'PadLeft
                "AppId", 'Method1Name
                "Desc", 'Method2Name
                "", 'Method3Name
                "", 'Method4Name
                "Application") 'Desc
            End Get
        End Property

    End Class

    Public Class SYSCTL_D_TASK_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_D_TASK_CACHE,
            TELTANORSystem.Databases.SYSCTL.D_TASK)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                16, 'Size
                " "c, 'PadChar
                True, 'PadLeft
                "TiAppId", 'Method1Name
                "TiModId", 'Method2Name
                "", 'Method3Name
                "", 'Method4Name
                "Task") 'Desc
            End Get
        End Property

    End Class

    Public Class SYSCTL_D_CTL_OPTION_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_D_CTL_OPTION_CACHE,
            TELTANORSystem.Databases.SYSCTL.D_CTL_OPTION)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                8, 'Size
                " "c, 'PadChar
                True, 'PadLeft
                "UserUser", 'Method1Name
                "UserAcct", 'Method2Name
                "", 'Method3Name
                "", 'Method4Name
                "Control Option") 'Desc
            End Get
        End Property

    End Class

    Public Class SYSCTL_M_MASTERFILES_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_M_MASTERFILES_CACHE,
            TELTANORSystem.Databases.SYSCTL.M_MASTERFILES)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' The arguments follow the same order as the labelled specs: size 24, space pad,
                ' right padding, code field Mfkey, description field Desc, empty district and year
                ' names, then the display description.
                Return New MasterfileCodeSpec(
                24,
                " "c,
                True,
                "Mfkey",
                "Desc",
                "",
                "",
                "Master Files")
            End Get
        End Property

    End Class

    Public Class SYSCTL_M_CLASS_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_M_CLASS_CACHE,
            TELTANORSystem.Databases.SYSCTL.M_CLASS)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                30, 'Size
                " "c, 'PadChar
                True, 'PadLeft
                "ClassId", 'Method1Name
                "Desc", 'Method2Name
                "", 'Method3Name
                "", 'Method4Name
                "Class") 'Desc
            End Get
        End Property

    End Class

    Public Class SYSCTL_D_MENU_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_D_MENU_CACHE,
            TELTANORSystem.Databases.SYSCTL.D_MENU)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                48, 'Size
                " "c, 'PadChar
                True, 'PadLeft
                "MenuId", 'Method1Name
                "Desc", 'Method2Name
                "", 'Method3Name
                "", 'Method4Name
                "Menu") 'Desc
            End Get
        End Property

    End Class

    Public Class SYSCTL_D_ACC_MODULE_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_D_ACC_MODULE_CACHE,
            TELTANORSystem.Databases.SYSCTL.D_ACC_MODULE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' CmiClassId is the code and CmiModId fills the description, so the name-first
                ' display shows the module id followed by the class id in parentheses.
                Return New MasterfileCodeSpec(
                16, 'Size
                " "c, 'PadChar
                True, 'PadLeft
                "CmiClassId", 'Method1Name
                "CmiModId", 'Method2Name
                "", 'Method3Name
                "", 'Method4Name
                "Module") 'Desc
            End Get
        End Property

    End Class

    Public Class SYSCTL_D_MODULE_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_D_MODULE_CACHE,
            TELTANORSystem.Databases.SYSCTL.D_MODULE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                20, 'Size
                " "c, 'PadChar
                True, 'PadLeft
                "MiModId", 'Method1Name
                "Desc", 'Method2Name
                "", 'Method3Name
                "", 'Method4Name
                "Module") 'Desc
            End Get
        End Property

    End Class

    Public Class SYSCTL_D_ACC_USER_MOD_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of
            SYSCTL_D_ACC_USER_MOD_CACHE,
            TELTANORSystem.Databases.SYSCTL.D_ACC_USER_MOD)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                30, 'Size
                " "c, 'PadChar
                True, 'PadLeft
                "UmiUserId", 'Method1Name
                "UmiAppId", 'Method2Name
                "", 'Method3Name
                "", 'Method4Name
                "User Module") 'Desc
            End Get
        End Property

    End Class

#End Region

#Region " PERPAY Database "
    Public Class PERPAY_M_ABT_AC_SCHED_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(
            Of PERPAY_M_ABT_AC_SCHED_CACHE,
                TELTANORSystem.Databases.PERPAY.M_ABT_AC_SCHED)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' The pad character and the padding flag share one line here. The space is the pad
                ' character and True is the right-padding flag.
                Return New MasterfileCodeSpec(
                2, 'Size 
                " "c, True, 'PadChar PadLeft
                "AcsCode", 'Method1Name
                "AcsName", 'Method2Name
                "AcsDiNo", 'Method3Name
                "", 'Method4Name
                "Accrual Schedule") 'Desc
            End Get
        End Property

    End Class

    Public Class PERPAY_M_ABT_AC_RULES_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_ABT_AC_RULES_CACHE,
                                                      TELTANORSystem.Databases.PERPAY.M_ABT_AC_RULES)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' AcrLvg is the code and AcrSy fills the description. AcrDiNo is the district
                ' field used to fill the district column.
                Return New MasterfileCodeSpec(
                2, 'Size 
                " "c, True, 'PadChar PadLeft
                "AcrLvg", 'Method1Name
                "AcrSy", 'Method2Name
                "AcrDiNo", 'Method3Name
                "", 'Method4Name
                "Accrual Rules") 'Desc
            End Get
        End Property

    End Class

    Public Class PERPAY_M_ABT_INDICES_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_ABT_INDICES_CACHE,
                                                      TELTANORSystem.Databases.PERPAY.M_ABT_INDICES)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                2, 'Size 
                " "c, True, 'PadChar PadLeft
                "AbiLeaveGroup", 'Method1Name
                "AbiArNo", 'Method2Name
                "AbiDiNo", 'Method3Name
                "", 'Method4Name
                "Accrual Indices") 'Desc
            End Get
        End Property

    End Class

    Public Class PERPAY_M_ABT_ROLL_CODE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_ABT_ROLL_CODE_CACHE,
                                                      TELTANORSystem.Databases.PERPAY.M_ABT_ROLL_CODE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                2, 'Size 
                " "c, True, 'PadChar PadLeft
                "RocCode", 'Method1Name
                "RocName", 'Method2Name
                "RocDiNo", 'Method3Name
                "", 'Method4Name
                "Roll Codes") 'Desc
            End Get
        End Property

    End Class

    Public Class PERPAY_M_FTE_TABLE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_FTE_TABLE_CACHE,
                                                      TELTANORSystem.Databases.PERPAY.M_FTE_TABLE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(
                2, 'Size 
                " "c, True, 'PadChar PadLeft
                "FteCode", 'Method1Name
                "", 'Method2Name
                "FteDiNo", 'Method3Name
                "", 'Method4Name
                "FTE Allocation Table") 'Desc
            End Get
        End Property

    End Class

#End Region

#End Region

End Class

''' <summary>
''' Wraps one IMasterfileRetriever value, which both holds the record data and converts it to and
''' from text in the format given by EntryPoint.MFSocketProxy.ServerDataType. Identity for equality
''' and sorting comes from the overridable DatabaseName, RecordName and Key. Per-record rights live
''' in Access.
''' </summary>
<Serializable()> _
Public Class MasterfileRecordBase
    Implements ICloneable
    Implements IEquatable(Of MasterfileRecordBase)
    Implements IComparer(Of MasterfileRecordBase)

#Region " MasterfileRecordAccess class "
    ''' <summary>
    ''' Carries four independent Boolean rights for one record. Nothing here checks them; the
    ''' settings only take effect where other code reads them.
    ''' </summary>
    <Serializable()> _
    Public Class MasterfileRecordAccess
        ''' <summary>
        ''' The parameterless form grants all four rights.
        ''' </summary>
        Public Sub New()
            _InspectAccess = True
            _ChangeAccess = True
            _AddAccess = True
            _DeleteAccess = True
        End Sub

        ''' <summary>
        ''' VB names are not case-sensitive, so _InspectAccess and _inspectAccess are the same
        ''' field. The True defaults are overwritten straight after by the property setters, so
        ''' New(False) ends with every right False.
        ''' </summary>
        Public Sub New(access As Boolean)
            _InspectAccess = True
            _ChangeAccess = True
            _AddAccess = True
            _DeleteAccess = True

            Me.InspectAccess = access
            Me.ChangeAccess = access
            Me.AddAccess = access
            Me.DeleteAccess = access
        End Sub

        ''' <summary>
        ''' Each right is set from its own argument. For example, New(True, False, False, False)
        ''' gives a record that may be inspected but not changed, added or deleted.
        ''' </summary>
        Public Sub New(inspectAccess As Boolean,
                       changeAccess As Boolean,
                       addAccess As Boolean,
                       deleteAccess As Boolean)

            _InspectAccess = True
            _ChangeAccess = True
            _AddAccess = True
            _DeleteAccess = True

            Me.InspectAccess = inspectAccess
            Me.ChangeAccess = changeAccess
            Me.AddAccess = addAccess
            Me.DeleteAccess = deleteAccess
        End Sub

        ''' <summary>
        ''' The setter has no checks and accepts any value at any time, so rights can change after
        ''' the object is built. The same holds for the other three rights.
        ''' </summary>
        Private _inspectAccess As Boolean
        Public Property InspectAccess As Boolean
            Get
                Return _inspectAccess
            End Get
            Set(value As Boolean)
                _inspectAccess = value
            End Set
        End Property

        Private _changeAccess As Boolean
        Public Property ChangeAccess As Boolean
            Get
                Return _changeAccess
            End Get
            Set(value As Boolean)
                _changeAccess = value
            End Set
        End Property

        Private _addAccess As Boolean
        Public Property AddAccess As Boolean
            Get
                Return _addAccess
            End Get
            Set(value As Boolean)
                _addAccess = value
            End Set
        End Property

        Private _deleteAccess As Boolean
        Public Property DeleteAccess As Boolean
            Get
                Return _deleteAccess
            End Get
            Set(value As Boolean)
                _deleteAccess = value
            End Set
        End Property

    End Class
#End Region

    ''' <summary>
    ''' This constructor is private, so outside code must pass a retriever to build a record. Value
    ''' can still become Nothing later through its public setter.
    ''' </summary>
    Private Sub New()
    End Sub
    Public Sub New(val As IMasterfileRetriever)
        Me.Value = val
    End Sub
    ''' <summary>
    ''' val is used first as the parser: its StringToObject turns str into a new object in the
    ''' server data format, which then replaces val as Value. val must not be Nothing, or the call
    ''' on it throws.
    ''' </summary>
    Public Sub New(val As IMasterfileRetriever, str As String)
        MyClass.New(val)
        Me.Value = CType(Me.Value.StringToObject(str, EntryPoint.MFSocketProxy.ServerDataType), IMasterfileRetriever)
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no Value. Otherwise it returns the runtime type, which may be
    ''' more derived than IMasterfileRetriever.
    ''' </summary>
    Public ReadOnly Property DataType As Type
        Get
            If Value Is Nothing Then Return Nothing

            Return Value.GetType()
        End Get
    End Property

    Public ReadOnly Property Size As Integer
        Get
            ' Return Nothing in an Integer property yields 0, so a record with no Value reports a
            ' size of 0.
            If Value Is Nothing Then Return Nothing

            Dim objectType As Type = Value.GetType()
            ' The runtime type of Value must declare a public shared GetSize method. If it has
            ' none, GetMethod returns Nothing and the Invoke call below throws.
            Dim getSizeMethod As Reflection.MethodInfo = objectType.GetMethod("GetSize",
                                                                              Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)

            ' GetSize receives the current server data type. The size is looked up by reflection
            ' on every read, and each ParseMultiple call reads it once.
            Dim params As Object() = New Object() {EntryPoint.MFSocketProxy.ServerDataType}
            Return CInt(getSizeMethod.Invoke(Nothing, params))
        End Get
    End Property

    ''' <summary>
    ''' Value doubles as the record data and as the parser used by Parse and ParseMultiple. While it
    ''' is Nothing, ToString, Parse and both ParseMultiple overloads return Nothing.
    ''' </summary>
    Public Property Value As IMasterfileRetriever
    ''' <summary>
    ''' The base record has no display text. Derived types override this to supply one.
    ''' </summary>
    Public Overridable ReadOnly Property DisplayDesc As String
        Get
            Return String.Empty
        End Get
    End Property

    Private _databaseName As String = Nothing
    Public Overridable ReadOnly Property DatabaseName As String
        Get
            Return _databaseName
        End Get
    End Property

    Private _recordName As String = Nothing
    ''' <summary>
    ''' Together with DatabaseName and Key, this forms the identity that Equals compares. The base
    ''' returns its private field, so derived types override it to supply a value.
    ''' </summary>
    Public Overridable ReadOnly Property RecordName As String
        Get
            Return _recordName
        End Get
    End Property

    ''' <summary>
    ''' Key is the only value Compare uses, and it is the last part of the identity Equals builds.
    ''' </summary>
    Private _key As String = Nothing
    Public Overridable ReadOnly Property Key As String
        Get
            Return _key
        End Get
    End Property

    ''' <summary>
    ''' Each record gets its own access object that grants all four rights. Clone shares this object
    ''' with the copy instead of duplicating it.
    ''' </summary>
    Public Property Access As MasterfileRecordAccess = New MasterfileRecordBase.MasterfileRecordAccess()
    Public Property CellImage As Image = Nothing

    ''' <summary>
    ''' Pairs with Parse: the text written here through ObjectToString is what StringToObject reads
    ''' back, both using the same server data type.
    ''' </summary>
    Public Overrides Function ToString() As String
        If Me.Value Is Nothing Then Return Nothing

        ToString = Me.Value.ObjectToString(Me.Value, EntryPoint.MFSocketProxy.ServerDataType)
    End Function
    ''' <summary>
    ''' Replaces Value in place and returns this same instance, so every existing reference to the
    ''' record sees the new data. The current Value must be set, because it performs the parsing.
    ''' </summary>
    Public Function Parse(str As String) As MasterfileRecordBase
        If Me.Value Is Nothing Then Return Nothing

        Me.Value = CType(Me.Value.StringToObject(str, EntryPoint.MFSocketProxy.ServerDataType), IMasterfileRetriever)
        Return Me
    End Function

    ''' <summary>
    ''' Me.Value acts only as a template for parsing; this record itself is left unchanged. The text
    ''' is cut into pieces of Size characters, so with a Size of 100 a 300-character string yields
    ''' three records.
    ''' </summary>
    Public Function ParseMultiple(str As String) As MasterfileRecordBase()
        If Me.Value Is Nothing Then Return Nothing

        Dim splits As String() = SplitStringIntoFixedSizeStringArray(str, Size)
        ' A split that gives Nothing and one that gives no pieces both return Nothing rather than
        ' an empty array, so callers must check for Nothing.
        If splits Is Nothing Then Return Nothing
        If splits.Length <= 0 Then Return Nothing

        ' Create new record base array to hold multiple records
        Dim mRecords(splits.Length - 1) As MasterfileRecordBase
        Dim mCounter = 0

        ' Enumerate through strings in the splits array and create new records from the data
        For Each recordData In splits
            Dim recordValue As IMasterfileRetriever = Me.Value.StringToObject(recordData, EntryPoint.MFSocketProxy.ServerDataType)
            ' The new records come from the public constructor only. They get default full access
            ' and no image, and carry over nothing from this record's Access or CellImage.
            mRecords(mCounter) = New MasterfileRecordBase(recordValue)
            mCounter += 1
        Next

        Return mRecords
    End Function
    ''' <summary>
    ''' Works like the single-string overload, except the input array goes to SplitRecords together
    ''' with the record size. A Nothing array returns Nothing before Value is checked.
    ''' </summary>
    Public Function ParseMultiple(str() As String) As MasterfileRecordBase()
        If str Is Nothing Then Return Nothing
        If Me.Value Is Nothing Then Return Nothing

        Dim splits As String() = SplitRecords(str, Size)
        If splits Is Nothing Then Return Nothing
        If splits.Length <= 0 Then Return Nothing

        ' Create new record base array to hold multiple records
        Dim mRecords(splits.Length - 1) As MasterfileRecordBase
        Dim mCounter = 0

        ' Enumerate through strings in the splits array and create new records from the data
        For Each recordData In splits
            Dim recordValue As IMasterfileRetriever = Me.Value.StringToObject(recordData, EntryPoint.MFSocketProxy.ServerDataType)
            mRecords(mCounter) = New MasterfileRecordBase(recordValue)
            mCounter += 1
        Next

        Return mRecords
    End Function

#Region " Clone interface "
    ''' <summary>
    ''' MemberwiseClone is shallow: the copy shares Value, Access and CellImage with the original.
    ''' For example, setting the clone's Access.AddAccess to False also removes that right from the
    ''' original.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Clone = Me.MemberwiseClone()
    End Function
#End Region

#Region " IComparer "
    ''' <summary>
    ''' Orders records by Key alone using String.Compare, which is culture-aware and case-sensitive;
    ''' a Nothing key sorts before any other key. Neither argument may be Nothing, because Key is
    ''' read from both.
    ''' </summary>
    Public Overridable Function Compare(x As MasterfileRecordBase,
                                        y As MasterfileRecordBase) As Integer Implements IComparer(Of MasterfileRecordBase).Compare
        Return String.Compare(x.Key, y.Key)
    End Function
#End Region

#Region " IEquatable "
    ''' <summary>
    ''' Two records are equal when database name, record name and key, joined with dots, match;
    ''' Value is not compared. The &amp; operator treats Nothing as an empty string, so a Nothing
    ''' key equals an empty key.
    ''' </summary>
    Public Overloads Function Equals(other As MasterfileRecordBase) As Boolean Implements IEquatable(Of MasterfileRecordBase).Equals
        If other Is Nothing Then Return False
        Dim thisDBR As String = Me.DatabaseName & "." & Me.RecordName & "." & Me.Key
        Dim otherDBR As String = other.DatabaseName & "." & other.RecordName & "." & other.Key

        Return thisDBR = otherDBR
    End Function

    ''' <summary>
    ''' this is checked for Nothing first, so Nothing = Nothing is True and Nothing = record is
    ''' False without calling Equals on a null reference. record = Nothing reaches Equals, which
    ''' returns False.
    ''' </summary>
    Public Overloads Shared Operator =(this As MasterfileRecordBase,
                                       other As MasterfileRecordBase) As Boolean
        If this Is Nothing Then Return other Is Nothing
        Return this.Equals(other)
    End Operator

    ''' <summary>
    ''' Defined as the negation of =, so it follows the same Nothing handling: Nothing &lt;&gt;
    ''' Nothing is False.
    ''' </summary>
    Public Overloads Shared Operator <>(this As MasterfileRecordBase,
                                        other As MasterfileRecordBase) As Boolean
        Return Not this = other
    End Operator
#End Region

End Class
