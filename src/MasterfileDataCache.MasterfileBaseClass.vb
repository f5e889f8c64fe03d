' Supplies the shared machinery behind each masterfile cache. The cached records live in a DataSet
' on a singleton of T, and K is the fixed-width record class that parses server strings. Records
' arrive through GetMasterFileRecords, which builds a 108-character request, sends it through the
' socket proxy and pumps the message loop until ProcessMasterfileRecords or
' HandleMasterFileTimeout clears the shared _IsProcessing flag. Each data packet is cut into
' RecordSize-long slices, parsed into K objects and written as rows of the caller's table. The
' DataSet can be saved to and restored from an encrypted text file whose first 16 characters hold
' the server timestamp, which FileIsOutOfDate checks before a restore is accepted.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports System.ComponentModel

Partial Public NotInheritable Class MasterfileDataCache


    Partial Public MustInherit Class MasterfileBaseClass(Of T As {New, MasterfileBaseClass(Of T, K)}, K As IMasterfileRetriever)
        Implements IMasterfileDataCache
        ' I hate suppressing warnings, but this class MUST use "shadows" instead of "overrides" because
        ' the actual classes that inherit from MasterfileBaseClass do not override the native members of 
        ' MasterfileBaseClass(Of T, K)
#Disable Warning BC42301

        ''' <summary>
        ''' Do a quick and dirty load of the datacache for this masterfile.
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Sub PreloadRecords()
            ' Fetches from the server only when the singleton's DataSet has no table under
            ' GetAllKey, so repeated calls after a load or restore cost nothing; any exception is
            ' swallowed and leaves the cache as it was.
            Try
                Dim aKey As String
                aKey = GetAllKey()
                With _mySingleton._internalDS
                    If Not .Tables.Contains(aKey) Then
                        ' We need to get the records from the database
                        _mySingleton.GetRecordsFromDatabase()
                    End If
                End With
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Parses one raw record string into a K object, returning Nothing for a null or empty
        ''' string or when parsing throws.
        ''' </summary>
        Public Shared Function GetDLLObjectFromString(ByVal str As String) As K
            Dim dll As K

            dll = Nothing
            Try
                If String.IsNullOrEmpty(str) Then Return dll
                ' Pads short input with spaces to the full record length, so a trimmed record
                ' still parses at its fixed field offsets.
                str = str.PadRight(RecordSize)
                dll = UninitializedTypedDLLObjectInterface.StringToObject(str, GetServerDataType())
            Catch ex As Exception

            End Try
            Return dll
        End Function


        Public Shared Sub CreateSerializedFile(ByVal FileName As String)
            ' With no DataSet or no tables there is nothing to save, and any existing file on disk
            ' is left untouched.
            If _mySingleton._internalDS Is Nothing Then Exit Sub
            If _mySingleton._internalDS.Tables.Count = 0 Then Exit Sub
            Try
                Dim s As String = SerializeObject(_mySingleton._internalDS)
                ' The file goes under the user data path, so FileName "X" becomes
                ' "...\MasterFiles\X.txt"; RestoreSerializedFile builds the same path and must
                ' stay in step with it.
                Dim aFileName As String = TELTANORPathDataQCCUser & "\MasterFiles\" & FileName & ".txt"
                If File.Exists(aFileName) Then
                    File.Delete(aFileName)
                End If
                Using w As StreamWriter = New StreamWriter(aFileName)
                    Try
                        ' The header is written as exactly 16 characters, blanks when there is no
                        ' stamp, because RestoreSerializedFile splits the header from the body at
                        ' character 17.
                        If IsNothing(DateTimeStamp) Then
                            w.Write(Space(16))
                        Else
                            w.Write(DateTimeStamp.PadRight(16, " "))
                        End If
                    Catch ex As Exception
                        w.Write(Space(16))
                    End Try
                    ' The encrypted serialized DataSet follows the header directly, with no
                    ' separator.
                    w.Write(CryptoZ.Encrypt(s, "MASTERFILE-CACHE-KEY-PLACEHOLDER"))
                End Using
            Catch ex As Exception

            End Try
        End Sub

        Public Shared Sub RestoreSerializedFile(ByVal FileName As String)
            Try
                Dim s As String
                s = ""
                Dim aFileName As String = TELTANORPathDataQCCUser & "\MasterFiles\" & FileName & ".txt"
                If File.Exists(aFileName) Then
                    Dim sR As TextReader = New StreamReader(aFileName)
                    s = sR.ReadToEnd
                    sR.Close()
                    If Mid(s, 1, 16).Trim = "" Then
                    End If
                    ' The header is taken as the current stamp before the body is checked; it is
                    ' cleared again below if the file turns out to be out of date.
                    DateTimeStamp = Mid(s, 1, 16)
                    s = CryptoZ.Decrypt(Mid(s, 17), "MASTERFILE-CACHE-KEY-PLACEHOLDER")
                    ' A body that will not decrypt makes the file unusable, so it is deleted and
                    ' the next load falls back to the server.
                    If IsNothing(s) Then
                        File.Delete(aFileName)
                    Else
                        ' An out-of-date file clears the stamp and leaves the in-memory DataSet
                        ' unchanged, so a later PreloadRecords still finds its table missing and
                        ' goes to the server.
                        If FileIsOutOfDate(FileName, DateTimeStamp) Then
                            ' The file needs to be re-loaded from the database
                            DateTimeStamp = ""
                        Else
                            ' A current file replaces the whole DataSet, including every district
                            ' or year table it was saved with.
                            _mySingleton._internalDS = DeserializeObject(s)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
        End Sub

        Public Shared Function FileIsOutOfDate(ByVal FileName As String, ByVal [DateTime] As String) As Boolean
            Try
                ' Single quotes are doubled for the DataView filter syntax, so a name O'Neil
                ' becomes the filter FileName = 'O''Neil'.
                Dim filter As String = "FileName = '" & Replace(FileName, "'", "''") & "'"
                With New DataView(_MasterfileRecs, filter, "FileName", DataViewRowState.CurrentRows)
                    ' A nonzero count converts to True. When the masterfile list has no row for
                    ' this file, the method falls through and reports it as current.
                    If .Count Then
                        ' Only the first matching row is compared, as a plain string comparison
                        ' against the given stamp.
                        If Not (.Item(0).Item("DateTime").ToString = [DateTime]) Then
                            ' The file needs to be re-loaded from the database
                            Return True
                        End If
                    End If
                End With
            Catch ex As Exception
                ' A failure while filtering or reading the list counts as up to date, so the
                ' restore goes ahead.
                Return False
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Returns the name of the masterfile record this instance represents.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property RecordName() As String
            Get
                ' The type name of K is sent to the server as the record name in
                ' GetMasterFileRecords.
                Return GetType(K).Name
            End Get
        End Property
        ''' <summary>
        ''' Returns the name of the database for the masterfile record this instance represents.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property DatabaseName() As String
            Get
                ' The name of the type that K is nested in is sent to the server as the database
                ' name.
                Return GetType(K).DeclaringType.Name
            End Get
        End Property

        ''' <summary>
        ''' Returns the class of the masterfile record this instance represents.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property RecordDataType() As Type
            Get
                Return GetType(K)
            End Get
        End Property
        Public Shared ReadOnly Property CodeLength() As Integer
            Get
                ' This and the following code properties all read from the singleton's code spec,
                ' so they need the singleton to exist.
                Return _mySingleton.CodeSpecInt.CodeLength
            End Get
        End Property
        Public Shared ReadOnly Property CodePaddingChar() As Char
            Get
                Return _mySingleton.CodeSpecInt.CodePaddingChar
            End Get
        End Property
        Public Shared ReadOnly Property CodePadRight() As Boolean
            Get
                Return _mySingleton.CodeSpecInt.CodePadRight
            End Get
        End Property

        Public Shared ReadOnly Property CodeSpec() As MasterfileCodeSpec
            Get
                Return _mySingleton.CodeSpecInt
            End Get
        End Property
        Public Shared ReadOnly Property MasterFileDisplayName() As String
            Get
                Return _mySingleton.CodeSpecInt.MasterFileDisplayName
            End Get
        End Property

        Public Shared ReadOnly Property MasterfileRecordType() As MasterfileType
            Get
                Return _mySingleton.TypeOfMasterfile
            End Get
        End Property
        Public Shared ReadOnly Property UninitializedTypedDLLObject() As K
            Get
                ' Builds a fresh K through its constructor that takes one string, passing an empty
                ' one. Each read of this property creates a new instance.
                Return Activator.CreateInstance(RecordDataType, String.Empty)
            End Get
        End Property
        Public Shared ReadOnly Property UninitializedTypedDLLObjectInterface() As IMasterfileRetriever
            Get
                Return UninitializedTypedDLLObject
            End Get
        End Property

        Public Shared ReadOnly Property RecordSize() As Integer
            Get
                ' Calls K's GetSize method by reflection with the server data type. A new K is
                ' built on every read, and ProcessMasterfileRecords reads this property several
                ' times per record.
                Return RecordDataType.InvokeMember("GetSize", BindingFlags.InvokeMethod, Nothing, UninitializedTypedDLLObject, New String() {GetServerDataType()})
            End Get
        End Property

        Public Shared Property DateTimeStamp() As String
            Get
                Return _dateTimeStamp
            End Get
            Protected Set(ByVal value As String)
                _dateTimeStamp = value
            End Set
        End Property
        Public ReadOnly Property TableCount As Integer Implements IMasterfileDataCache.TableCount
            Get
                Dim table_count As Integer = 0
                Try
                    ' A missing DataSet throws here, and the count stays at 0.
                    table_count = _mySingleton._internalDS.Tables.Count
                Catch ex As Exception

                End Try
                Return table_count
            End Get
        End Property

        Public ReadOnly Property Keys() As String
            Get
                Return BuildKeys()
            End Get
        End Property

        Private Function BuildKeys() As String
            Dim pattern As String = ""
            Try
                ' Builds a comma-separated list of the district and/or year keys for which tables
                ' are cached, read from fixed positions in each table name and skipping the
                ' "AllRecords" table. Code-driven and other types give an empty string.
                Select Case MasterfileRecordType
                    Case Is = MasterfileType.CodeDriven
                        Return pattern
                    Case Is = MasterfileType.DistrictDriven
                        Dim FirstOne As Boolean = True
                        For Each table As DataTable In _mySingleton._internalDS.Tables
                            Try
                                If table.TableName = "AllRecords" Then Continue For
                                ' Characters 5 to 7 of each table name are taken as the district,
                                ' so two district tables give a list such as "012, 034".
                                Dim district As String = Microsoft.VisualBasic.Mid(table.TableName, 5, 3)
                                If FirstOne Then
                                    pattern &= district
                                    FirstOne = False
                                Else
                                    pattern &= ", " & district
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    Case Is = MasterfileType.DistrictYearDriven
                        Dim FirstOne As Boolean = True
                        For Each table As DataTable In _mySingleton._internalDS.Tables
                            Try
                                If table.TableName = "AllRecords" Then Continue For
                                ' Characters 7 to 9 are the district and 10 to 13 the year, giving
                                ' entries such as "012/2024".
                                Dim district As String = Microsoft.VisualBasic.Mid(table.TableName, 7, 3)
                                Dim Year As String = Microsoft.VisualBasic.Mid(table.TableName, 10, 4)
                                If FirstOne Then
                                    pattern &= district & "/" & Year
                                    FirstOne = False
                                Else
                                    pattern &= ", " & district & "/" & Year
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    Case Is = MasterfileType.YearDriven
                        Dim FirstOne As Boolean = True
                        For Each table As DataTable In _mySingleton._internalDS.Tables
                            Try
                                If table.TableName = "AllRecords" Then Continue For
                                ' Characters 3 to 6 of the table name are the year.
                                Dim YearStr As String = Microsoft.VisualBasic.Mid(table.TableName, 3, 4)
                                If FirstOne Then
                                    pattern &= YearStr
                                    FirstOne = False
                                Else
                                    pattern &= ", " & YearStr
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    Case Else
                        Return pattern
                End Select
            Catch ex As Exception
            End Try
            Return pattern
        End Function

        ''' <summary>
        ''' Request records from the server.  This build the request string and then sends the command to 
        ''' the TELTANORSocketProxy which handles the server communication.
        ''' </summary>
        ''' <param name="District"></param>
        ''' <param name="Year"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Shared Function GetMasterFileRecords(ByVal District As String, ByVal Year As String, ByRef newDataTable As DataTable, Optional ByVal AdditionalParms As String = "") As DataTable
            ' Requests are serialized through the shared _IsProcessing flag. A second caller pumps
            ' the message loop until the running request finishes, then claims the flag for
            ' itself.
            While _IsProcessing
                Application.DoEvents()
            End While
            _IsProcessing = True

            ' The shared callback object is reset and told not to cache or report status, so the
            ' results hold only this request's records.
            MFSCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

            MFSCB.ResetRecords()
            MFSCB.SuppressStatus = True
            Dim str As String = ""
            Try
                ' The request is a fixed 108-character string. The two-digit district goes in
                ' columns 81-82, the two-digit year in columns 87-88 and the additional
                ' parameters in columns 89-108.
                str = str.PadRight(108, " ")
                If _mySingleton.TypeOfMasterfile = MasterfileType.DistrictDriven Then
                    If District.Length Then
                        If District.Length = 3 Then
                            ' A three-character district keeps its last two characters, so "012"
                            ' becomes "12"; a shorter one is zero-padded, so "5" becomes "05".
                            Mid(str, 81, 2) = Mid(District, 2, 2)
                        Else
                            Mid(str, 81, 2) = District.PadLeft(2, "0")
                        End If
                    End If
                End If
                If _mySingleton.TypeOfMasterfile = MasterfileType.DistrictYearDriven Then
                    If District.Length Then
                        If District.Length = 3 Then
                            Mid(str, 81, 2) = Mid(District, 2, 2)
                        Else
                            Mid(str, 81, 2) = District.PadLeft(2, "0")
                        End If
                    End If
                    If Year.Length Then
                        If Year.Length = 4 Then
                            ' A four-digit year keeps its last two digits, so "2024" becomes "24".
                            Mid(str, 87, 2) = Mid(Year, 3, 2)
                        Else
                            Mid(str, 87, 2) = Year
                        End If
                    End If
                End If
                If _mySingleton.TypeOfMasterfile = MasterfileType.YearDriven Then
                    If Year.Length Then
                        If Year.Length = 4 Then
                            Mid(str, 87, 2) = Mid(Year, 3, 2)
                        Else
                            Mid(str, 87, 2) = Year
                        End If
                    End If
                End If
                ' The Mid statement never grows the string, so the request stays exactly 108
                ' characters.
                Mid(str, 89, 20) = AdditionalParms.PadRight(20, " ")
            Catch ex As Exception

            End Try
            ' Handlers are attached only for the length of this request and removed again below or
            ' in HandleMasterFileTimeout.
            AddHandler MFSCB.NotifyProcessCommand, AddressOf MasterfileBaseClass(Of T, K).ProcessMasterfileRecords
            AddHandler MFSCB.NotifyServerTimeout, AddressOf MasterfileBaseClass(Of T, K).HandleMasterFileTimeout

            ' Parsed rows are added to the caller's table, which must already have the columns
            ' ProcessMasterfileRecords writes; this same table object is returned.
            _resultDT = newDataTable

            Dim ti As New ServerTaskInfo("QQCC", "QCC", "XDS")
            With MFSocketProxy
                Try
                    .SendCommand(ti, New ServerCommandInfo(ti, "05", "01", "00", "Y", str, DatabaseName, RecordName, 0, 0))
                Catch ex As Exception
                    ' A failed send ends the request as a timeout does, and the caller sees the error.
                    HandleMasterFileTimeout(Nothing)
                    Throw
                End Try
            End With
            ' Blocks the caller while pumping messages until a completion, timeout or unknown
            ' status clears the flag.
            While _IsProcessing
                Application.DoEvents()
            End While

            Try
                RemoveHandler MFSCB.NotifyProcessCommand, AddressOf MasterfileBaseClass(Of T, K).ProcessMasterfileRecords
            Catch ex As Exception
            End Try
            Try
                RemoveHandler MFSCB.NotifyServerTimeout, AddressOf MasterfileBaseClass(Of T, K).HandleMasterFileTimeout
            Catch ex As Exception
            End Try

            ' Partial rows stay in the table when the request ends by timeout or error status.
            Return _resultDT
        End Function


        ''' <summary>
        ''' handle the response from the server message handler
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="MH"></param>
        ''' <param name="strInfo"></param>
        ''' <param name="ServerReqStatus"></param>
        ''' <remarks></remarks>
        Private Shared Sub ProcessMasterfileRecords(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
            ' MFSCB is the call back.. notification comes in here
            Select Case MH.strStatus
                ' Status "00" and "01" mean more data is coming, so the flag stays set and nothing
                ' is parsed.
                Case Is = "00"
                    ' partial completion
                    ' data so far..
                    ' string is ready..
                    _IsProcessing = True 'this will be set it true for each packet.. so it works okay
                    Exit Sub
                Case Is = "01"
                    ' This status is set to a record update has occurred on the serverstring is ready..
                    ' data so far..
                    ' string is ready..
                    _IsProcessing = True 'this will be set it true for each packet.. so it works okay
                    Exit Sub
                Case Is = "02"
                    ' process the data now...
                    Dim FieldLoc As Integer = 1
                    ' The packet holds RecsRead records back to back, each RecordSize long. With a
                    ' size of 200 and 3 records, they start at characters 1, 201 and 401.
                    Dim RecsRead As Integer = CInt(MH.strNum_Recs)
                    If RecsRead > 0 Then
                        For i As Integer = 1 To RecsRead
                            Dim aDataString As String = Mid(strInfo, FieldLoc, RecordSize)
                            Dim dll As K = GetDLLObjectFromString(aDataString)
                            Dim newRow As DataRow = _resultDT.NewRow
                            ' The code, description, district and year field names come from the
                            ' code spec and are read by reflection. An empty name leaves that
                            ' value blank.
                            Dim tCode As Object = dll.GetType.GetField(CodeSpec.CodeFieldName).GetValue(dll)
                            Dim tDesc As Object = Nothing
                            If Not CodeSpec.DescFieldName = "" Then
                                tDesc = dll.GetType.GetField(CodeSpec.DescFieldName).GetValue(dll)
                            End If
                            Dim tDist As Object = Nothing
                            If Not CodeSpec.DistFieldName = "" Then
                                tDist = dll.GetType.GetField(CodeSpec.DistFieldName).GetValue(dll)
                            End If
                            Dim tYear As Object = Nothing
                            If Not CodeSpec.YearFieldName = "" Then
                                tYear = dll.GetType.GetField(CodeSpec.YearFieldName).GetValue(dll)
                            End If
                            Dim Code As String = String.Empty
                            Dim Description As String = String.Empty
                            Dim District As String = String.Empty
                            Dim Year As String = String.Empty
                            If tCode IsNot Nothing Then Code = tCode.ToString
                            If tDesc IsNot Nothing Then Description = tDesc.ToString
                            If tDist IsNot Nothing Then District = tDist.ToString
                            If tYear IsNot Nothing Then Year = tYear.ToString
                            ' The code is padded to CodeLength on the side the spec selects. With
                            ' length 3, pad character "0" and left padding, code "7" becomes
                            ' "007", and with description "Main" the display column reads "007 -
                            ' Main".
                            If CodePadRight Then
                                newRow.Item(MasterfileDataCache.STR_ComboCode) = Code.PadRight(CodeLength, CodePaddingChar)
                                If Description = String.Empty Then
                                    newRow.Item(MasterfileDataCache.STR_DisplayCodeFirst) = Code.PadRight(CodeLength, CodePaddingChar)
                                Else
                                    newRow.Item(MasterfileDataCache.STR_DisplayCodeFirst) = Code.PadRight(CodeLength, CodePaddingChar) & " - " & Description
                                End If
                            Else
                                newRow.Item(MasterfileDataCache.STR_ComboCode) = Code.PadLeft(CodeLength, CodePaddingChar)
                                If Description = String.Empty Then
                                    newRow.Item(MasterfileDataCache.STR_DisplayCodeFirst) = Code.PadLeft(CodeLength, CodePaddingChar)
                                Else
                                    newRow.Item(MasterfileDataCache.STR_DisplayCodeFirst) = Code.PadLeft(CodeLength, CodePaddingChar) & " - " & Description
                                End If
                            End If
                            newRow.Item(MasterfileDataCache.STR_ComboName) = Description
                            If CodePadRight Then
                                ' The name-first display puts the padded code in parentheses after
                                ' the description, for example "Main (007)".
                                newRow.Item(MasterfileDataCache.STR_DisplayNameFirst) = Description & " (" & Code.PadRight(CodeLength, CodePaddingChar) & ")"
                            Else
                                newRow.Item(MasterfileDataCache.STR_DisplayNameFirst) = Description & " (" & Code.PadLeft(CodeLength, CodePaddingChar) & ")"
                            End If
                            newRow.Item(MasterfileDataCache.STR_GetAllDist) = District
                            newRow.Item(MasterfileDataCache.STR_GetAllYear) = Year
                            newRow.Item(MasterfileDataCache.STR_DllRecord) = aDataString
                            ' Every public field of K is also copied to a column of the same name,
                            ' except Tag, ExtraData and IsDirty. The table must therefore already
                            ' hold a column for each such name.
                            Dim aFields() As FieldInfo = RecordDataType.GetFields()
                            Dim fType As Type = Nothing
                            If Not aFields Is Nothing Then
                                For Each f As FieldInfo In aFields
                                    If f.Name = "Tag" Then Continue For
                                    If f.Name = "ExtraData" Then Continue For
                                    If f.Name = "IsDirty" Then Continue For
                                    fType = f.FieldType
                                    If fType.IsArray Then
                                        Try
                                            Dim fieldValue As Array = f.GetValue(dll)
                                            Dim ocount As Integer = fieldValue.Length
                                            For idx As Integer = 0 To ocount - 1
                                                ' An array field is spread over numbered columns, so
                                                ' a three-element field F fills F_1, F_2 and F_3.
                                                newRow.Item(f.Name & "_" & (idx + 1).ToString) = fieldValue.GetValue(idx)
                                            Next
                                        Catch ex As Exception

                                        End Try
                                    Else
                                        newRow.Item(f.Name) = f.GetValue(dll)
                                    End If
                                Next
                            End If
                            _resultDT.Rows.Add(newRow)
                            ' Moves to the next record slice.
                            FieldLoc += RecordSize
                        Next
                    End If

                    Exit Sub
                Case Is = "03"
                    Try
                        ' The completion packet carries the server's timestamp in characters 65 to
                        ' 80. A shorter packet stores 16 blanks, and the stamp then becomes the
                        ' header that CreateSerializedFile writes.
                        DateTimeStamp = strInfo.Substring(64, 16)
                    Catch ex As Exception
                        DateTimeStamp = Space(16)
                    End Try
                    ' completion of code
                    ' end of data
                    ' indicate done..
                    _IsProcessing = False
                    Exit Sub
                Case Is = "04"
                    ' display timeout
                    _IsProcessing = False
                    Exit Sub
                ' Any unrecognized status ends the wait, as completion and timeout do, so
                ' GetMasterFileRecords never loops forever on an unexpected reply.
                Case Else
                    _IsProcessing = False
                    Exit Sub
            End Select
        End Sub

        ''' <summary>
        ''' Ends the current request when the server times out or the send fails. It detaches both
        ''' handlers, releases the _IsProcessing wait and closes the progress display.
        ''' </summary>
        Private Shared Sub HandleMasterFileTimeout(ByVal sender As Object)
            Try
                RemoveHandler MFSCB.NotifyProcessCommand, AddressOf MasterfileBaseClass(Of T, K).ProcessMasterfileRecords
            Catch ex As Exception
            End Try
            Try
                RemoveHandler MFSCB.NotifyServerTimeout, AddressOf MasterfileBaseClass(Of T, K).HandleMasterFileTimeout
            Catch ex As Exception
            End Try
            ' Clearing the flag lets the waiting loop in GetMasterFileRecords return, and lets a
            ' queued request begin.
            _IsProcessing = False
            Try
                CloseProgress()
            Catch ex As Exception

            End Try
        End Sub


#Enable Warning BC42301
    End Class

    Partial Public MustInherit Class CodeDrivenMasterfileBaseClass(Of T As {New, CodeDrivenMasterfileBaseClass(Of T, K)}, K As IMasterfileRetriever)
        Inherits MasterfileBaseClass(Of T, K)

        Protected Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Shadows the base GetAll so that code-driven masterfiles get rows sorted by code when no
        ''' sort mode is given.
        ''' </summary>
        Public Shadows Shared Function GetAll() As DataTable
            Return GetAll(MasterfileSortMode.ByCode)
        End Function

    End Class

End Class
