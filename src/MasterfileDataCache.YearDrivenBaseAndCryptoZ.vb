Imports System.Security.Cryptography
Imports System.Text
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.TELTANORLocalizationExtensions
Imports System.Security.Principal
Imports TELTANORSystem.TELTANORNetBase.Extensions

Partial Public NotInheritable Class MasterfileDataCache

    Partial Public MustInherit Class YearDrivenMasterfileBaseClass(Of T As {YearDrivenMasterfileBaseClass(Of T, K), New}, K As {IMasterfileRetriever})
        Inherits MasterfileBaseClass(Of T, K)

        ''' <summary>
        ''' Returns Nothing without querying when the year is empty or Code is null. Otherwise it
        ''' makes sure the year's table is cached, finds the row whose ComboCode equals Code padded
        ''' to CodeLength, and rebuilds the K object from that row's STR_DllRecord text through
        ''' GetDLLObjectFromString. Any exception along the way also ends in Nothing, so callers
        ''' cannot tell a missing record from a failed load.
        ''' </summary>
        Public Shared Function GetARecordAsDLL(ByVal year As String, ByVal Code As String) As K

            Dim myDLLREc As K = Nothing
            If String.IsNullOrEmpty(year) Then
                Return myDLLREc
            End If
            If IsNothing(Code) Then
                Return myDLLREc
            End If

            Try
                ' strY names the cached table for this year. Each year is loaded at most once and
                ' is then served from _internalDS until ClearMasterfiles removes it.
                Dim strY = GetYearKey(year)
                With _mySingleton._internalDS
                    If Not .Tables.Contains(strY) Then
                        ' The returned table is ignored because GetRecordsFromDatabaseForYear adds
                        ' it to _internalDS itself. If that load fails, Tables(strY) below is
                        ' Nothing. The resulting exception is caught and the method returns
                        ' Nothing.
                        _mySingleton.GetRecordsFromDatabaseForYear(year)

                    End If

                    Dim strFilter As String = ""
                    ' Padding must match how ComboCode is stored. For example, with CodeLength 4,
                    ' pad char space and right padding, "AB" becomes "AB  " and the filter is
                    ' ComboCode = 'AB  '. PadRight and PadLeft never shorten, so a code longer
                    ' than CodeLength is searched as given.
                    If _mySingleton.CodeSpecInt.CodePadRight Then
                        strFilter = String.Concat("ComboCode = '", Code.PadRight(CodeLength, CodePaddingChar), "'")
                    Else
                        strFilter = String.Concat("ComboCode = '", Code.PadLeft(CodeLength, CodePaddingChar), "'")
                    End If
                    Dim myRows() As DataRow = .Tables(strY).Select(strFilter)
                    If myRows.Length > 0 Then
                        ' Only the first matching row is used; any later duplicates are ignored.
                        Return GetDLLObjectFromString(myRows(0)(STR_DllRecord).ToString)
                    End If
                End With

            Catch ex As Exception
            End Try

            Return Nothing

        End Function

        ''' <summary>
        ''' Works like GetARecordAsDLL, with the same empty-year, null-code and exception rules. It
        ''' returns the matching row as a DataRowView instead of rebuilding a K object.
        ''' </summary>
        Public Shared Function GetARecordAsRow(ByVal year As String, ByVal Code As String) As DataRowView

            Dim myRec As DataRowView = Nothing
            If String.IsNullOrEmpty(year) Then
                Return myRec
            End If
            If IsNothing(Code) Then
                Return myRec
            End If

            Try
                Dim strY = GetYearKey(year)
                With _mySingleton._internalDS
                    If Not .Tables.Contains(strY) Then
                        _mySingleton.GetRecordsFromDatabaseForYear(year)

                    End If

                    ' The view is over the cached table itself, not a copy. Edits made through the
                    ' returned DataRowView therefore change the cache.
                    Dim dvRecord As New DataView(_mySingleton._internalDS.Tables(strY))

                    If CodePadRight Then
                        dvRecord.RowFilter = String.Concat("ComboCode = '", Code.PadRight(CodeLength, CodePaddingChar), "'")
                    Else
                        dvRecord.RowFilter = String.Concat("ComboCode = '", Code.PadLeft(CodeLength, CodePaddingChar), "'")
                    End If
                    If dvRecord.Count > 0 Then
                        Return dvRecord(0)
                    End If
                End With

            Catch ex As Exception
            End Try

            Return Nothing

        End Function

        ''' <summary>
        ''' The default load uses the year from GetLogonFY.
        ''' </summary>
        Protected Overrides Function GetRecordsFromDatabase() As DataTable
            Return GetRecordsFromDatabaseForYear(GetLogonFY())
        End Function

        ''' <summary>
        ''' There are two paths. If an all-years table is cached under GetAllKey, the year's table
        ''' is cut from it without a database call. Otherwise an empty structure table is built and
        ''' filled through GetMasterFileRecords. Either way the table ends up in _internalDS, which
        ''' is what the callers' Tables.Contains checks rely on.
        ''' </summary>
        Protected Function GetRecordsFromDatabaseForYear(ByVal year As String) As DataTable
            Dim myDT As DataTable = Nothing
            Try
                If _internalDS.Tables.Contains(GetAllKey) Then

                    ' Copy followed by Clear keeps the all-years schema (columns and constraints)
                    ' with no rows. The New DataTable on the previous line is discarded.
                    Dim myNewDT As DataTable = New DataTable
                    myNewDT = _mySingleton._internalDS.Tables(GetAllKey).Copy
                    myNewDT.Clear()
                    ' The copy still carries the GetAllKey name. Adding it to the same DataSet
                    ' without renaming it would throw a duplicate-name error.
                    myNewDT.TableName = GetYearKey(year)
                    ' The year is quoted as text. For year X the filter reads YearFieldName = 'X',
                    ' so only rows whose year field equals X exactly are imported.
                    Dim myFilter As String = String.Concat(CodeSpec.YearFieldName, " = '", year, "'")
                    Dim myRows() As DataRow = _mySingleton._internalDS.Tables(GetAllKey).Select(myFilter)

                    For Each myRow As DataRow In myRows
                        ' Each row's import is wrapped separately, so a row that fails to import
                        ' is skipped and the rest are still copied.
                        Try
                            myNewDT.ImportRow(myRow)
                        Catch ex As Exception

                        End Try
                    Next

                    ' An exception before this point drops through to the database path below
                    ' instead of returning.
                    _internalDS.Tables.Add(myNewDT)
                    Return myNewDT

                End If
            Catch ex As Exception

            End Try

            Dim dtStruct As DataTable = Nothing
            Try


                ' K is created with a single empty-string constructor argument and is used only to
                ' describe the table structure.
                Dim myInstance As IMasterfileRetriever = Activator.CreateInstance(GetType(K), String.Empty)
                Dim strKey As String = GetYearKey(year)

                ' While GettingAllMasterfiles is set, the table is stored under GetAllKey instead
                ' of the year key. That is the table the first branch of this method later filters
                ' per year.
                If GettingAllMasterfiles Then
                    strKey = GetAllKey()
                End If
                dtStruct = GetStructureAsDataTableExpanded(myInstance, strKey)
                ' The table is added before the fetch, which is why the catch removes it. Without
                ' that removal, a failed load would stay cached as an empty table and
                ' Tables.Contains would stop any retry.
                _internalDS.Tables.Add(dtStruct)
                Dim SynchronizingMessage As String = "Masterfile Data Cache Start Get: " & GetType(K).Name & " for year: " & year
                TELTANORGlobal.AddStatus(TELTANORStatusCategoryEnum.Performance, SynchronizingMessage)
                ' sw is not declared in this method. The two status messages bracket the fetch
                ' under the Performance category.
                sw = Stopwatch.StartNew()
                myDT = GetMasterFileRecords(String.Empty, year, dtStruct, String.Empty)
                sw.Stop()
                ' The elapsed milliseconds are formatted as a TimeSpan for the end message.
                SynchronizingMessage = String.Concat("Masterfile Data Cache End Get: " & GetType(K).Name & "*************************", TimeSpan.FromMilliseconds(sw.ElapsedMilliseconds).ToString)
                TELTANORGlobal.AddStatus(TELTANORStatusCategoryEnum.Performance, SynchronizingMessage)
            Catch ex As Exception
                'not kept, so the next call reads again
                If _internalDS.Tables.CanRemove(dtStruct) Then _internalDS.Tables.Remove(dtStruct)
            End Try
            ' Holds GetMasterFileRecords' result, or Nothing when the load threw.
            Return myDT


        End Function

        ''' <summary>
        ''' Same as the year overload, using the year from GetLogonFY.
        ''' </summary>
        Public Shared Sub PopulateComboBox(ByVal IncludeBlankLine As Boolean, sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)
            YearDrivenMasterfileBaseClass(Of T, K).PopulateComboBox(GetLogonFY(), IncludeBlankLine, sortMode, display, ctl)
        End Sub

        ''' <summary>
        ''' Leaves out the synthetic zero-code row.
        ''' </summary>
        Public Shared Sub PopulateComboBox(ByVal year As String, ByVal IncludeBlankLine As Boolean, sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)

            PopulateComboBox(year, IncludeBlankLine, False, sortMode, display, ctl)

        End Sub

        ''' <summary>
        ''' Binds the combo box to a sorted copy of the year's cached table. An empty year returns
        ''' without touching the control. The copy is what lets the optional blank and zero-code
        ''' rows exist only in the list, never in the cache. Every failure is swallowed, so the
        ''' control may keep its old data.
        ''' </summary>
        Public Shared Sub PopulateComboBox(ByVal year As String, ByVal IncludeBlankLine As Boolean, includeZeroCode As Boolean, sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox)

            If String.IsNullOrEmpty(year) Then

                Return


            End If
            Try

                Dim strY = GetYearKey(year)

                With _mySingleton._internalDS
                    If Not .Tables.Contains(strY) Then
                        _mySingleton.GetRecordsFromDatabaseForYear(year)

                    End If

                    Dim myDT As New DataTable
                    myDT = _mySingleton._internalDS.Tables(strY).Copy
                    Dim myNew As DataRow

                    If IncludeBlankLine Then
                        myNew = myDT.NewRow
                        ' The blank row's value is CodeLength spaces, for example "    " when
                        ' CodeLength is 4. It is sorted together with the other rows rather than
                        ' pinned to the top.
                        myNew(STR_ComboCode) = New String(" "c, CodeLength)
                        myNew(STR_ComboName) = String.Empty
                        myNew(STR_DisplayCodeFirst) = String.Empty
                        myNew(STR_DisplayNameFirst) = String.Empty
                        myDT.Rows.Add(myNew)


                    End If

                    Dim zeroCodeRow As DataRow

                    If includeZeroCode Then

                        Dim zeroCode = New String("0"c, CodeLength)
                        ' The zero row is added only when no row already holds the all-zeros code.
                        ' For example, CodeLength 3 gives code "000", shown as "000 - NO CODE" or
                        ' "NO CODE - (000)".
                        Dim strFilter As String = String.Concat(CodeSpec.CodeFieldName, " = '", zeroCode, "'")
                        Dim myRows() As DataRow = myDT.Select(strFilter)
                        If myRows Is Nothing OrElse myRows.Length <= 0 Then

                            zeroCodeRow = myDT.NewRow
                            zeroCodeRow(STR_ComboCode) = zeroCode
                            zeroCodeRow(STR_ComboName) = STR_NOCODE
                            zeroCodeRow(STR_DisplayCodeFirst) = String.Concat(zeroCode, " - NO CODE")
                            zeroCodeRow(STR_DisplayNameFirst) = String.Concat("NO CODE - (", zeroCode, ")")
                            myDT.Rows.Add(zeroCodeRow)


                        End If

                    End If

                    Try

                        Dim strSort As String = ""
                        If sortMode = MasterfileSortMode.ByName Then
                            strSort = STR_ComboName
                        Else
                            strSort = STR_ComboCode
                        End If

                        ' ToTable turns the sorted view into a new table in sorted order. If
                        ' sorting throws, the unsorted copy is bound instead.
                        myDT.DefaultView.Sort = strSort & " ASC"
                        myDT = myDT.DefaultView.ToTable

                    Catch ex As Exception

                    End Try


                    Dim CurrentCode As String = ""
                    Try
                        ' The current value is read before DataSource is replaced, so that the
                        ' same code can be selected again after rebinding.
                        If Not IsNothing(ctl.SelectedValue) Then CurrentCode = ctl.SelectedValue.ToString
                    Catch ex As Exception
                    End Try
                    Try


                        With ctl
                            .DataSource = myDT

                            If display = DisplayMode.CodeFirst Then
                                .DisplayMember = STR_DisplayCodeFirst
                            Else
                                .DisplayMember = STR_DisplayNameFirst
                            End If
                            .ValueMember = STR_ComboCode
                            .SelectedValue = CurrentCode
                        End With
                    Catch ex As Exception
                    End Try
                End With

            Catch ex As Exception

            End Try


        End Sub

        ''' <summary>
        ''' Same as the year overload, using the year from GetLogonFY.
        ''' </summary>
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal IncludeBlankLine As Boolean, sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox, customDescField As String)
            YearDrivenMasterfileBaseClass(Of T, K).PopulateComboBoxCustomDesc(GetLogonFY(), IncludeBlankLine, sortMode, display, ctl, customDescField)
        End Sub

        ''' <summary>
        ''' Leaves out the synthetic zero-code row.
        ''' </summary>
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal year As String, ByVal IncludeBlankLine As Boolean, sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox, customDescField As String)

            PopulateComboBoxCustomDesc(year, IncludeBlankLine, False, sortMode, display, ctl, customDescField)
        End Sub

        ''' <summary>
        ''' Works like PopulateComboBox, with one difference. A string column named STR_ComboAbbr is
        ''' computed from the DataColumn expression customDescField, and both display texts of every
        ''' real row are rebuilt from it. Sorting by name then uses that computed column instead of
        ''' ComboName.
        ''' </summary>
        Public Shared Sub PopulateComboBoxCustomDesc(ByVal year As String, ByVal IncludeBlankLine As Boolean, includeZeroCode As Boolean, sortMode As MasterfileSortMode, ByVal display As DisplayMode, ByRef ctl As TELTANORComboBox, customDescField As String)

            If String.IsNullOrEmpty(year) Then Return
            Try

                Dim strY = GetYearKey(year)

                With _mySingleton._internalDS
                    If Not .Tables.Contains(strY) Then
                        _mySingleton.GetRecordsFromDatabaseForYear(year)

                    End If

                    Dim myDT As New DataTable
                    myDT = _mySingleton._internalDS.Tables(strY).Copy
                    Dim myNew As DataRow = Nothing

                    If IncludeBlankLine Then
                        myNew = myDT.NewRow
                        myNew(STR_ComboCode) = New String(" "c, CodeLength)
                        myNew(STR_ComboName) = String.Empty
                        myNew(STR_DisplayCodeFirst) = String.Empty
                        myNew(STR_DisplayNameFirst) = String.Empty
                        myDT.Rows.Add(myNew)

                    End If

                    Dim zeroCodeRow As DataRow = Nothing

                    If includeZeroCode Then

                        Dim zeroCode = New String("0"c, CodeLength)
                        Dim strFilter As String = String.Concat(CodeSpec.CodeFieldName, " = '", zeroCode, "'")
                        Dim myRows() As DataRow = myDT.Select(strFilter)
                        If myRows Is Nothing OrElse myRows.Length <= 0 Then

                            zeroCodeRow = myDT.NewRow
                            zeroCodeRow(STR_ComboCode) = zeroCode
                            zeroCodeRow(STR_ComboName) = STR_NOCODE
                            zeroCodeRow(STR_DisplayCodeFirst) = String.Concat(zeroCode, " - NO CODE")
                            zeroCodeRow(STR_DisplayNameFirst) = String.Concat("NO CODE - (", zeroCode, ")")
                            myDT.Rows.Add(zeroCodeRow)


                        End If

                    End If

                    ' customDescField is evaluated per row as a DataColumn expression. An invalid
                    ' expression throws here, the outer catch swallows it, and the control is left
                    ' unchanged.
                    Dim myCol As New DataColumn(STR_ComboAbbr, GetType(String), customDescField)
                    With myDT
                        .Columns.Add(myCol)
                        For Each row As DataRow In .Rows
                            ' The synthetic blank and zero rows are skipped by reference. When
                            ' they were not added, their variables are Nothing and no real row
                            ' matches.
                            If row Is myNew OrElse row Is zeroCodeRow Then Continue For
                            Dim myCode As String = TryCast(row(STR_ComboCode), String)
                            Dim myAbbr As String = TryCast(row(STR_ComboAbbr), String)
                            ' Rows with a blank code keep the display texts they were loaded with.
                            If Not String.IsNullOrEmpty(Trim(myCode)) Then
                                If CodePadRight Then
                                    If String.IsNullOrEmpty(myAbbr) Then
                                        ' For example, with right padding, CodeLength 4 and pad
                                        ' char space, code "AB" with abbreviation "Alpha" gives
                                        ' "AB   - Alpha" and "Alpha (AB  )". An empty abbreviation
                                        ' gives "AB  " and " (AB  )".
                                        row(STR_DisplayCodeFirst) = myCode.PadRight(CodeLength, CodePaddingChar)
                                    Else
                                        row(STR_DisplayCodeFirst) = myCode.PadRight(CodeLength, CodePaddingChar) & " - " & myAbbr
                                    End If
                                    row(STR_DisplayNameFirst) = String.Concat(myAbbr, " (", myCode.PadRight(CodeLength, CodePaddingChar), ")")

                                Else
                                    If String.IsNullOrEmpty(myAbbr) Then
                                        row(STR_DisplayCodeFirst) = myCode.PadLeft(CodeLength, CodePaddingChar)
                                    Else
                                        row(STR_DisplayCodeFirst) = myCode.PadLeft(CodeLength, CodePaddingChar) & " - " & myAbbr
                                    End If
                                    row(STR_DisplayNameFirst) = String.Concat(myAbbr, " (", myCode.PadLeft(CodeLength, CodePaddingChar), ")")

                                End If

                            End If

                        Next

                    End With

                    Try

                        Dim strSort As String = ""
                        If sortMode = MasterfileSortMode.ByName Then
                            ' By-name ordering uses the computed description, so it matches what
                            ' the display texts show.
                            strSort = STR_ComboAbbr
                        Else
                            strSort = STR_ComboCode
                        End If

                        myDT.DefaultView.Sort = strSort & " ASC"
                        myDT = myDT.DefaultView.ToTable

                    Catch ex As Exception

                    End Try


                    Dim CurrentCode As String = ""
                    Try
                        If Not IsNothing(ctl.SelectedValue) Then CurrentCode = ctl.SelectedValue.ToString
                    Catch ex As Exception
                    End Try
                    Try


                        With ctl
                            .DataSource = myDT

                            If display = DisplayMode.CodeFirst Then
                                .DisplayMember = STR_DisplayCodeFirst
                            Else
                                .DisplayMember = STR_DisplayNameFirst
                            End If
                            .ValueMember = STR_ComboCode
                            .SelectedValue = CurrentCode
                        End With
                    Catch ex As Exception
                    End Try
                End With


            Catch ex As Exception

            End Try


        End Sub

        ''' <summary>
        ''' An empty year drops the whole cache, every year and the GetAllKey table, by replacing
        ''' the DataSet. A given year removes only that year's table, so its next access reloads it.
        ''' </summary>
        Public Overloads Shared Sub ClearMasterfiles(ByVal year As String)

            If String.IsNullOrEmpty(year) Then

                _mySingleton._internalDS = New DataSet
                Return
            End If

            Dim strY = GetYearKey(year)

            If _mySingleton._internalDS.Tables.Contains(strY) Then
                _mySingleton._internalDS.Tables.Remove(strY)
            End If

        End Sub

        Public Shared Sub PreloadRecords()
            YearDrivenMasterfileBaseClass(Of T, K).PreloadRecords(GetLogonFY())
        End Sub

        ''' <summary>
        ''' Loads a year into the cache ahead of use. It does nothing when the year is empty or
        ''' already cached, and load errors are swallowed.
        ''' </summary>
        Public Shared Sub PreloadRecords(ByVal year As String)

            If String.IsNullOrEmpty(year) Then

                Return
            End If

            Try

                Dim strY = GetYearKey(year)

                With _mySingleton._internalDS
                    If Not .Tables.Contains(strY) Then
                        _mySingleton.GetRecordsFromDatabaseForYear(year)

                    End If
                End With

            Catch ex As Exception

            End Try


        End Sub


        Public Overrides ReadOnly Property TypeOfMasterfile As MasterfileType
            Get
                Return MasterfileType.YearDriven
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Encrypt and Decrypt share one TripleDES instance and reset its Key and Mode on every call.
    ''' Concurrent calls with different keys therefore act on the same object. Text encrypted with a
    ''' key decrypts back only with the same key string.
    ''' </summary>
    Public Class CryptoZ

        Private Shared DES As New TripleDESCryptoServiceProvider
        Private Shared MD5 As New MD5CryptoServiceProvider

        ''' <summary>
        ''' The key text is converted with ASCII, so non-ASCII characters become '?' before hashing.
        ''' The 16-byte MD5 digest is a valid TripleDES key length.
        ''' </summary>
        Public Shared Function MD5Hash(ByVal value As String) As Byte()
            Return MD5.ComputeHash(Encoding.ASCII.GetBytes(value))
        End Function

        Public Shared Function Encrypt(ByVal stringToEncrypt As String, ByVal key As String) As String

            ' Unlike Decrypt, Encrypt has no catch. A null key or text, or a key digest that
            ' TripleDES rejects, throws to the caller.
            DES.Key = MD5Hash(key)
            ' ECB mode uses no IV, so the same text and key always give the same output.
            DES.Mode = CipherMode.ECB

            Dim Buffer As Byte() = Encoding.UTF8.GetBytes(stringToEncrypt)
            ' The input is encoded as UTF-8 and the ciphertext is returned as Base64.
            Return Convert.ToBase64String(DES.CreateEncryptor().TransformFinalBlock(Buffer, 0, Buffer.Length))

        End Function

        Public Shared Function Decrypt(ByVal encryptedString As String, ByVal key As String) As String

            Dim myVal As String = Nothing

            Try


                ' The key is derived exactly as in Encrypt; the two must stay in step for round
                ' trips to work.
                DES.Key = MD5Hash(key)
                DES.Mode = CipherMode.ECB

                Dim Buffer As Byte() = Convert.FromBase64String(encryptedString)
                myVal = Encoding.UTF8.GetString(DES.CreateDecryptor().TransformFinalBlock(Buffer, 0, Buffer.Length))
            Catch ex As Exception
                ' Malformed Base64, a wrong key that breaks the padding, or a null input all
                ' return Nothing instead of throwing.
                myVal = Nothing
            End Try
            Return myVal
        End Function

    End Class

    Public Class BENMGT_M_PACKAGE_CODE_CACHE : Inherits DistrictDrivenMasterfileBaseClass(Of BENMGT_M_PACKAGE_CODE_CACHE, TELTANORSystem.Databases.BENMGT.M_PACKAGE_CODE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' A new spec object is built on each read of CodeSpecInt.
                Return New MasterfileCodeSpec(2, " "c, True, "BpkPackage", "BpkName", "BpkDist", "", "Package Codes")
            End Get
        End Property

    End Class

    Public Class BENMGT_M_BEN_STATUS_CACHE : Inherits DistrictDrivenMasterfileBaseClass(Of BENMGT_M_BEN_STATUS_CACHE, TELTANORSystem.Databases.BENMGT.M_BEN_STATUS)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "BbsStatus", "BbsName", "BbsDist", "", "Benefit Status Codes")
            End Get
        End Property

    End Class

    Public Class BENMGT_M_DEPENDENT_CODE_CACHE : Inherits DistrictDrivenMasterfileBaseClass(Of BENMGT_M_DEPENDENT_CODE_CACHE, TELTANORSystem.Databases.BENMGT.M_DEPENDENT_CODE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, " "c, True, "BdcRelation", "BdcName", "BdcDist", "", "Dependent Codes")
            End Get
        End Property

    End Class

    Public Class BENMGT_M_LEVEL_CODE_CACHE : Inherits DistrictDrivenMasterfileBaseClass(Of BENMGT_M_LEVEL_CODE_CACHE, TELTANORSystem.Databases.BENMGT.M_LEVEL_CODE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                ' The same pattern as the other district caches; only the values passed to
                ' MasterfileCodeSpec differ.
                Return New MasterfileCodeSpec(4, " "c, True, "BlcLevel", "BlcName", "BlcDist", "", "Coverage Level Codes")
            End Get
        End Property

    End Class

    Partial Public Class BENMGT_M_PLAN_CODE_CACHE : Inherits DistrictDrivenMasterfileBaseClass(Of BENMGT_M_PLAN_CODE_CACHE, TELTANORSystem.Databases.BENMGT.M_PLAN_CODE)

        Protected Overrides ReadOnly Property CodeSpecInt As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(4, " "c, True, "BpcPlan", "BpcName", "BpcDist", "", "Plan Codes")
            End Get
        End Property

        ''' <summary>
        ''' Returns a table of the district's cached plan rows for which CanAssignPlan accepts the
        ''' given package record, optionally with a blank first row. An empty district, or a failure
        ''' before the result is assigned, returns Nothing.
        ''' </summary>
        Public Shared Function GetAllValidPlans(ByVal dist As String, IncludeBlankLine As Boolean, ByVal PackageRec As TELTANORSystem.Databases.BENMGT.M_PACKAGE_CODE) As DataTable

            Dim myDT As DataTable = Nothing
            If String.IsNullOrEmpty(dist) Then

                Return myDT

            End If

            Try

                Dim strKey = GetDistKey(dist)

                With _mySingleton._internalDS
                    If Not .Tables.Contains(strKey) Then

                        _mySingleton.GetRecordsFromDatabaseForDistrict(dist)

                    End If

                    Dim newDT As New DataTable
                    ' Copy followed by Clear keeps the cached schema without its rows. The new
                    ' table is never added to the DataSet, so reusing the cached table's name
                    ' cannot clash.
                    newDT = _mySingleton._internalDS.Tables(strKey).Copy

                    newDT.Clear()
                    newDT.TableName = GetDistKey(dist)

                    Dim myNew As DataRow

                    If IncludeBlankLine Then
                        myNew = newDT.NewRow
                        ' The blank row here uses empty strings, not the CodeLength spaces used by
                        ' PopulateComboBox.
                        myNew(STR_ComboCode) = ""
                        myNew(STR_ComboName) = ""
                        myNew(STR_DisplayCodeFirst) = ""
                        myNew(STR_DisplayNameFirst) = ""
                        newDT.Rows.Add(myNew)


                    End If

                    ' Loops over the cached table, not the empty copy. Only accepted rows are
                    ' imported.
                    For Each row As DataRow In _mySingleton._internalDS.Tables(strKey).Rows

                        ' Each plan code is padded to 4 with spaces before the check. For example,
                        ' "AB" becomes "AB  ", and a code longer than 4 is passed unchanged.
                        Dim planCode As String = row("BpcPlan").ToString.PadRight(4, " "c)
                        If CanAssignPlan(PackageRec, planCode) Then
                            newDT.ImportRow(row)
                        End If

                    Next
                    myDT = newDT

                    Try

                        Dim strSort As String = ""


                        strSort = STR_ComboCode


                        ' Only the DefaultView is sorted. The returned table's rows stay in import
                        ' order, with any blank row first, so consumers see code order only
                        ' through DefaultView.
                        myDT.DefaultView.Sort = strSort & " ASC"

                    Catch ex As Exception

                    End Try

                End With

            Catch ex As Exception

            End Try


            Return myDT


        End Function

    End Class


End Class
