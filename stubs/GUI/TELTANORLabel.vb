' Stand-in for the maker's TELTANORLabel: a WinForms Label. The border and focus colour
' settings the designers give it are only held (no painting).
Imports System.Drawing.Drawing2D

Namespace TELTANORSystem.GUI.Controls
    Public Class TELTANORLabel
        Inherits Label

        Public Property BorderColor As Color
        Public Property BorderDashStyle As DashStyle
        Public Property BorderWidth As Single
        Public Property OnFocusForeColor As Color
        Public Property WillDrawBorder As Boolean
    End Class
End Namespace
