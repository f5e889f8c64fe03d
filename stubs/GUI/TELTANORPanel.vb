' Stand-in for the maker's TELTANORPanel: a WinForms Panel. Its rounded-corner settings are
' only held (no painting).
Namespace TELTANORSystem.GUI.Controls
    Public Enum CornerCurveMode
        TopLeftRoundedBottomRightRounded = 0
    End Enum

    Public Class TELTANORPanel
        Inherits Panel

        Public Property BorderColor As Color
        Public Property Curvature As Integer
        Public Property CurveMode As CornerCurveMode
    End Class
End Namespace
