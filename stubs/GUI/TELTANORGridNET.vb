' Stand-in for the maker's TELTANORGridNET: a WinForms DataGridView with the row and cell
' helpers the program calls (add, set and read cells, move to a row, sort, clear, remove) and
' OutputGrid, which writes the rows as shown to a CSV file in FileSaveLocation and tells the
' user where it went in the form's status text (SetFormDisplayStatus). Editable lets the user
' edit (editable columns) by typing or F2; Dirty is raised as the user changes a cell's text.
' GridFont, HeaderFont and RowHeight go to the grid's styles; the other designer settings are
' only held.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.GUI.Controls
    Public Class TELTANORGridNET
        Inherits DataGridView

        Public Enum GridColumnType
            Normal = 0
            StringColumn = 1
        End Enum

        Public Event Dirty(ByVal Reason As String)

        Public Property AllowAddNew As Boolean
        Public Property AutoTabInReadOnlyCell As Boolean
        Public Property ChangeCellOnRightClick As Boolean
        Public Property ColumnType As GridColumnType
        Public Property FileSaveLocation As String
        Public Property GlobalGLDSYSDistrict As Object
        Public Property GridBold As Boolean
        Public Property GrowingCombo As Boolean
        Public Property HeaderBold As Boolean
        Public Property ImportAllowFixedLengthFile As Boolean
        Public Property ImportAppendData As Boolean
        Public Property ImportBypassRowsWithDuplicateData As Boolean
        Public Property ImportColumns As Integer
        Public Property ImportFileLocation As String
        Public Property ImportFixedLengthFileFilter As String
        Public Property ImportFixedLengthFileFilterCol As Integer
        Public Property ImportMaximumRows As Integer
        Public Property ImportProcessEveryAcctLine As Boolean
        Public Property ImportRemoveHeader As Boolean
        Public Property ImportReturnFixedLengthFileRow As Boolean
        Public Property InterceptTabs As Boolean
        Public Property JustCalculateNoOfPages As Boolean
        Public Property Persistence As Boolean
        Public Property PresetNewAccountClassColumnWithWildCards As Boolean
        Public Property ProcessBackTabKeyPressed As Boolean
        Public Property SmartCombo As Boolean
        Public Property WordWrap As Boolean

        ''' <summary>True lets the user edit cells by typing or F2; False only code edits.</summary>
        Public Property Editable As Boolean
            Get
                Return Me.EditMode <> DataGridViewEditMode.EditProgrammatically
            End Get
            Set(ByVal value As Boolean)
                Me.EditMode = If(value, DataGridViewEditMode.EditOnKeystrokeOrF2, DataGridViewEditMode.EditProgrammatically)
            End Set
        End Property

        Public Property GridFont As Font
            Get
                Return Me.DefaultCellStyle.Font
            End Get
            Set(ByVal value As Font)
                Me.DefaultCellStyle.Font = value
            End Set
        End Property

        Public Property HeaderFont As Font
            Get
                Return Me.ColumnHeadersDefaultCellStyle.Font
            End Get
            Set(ByVal value As Font)
                Me.ColumnHeadersDefaultCellStyle.Font = value
            End Set
        End Property

        Public Property RowHeight As Integer
            Get
                Return Me.RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                Me.RowTemplate.Height = value
            End Set
        End Property

        Private _globalMoneyTextBox As TELTANORMoneyTextBoxControl

        ''' <summary>The amount format of the grid's money columns.</summary>
        Public ReadOnly Property GlobalMoneyTextBox As TELTANORMoneyTextBoxControl
            Get
                If _globalMoneyTextBox Is Nothing Then _globalMoneyTextBox = New TELTANORMoneyTextBoxControl
                Return _globalMoneyTextBox
            End Get
        End Property

        ''' <summary>Index of the current row, -1 when there is none.</summary>
        Public ReadOnly Property RowIndex As Integer
            Get
                Return Me.CurrentCellAddress.Y
            End Get
        End Property

        ''' <summary>Index of the current column, -1 when there is none.</summary>
        Public ReadOnly Property ColIndex As Integer
            Get
                Return Me.CurrentCellAddress.X
            End Get
        End Property

        Public Function GetCurrentRow() As Integer
            Return Me.CurrentCellAddress.Y
        End Function

        Public Function GetCurrentColumn() As Integer
            Return Me.CurrentCellAddress.X
        End Function

        ''' <summary>Makes row <paramref name="row"/> the current (and selected) row, keeping the
        ''' current column. A row that does not exist throws.</summary>
        Public Sub GoToRow(ByVal row As Integer)
            Dim target As DataGridViewRow = Me.Rows(row)
            Dim col As Integer = Me.CurrentCellAddress.X
            If col < 0 OrElse Not Me.Columns(col).Visible Then
                col = Me.Columns.GetFirstColumn(DataGridViewElementStates.Visible).Index
            End If
            Me.CurrentCell = target.Cells(col)
            If Me.SelectionMode = DataGridViewSelectionMode.FullRowSelect Then target.Selected = True
        End Sub

        ''' <summary>Appends an empty row and returns its index.</summary>
        Public Function AddRow() As Integer
            Return Me.Rows.Add()
        End Function

        Public Sub SetCellValue(ByVal col As Integer, ByVal row As Integer, ByVal value As Object)
            Me.Rows(row).Cells(col).Value = value
        End Sub

        Public Function GetCellValue(ByVal col As Integer, ByVal row As Integer) As Object
            Return Me.Rows(row).Cells(col).Value
        End Function

        Public Sub RemoveRow(ByVal row As Integer)
            Me.Rows.RemoveAt(row)
        End Sub

        ''' <summary>Removes every row.</summary>
        Public Sub ClearGrid()
            Me.Rows.Clear()
        End Sub

        ''' <summary>Sorts the rows by a column: descending for SortOrder.Descending, ascending
        ''' otherwise.</summary>
        Public Sub SortByColumn(ByVal col As Integer, ByVal order As SortOrder)
            Dim direction As ListSortDirection = If(order = SortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending)
            Me.Sort(Me.Columns(col), direction)
        End Sub

        ''' <summary>Writes the visible columns of every row, as shown, to a CSV file in
        ''' FileSaveLocation (the temp folder when none is set), puts "Grid output saved to
        ''' [file]" in the status text of the form holding the grid and returns the file's path.</summary>
        Public Function OutputGrid() As String
            Dim folder As String = FileSaveLocation
            If String.IsNullOrEmpty(folder) OrElse folder.Trim = "" Then folder = Path.GetTempPath()
            folder = folder.Replace("\"c, Path.DirectorySeparatorChar).TrimEnd(Path.DirectorySeparatorChar)
            Directory.CreateDirectory(folder)
            Dim fileName As String = Path.Combine(folder, Me.Name & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".csv")

            Dim cols As New List(Of DataGridViewColumn)
            For Each c As DataGridViewColumn In Me.Columns
                If c.Visible Then cols.Add(c)
            Next
            cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))

            Dim sb As New StringBuilder
            sb.AppendLine(String.Join(",", cols.Select(Function(c) CsvField(c.HeaderText))))
            For Each r As DataGridViewRow In Me.Rows
                If r.IsNewRow Then Continue For
                sb.AppendLine(String.Join(",", cols.Select(Function(c) CsvField(r.Cells(c.Index).FormattedValue))))
            Next
            File.WriteAllText(fileName, sb.ToString)

            TELTANORGlobal.SetFormDisplayStatus(Me.FindForm(), "Grid output saved to " & fileName)
            Return fileName
        End Function

        Private Shared Function CsvField(ByVal value As Object) As String
            Dim s As String = If(value Is Nothing, "", value.ToString)
            If s.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                s = """" & s.Replace("""", """""") & """"
            End If
            Return s
        End Function

        Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
            ' The editor's text changing is the user changing the cell (Mono's grid raises no
            ' CurrentCellDirtyStateChanged, so the editor is watched directly).
            RemoveHandler e.Control.TextChanged, AddressOf EditorTextChanged
            AddHandler e.Control.TextChanged, AddressOf EditorTextChanged
            MyBase.OnEditingControlShowing(e)
        End Sub

        Private Sub EditorTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Me.IsCurrentCellInEditMode AndAlso Me.EditingControl Is sender Then RaiseEvent Dirty("Cell changed")
        End Sub

        Private _pendingCell As DataGridViewCell
        Private _pendingValue As Object

        Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
            MyBase.OnCellValidating(e)
            ' A handler may change the editor while validating (e.g. a pseudo-code resolved to its
            ' account). Mono's grid stores the value it read before validating, so the editor's
            ' value as it now stands is stored when the edit ends.
            _pendingCell = Nothing
            If e.Cancel OrElse Not Me.IsCurrentCellInEditMode Then Exit Sub
            Dim editor As IDataGridViewEditingControl = TryCast(Me.EditingControl, IDataGridViewEditingControl)
            If editor Is Nothing Then Exit Sub
            Dim current As Object = editor.GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Commit)
            If Not Object.Equals(current, e.FormattedValue) Then
                _pendingCell = Me.CurrentCell
                _pendingValue = current
            End If
        End Sub

        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            If _pendingCell IsNot Nothing Then
                Dim cell As DataGridViewCell = _pendingCell
                _pendingCell = Nothing
                cell.Value = cell.ParseFormattedValue(_pendingValue, cell.InheritedStyle, Nothing, Nothing)
            End If
            MyBase.OnCellEndEdit(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _globalMoneyTextBox IsNot Nothing Then _globalMoneyTextBox.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
