' Stand-in for the maker's account class grid column: TELTANORAccountClassColumn holds text
' cells whose editor is TELTANORAccountClassEditingControl, a TELTANORAccountClass working as
' the grid's editing control. The cell's value is the account as shown (FormattedText, or the
' pseudo-code while in pseudo mode).
Namespace TELTANORSystem.GUI.Controls
    Public Class TELTANORAccountClassColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New TELTANORAccountClassCell())
        End Sub
    End Class

    Public Class TELTANORAccountClassCell
        Inherits DataGridViewTextBoxCell

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(TELTANORAccountClassEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType As Type
            Get
                Return GetType(String)
            End Get
        End Property

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            ' Each edit starts in account mode (the grid reuses its editor).
            Dim ctl As TELTANORAccountClassEditingControl = TryCast(Me.DataGridView.EditingControl, TELTANORAccountClassEditingControl)
            If ctl IsNot Nothing Then ctl.PseudoMode = False
            If Type.GetType("Mono.Runtime") Is Nothing Then
                MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
                Exit Sub
            End If
            ' Mono's text box cell would put its own text box in place of this cell's editor, so
            ' the editor is set up here instead.
            If ctl Is Nothing Then Exit Sub
            ctl.EditingControlDataGridView = Me.DataGridView
            ctl.EditingControlRowIndex = rowIndex
            ctl.Text = If(initialFormattedValue Is Nothing, "", initialFormattedValue.ToString)
            ctl.ApplyCellStyleToEditingControl(dataGridViewCellStyle)
        End Sub
    End Class

    Public Class TELTANORAccountClassEditingControl
        Inherits TELTANORAccountClass
        Implements IDataGridViewEditingControl

        Private _grid As DataGridView
        Private _rowIndex As Integer
        Private _valueChanged As Boolean

        Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return _grid
            End Get
            Set(ByVal value As DataGridView)
                _grid = value
            End Set
        End Property

        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return FormattedText
            End Get
            Set(ByVal value As Object)
                Me.Text = If(value Is Nothing, "", value.ToString)
            End Set
        End Property

        Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return _rowIndex
            End Get
            Set(ByVal value As Integer)
                _rowIndex = value
            End Set
        End Property

        Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return _valueChanged
            End Get
            Set(ByVal value As Boolean)
                _valueChanged = value
            End Set
        End Property

        Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return Cursors.IBeam
            End Get
        End Property

        Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Me.Font = dataGridViewCellStyle.Font
            Me.ForeColor = dataGridViewCellStyle.ForeColor
            Me.BackColor = dataGridViewCellStyle.BackColor
        End Sub

        Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Home
                    Return Me.SelectionStart > 0 OrElse Me.SelectionLength > 0
                Case Keys.Right, Keys.End
                    Return Me.SelectionStart < Me.TextLength
                Case Keys.Delete, Keys.Back
                    Return True
                Case Else
                    Return Not dataGridViewWantsInputKey
            End Select
        End Function

        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return FormattedText
        End Function

        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll Then Me.SelectAll() Else Me.SelectionStart = Me.TextLength
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If _grid IsNot Nothing AndAlso _grid.EditingControl Is Me Then
                _valueChanged = True
                _grid.NotifyCurrentCellDirty(True)
            End If
        End Sub
    End Class
End Namespace
