' Stand-in for the maker's TELTANORMoneyTextBoxControl: a WinForms TextBox for an amount.
' Text holds the amount as set or typed; on leaving, a number is shown again with
' MoneyPrecision decimals. The grid's GlobalMoneyTextBox is one of these, holding the format
' its money columns use (FormatAmount). The designers switch the TextBox's auto-complete,
' casing, lines and scroll bars off with False, so those are held here as plain flags.
Namespace TELTANORSystem.GUI.Controls
    Public Class TELTANORMoneyTextBoxControl
        Inherits TextBox

        Public Shadows Property AutoCompleteCustomSource As Boolean
        Public Shadows Property AutoCompleteMode As Boolean
        Public Shadows Property AutoCompleteSource As Boolean
        Public Shadows Property CharacterCasing As Boolean
        Public Shadows Property Lines As Boolean
        Public Shadows Property ScrollBars As Boolean

        Public Property AllowNegativeNumbers As Boolean
        Public Property BackColorOnFocus As Color
        Public Property BackColorOnUnEditable As Color
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property DisplayCommas As Boolean
        Public Property DisplayDollarSign As Boolean
        Public Property DisplayZeroWhenEmpty As Boolean
        Public Property Editable As Boolean = True
        Public Property FormattedValue As String
        Public Property GridReturnUnformatted As Boolean
        Public Property MaxAmount As Double
        Public Property MinAmount As Double
        Public Property MoneyPrecision As Integer = 2
        Public Property StripTabsAndNewlinesFromClipboardText As Boolean
        Public Property StripTabsFromClipboardText As Boolean
        Public Property UnformattedLength As Integer
        Public Property UnformattedValue As String

        ''' <summary>The amount as this control shows it: MoneyPrecision decimals, with commas
        ''' and a dollar sign only when asked for; blank for an empty value unless
        ''' DisplayZeroWhenEmpty.</summary>
        Public Function FormatAmount(ByVal text As String) As String
            If text Is Nothing OrElse text.Trim = "" Then
                If Not DisplayZeroWhenEmpty Then Return ""
                text = "0"
            End If
            If Not IsNumeric(text) Then Return text
            Dim amount As Decimal = CDec(text)
            Dim fmt As String = If(DisplayCommas, "#,##0", "0")
            If MoneyPrecision > 0 Then fmt &= "." & New String("0"c, MoneyPrecision)
            Return If(DisplayDollarSign, "$", "") & amount.ToString(fmt)
        End Function

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If IsNumeric(Me.Text) Then Me.Text = FormatAmount(Me.Text)
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace
