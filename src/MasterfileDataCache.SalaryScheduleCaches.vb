' Loads salary schedule records from the masterfile server over a socket connection into
' DataTables for two cache classes. The data request builds a 90-character key and registers
' callbacks, then sends one command and pumps Windows messages until the shared _IsProcessing flag
' is cleared. The flag is cleared by the message handler when the server ends the reply, or by the
' timeout handler. The handler cuts each data message into fixed-size records and copies
' qualifying ones into the shared _resultDT, both as display columns and as one column per record
' field. For the standard cache, a district/year request is first filtered out of a cached
' all-districts table, and the server is asked only when no such table exists.
Imports System.Net.Http
Imports QSSNETWCFServicesWrapper
Imports TELTANORSystem.TELTANORNetRestClients
Imports System.Reflection

Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Partial Public NotInheritable Class MasterfileDataCache

#Region "PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE"
    Partial Public Class PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE, PERPAY.D_PC_SCHEDULE)

        ''' <summary>
        ''' Runs once per server message. MH.strStatus picks the step: "00" and "01" keep the wait
        ''' going, "02" carries records, and "03", "04" or any other status ends the request by
        ''' clearing _IsProcessing.
        ''' </summary>
        Private Shared Sub ProcessGetScheduleRecords(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

            Select Case MH.strStatus
                Case "00"
                    _IsProcessing = True
                Case "01"
                    _IsProcessing = True
                Case "02"
                    '	Data Record.
                    Dim intPosition As Integer = 1
                    Dim intRecs As Integer = CInt(MH.strNum_Recs)

                    If intRecs > 0 Then

                        For reccnt As Integer = 1 To intRecs
                            ' Records are packed end to end and Mid is 1-based, so record n starts
                            ' at 1 + (n - 1) * RecordSize. With RecordSize 100, the second record
                            ' starts at position 101.
                            Dim dllRecord As String = Mid(strInfo, intPosition, RecordSize)

                            Dim scheduleRecord As PERPAY.D_PC_SCHEDULE = GetDLLObjectFromString(dllRecord)

                            ' Only ModelNo "00" records become rows. Other records are skipped,
                            ' but the position still advances below.
                            If scheduleRecord.ModelNo = "00" Then
                                '	copy entire record to defined table
                                Dim newRow As DataRow = _resultDT.NewRow()

                                ' Code and description fields are found by name through
                                ' reflection. District and year are read only when the spec names
                                ' a field for them.
                                Dim CodeVal As Object = scheduleRecord.GetType().GetField(CodeSpec.CodeFieldName).GetValue(scheduleRecord)
                                Dim DescVal As Object = scheduleRecord.GetType().GetField(CodeSpec.DescFieldName).GetValue(scheduleRecord)
                                Dim DistVal As Object = Nothing
                                Dim YearVal As Object = Nothing


                                If CodeSpec.DistFieldName <> "" Then DistVal = scheduleRecord.GetType().GetField(CodeSpec.DistFieldName).GetValue(scheduleRecord)
                                If CodeSpec.YearFieldName <> "" Then YearVal = scheduleRecord.GetType().GetField(CodeSpec.YearFieldName).GetValue(scheduleRecord)
                                Dim strCodeValue As String = String.Empty
                                Dim strDescValue As String = String.Empty
                                Dim strDistrictValue As String = String.Empty
                                Dim strYearValue As String = String.Empty

                                ' A Nothing value becomes an empty string, so the concatenations
                                ' below always work on strings.
                                If Not CodeVal Is Nothing Then strCodeValue = CodeVal.ToString
                                If Not DescVal Is Nothing Then strDescValue = DescVal.ToString
                                If Not DistVal Is Nothing Then strDistrictValue = DistVal.ToString
                                If Not YearVal Is Nothing Then strYearValue = YearVal.ToString

                                ' With CodeLength 2 and padding char "0", code "5" becomes "05"
                                ' when padded left or "50" when padded right. The display text is
                                ' then "05 - Desc".
                                If CodePadRight Then
                                    newRow(STR_ComboCode) = strCodeValue.PadRight(CodeLength, CodePaddingChar)
                                    newRow(STR_DisplayCodeFirst) = strCodeValue.PadRight(CodeLength, CodePaddingChar) + " - " + strDescValue
                                Else
                                    newRow(STR_ComboCode) = strCodeValue.PadLeft(CodeLength, CodePaddingChar)
                                    newRow(STR_DisplayCodeFirst) = strCodeValue.PadLeft(CodeLength, CodePaddingChar) + " - " + strDescValue
                                End If
                                newRow(STR_ComboName) = strDescValue
                                ' Uses the unpadded code, for example "Desc (5)".
                                newRow(STR_DisplayNameFirst) = strDescValue + " (" + strCodeValue + ")"
                                newRow(STR_GetAllDist) = strDistrictValue
                                newRow(STR_GetAllYear) = strYearValue
                                ' Keeps the raw record text so the row can be decoded again later.
                                newRow(STR_DllRecord) = dllRecord
                                ' Copies every field returned by GetFields, except Tag, ExtraData
                                ' and IsDirty, into a column of the same name. Those columns must
                                ' already exist in _resultDT, or the assignment throws.
                                Dim fields() As FieldInfo = RecordDataType.GetFields
                                Dim Tp As Type = Nothing
                                If Not fields Is Nothing Then
                                    For Each fld As FieldInfo In fields
                                        If fld.Name = "Tag" Then
                                            ' skip this one
                                        ElseIf fld.Name = "ExtraData" Then
                                            ' skip this one
                                        ElseIf fld.Name = "IsDirty" Then
                                        Else
                                            Tp = fld.FieldType
                                            ' Arrays are flattened into numbered columns. A
                                            ' three-element field Rate fills Rate_1, Rate_2 and
                                            ' Rate_3. Any error here is swallowed, which can leave
                                            ' the array only partly copied.
                                            If Tp.IsArray Then
                                                Try
                                                    Dim ArrayAsArray As Array = CType(fld.GetValue(scheduleRecord), Array)
                                                    Dim AHigh As Integer = ArrayAsArray.Length
                                                    For cnt As Integer = 0 To AHigh - 1
                                                        newRow(fld.Name & "_" & (cnt + 1).ToString) = ArrayAsArray.GetValue(cnt)
                                                    Next
                                                Catch ex As Exception

                                                End Try

                                            Else
                                                newRow(fld.Name) = fld.GetValue(scheduleRecord)
                                            End If
                                        End If
                                    Next
                                End If


                                _resultDT.Rows.Add(newRow)

                            End If

                            ' Advances for every record, including skipped ones, so the next Mid
                            ' lands on the next record.
                            intPosition += RecordSize
                        Next

                    End If

                Case "03"
                    Try

                        ' Takes 16 characters from zero-based offset 64. If strInfo is shorter,
                        ' Substring throws and DateTimeStamp keeps its previous value.
                        DateTimeStamp = strInfo.Substring(64, 16)
                    Catch ex As Exception

                    End Try
                    ' Clearing the flag releases the wait loop in GetScheduleRecords.
                    _IsProcessing = False
                Case "04"
                    ' CS error.
                    _IsProcessing = False
                Case Else
                    ' It shouldn't be coming here.
                    _IsProcessing = False
            End Select
        End Sub
        ''' <summary>
        ''' Ends a request that will get no more replies. It detaches both handlers so later
        ''' messages are ignored, clears _IsProcessing and closes the progress display. Each step
        ''' has its own Try, so one failure does not skip the rest.
        ''' </summary>
        Private Shared Sub HandleScheduleTimeout(ByVal sender As Object)
            Try
                RemoveHandler EntryPoint.MFSCB.NotifyProcessCommand, AddressOf ProcessGetScheduleRecords
            Catch ex As Exception

            End Try
            Try
                RemoveHandler EntryPoint.MFSCB.NotifyServerTimeout, AddressOf HandleScheduleTimeout

            Catch exServerTimeout As Exception

            End Try
            _IsProcessing = False
            Try
                TELTANORGlobal.CloseProgress()
            Catch ex As Exception

            End Try
        End Sub
    End Class
#End Region

#Region "PERPAY_D_PC_SCHEDULE_STANDARD_CACHE"
    Partial Public Class PERPAY_D_PC_SCHEDULE_STANDARD_CACHE
        Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_D_PC_SCHEDULE_STANDARD_CACHE, PERPAY.D_PC_SCHEDULE)

        ''' <summary>
        ''' The table the current request fills. It is set just before the command is sent and
        ''' returned after the wait ends.
        ''' </summary>
        Private Shared _resultDT As DataTable = Nothing

        ''' <summary>
        ''' Built anew on each read. Its string arguments are field names that are looked up by
        ''' reflection when rows are built.
        ''' </summary>
        Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
            Get
                Return New MasterfileCodeSpec(2, "0"c, False,
                                              "No",
                                              "Name",
                                              "DiNo",
                                              "YrNo",
                                              "Salary Schedules/STD")
            End Get
        End Property
        ''' <summary>
        ''' Takes one of two paths. It slices an already loaded all-districts table, or it asks the
        ''' server and caches the result in _internalDS under the district/year key.
        ''' </summary>
        Protected Overrides Function GetRecordsFromDatabaseForDistrictYear(dist As String, year As String) As DataTable
            Dim resultDT As DataTable = Nothing
            Try

                ' When the all-districts table is cached, the slice is built locally and no server
                ' request is made.
                If _internalDS.Tables.Contains(GetAllKey()) = True Then
                    Dim newTable As New DataTable
                    ' Copy followed by Clear keeps the columns and drops the rows. Renaming the
                    ' table stores the slice under its own key.
                    newTable = _mySingleton._internalDS.Tables(GetAllKey()).Copy
                    newTable.Clear()
                    newTable.TableName = GetDistFYKey(dist, year)
                    ' Single quotes are doubled so the filter expression stays valid. A district
                    ' of 0'1 becomes '0''1'. The result looks like DiNo = '01' AND YrNo = '24'.
                    Dim filter As String = CodeSpec.DistFieldName + " = '" + Replace(dist, "'", "''") + "' AND " + CodeSpec.YearFieldName + " = '" + Replace(year, "'", "''") + "'"
                    Dim foundRows() As DataRow = _mySingleton._internalDS.Tables(GetAllKey()).Select(filter)
                    For Each fRow As DataRow In foundRows
                        Try
                            ' A row that fails to import is skipped silently.
                            newTable.ImportRow(fRow)
                        Catch ex As Exception

                        End Try

                    Next
                    ' Tables.Add throws if a table with this name already exists. The catch below
                    ' swallows it, and the code falls through to the server path.
                    _internalDS.Tables.Add(newTable)
                    Return newTable
                End If

            Catch ex As Exception

            End Try
            Dim scheduleTable As DataTable = Nothing
            Try
                Dim t As Type = GetType(PERPAY.D_PC_SCHEDULE)
                ' Creates the retriever through Activator with one String.Empty argument. Here it
                ' is used only to shape the empty table.
                Dim retriever As IMasterfileRetriever = DirectCast(Activator.CreateInstance(t, String.Empty), IMasterfileRetriever)

                Dim tableKey As String = GetDistFYKey(dist, year)
                ' During a full load, the table is stored under the all key so later district/year
                ' calls can take the first path.
                If GettingAllMasterfiles = True Then tableKey = GetAllKey()
                scheduleTable = GetStructureAsDataTableExpanded(retriever, tableKey)
                ' Added before filling. If filling fails, the catch removes it.
                _internalDS.Tables.Add(scheduleTable)
                resultDT = GetScheduleRecords(dist, year, scheduleTable)

            Catch ex As Exception
                'not kept, so the next call reads again
                If _internalDS.Tables.CanRemove(scheduleTable) Then _internalDS.Tables.Remove(scheduleTable)
            End Try
            ' Nothing when the server request failed.
            Return resultDT
        End Function
        ''' <summary>
        ''' Sends one blocking request and returns newDataTable filled by the callbacks.
        ''' </summary>
        Private Shared Function GetScheduleRecords(ByVal District As String, ByVal Year As String, ByRef newDataTable As DataTable) As DataTable

            ' Waits for any earlier request that shares the flag. DoEvents keeps the UI responsive
            ' and lets pending callbacks run.
            While _IsProcessing = True
                System.Windows.Forms.Application.DoEvents()
            End While
            ' Claimed before anything is sent, so a second caller waits in the loop above.
            _IsProcessing = True


            ' Turns caching off, clears buffered records and hides status messages for this
            ' request.
            EntryPoint.MFSCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
            EntryPoint.MFSCB.ResetRecords()
            EntryPoint.MFSCB.SuppressStatus = True


            Dim args As String = ""
            Try
                ' The request key is 90 blanks. Mid is 1-based. The district goes in positions
                ' 81-82, the year in 87-88 and the sequence in 89-90.
                args = args.PadRight(90, " "c)
                If _mySingleton.TypeOfMasterfile = MasterfileType.DistrictDriven Then
                    ' A three-character district keeps its last two characters, so "012" becomes
                    ' "12". A shorter value is left-padded, so "5" becomes "05".
                    If District.Length = 3 Then
                        Mid(args, 81, 2) = Mid(District, 2, 2)
                    Else
                        Mid(args, 81, 2) = District.PadLeft(2, "0"c)
                    End If
                End If
                ' For DistrictYearDriven both fields are filled. For the other types only one is
                ' filled, and the unused positions stay blank.
                If _mySingleton.TypeOfMasterfile = MasterfileType.DistrictYearDriven Then
                    If District.Length = 3 Then
                        Mid(args, 81, 2) = Mid(District, 2, 2)
                    Else
                        Mid(args, 81, 2) = District.PadLeft(2, "0"c)
                    End If
                    ' We just want to use year before 2000.
                    If Year.Length = 4 Then
                        ' A four-digit year keeps its last two digits, so "2024" becomes "24".
                        ' Otherwise the Mid statement writes at most two characters of Year.
                        Mid(args, 87, 2) = Mid(Year, 3, 2)
                    Else
                        Mid(args, 87, 2) = Year
                    End If

                End If
                If _mySingleton.TypeOfMasterfile = MasterfileType.YearDriven Then
                    ' We just want to use year before 2000.
                    If Year.Length = 4 Then
                        Mid(args, 87, 2) = Mid(Year, 3, 2)
                    Else
                        Mid(args, 87, 2) = Year
                    End If
                End If
                ' The sequence is always "00".
                Mid(args, 89, 2) = "00"


            Catch ex As Exception

            End Try
            ' send command to server
            AddHandler EntryPoint.MFSCB.NotifyProcessCommand, AddressOf ProcessGetScheduleRecords
            AddHandler EntryPoint.MFSCB.NotifyServerTimeout, AddressOf HandleScheduleTimeout
            ' Set before sending so the callback adds rows to the caller's table.
            _resultDT = newDataTable
            ' The database name is the declaring type's name and the table name is the nested
            ' type's name.
            Dim dbName As String = GetType(PERPAY.D_SCHEDULE).DeclaringType.Name
            Dim tableName As String = GetType(PERPAY.D_SCHEDULE).Name
            Dim scInfo As New ServerTaskInfo(
                     "QQCC",
                     "QCC",
                     "XDS")
            With EntryPoint.MFSocketProxy
                Try
                    .SendCommand(scInfo,
                              New ServerCommandInfo(scInfo,
                          "05", "01", "00", "Y", args, dbName, tableName, 0, 0))
                Catch ex As Exception
                    ' A failed send ends the request as a timeout does, and the caller sees the error.
                    HandleScheduleTimeout(Nothing)
                    ' Rethrows the original exception. The caller's catch then removes the partly
                    ' built table.
                    Throw
                End Try
            End With
            ' Blocks until the message handler or the timeout handler clears the flag.
            While _IsProcessing = True
                Application.DoEvents()
            End While

            ' Detaches so later server messages cannot add rows to a table already returned.
            Try
                RemoveHandler EntryPoint.MFSCB.NotifyProcessCommand, AddressOf ProcessGetScheduleRecords
            Catch ex As Exception

            End Try
            Try
                RemoveHandler EntryPoint.MFSCB.NotifyServerTimeout, AddressOf HandleScheduleTimeout

            Catch exServerTimeout As Exception

            End Try
            ' This is the same table that was passed in as newDataTable.
            Return _resultDT
        End Function
    End Class
#End Region

End Class
