' Stand-in for the maker's TELTANORTextBox: a WinForms TextBox. The caption-label, colour and
' content settings the designers give it are only held; Text, ReadOnly, MaxLength and the
' rest are the TextBox's own.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Namespace TELTANORSystem.GUI.Controls
    Public Class TELTANORTextBox
        Inherits TextBox

        Public Property AllowNegativeNumbers As Boolean
        Public Property AssociateLabel As Label
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
        Public Property AssociateLabelText As String
        Public Property BackColorOnFocus As Color
        Public Property BackColorOnUnEditable As Color
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property ContentSpec As TELTANORTextSpec
        Public Property Editable As Boolean = True
        Public Property EnforceLowerCase As Boolean
        Public Property EnforceNormalCase As Boolean
        Public Property EnforceUpperCase As Boolean
        Public Property HasAssociateLabel As Boolean
        Public Property MoneyPrecision As Integer
        Public Property StripTabsAndNewlinesFromClipboardText As Boolean
        Public Property StripTabsFromClipboardText As Boolean
    End Class
End Namespace
