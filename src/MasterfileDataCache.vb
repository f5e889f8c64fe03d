Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases.SYSCTL
Imports System.ComponentModel
Imports System.Reflection
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms

Partial Public NotInheritable Class MasterfileDataCache

    Shared sw As Stopwatch
    Private Shared _IsProcessing As Boolean
    Private Shared _MasterfileRecs As DataTable   'NOTE - Contains MasterFileKey-Date/TimeString pairs

    'NOTE - Contains list of all masterfiles available on the server and the updated date/time string.

    Public Const STR_ComboCode As String = "ComboCode"
    Public Const STR_ComboName As String = "ComboName"
    Public Const STR_ComboAbbr As String = "ComboAbbr"
    Public Const STR_DisplayCodeFirst As String = "DisplayCodeFirst"
    Public Const STR_DisplayNameFirst As String = "DisplayNameFirst"
    Public Const STR_GetAllDist As String = "GetAllDist"
    Public Const STR_GetAllYear As String = "GetAllYear"
    Public Const STR_DllRecord As String = "DllRecord"
    Public Const STR_NOCODE As String = "NO CODE"

    'NOTE - Static class members referencing Cache Classes must be shared from a Static Generic class 
    'NOTE - Static Data is holded by each instance of T - Therefore, it is declared in the non static section
    'NOTE - Static Class Names must be followed by the category name - CA150 -> CA150_CACHE

#Region " CORE COMPONENT "
    Private Sub New()
    End Sub

    Public Shared Function GetLogonDist() As String
        Return TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
    End Function
    Public Shared Function GetLogonFY() As String
        Return TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
    End Function
    Public Shared Function GetServerDataType() As String
        Return EntryPoint.MFSocketProxy.ServerDataType
    End Function
    '**-++
    '** This functions translate the filename to the special name assigned
    '** to the masterfile of the same data
    '**-++
    Public Shared Function SpecialMasterFile(FileName As String) As String
        Dim myName As String = ""
        Try
            If FileName = "PERPAY_D_PC_SCHEDULE_CACHE" Then
                Return "PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE"
            End If
            If FileName = "PERPAY_D_SCHEDULE_CACHE" Then
                Return "PERPAY_D_PC_SCHEDULE_STANDARD_CACHE"
            End If
        Catch ex As Exception
        End Try
        Return myName
    End Function
    '**-++
    '** This functions runs thru all records
    '** and make sure that none is missing for whatever reason
    '**-++
    Public Shared Sub IntializeAllRecords()
        'Attempt to load all available records in cache
        Dim t As System.Type = GetType(MasterfileDataCache)
        Dim mems() As MemberInfo = t.GetMembers
        For Each member As MemberInfo In mems
            Dim tp As Type = member.GetType
            If tp.IsClass Then
                Dim L As Integer = member.Name.Length
                If Mid(member.Name, L - 4) = "CACHE" Then
                    Try
                        Dim myTP As Type = Type.GetType("PELVOTOR." & "MasterfileDataCache+" & member.Name)
                        Dim constr As ConstructorInfo = myTP.GetConstructor(System.Type.EmptyTypes)
                        Dim myObj As Object = constr.Invoke(New Object() {})
                        CallByName(myObj, "GetAll", CallType.Method)
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next
    End Sub
    '**-++
    '** This functions runs thru all records
    '** and make sure that it creates Binary files
    '**-++
    Public Shared Sub StoreCache()
        'Attempt to store all records in cache
        sw = Stopwatch.StartNew()
        Dim strT As String = "Masterfile Data Cache Start Serialize masterfiles*************************" & TimeSpan.FromMilliseconds(sw.ElapsedMilliseconds).ToString
        TELTANORGlobal.AddStatus(TELTANORStatusCategoryEnum.Performance, strT)
        Dim t As System.Type = GetType(MasterfileDataCache)
        Dim mems() As MemberInfo = t.GetMembers
        For Each member As MemberInfo In mems
            Dim tp As Type = member.GetType
            If tp.IsClass Then
                Dim L As Integer = member.Name.Length
                If Mid(member.Name, L - 5) = "_CACHE" Then
                    Try
                        Dim myTP As Type = Type.GetType("PELVOTOR." & "MasterfileDataCache+" & member.Name)
                        Dim constr As ConstructorInfo = myTP.GetConstructor(System.Type.EmptyTypes)
                        Dim myObj As Object = constr.Invoke(New Object() {})
                        CallByName(myObj, "CreateSerializedFile", CallType.Method, member.Name)
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next
        strT = "Masterfile Data Cache Finish Serialize masterfiles*************************" & TimeSpan.FromMilliseconds(sw.ElapsedMilliseconds).ToString
        TELTANORGlobal.AddStatus(TELTANORStatusCategoryEnum.Performance, strT)
        sw.Stop()

    End Sub
    '**-++
    '** This function store all tables from the cache 
    '**-++
    Public Shared Sub RestoreCache()
        'Attempt to load all records in cache
        sw = Stopwatch.StartNew()
        Dim strT As String = "Masterfile Data Cache Start Serialize masterfiles*************************" & TimeSpan.FromMilliseconds(sw.ElapsedMilliseconds).ToString
        TELTANORGlobal.AddStatus(TELTANORStatusCategoryEnum.Performance, strT)
        'Get the master cache info first
        MasterfileMasterRecords()
        'Now attemp to get all other records from Binary Serialized files
        Dim t As System.Type = GetType(MasterfileDataCache)
        Dim mems() As MemberInfo = t.GetMembers
        For Each member As MemberInfo In mems
            Dim tp As Type = member.GetType
            If tp.IsClass Then
                Dim L As Integer = member.Name.Length
                If Mid(member.Name, L - 5) = "_CACHE" Then
                    Try
                        Dim myTP As Type = Type.GetType("PELVOTOR." & "MasterfileDataCache+" & member.Name)
                        Dim constr As ConstructorInfo = myTP.GetConstructor(System.Type.EmptyTypes)
                        Dim myObj As Object = constr.Invoke(New Object() {})
                        CallByName(myObj, "RestoreSerializedFile", CallType.Method, member.Name)
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next
        strT = "Masterfile Data Cache Finish Serialize masterfiles*************************" & TimeSpan.FromMilliseconds(sw.ElapsedMilliseconds).ToString
        TELTANORGlobal.AddStatus(TELTANORStatusCategoryEnum.Performance, strT)
        sw.Stop()

    End Sub
    '**-++
    '** This function takes advantage of the index column < DateTime >
    '** to enstablish which objects were modified and should be refresh
    '**
    '** Notice that the assumption here is that enough time has elapsed so
    '** the change is reflected on the object, i.e. that the socket call was made
    '** to update the underline object
    '**-++
    Public Shared Sub RefreshCache()
        'Attempt to load all records in cache
        sw = Stopwatch.StartNew()
        '**-++ Start the clock

        Dim strT As String = "Masterfile Refresh Data Cache *************************" & TimeSpan.FromMilliseconds(sw.ElapsedMilliseconds).ToString
        TELTANORGlobal.AddStatus(TELTANORStatusCategoryEnum.Performance, strT)
        'First check the index table for modified objects
        MasterfileMasterRecords()
        'Now check if it is necessary to refresh cache
        'Run it on strict sequence until we find any object 
        'that needs update
        Dim t As System.Type = GetType(MasterfileDataCache)
        Dim mems() As MemberInfo = t.GetMembers
        For Each member As MemberInfo In mems
            Dim tp As Type = member.GetType
            If tp.IsClass Then
                Dim L As Integer = member.Name.Length
                If Mid(member.Name, L - 5) = "_CACHE" Then
                    Try
                        Dim myTP As Type = Type.GetType("PELVOTOR." & "MasterfileDataCache+" & member.Name)
                        Dim constr As ConstructorInfo = myTP.GetConstructor(System.Type.EmptyTypes)
                        Dim myObj As Object = constr.Invoke(New Object() {})
                        Dim dt As Object = CallByName(myObj, "DateTimeStamp", CallType.Get)
                        If String.IsNullOrEmpty(dt) Then Continue For
                        'NOTE - We do not issue any calls for records that are not 
                        '       in our initial Load
                        'Get the record from the Masterfile Master
                        Dim strFilter As String = "FileName = '" & member.Name & "'"
                        Dim dvF As New DataView(_MasterfileRecs, strFilter, "FileName", DataViewRowState.CurrentRows)
                        If dvF.Count = 0 Then Continue For
                        Dim strUpdateDT As String = dvF.Item(0).Item("DateTime").ToString
                        If strUpdateDT <> CStr(dt) Then
                            'Clear Masterfiles from MasterfileDataCache+ 
                            CallByName(myObj, "ClearMasterfiles", CallType.Method)
                            'remove the corresponding file from harddisk
                            Dim strPath As String = TELTANORGlobal.TELTANORPathDataQCCUser & "\MasterFiles\" & member.Name & ".txt"
                            If File.Exists(strPath) Then File.Delete(strPath)
                            'managed to update the underline table and bailed out - exit the for loop and the whole module
                            Exit For
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next
        strT = "Masterfile Data Refresh Cache Finish*************************" & TimeSpan.FromMilliseconds(sw.ElapsedMilliseconds).ToString
        TELTANORGlobal.AddStatus(TELTANORStatusCategoryEnum.Performance, strT)
        sw.Stop()

    End Sub
    Public Shared Sub ClearAllRecords()
        Try
            'Attempt to load all records in cache
            Dim t As System.Type = GetType(MasterfileDataCache)
            Dim mems() As MemberInfo = t.GetMembers
            For Each member As MemberInfo In mems
                Dim tp As Type = member.GetType
                If tp.IsClass Then
                    Dim L As Integer = member.Name.Length
                    If Mid(member.Name, L - 5) = "_CACHE" Then
                        Try
                            Dim myTP As Type = Type.GetType("PELVOTOR." & "MasterfileDataCache+" & member.Name)
                            Dim constr As ConstructorInfo = myTP.GetConstructor(System.Type.EmptyTypes)
                            Dim myObj As Object = constr.Invoke(New Object() {})
                            CallByName(myObj, "ClearMasterfiles", CallType.Method)
                            Dim strPath As String = TELTANORGlobal.TELTANORPathDataQCCUser & "\MasterFiles\" & member.Name & ".txt"
                            If File.Exists(strPath) Then File.Delete(strPath)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " OBJECTS AS DATATABLES "
    '**- This function allow to create a datatable object
    '** from a generic type.   The type will define the columns
    '** However when declaring variables are present as arrays
    '** This should be used to create a IDENTIFIER entry so that
    '** when passing the values, and enstablishing values, the code field dictrated the ID value
    '** The enumeration refers to one of the IDENTIFIERS field key.   The Sub table will not
    '** have a enumeration, but the sub id field that will be define as property of the SubTable column are implied
    '** Modification Date: 11/05/2005
    Private Shared Function GetStructureAsDataTableExact(obj As Object) As DataTable
        Dim objType As Type = obj.GetType
        Dim fieldType As Type = Nothing
        Dim fields() As FieldInfo = objType.GetFields
        Dim dt As New DataTable(obj.GetType.Name)
        Dim values(fields.Length - 1) As Object
        dt.Columns.Add(STR_ComboCode, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_ComboName, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_DisplayCodeFirst, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_DisplayNameFirst, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_GetAllDist, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_GetAllYear, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_DllRecord, System.Type.GetType("System.String"))
        If fields IsNot Nothing Then
            Dim idx As Integer = 7 'after the seven combo columns
            For Each fld As FieldInfo In fields
                If fld.Name = "Tag" Then
                Else
                    If fld.Name = "ExtraData" Then Continue For
                    If fld.Name = "IsDirty" Then Continue For
                    fieldType = fld.FieldType
                    dt.Columns.Add(fld.Name, fieldType)
                    ReDim Preserve values(idx)
                    values(idx) = fld.GetValue(obj)
                    idx += 1
                End If
            Next
            dt.Rows.Add(values)
        End If
        Return dt
    End Function

    Private Shared Function GetStructureAsDataTableExpanded(obj As Object, Key As String) As DataTable
        Dim objType As Type = obj.GetType
        Dim fieldType As Type = Nothing
        Dim fields() As FieldInfo = objType.GetFields
        Dim dt As New DataTable(Key)
        Dim values() As Object = Nothing
        dt.Columns.Add(STR_ComboCode, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_ComboName, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_DisplayCodeFirst, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_DisplayNameFirst, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_GetAllDist, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_GetAllYear, System.Type.GetType("System.String"))
        dt.Columns.Add(STR_DllRecord, System.Type.GetType("System.String"))
        If fields IsNot Nothing Then
            Dim idx As Integer = 0
            For Each fld As FieldInfo In fields
                If fld.Name = "Tag" Then
                Else
                    If fld.Name = "ExtraData" Then Continue For
                    If fld.Name = "IsDirty" Then Continue For
                    fieldType = fld.FieldType
                    If fieldType.IsArray Then
                        Try
                            Dim elemType As Type = fieldType.GetElementType
                            Dim arr As Array = CType(fld.GetValue(obj), Array)
                            Dim arrLen As Integer = arr.Length
                            For j As Integer = 0 To arrLen - 1
                                dt.Columns.Add(fld.Name & "_" & (j + 1).ToString, elemType)
                                ReDim Preserve values(idx)
                                values(idx) = arr.GetValue(j)
                                idx += 1
                            Next
                        Catch ex As Exception
                        End Try
                    Else
                        dt.Columns.Add(fld.Name, fieldType)
                        ReDim Preserve values(idx)
                        values(idx) = fld.GetValue(obj)
                        idx += 1
                    End If
                End If
            Next
        End If
        Return dt
    End Function

    Public Class MasterfileCodeSpec
        Public Property CodeLength As Integer
        Public Property CodePaddingChar As Char
        Public Property CodePadRight As Boolean
        Public Property CodeFieldName As String
        Public Property DescFieldName As String
        Public Property DistFieldName As String
        Public Property YearFieldName As String
        Public Property MasterFileDisplayName As String
        Public Sub New(codeLen As Integer, paddingChar As Char, padRight As Boolean, codeFieldName As String, _
                       descFieldName As String, DistFieldName As String, YearFieldName As String, MasterFileDisplayName As String)
            Me.CodeLength = codeLen
            Me.CodePaddingChar = paddingChar
            Me.CodePadRight = padRight
            Me.CodeFieldName = codeFieldName
            Me.DescFieldName = descFieldName
            Me.DistFieldName = DistFieldName
            Me.YearFieldName = YearFieldName
            Me.MasterFileDisplayName = MasterFileDisplayName
        End Sub


    End Class

#End Region


#Region " MODULE LEVEL FUNCTIONS "
    Private Shared Function GetAllKey() As String
        Return "AllRecords"
    End Function

    Private Shared Function GetDistKey(dist As String) As String
        Return "Dist" & dist.PadLeft(3, "0"c)
    End Function

    Private Shared Function GetDistFYKey(dist As String, FY As String) As String
        Dim key As String = "DistFY" & dist.PadLeft(3, "0"c)
        If FY.Length = 4 Then
            key &= FY
        Else
            key &= modGlobal.getFullYear(FY)
        End If
        Return key
    End Function

    Private Shared Function GetYearKey(FY As String) As String
        Dim key As String = "FY"
        If FY.Length = 4 Then
            key &= FY
        Else
            key &= modGlobal.getFullYear(FY)
        End If
        Return key
    End Function

    Public Shared Function SerializeObject(o As Object) As String
        If Not o.GetType.IsSerializable Then
            Return Nothing
        Else
            Using ms As New MemoryStream
                Dim bf As New BinaryFormatter
                bf.Serialize(ms, o)
                Return Convert.ToBase64String(ms.ToArray)
            End Using
        End If
    End Function

    Private Shared Function DeserializeObject(str As String) As Object
        Dim bytes() As Byte = Convert.FromBase64String(str)
        Using ms As New MemoryStream(bytes)
            Return New BinaryFormatter().Deserialize(ms)
        End Using
    End Function
#End Region

#Region " MASTERFILE MAIN RECORDS "
    Partial Public MustInherit Class MasterfileBaseClass(Of T As {MasterfileBaseClass(Of T, K), New}, K As TELTANORNetBase.IMasterfileRetriever)
        Implements IMasterfileDataCache
        'NOTE - Static class members referencing Cache Classes must be shared from a Static Generic class 
        'NOTE - Static Data is holded by each instance of T - Therefore, it is declared in the non static section
        'NOTE - Static Class Names must be followed by the category name - CA150 -> CA150_CACHE

        'Create singleton of own objet

        Protected Shared _mySingleton As T = Activator.CreateInstance(Of T)()
        Protected _internalDS As New System.Data.DataSet(GetType(K).Name)
        Private Shared _resultDT As DataTable = Nothing
        Private Shared _dateTimeStamp As String

        Public Shared Function GetAllInCache() As DataSet
            Return _mySingleton._internalDS.Copy
        End Function

        Public Shared Sub ClearMasterfiles()
            'Clear the internal dataset object
            _mySingleton._internalDS = New DataSet
            DateTimeStamp = String.Empty
        End Sub


        Protected MustOverride Function GetRecordsFromDatabase() As DataTable

        Protected MustOverride ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
        Public MustOverride ReadOnly Property TypeOfMasterfile() As MasterfileType

    End Class

#End Region

#Region " OBJECT MASTERFILES MASTER RECORDS "
    Private Shared Sub MasterfileMasterRecords()

        'NOTE - The array is filled up when MFSCB Not Notify Of New Server Command

        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        EntryPoint.MFSCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint.MFSCB.ResetRecords()
        EntryPoint.MFSCB.SuppressStatus = True
        _MasterfileRecs = Nothing
        _MasterfileRecs = New DataTable
        _MasterfileRecs.Columns.Add("FileName", System.Type.GetType("System.String"))
        _MasterfileRecs.Columns.Add("DateTime", System.Type.GetType("System.String"))
        'This class is Shared; Therefore reinstantiated whenever it is called
        AddHandler EntryPoint.MFSCB.NotifyProcessCommand, AddressOf ProcessMasterfileMasterRecords
        AddHandler EntryPoint.MFSCB.NotifyServerTimeout, AddressOf HandleMasterfileMasterRecordsTimeout
        Dim serverTask As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("QQCC", "QCC", "XDS")
        Try
            Call EntryPoint.MFSocketProxy.SendCommand(serverTask, _
                        New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(serverTask, "05", "01", "00", _
                                                                                                     "Y", "", "SYSCTL", _
                                                                                                     "M_MASTERFILES", 0, 0))
        Catch ex As Exception
            'A failed send ends the call as a timeout does
            HandleMasterfileMasterRecordsTimeout(Nothing)
        End Try

        'Wait for the call to be processed
        While _IsProcessing
            Application.DoEvents()
        End While
        Try
            RemoveHandler EntryPoint.MFSCB.NotifyProcessCommand, AddressOf ProcessMasterfileMasterRecords
        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint.MFSCB.NotifyServerTimeout, AddressOf HandleMasterfileMasterRecordsTimeout
        Catch ex As Exception

        End Try
    End Sub

    Private Shared Sub ProcessMasterfileMasterRecords(ByVal sender As Object, ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, _
                                    ByVal strInfo As String, ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        Select Case MH.strStatus
            Case "00" 'Regular return, lets extract all the info.
                _IsProcessing = True

            Case "01" 'More packets still, lets do nothing right now.
                _IsProcessing = True

            Case "02"
                '*******************************************************************
                'M_MASTERFILES
                '                                                                *
                '                                                                *
                '*******************************************************************

                Dim intPos As Integer = 1
                Dim intRecs As Integer = CInt(MH.strNum_Recs)
                Dim intLgth As Integer = CInt(MH.strRec_Size)

                If intRecs > 0 Then
                    For intNo As Integer = 1 To intRecs
                        Dim aRecord As String = Mid(strInfo, intPos, intLgth)
                        Try
                            Dim masterfileMasterRec As M_MASTERFILES = Nothing
                            masterfileMasterRec = masterfileMasterRec.FromString(aRecord, EntryPoint.MFSocketProxy.ServerDataType)
                            Dim dr As DataRow = _MasterfileRecs.NewRow
                            Dim MKey As String = masterfileMasterRec.Mfkey.Replace(".", "_")
                            MKey += "_CACHE"
                            If SpecialMasterFile(MKey) <> "" Then
                                MKey = SpecialMasterFile(MKey)
                            End If
                            dr("FileName") = MKey
                            dr("DateTime") = masterfileMasterRec.DateTime
                            _MasterfileRecs.Rows.Add(dr)
                        Catch ex As Exception
                        End Try

                        intPos += intLgth
                    Next
                Else 'No records sent back, lets skip.
                End If

            Case "03"
                _IsProcessing = False

            Case "04"
                _IsProcessing = False

            Case Else
                _IsProcessing = False

        End Select
    End Sub
    Private Shared Sub HandleMasterfileMasterRecordsTimeout(ByVal sender As Object)

        Try
            RemoveHandler EntryPoint.MFSCB.NotifyProcessCommand, AddressOf ProcessMasterfileMasterRecords
        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint.MFSCB.NotifyServerTimeout, AddressOf HandleMasterfileMasterRecordsTimeout
        Catch ex As Exception

        End Try
        '** -++ Terminate all calls
        _IsProcessing = False
        Try
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
