' Stand-in for the maker's status strip manager: a status strip at the bottom of a form with the
' status text, the data access mode and a progress bar.
Imports System.Windows.Forms
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Namespace TELTANORSystem.TELTANORNetBase
    Public Class TELTANORStatusStripManager
        Private Shared ReadOnly _managers As New List(Of TELTANORStatusStripManager)
        Private ReadOnly _form As Form
        Private _strip As StatusStrip
        Private _StatusPanel As ToolStripStatusLabel

        Public Sub New(frm As Form)
            _form = frm
        End Sub

        Public ReadOnly Property DataAccessModePanel As ToolStripStatusLabel
        Public ReadOnly Property ProgressbarPanel As ToolStripProgressBar

        Public Sub SetUpStatusStrips(showStatus As Boolean, showMode As Boolean, showProgress As Boolean, b4 As Boolean, b5 As Boolean,
                                     b6 As Boolean, b7 As Boolean, b8 As Boolean, b9 As Boolean,
                                     stripMode As TELTANORStatusStripMode, dataMode As DATA_FORM_MODE)
            If _strip Is Nothing Then
                _strip = New StatusStrip With {.Name = "TELTANORStatusStrip"}
                _StatusPanel = New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
                _DataAccessModePanel = New ToolStripStatusLabel
                _ProgressbarPanel = New ToolStripProgressBar With {.Visible = False}
                _strip.Items.AddRange(New ToolStripItem() {_StatusPanel, _DataAccessModePanel, _ProgressbarPanel})
                _form.Controls.Add(_strip)
                _strip.Tag = Me
                _managers.Add(Me)
                AddHandler _form.FormClosed, Sub() _managers.Remove(Me)
            End If
            _DataAccessModePanel.Text = dataMode.ToString
        End Sub

        Public Shared Sub SetUpStatusStrips(frm As Form, showStatus As Boolean, showMode As Boolean, showProgress As Boolean, b4 As Boolean,
                                            b5 As Boolean, b6 As Boolean, b7 As Boolean, b8 As Boolean, b9 As Boolean,
                                            stripMode As TELTANORStatusStripMode, dataMode As DATA_FORM_MODE)
            Dim manager As TELTANORStatusStripManager = FindManager(frm)
            If manager Is Nothing Then manager = New TELTANORStatusStripManager(frm)
            manager.SetUpStatusStrips(showStatus, showMode, showProgress, b4, b5, b6, b7, b8, b9, stripMode, dataMode)
        End Sub

        Public Sub setProgress(progress As Integer)
            _ProgressbarPanel.Value = Math.Max(_ProgressbarPanel.Minimum, Math.Min(_ProgressbarPanel.Maximum, progress))
        End Sub

        ''' <summary>Shows the text in the status strip of the form (nothing where it has none).</summary>
        Public Shared Sub setStatusMessage(frm As Form, msg As String)
            Dim manager As TELTANORStatusStripManager = FindManager(frm)
            If manager IsNot Nothing Then manager._StatusPanel.Text = msg
        End Sub

        Friend Shared Sub HideAllProgress()
            For Each manager In _managers
                manager._ProgressbarPanel.Visible = False
            Next
        End Sub

        Private Shared Function FindManager(frm As Form) As TELTANORStatusStripManager
            If frm Is Nothing Then Return Nothing
            Return _managers.FirstOrDefault(Function(m) m._form Is frm)
        End Function
    End Class
End Namespace
