' Caches payroll code masterfiles as nested classes of MasterfileDataCache. Most classes only
' supply a MasterfileCodeSpec to a generic base class, which is picked by whether records are
' keyed by district, year, district and year, or code alone. The pay schedule cache adds combo box
' filling and single-record lookup over its linked schedules table. The pay name cache adds a year
' table filtered to sequence 00. The enhanced salary schedule cache overrides the database fetch:
' it first tries to carve rows from an all-masterfiles table, and otherwise sends a socket request
' and waits on the shared _IsProcessing flag while registered handlers fill _resultDT.
#Region "Imports..."

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.SystemFiles
Imports TELTANORSystem.DataFiles
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Shared.SharedRoutines
Imports TELTANORSystem.Shared.FilterFileRoutines

#End Region

Partial Public NotInheritable Class MasterfileDataCache

#Region "Class Separators..."

#Region "PERPAY_M_PAY_SCHEDULE_CACHE"

	Partial Public Class PERPAY_M_PAY_SCHEDULE_CACHE

		Inherits YearDrivenMasterfileBaseClass(Of PERPAY_M_PAY_SCHEDULE_CACHE, PERPAY.M_PAY_SCHEDULE)

#Region "Methods..."

		''' <summary>
		''' Populates a combo box with the linked pay schedules for a district and a year.
		''' </summary>
		''' <param name="Dist"></param>
		''' <param name="Year"></param>
		''' <param name="IncludeBlankLine"></param>
		''' <param name="IncludeZeroCode"></param>
		''' <param name="ctl"></param>
		''' <remarks></remarks>
		Public Shared Sub PopulateLinkedComboBox(Dist As String, Year As String, IncludeBlankLine As Boolean, IncludeZeroCode As Boolean, sortMode As MasterfileSortMode, display As DisplayMode, ByRef ctl As TELTANORComboBox)

			' With no district the control is not touched at all, so it keeps whatever data source
			' and selection it already had.
			If (String.IsNullOrEmpty(Dist)) Then
				Return
			End If

			Try

				Dim linkedSchedules As New DataTable
				' The New DataTable above is discarded at once; rows added below go into the table
				' this call returns.
				linkedSchedules = PERPAY_M_PAY_SCHEDULE_CACHE.GetLinkedPaySchedules(Dist, Year, False, False)

				Dim Row As DataRow
				If IncludeBlankLine Then
					Row = linkedSchedules.NewRow
					' The blank row's code is CodeLength spaces, so it has the same width as real
					' codes; with CodeLength 2 the value is two spaces and every display column is
					' empty.
					Row(STR_ComboCode) = New String(" "c, CodeLength)
					Row(STR_ComboName) = ""                     'Now, display name and value are the same, make it so the display is not the same
					Row(STR_DisplayCodeFirst) = "" 'Now, display name and value are the same, make it so the display is not the same
					Row(STR_DisplayNameFirst) = "" 'Now, display name and value are the same, make it so the display is not the same
					linkedSchedules.Rows.Add(Row)
				End If
				If IncludeZeroCode Then
					' Builds a filter of the form "<code field> = '00'" when CodeLength is 2, and
					' adds the NO CODE row only if no row already matches.
					Dim zeroCode As String = New String("0"c, CodeLength)
					Dim Selection As String = CodeSpec.CodeFieldName & " = '" & zeroCode & "'"
					Dim rows() As DataRow = linkedSchedules.Select(Selection)
					If ((rows Is Nothing) OrElse rows.Length <= 0) Then

						Row = linkedSchedules.NewRow
						Row(STR_ComboCode) = zeroCode
						Row(STR_ComboName) = STR_NOCODE
						' With CodeLength 2 the two display texts are "00 - NO CODE" and "NO CODE
						' - (00)".
						Row(STR_DisplayCodeFirst) = zeroCode & " - NO CODE"
						Row(STR_DisplayNameFirst) = "NO CODE - (" & zeroCode & ")"
						linkedSchedules.Rows.Add(Row)
					End If
				End If

				Try

					' A sort failure is swallowed, so the list is then shown in row order, with
					' the added blank and zero rows at the end.
					Dim SortField As String = ""
					If sortMode = MasterfileSortMode.ByName Then
						SortField = STR_ComboName
					Else
						SortField = STR_ComboCode
					End If
					linkedSchedules.DefaultView.Sort = SortField & " ASC"

				Catch ex As Exception
				End Try

				' The current selection is read before rebinding, because assigning a new
				' DataSource resets the control's selected item.
				Dim selectedValue As String = ""

				Try
					If Not IsNothing(ctl.SelectedValue) Then
						selectedValue = ctl.SelectedValue.ToString
					End If
				Catch ex As Exception
				End Try

				Try
					With ctl
						' DataSource is assigned before DisplayMember and ValueMember so that both
						' names resolve against the new table's columns.
						.DataSource = linkedSchedules
						If display = MasterfileDataCache.DisplayMode.CodeFirst Then
							.DisplayMember = STR_DisplayCodeFirst
						Else
							.DisplayMember = STR_DisplayNameFirst
						End If
						.ValueMember = STR_ComboCode
						' Restores the earlier selection by code value; an empty string is used
						' when nothing was selected before.
						.SelectedValue = selectedValue
					End With
				Catch ex As Exception
				End Try

			Catch ex As Exception
			End Try

		End Sub

		''' <summary>
		''' Returns a record for a given code
		''' </summary>
		''' <param name="Dist"></param>
		''' <param name="Code"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function GetLinkedRecordAsDLL(Dist As String, Year As String, Code As String) As PERPAY.M_PAY_SCHEDULE

			' A new default record is returned instead of Nothing for a Nothing code, for no match
			' and for any error, so callers always get an object.
			Dim NullDLLObj As New PERPAY.M_PAY_SCHEDULE

			If (IsNothing(Code)) Then
				Return NullDLLObj
			End If

			Try

				Dim linkedSchedules As New DataTable
				linkedSchedules = PERPAY_M_PAY_SCHEDULE_CACHE.GetLinkedPaySchedules(Dist, Year, False, False)
				With linkedSchedules
					Dim Selection As String = ""
					' Pads the code to CodeLength before matching; with length 2, "5" becomes "05"
					' when the pad char is '0' and padding is on the left, or "5 " when the pad
					' char is a space and padding is on the right. PadLeft and PadRight never
					' shorten the code, so a code longer than CodeLength is left as is and cannot
					' match.
					If _mySingleton.CodeSpecInt.CodePadRight Then
						Selection = "ComboCode = '" & Code.PadRight(CodeLength, CodePaddingChar) & "'"
					Else
						Selection = "ComboCode = '" & Code.PadLeft(CodeLength, CodePaddingChar) & "'"
					End If
					Dim rows() As DataRow = linkedSchedules.Select(Selection)
					If rows.Length > 0 Then
						' Only the first matching row is used, and the record is rebuilt from the
						' string stored in its STR_DllRecord column.
						Return GetDLLObjectFromString(rows(0)(STR_DllRecord).ToString)
					End If
				End With

			Catch ex As Exception
			End Try

			Return NullDLLObj
		End Function

#End Region

	End Class

#End Region

#Region "PERPAY_M_ABT_LV_GROUP_CACHE"

	''' <summary>
	''' Leave groups keyed by district; like the other small caches here, it only sets the code spec
	''' and relies on the base class for loading and lookup.
	''' </summary>
	Public Class PERPAY_M_ABT_LV_GROUP_CACHE

		Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_ABT_LV_GROUP_CACHE, PERPAY.M_ABT_LV_GROUP)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		''' <summary>
		''' A new spec object is built on every read of this property.
		''' </summary>
		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(2, " "c, True, "LvgCode", "LvgName", "LvgDiNo", "", "Leave Groups")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_EMP_TYPE_CACHE"

	Public Class PERPAY_M_EMP_TYPE_CACHE

		Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_EMP_TYPE_CACHE, PERPAY.M_EMP_TYPE)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(2, " "c, True, "Code", "Name", "Dist", "", "Employee Types")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_JOB_CAT_CACHE"

	Public Class PERPAY_M_JOB_CAT_CACHE

		Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_JOB_CAT_CACHE, PERPAY.M_JOB_CAT)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				' Zero-padded four-character codes; across this file, space-padded specs pass True
				' as the third argument and zero-padded specs pass False.
				Return New MasterfileCodeSpec(4, "0"c, False, "Code", "Name", "Dist", "", "Job Categories")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_CONTROL_GROUP_CACHE"

	Public Class PERPAY_M_CONTROL_GROUP_CACHE

		Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_CONTROL_GROUP_CACHE, PERPAY.M_CONTROL_GROUP)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(4, " "c, True, "McgGroup", "McgName", "McgDiNo", "", "Control Groups")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_REPORT_CODE_CACHE"

	Public Class PERPAY_M_REPORT_CODE_CACHE

		Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_REPORT_CODE_CACHE, PERPAY.M_REPORT_CODE)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(2, "0"c, False, "Code", "Name", "Dist", "", "Report Codes")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_TERM_CODE_CACHE"

	Public Class PERPAY_M_TERM_CODE_CACHE

		Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_TERM_CODE_CACHE, PERPAY.M_TERM_CODE)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(2, " "c, True, "Code", "Name", "Dist", "", "Termination Codes")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_PAY_CODE_CACHE"

	Public Class PERPAY_M_PAY_CODE_CACHE

		Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_PAY_CODE_CACHE, PERPAY.M_PAY_CODE)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				' Code-driven specs leave both the district and year field names empty.
				Return New MasterfileCodeSpec(2, "0"c, False, "No", "Name", "", "", "Pay Codes")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_RET_SYSTEM_CACHE"

	Public Class PERPAY_M_RET_SYSTEM_CACHE

		Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_RET_SYSTEM_CACHE, PERPAY.M_RET_SYSTEM)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(2, "0"c, False, "MrsCode", "MrsName", "", "", "Retirement Systems")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_ETHNIC_CACHE"

	Public Class PERPAY_M_ETHNIC_CACHE

		Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_ETHNIC_CACHE, PERPAY.M_ETHNIC)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(2, " "c, True, "Code", "Name", "", "", "Ethnic Codes")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_PAY_NAME_CACHE"

	Public Class PERPAY_M_PAY_NAME_CACHE

		Inherits YearDrivenMasterfileBaseClass(Of PERPAY_M_PAY_NAME_CACHE, PERPAY.M_PAY_NAME)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				' This is the only spec here with an empty name field and a year field, matching
				' its year-driven base.
				Return New MasterfileCodeSpec(6, " "c, True, "Paynam", "", "", "Yr", "Payroll Name")
			End Get
		End Property

#End Region

#Region "Class Methods..."

		''' <summary>
		''' Returns Nothing for an empty year or on any error; otherwise returns a new table that
		''' holds only the year's rows whose SeqNo is '00'.
		''' </summary>
		Public Shared Function GetAllForYearSeqNo00Only(ByVal year As String _
			, ByVal sortMode As MasterfileSortMode) As DataTable
			Dim returnDT As DataTable = Nothing
			If (String.IsNullOrEmpty(year)) Then
				Return returnDT
			End If
			Try
				Dim fiscalYearKey As String = GetYearKey(year)
				Dim ds As DataSet = _mySingleton._internalDS
				' Loads the year into the shared dataset on first use; if that load does not add
				' the table, the indexing below throws and the method returns Nothing.
				If Not ds.Tables.Contains(fiscalYearKey) Then
					'
					'   Get the records
					'
					_mySingleton.GetRecordsFromDatabaseForYear(year)
				End If
				' Copy followed by Clear keeps the columns but drops the rows, so ImportRow can
				' add matching rows with the same schema.
				Dim newDT As DataTable _
				= _mySingleton._internalDS.Tables(fiscalYearKey).Copy
				newDT.Clear()
				Dim selectString As String = "SeqNo = '00'"
				Dim rows() As DataRow = _mySingleton._internalDS.Tables(fiscalYearKey).Select(selectString)
				For Each row As DataRow In rows
					Try
						' A row that fails to import is skipped, leaving the result short rather
						' than failing the whole call.
						newDT.ImportRow(row)
					Catch ex As Exception

					End Try
				Next
				returnDT = newDT
				Try
					Dim SortField As String = ""
					If sortMode = MasterfileSortMode.ByName Then
						SortField = STR_ComboName
					Else
						SortField = STR_ComboCode
					End If
					' The sort is set only on DefaultView, so callers must read through the view
					' to see rows in code or name order.
					returnDT.DefaultView.Sort = SortField & " ASC"
				Catch ex As Exception

				End Try
				' Only the local reference is cleared; the cached dataset stays in place.
				ds = Nothing
			Catch ex As Exception
			End Try
			Return returnDT
		End Function

#End Region

	End Class

#End Region

#Region "PERPAY_M_COUNTRY_STATE_CACHE"

	Public Class PERPAY_M_COUNTRY_STATE_CACHE

		Inherits CodeDrivenMasterfileBaseClass(Of PERPAY_M_COUNTRY_STATE_CACHE, PERPAY.M_COUNTRY_STATE)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(2, " "c, True, "Code", "Name", "", "", "Country/State Codes")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_LANGUAGE_CACHE"

	Public Class PERPAY_M_LANGUAGE_CACHE

		Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_LANGUAGE_CACHE, PERPAY.M_LANGUAGE)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(2, " "c, True, "Code", "Name", "Dist", "", "Language Codes")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_PEND_RET_CODE_CACHE"

	Public Class PERPAY_M_PEND_RET_CODE_CACHE

		Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_PEND_RET_CODE_CACHE, PERPAY.M_PEND_RET_CODE)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(2, "0"c, False, "PrsCode", "PrsName", "PrsDiNo", "", "Pending Ret-Codes")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_M_JOB_CODE_CACHE"

	Public Class PERPAY_M_JOB_CODE_CACHE

		Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_M_JOB_CODE_CACHE, PERPAY.M_JOB_CODE)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(6, "0"c, False, "Code", "Name", "Dist", "", "Job Codes")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_LOCATION_CACHE"

	Public Class PERPAY_LOCATION_CACHE

		Inherits DistrictDrivenMasterfileBaseClass(Of PERPAY_LOCATION_CACHE, PERPAY.LOCATION)

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(4, "0"c, False, "No", "Name", "DiNo", "", "Locations")
			End Get
		End Property

#End Region

	End Class

#End Region

#Region "PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE"

	Partial Public Class PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE

		Inherits DistrictYearDrivenMasterfileBaseClass(Of PERPAY_D_PC_SCHEDULE_ENHANCED_CACHE, PERPAY.D_PC_SCHEDULE)

		''' <summary>
		''' Holds the table that the socket handlers fill during one request; it is shared by every
		''' call, so only one request may run at a time.
		''' </summary>
		Private Shared _resultDT As DataTable = Nothing

#Region "Constructors/Initializers..."

		Public Sub New()
			MyBase.New()
		End Sub

#End Region

#Region "Internal Properties..."

		Protected Overrides ReadOnly Property CodeSpecInt() As MasterfileCodeSpec
			Get
				Return New MasterfileCodeSpec(2, "0"c, False, "No", "Name", "DiNo", "YrNo", "Salary Schedules/ENH")
			End Get
		End Property

		''' <summary>
		''' Two paths: if an all-masterfiles table is cached, rows for this district and year are
		''' copied into a new cached table; otherwise the structure table is built and filled from
		''' the server.
		''' </summary>
		Protected Overrides Function GetRecordsFromDatabaseForDistrictYear(
						ByVal dist As String, ByVal year As String) As DataTable
			Dim returnDT As DataTable = Nothing
			Try
				If Me._internalDS.Tables.Contains(GetAllKey) Then
					Dim newDT As New DataTable
					newDT = _mySingleton._internalDS.Tables(GetAllKey).Copy
					newDT.Clear()
					newDT.TableName = GetDistFYKey(dist, year)
					' Filter shape: district "123" and year "2024" give "<dist field> = '123' AND
					' <year field> = '2024'", using the field names from this class's spec.
					Dim selection As String _
					= CodeSpec.DistFieldName & " = '" & dist & "' AND " _
					& CodeSpec.YearFieldName & " = '" & year & "'"
					Dim rows() As DataRow = _mySingleton._internalDS.Tables(GetAllKey).Select(selection)
					For Each r As DataRow In rows
						Try
							newDT.ImportRow(r)
						Catch ex As Exception
						End Try
					Next
					' The filtered table is cached under its district-year key; if Add throws, for
					' example on a duplicate table name, control falls through to the server path.
					Me._internalDS.Tables.Add(newDT)
					Return newDT
				End If
			Catch ex As Exception
			End Try
			Dim structureTable As DataTable = Nothing
			Try
				Dim t As Type = GetType(PERPAY.D_PC_SCHEDULE)
				' The retriever is created by reflection with one empty-string constructor
				' argument and is used only to describe the table's structure.
				Dim masterfileRetriever As IMasterfileRetriever _
				= CType(Activator.CreateInstance(t, New Object() {String.Empty}), IMasterfileRetriever)
				Dim newDTKey As String = GetDistFYKey(dist, year)
				' While all masterfiles are being loaded, the table is stored under the all-key,
				' so later district-year calls take the filtering path above.
				If GettingAllMasterfiles Then
					newDTKey = GetAllKey()
				End If
				structureTable = GetStructureAsDataTableExpanded(masterfileRetriever _
				, newDTKey)
				' The table is cached before it is filled; GetScheduleRecords receives this same
				' table as its result target.
				Me._internalDS.Tables.Add(structureTable)
				returnDT = GetScheduleRecords(dist, year, structureTable)
			Catch ex As Exception
				'not kept, so the next call reads again
				If Me._internalDS.Tables.CanRemove(structureTable) Then Me._internalDS.Tables.Remove(structureTable)
			End Try
			Return returnDT
		End Function

		Private Shared Function GetScheduleRecords(ByVal District As String, ByVal Year As String, ByRef newDataTable As DataTable) As DataTable

			' Waits for any earlier request to finish, since _IsProcessing and _resultDT are
			' shared by every call.
			While _IsProcessing
				Application.DoEvents()
			End While
			_IsProcessing = True
			' Turns off socket-side caching, clears earlier records and hides status output before
			' the new request.
			MFSCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
			MFSCB.ResetRecords()
			MFSCB.SuppressStatus = True
			Dim args As String = ""
			Try

				' The request argument is a fixed-width string of 90 spaces. District goes in
				' positions 81-82, year in 87-88 and the sequence in 89-90. For example,
				' District "123" writes "23", District "5" writes "05", and Year "2024" writes "24".
				args = args.PadRight(90, " "c)

				If (_mySingleton.TypeOfMasterfile = MasterfileType.DistrictDriven) Then
					If (District.Length = 3) Then
						'    Dist is in position 2 and 3
						Mid(args, 81, 2) = Mid(District, 2, 2)
					Else
						' A Mid assignment writes at most two characters, so a four-character
						' district "1234" writes "12", while a one-character district is
						' zero-padded first.
						Mid(args, 81, 2) = District.PadLeft(2, "0"c)
					End If
				End If
				' Only the branch that matches the singleton's masterfile type writes anything; a
				' type that matches none of the three sends only spaces plus the sequence.
				If (_mySingleton.TypeOfMasterfile = MasterfileType.DistrictYearDriven) Then
					If (District.Length = 3) Then
						'    Dist is in position 2 and 3
						Mid(args, 81, 2) = Mid(District, 2, 2)
					Else
						Mid(args, 81, 2) = District.PadLeft(2, "0"c)
					End If
					If (Year.Length = 4) Then
						'   Year is in position 3 and 4
						Mid(args, 87, 2) = Mid(Year, 3, 2)
					Else
						' A one-character year such as "5" writes only position 87 and leaves 88
						' as a space, because Mid replaces no more characters than the source has.
						Mid(args, 87, 2) = Year
					End If
				End If
				If (_mySingleton.TypeOfMasterfile = MasterfileType.YearDriven) Then
					If (Year.Length = 4) Then
						'   Year is in position 3 and 4
						Mid(args, 87, 2) = Mid(Year, 3, 2)
					Else
						Mid(args, 87, 2) = Year
					End If
				End If
				' The sequence is always "00"; a failure while building args is swallowed and the
				' remaining positions stay blank.
				Mid(args, 89, 2) = "00"
			Catch ex As Exception

			End Try

			'
			'    Set up for the return record(s)
			'
			AddHandler MFSCB.NotifyProcessCommand, AddressOf ProcessGetScheduleRecords
			AddHandler MFSCB.NotifyServerTimeout, AddressOf HandleScheduleTimeout
			' The handlers work through _resultDT, so pointing it at the caller's table lets that
			' table be filled in place.
			_resultDT = newDataTable
			' Gives the enclosing type name PERPAY as the database name and D_PC_SCHEDULE as the
			' table name.
			Dim dbName As String = GetType(TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE).DeclaringType.Name
			Dim tableName As String = GetType(TELTANORSystem.Databases.PERPAY.D_PC_SCHEDULE).Name
			Dim serverTask As New ServerTaskInfo("QQCC", "QCC", "XDS")
			With MFSocketProxy
				Try
					.SendCommand(serverTask _
										, New ServerCommandInfo(serverTask, "05", "01", "00", "Y", args _
										, dbName, tableName _
										, 0, 0))
				Catch ex As Exception
					' A failed send ends the request as a timeout does, and the caller sees the error.
					HandleScheduleTimeout(Nothing)
					Throw
				End Try
			End With

			' Blocks, while still pumping UI messages, until _IsProcessing is set back to false;
			' that flag is the only signal that the reply has ended.
			While _IsProcessing
				Application.DoEvents()
			End While

			' Detaching prevents this request's handlers from also running on later requests,
			' which each attach their own pair.
			Try
				RemoveHandler MFSCB.NotifyProcessCommand _
							, AddressOf ProcessGetScheduleRecords
			Catch ex As Exception
			End Try
			Try
				RemoveHandler MFSCB.NotifyServerTimeout _
							, AddressOf HandleScheduleTimeout
			Catch ex As Exception
			End Try

			' Returns _resultDT, which may be a different table from the one passed in if a
			' handler reassigns the shared field.
			Return _resultDT

		End Function

#End Region

	End Class

#End Region

#End Region

#Region "Xml Summary Documentation"

	'<summary>
	'The purpose of this partial class of <see cref="MasterfileDataCache"/> is to separate the class in a more reasonable way. 
	'This is possible because of the "Partial" keyword preceding 'Class' in the class declaration. This partial class is split based on tables.
	'</summary>

#End Region

End Class
