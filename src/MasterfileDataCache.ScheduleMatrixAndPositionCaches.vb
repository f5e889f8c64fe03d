' Defines cached lookup tables for payroll masterfile records, each a nested class of
' MasterfileDataCache built on a generic district-year, district or code-driven base and supplying
' a MasterfileCodeSpec that names its code, description, district and year fields plus padding.
' The schedule-standard cache reacts to server messages by status: "00" and "01" keep the shared
' _IsProcessing flag set, "02" slices fixed-size records out of the payload into rows of
' _resultDT, and "03" stores a timestamp and clears the flag. Its timeout handler detaches both
' handlers and clears the flag. The matrix and range-definition caches make sure the district-year
' table is loaded into the singleton's DataSet, filter it, and bind a copy to a combo box; the
' matrix cache can also rebuild one record from its stored string.
Option Strict On

Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports System.Reflection
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports System.Runtime.CompilerServices
Imports TELTANORSystem.Databases

Partial Public NotInheritable Class MasterfileDataCache


#Region "Derived Classes"

    Partial Public Class PERPAY_D_PC_SCHEDULE_STANDARD_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_D_PC_SCHEDULE_STANDARD_CACHE, TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE)

        ''' <summary>
        ''' Handler for the server's process-command notifications; the status code decides whether
        ''' to wait, append records, or finish, and only "00" and "01" leave _IsProcessing True.
        ''' </summary>
        Private Shared Sub ProcessGetScheduleRecords(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
            Select Case MH.strStatus
                Case "00"
                    MasterfileDataCache._IsProcessing = True
                Case "01"
                    MasterfileDataCache._IsProcessing = True
                ' Just hold on until the next message comes through 
                ' Let the Timer determine if we are taking too long
                Case "02"
                    ' Strings.Mid is 1-based, so the first record starts at 1; with RecordSize 100
                    ' the third record is read from position 201.
                    Dim Offset As Integer = 1
                    Dim numRecs As Integer = CInt(MH.strNum_Recs)
                    If numRecs > 0 Then
                        For i As Integer = 1 To numRecs
                            Dim DllStringRec As String = Strings.Mid(strInfo, Offset, RecordSize)
                            Dim dataRecord As TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE = GetDLLObjectFromString(DllStringRec)
                            ' Only model "00" records become rows; the others are still stepped
                            ' over by the offset increment below.
                            If dataRecord.ModelNo = "00" Then
                                Dim NewRow As DataRow = _resultDT.NewRow()
                                ' Code, description, district and year are read by reflection, so
                                ' the names in CodeSpec must match public fields of the record
                                ' type.
                                Dim CodeValue As Object = dataRecord.GetType().GetField(CodeSpec.CodeFieldName).GetValue(dataRecord)
                                Dim DescValue As Object = dataRecord.GetType().GetField(CodeSpec.DescFieldName).GetValue(dataRecord)
                                Dim DistValue As Object = Nothing
                                ' An empty district or year field name leaves that column as an
                                ' empty string rather than reading any field.
                                If CodeSpec.DistFieldName <> "" Then
                                    DistValue = dataRecord.GetType().GetField(CodeSpec.DistFieldName).GetValue(dataRecord)
                                End If
                                Dim YearValue As Object = Nothing
                                If CodeSpec.YearFieldName <> "" Then
                                    YearValue = dataRecord.GetType().GetField(CodeSpec.YearFieldName).GetValue(dataRecord)
                                End If
                                Dim strCodeValue As String = String.Empty
                                Dim strDescValue As String = String.Empty
                                Dim strDistValue As String = String.Empty
                                Dim strYearValue As String = String.Empty
                                If CodeValue IsNot Nothing Then strCodeValue = CodeValue.ToString()
                                If DescValue IsNot Nothing Then strDescValue = DescValue.ToString()
                                If DistValue IsNot Nothing Then strDistValue = DistValue.ToString()
                                If YearValue IsNot Nothing Then strYearValue = YearValue.ToString()
                                ' Padding makes codes sort and match at a fixed width: with
                                ' CodeLength 4 and a space pad on the right, "AB" becomes "AB  "
                                ' and displays as "AB   - Desc"; with a "0" pad on the left it
                                ' becomes "00AB".
                                If CodePadRight Then
                                    NewRow(STR_ComboCode) = strCodeValue.PadRight(CodeLength, CodePaddingChar)
                                    NewRow(STR_DisplayCodeFirst) = strCodeValue.PadRight(CodeLength, CodePaddingChar) & " - " & strDescValue
                                Else
                                    NewRow(STR_ComboCode) = strCodeValue.PadLeft(CodeLength, CodePaddingChar)
                                    NewRow(STR_DisplayCodeFirst) = strCodeValue.PadLeft(CodeLength, CodePaddingChar) & " - " & strDescValue
                                End If

                                NewRow(STR_ComboName) = strDescValue
                                ' The name-first display uses the unpadded code, e.g. "Desc (AB)".
                                NewRow(STR_DisplayNameFirst) = strDescValue & " (" & strCodeValue & ")"
                                NewRow(STR_GetAllDist) = strDistValue
                                NewRow(STR_GetAllYear) = strYearValue
                                ' Keeps the raw fixed-width slice so a single record can later be
                                ' rebuilt with GetDLLObjectFromString, as GetARecordAsDLL does.
                                NewRow(STR_DllRecord) = DllStringRec
                                ' Every other public field of the record is copied into a column
                                ' of the same name, so _resultDT must already have a column for
                                ' each one.
                                Dim fields() As FieldInfo = RecordDataType.GetFields()
                                Dim fieldType As Type = Nothing
                                If fields IsNot Nothing Then
                                    For Each nextField In fields
                                        Select Case nextField.Name
                                            ' Tag, ExtraData and IsDirty are not copied into the
                                            ' table.
                                            Case "Tag"
                                                Continue For
                                            Case "ExtraData"
                                                Continue For
                                            Case "IsDirty"
                                                Continue For
                                        End Select
                                        fieldType = nextField.FieldType
                                        ' Arrays are flattened into numbered columns: a field Amt
                                        ' with three elements fills Amt_1, Amt_2 and Amt_3.
                                        If fieldType.IsArray Then
                                            Try
                                                ' A null array or a missing numbered column throws
                                                ' here; the exception is swallowed, so the remaining
                                                ' elements of that field are left unset while the
                                                ' row is still added.
                                                Dim valueArray As Array = CType(nextField.GetValue(dataRecord), Array)
                                                Dim len As Integer = valueArray.Length
                                                For J As Integer = 0 To len - 1
                                                    NewRow(nextField.Name & "_" & (J + 1).ToString()) = valueArray.GetValue(J)
                                                Next
                                            Catch ex As Exception
                                                'Rollup pointers are not hooked up
                                            End Try

                                        Else
                                            NewRow(nextField.Name) = nextField.GetValue(dataRecord)
                                        End If
                                    Next
                                End If

                                _resultDT.Rows.Add(NewRow)
                            End If
                            ' Advances by RecordSize for every record, filtered or not, so the
                            ' next slice stays aligned.
                            Offset += RecordSize
                        Next
                    End If
                Case "03"
                    Try
                        ' Substring is 0-based, so this takes 16 characters starting at the 65th;
                        ' if strInfo is too short the exception is swallowed and the stored
                        ' timestamp keeps its old value.
                        MasterfileDataCache.MasterfileBaseClass(Of PERPAY_D_PC_SCHEDULE_STANDARD_CACHE, TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE).DateTimeStamp = strInfo.Substring(64, 16)
                    Catch ex As Exception
                    End Try
                    MasterfileDataCache._IsProcessing = False
                ' Status "04" and any unrecognised status end processing without touching the
                ' timestamp.
                Case "04"
                    MasterfileDataCache._IsProcessing = False
                Case Else
                    MasterfileDataCache._IsProcessing = False
            End Select
        End Sub

        ''' <summary>
        ''' Runs when the server times out; each step has its own Try so a failure in one still lets
        ''' the flag clear and the progress display close.
        ''' </summary>
        Private Shared Sub HandleScheduleTimeout(ByVal sender As Object)
            Try
                RemoveHandler EntryPoint.MFSCB.NotifyProcessCommand, AddressOf ProcessGetScheduleRecords
            Catch ex As Exception
            End Try
            Try
                RemoveHandler EntryPoint.MFSCB.NotifyServerTimeout, AddressOf HandleScheduleTimeout
            Catch ex As Exception
            End Try
            ' Clearing the flag lets anything waiting on _IsProcessing stop waiting even though no
            ' "03" arrived.
            MasterfileDataCache._IsProcessing = False
            Try
                TELTANORGlobal.CloseProgress()
            Catch ex As Exception
            End Try
        End Sub

    End Class

#End Region

End Class
Partial Public NotInheritable Class MasterfileDataCache

#Region "Derived Classes"
    ''' <summary>
    ''' Cache of salary schedule matrix entries, keyed by district and year, with its own combo
    ''' loader and single-record lookup.
    ''' </summary>
    Public Class PERPAY_D_SCHED_MATRIX_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_D_SCHED_MATRIX_CACHE, TELTANORSystem.Databases.PERPAY.D_SCHED_MATRIX)

        ''' <summary>
        ''' The code is the 4-character range padded right with spaces; no description field is
        ''' given, so the name columns come out empty.
        ''' </summary>
        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, " "c, True, "SsRange", "", "DiNo", "YrNo", "Salary Schedule Ranges/STD")
            End Get
        End Property

#Region "Custom Combobox Loader"
        ''' <summary>
        ''' Fills ctl with the rows of one salary schedule and model for a district and year; an
        ''' empty district or year returns without touching the control.
        ''' </summary>
        Public Overloads Shared Sub PopulateComboBox(ByVal dist As String, ByVal year As String, ByVal SalarySchedule As String, ByVal ModelNo As String, ByVal IncludeBlankLine As Boolean, Optional ByVal sortMode As MasterfileSortMode = MasterfileSortMode.ByCode, Optional ByVal display As DisplayMode = DisplayMode.CodeFirst, Optional ByRef ctl As TELTANORComboBox = Nothing)
            If String.IsNullOrEmpty(dist) Then Exit Sub
            If String.IsNullOrEmpty(year) Then Exit Sub
            Try
                Dim strDistFYKey As String = GetDistFYKey(dist, year)
                Dim DS As DataSet = _mySingleton._internalDS
                ' Loads the district-year table on first use, so later calls for the same key read
                ' from the cache.
                If Not DS.Tables.Contains(strDistFYKey) Then
                    _mySingleton.GetRecordsFromDatabaseForDistrictYear(dist, year)
                End If
                Dim dt As New DataTable
                ' Copy then Clear keeps the column schema without rows, so only the filtered rows
                ' are imported into an otherwise empty table.
                dt = _mySingleton._internalDS.Tables(strDistFYKey).Copy
                dt.Clear()
                ' Case-sensitive, so codes differing only in case sort and compare as distinct
                ' values in this table.
                dt.CaseSensitive = True
                Dim selectText = "SsDiNo= '" + dist + "'and SsYrNo= '" + year + "' and SsNo= '" + SalarySchedule + "' and SsModelNo= '" + ModelNo + "'"
                ' Filters the full cached table rather than the copy, which was just emptied.
                Dim rowstemp = _mySingleton._internalDS.Tables(strDistFYKey).Select(selectText)
                For Each row As DataRow In rowstemp
                    Try
                        ' A row that fails to import is skipped and the rest are still imported.
                        dt.ImportRow(row)
                    Catch ex As Exception
                    End Try
                Next
                ' The blank row has an empty code, so in an ascending code sort it comes first,
                ' letting the user choose nothing.
                If IncludeBlankLine Then
                    Dim NewRow As DataRow = dt.NewRow()
                    NewRow(STR_ComboCode) = ""
                    NewRow(STR_ComboName) = ""
                    NewRow(STR_DisplayCodeFirst) = ""
                    NewRow(STR_DisplayNameFirst) = ""
                    dt.Rows.Add(NewRow)
                End If
                Try
                    Dim SortString As String = ""
                    If sortMode = MasterfileSortMode.ByName Then
                        SortString = STR_ComboName
                    Else
                        SortString = STR_ComboCode
                    End If
                    dt.DefaultView.Sort = SortString & " ASC"
                Catch ex As Exception
                End Try
                ' Remembers the current selection so it can be restored after rebinding; if ctl is
                ' Nothing the exception is swallowed, and the binding below is skipped the same
                ' way.
                Dim SelText As String = ""
                Try
                    If Not IsNothing(ctl.SelectedValue) Then
                        SelText = ctl.SelectedValue.ToString
                    End If
                Catch ex As Exception
                End Try
                Try
                    With ctl
                        .DataSource = dt
                        If display = DisplayMode.CodeFirst Then .DisplayMember = STR_DisplayCodeFirst Else .DisplayMember = STR_DisplayNameFirst
                        .ValueMember = STR_ComboCode
                        ' Restores the earlier selection only if that code is still in the new
                        ' list; otherwise nothing matches.
                        .SelectedValue = SelText
                    End With
                Catch ex As Exception
                End Try
                DS = Nothing
            Catch ex As Exception
            End Try
     
        End Sub

#End Region
        ''' <summary>
        ''' Returns the matrix record for one district, year, schedule, range and model, or Nothing
        ''' if any key but Range is empty, nothing matches, or an exception occurs.
        ''' </summary>
        Public Shared Function GetARecordAsDLL(ByVal dist As String, ByVal year As String, ByVal SalarySchedule As String, ByVal Range As String, ByVal ModelNo As String) As PERPAY.D_SCHED_MATRIX
            Dim defaultValue As PERPAY.D_SCHED_MATRIX = Nothing
            If String.IsNullOrEmpty(dist) Then Return defaultValue
            If String.IsNullOrEmpty(year) Then Return defaultValue
            If String.IsNullOrEmpty(SalarySchedule) Then Return defaultValue
            If String.IsNullOrEmpty(ModelNo) Then Return defaultValue
            Try
                Dim strDistFYKey As String = GetDistFYKey(dist, year)
                Dim DS As DataSet = _mySingleton._internalDS
                If Not DS.Tables.Contains(strDistFYKey) Then
                    _mySingleton.GetRecordsFromDatabaseForDistrictYear(dist, year)
                End If
                ' Range is padded to 4 to match the right-padded stored code, e.g. "7" becomes "7
                ' "; a Nothing Range throws here and so yields Nothing.
                Dim selectText = "SsDiNo= '" + dist + "'and SsYrNo= '" + year + "' and SsNo= '" + SalarySchedule + "' and SSRange= '" + Range.PadRight(4, " "c) + "' and SsModelNo= '" + ModelNo + "'"
                Dim rows = DS.Tables(strDistFYKey).Select(selectText)
                If rows.Length > 0 Then
                    ' When several rows match, the first one returned by Select is used.
                    Return GetDLLObjectFromString(rows(0)(STR_DllRecord).ToString())
                End If
                DS = Nothing
            Catch ex As Exception
            End Try
            Return defaultValue
        End Function

    End Class

#End Region

End Class
Partial Public NotInheritable Class MasterfileDataCache

    ''' <summary>
    ''' District-only cache of freeze placement reasons: 2-character codes padded right with spaces,
    ''' with no year field.
    ''' </summary>
    Public Class PERPAY_M_FREEZE_SSR_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_FREEZE_SSR_CACHE, TELTANORSystem.Databases.PERPAY.M_FREEZE_SSR)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "FsrCode", "FsrName", "FsrDiNo", "", "Freeze Placement Reasons")
            End Get
        End Property

    End Class

End Class


Partial Public NotInheritable Class MasterfileDataCache

    ''' <summary>
    ''' District-year cache of standard authorized positions; 6-character codes are zero-padded on
    ''' the left, so "123" becomes "000123".
    ''' </summary>
    Public Class PERPAY_D_DIST_POSITION_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_D_DIST_POSITION_CACHE, TELTANORSystem.Databases.PERPAY.D_DIST_POSITION)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(6, "0"c, False, "Code", "Name", "Dist", "Year", "District Authorized Positions/STD")
            End Get
        End Property
    End Class
End Class

Partial Public NotInheritable Class MasterfileDataCache

    ''' <summary>
    ''' Same layout as the standard position cache but over the enhanced position records.
    ''' </summary>
    Public Class PERPAY_D_PC_POSITION_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_D_PC_POSITION_CACHE, TELTANORSystem.Databases.PERPAY.D_PC_POSITION)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(6, "0"c, False, "Code", "Name", "Dist", "Year", "District Authorized Positions/ENH")
            End Get
        End Property

    End Class
End Class
Partial Public NotInheritable Class MasterfileDataCache

#Region "Derived Classes"

    ''' <summary>
    ''' District-year cache of enhanced salary schedule range definitions, with a combo loader
    ''' filtered by schedule and model.
    ''' </summary>
    Public Class PERPAY_D_PC_RANGE_DEF_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_D_PC_RANGE_DEF_CACHE, TELTANORSystem.Databases.PERPAY.D_PC_RANGE_DEF)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, " "c, True, "PraRange", "PraName", "PraDist", "PraYrNo", "Salary Schedule Ranges/ENH")
            End Get
        End Property
#Region "Custom Combobox Loader"
        ''' <summary>
        ''' Works like the matrix cache's loader, but filters on the Pra-prefixed district, year,
        ''' schedule and model fields.
        ''' </summary>
        Public Overloads Shared Sub PopulateComboBox(ByVal dist As String, ByVal year As String, ByVal SalarySchedule As String, ByVal ModelNo As String, ByVal IncludeBlankLine As Boolean, Optional ByVal sortMode As MasterfileSortMode = MasterfileSortMode.ByCode, Optional ByVal display As DisplayMode = DisplayMode.CodeFirst, Optional ByRef ctl As TELTANORComboBox = Nothing)
            If String.IsNullOrEmpty(dist) Then Exit Sub
            If String.IsNullOrEmpty(year) Then Exit Sub
            Try
                Dim strDistFYKey As String = GetDistFYKey(dist, year)
                Dim DS As DataSet = _mySingleton._internalDS
                If Not DS.Tables.Contains(strDistFYKey) Then
                    _mySingleton.GetRecordsFromDatabaseForDistrictYear(dist, year)
                End If
                Dim dt As New DataTable
                dt = _mySingleton._internalDS.Tables(strDistFYKey).Copy
                dt.Clear()
                dt.CaseSensitive = True
                ' The filter uses PraDiNo while the CodeSpec names PraDist as the district field;
                ' both must be columns of the cached table.
                Dim selectText = "PraDiNo= '" + dist + "'and PraYrNo= '" + year + "' and PraSsNo= '" + SalarySchedule + "' and PraModelNo= '" + ModelNo + "'"
                Dim rowstemp = _mySingleton._internalDS.Tables(strDistFYKey).Select(selectText)
                For Each row As DataRow In rowstemp
                    Try
                        dt.ImportRow(row)
                    Catch ex As Exception
                    End Try
                Next
                If IncludeBlankLine Then
                    Dim NewRow As DataRow = dt.NewRow()
                    NewRow(STR_ComboCode) = ""
                    NewRow(STR_ComboName) = ""
                    NewRow(STR_DisplayCodeFirst) = ""
                    NewRow(STR_DisplayNameFirst) = ""
                    dt.Rows.Add(NewRow)
                End If
                Try
                    Dim SortString As String = ""
                    If sortMode = MasterfileSortMode.ByName Then
                        SortString = STR_ComboName
                    Else
                        SortString = STR_ComboCode
                    End If
                    dt.DefaultView.Sort = SortString & " ASC"
                Catch ex As Exception
                End Try
                Dim SelText As String = ""
                Try
                    If Not IsNothing(ctl.SelectedValue) Then
                        SelText = ctl.SelectedValue.ToString
                    End If
                Catch ex As Exception
                End Try
                Try
                    With ctl
                        .DataSource = dt
                        If display = DisplayMode.CodeFirst Then .DisplayMember = STR_DisplayCodeFirst Else .DisplayMember = STR_DisplayNameFirst
                        .ValueMember = STR_ComboCode
                        .SelectedValue = SelText
                    End With
                Catch ex As Exception
                End Try
                DS = Nothing
            Catch ex As Exception
            End Try
        End Sub

#End Region
    End Class

#End Region

End Class
Partial Public NotInheritable Class MasterfileDataCache
    ''' <summary>
    ''' District-year cache of enhanced schedule step values: 2-character step codes zero-padded on
    ''' the left, with no description or year field in the spec.
    ''' </summary>
    Public Class PERPAY_D_PC_CELL_VALUE_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_D_PC_CELL_VALUE_CACHE, TELTANORSystem.Databases.PERPAY.D_PC_CELL_VALUE)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, "0"c, False, "PstStepC", "", "PstDiNo", "", "Salary Schedule Steps/ENH")
            End Get
        End Property

    End Class

End Class
Partial Public NotInheritable Class MasterfileDataCache

    ''' <summary>
    ''' District-only cache of contract types with 2-character space-padded codes.
    ''' </summary>
    Public Class PERPAY_M_CONTRACT_TYPE_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_CONTRACT_TYPE_CACHE, TELTANORSystem.Databases.PERPAY.M_CONTRACT_TYPE)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "Code", "Name", "Dist", "", "Contract Types")
            End Get
        End Property

    End Class

End Class

Partial Public NotInheritable Class MasterfileDataCache
    ''' <summary>
    ''' District-only cache of seniority classes with 2-character space-padded codes.
    ''' </summary>
    Public Class PERPAY_M_SEN_CLASS_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_SEN_CLASS_CACHE, TELTANORSystem.Databases.PERPAY.M_SEN_CLASS)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "Code", "Name", "Dist", "", "Seniority Class")
            End Get
        End Property
    End Class
End Class

Partial Public NotInheritable Class MasterfileDataCache
    ''' <summary>
    ''' District-only cache of PAF action codes; codes are 4 characters padded right and the
    ''' district is read from DiNo.
    ''' </summary>
    Public Class PERPAY_M_PAF_CODES_CACHE
        Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_PAF_CODES_CACHE, TELTANORSystem.Databases.PERPAY.M_PAF_CODES)

        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, " "c, True, "Code", "Name", "DiNo", "", "PAF Actions")
            End Get
        End Property

    End Class
End Class
Partial Public NotInheritable Class MasterfileDataCache
    Partial Public Class PERPAY_M_PAY_TYPE_CACHE
        Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_PAY_TYPE_CACHE, TELTANORSystem.Databases.PERPAY.M_PAY_TYPE)

        ''' <summary>
        ''' Pay types are code-driven only: empty district and year names leave those columns empty,
        ''' so there are 4-character codes with names.
        ''' </summary>
        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, " "c, True, "Code", "Name", "", "", "Pay Types")
            End Get
        End Property

    End Class
End Class
