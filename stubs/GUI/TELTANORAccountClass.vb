' Stand-in for the maker's account class entry: TELTANORAccountClass is a WinForms TextBox for
' a GL account class. Mask is the district's account layout (SetUpAccountDataEntry): its
' letters and digits are the account's characters, anything else is a separator, e.g.
' "FD-RESC-GOAL-FUNC-OBJT" lays out "01-0000-1110-1000-1100". ClipText is the account without
' separators (what the GL server and the stored request hold); FormattedText and Text show it
' laid out by the mask. In pseudo mode (Ctrl+P or ToggleAccountMode) the text is a
' pseudo-code, kept as typed.
Namespace TELTANORSystem.GUI.Controls
    Public Class TELTANORAccountClass
        Inherits TextBox

        Public Enum AcctLayout
            CLASS_ACCT_ONLY = 0
        End Enum

        ''' <summary>The account layout; empty means no separators.</summary>
        Public Property Mask As String = ""

        ''' <summary>True while the text is a pseudo-code rather than an account.</summary>
        Public Property PseudoMode As Boolean

        ''' <summary>Switches between account and pseudo-code entry; the text is cleared.</summary>
        Public Sub ToggleAccountMode()
            PseudoMode = Not PseudoMode
            Me.Text = ""
        End Sub

        ''' <summary>The account without separators (a pseudo-code as typed in pseudo mode).
        ''' Setting it (with or without separators) shows it laid out by the mask.</summary>
        Public Property ClipText As String
            Get
                Return Unformat(Me.Text)
            End Get
            Set(ByVal value As String)
                Me.Text = ApplyMask(Unformat(If(value, "")))
            End Set
        End Property

        ''' <summary>The account laid out by the mask; blank when there is no account.</summary>
        Public ReadOnly Property FormattedText As String
            Get
                Return ApplyMask(ClipText)
            End Get
        End Property

        ''' <summary>The account in the layout asked for. CLASS_ACCT_ONLY: the class and account
        ''' without separators, the form ClipText takes back.</summary>
        Public Function GetAccountText(ByVal layout As AcctLayout) As String
            Return ClipText
        End Function

        Private Function IsSlot(ByVal c As Char) As Boolean
            Return Char.IsLetterOrDigit(c)
        End Function

        Private Function ApplyMask(ByVal clip As String) As String
            If PseudoMode OrElse String.IsNullOrEmpty(Mask) Then Return clip
            If clip.Trim = "" Then Return ""
            Dim sb As New System.Text.StringBuilder
            Dim i As Integer = 0
            For Each m As Char In Mask
                If IsSlot(m) Then
                    sb.Append(If(i < clip.Length, clip(i), " "c))
                    i += 1
                Else
                    sb.Append(m)
                End If
            Next
            If i < clip.Length Then sb.Append(clip.Substring(i))
            Return sb.ToString
        End Function

        Private Function Unformat(ByVal text As String) As String
            If text Is Nothing Then Return ""
            If PseudoMode OrElse String.IsNullOrEmpty(Mask) Then Return text.Trim
            Dim sb As New System.Text.StringBuilder
            If FitsMask(text) Then
                ' Laid out by the mask: keep the characters in the account's places.
                For i As Integer = 0 To Mask.Length - 1
                    If IsSlot(Mask(i)) Then sb.Append(text(i))
                Next
                sb.Append(text.Substring(Mask.Length))
            Else
                ' Typed freely: drop the mask's separators wherever they are.
                For Each c As Char In text
                    If IsSlot(c) OrElse Mask.IndexOf(c) < 0 Then sb.Append(c)
                Next
            End If
            Return sb.ToString.Trim
        End Function

        Private Function FitsMask(ByVal text As String) As Boolean
            If text.Length < Mask.Length Then Return False
            For i As Integer = 0 To Mask.Length - 1
                If Not IsSlot(Mask(i)) AndAlso text(i) <> Mask(i) Then Return False
            Next
            Return True
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.P AndAlso e.Control Then
                ToggleAccountMode()
                e.Handled = True
                e.SuppressKeyPress = True
            End If
            MyBase.OnKeyDown(e)
        End Sub
    End Class
End Namespace
