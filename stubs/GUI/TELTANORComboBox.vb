' Stand-in for the maker's TELTANORComboBox: a WinForms ComboBox. Binding (DataSource,
' ValueMember, DisplayMember, SelectedValue) is the ComboBox's own; Clear empties the list
' before it is bound again. The drop-down list is at least as wide as the box, as Windows
' draws it. The caption-label, colour and growing settings are only held.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Namespace TELTANORSystem.GUI.Controls
    Public Class TELTANORComboBox
        Inherits ComboBox

        Public Property AssociateLabel As Label
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
        Public Property AssociateLabelText As String
        Public Property BackColorOnUnEditable As Color
        Public Property Editable As Boolean = True
        Public Property GrowOnGotFocus As Boolean
        Public Property GrowToFit As TELTANORControlGrowToFitSpecs
        Public Property HasAssociateLabel As Boolean
        Public Property IsMasterFile As Boolean

        Private _dropDownWidth As Integer = 1

        ''' <summary>The drop-down list's width, never below the box's width (Mono would open a list as narrow as asked).</summary>
        Public Shadows Property DropDownWidth As Integer
            Get
                Return MyBase.DropDownWidth
            End Get
            Set(ByVal value As Integer)
                _dropDownWidth = value
                MyBase.DropDownWidth = Math.Max(value, Width)
            End Set
        End Property

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            MyBase.DropDownWidth = Math.Max(_dropDownWidth, Width)
        End Sub

        ''' <summary>Empties the list: drops the bound source and any added items.</summary>
        Public Sub Clear()
            Me.DataSource = Nothing
            Me.Items.Clear()
        End Sub
    End Class
End Namespace
