' Stand-in for the maker's TELTANORCheckBox: a WinForms CheckBox; Editable is only held.
Namespace TELTANORSystem.GUI.Controls
    Public Class TELTANORCheckBox
        Inherits CheckBox

        Public Property Editable As Boolean = True
    End Class
End Namespace
