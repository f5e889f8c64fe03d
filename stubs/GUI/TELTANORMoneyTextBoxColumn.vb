' Stand-in for the maker's money grid column: text cells whose typed amount is stored in the
' format of the grid's GlobalMoneyTextBox (e.g. "12.5" -> "12.50" with MoneyPrecision 2).
Namespace TELTANORSystem.GUI.Controls
    Public Class TELTANORMoneyTextBoxColumn
        Inherits DataGridViewTextBoxColumn

        Public Sub New()
            MyBase.New()
            Me.CellTemplate = New TELTANORMoneyTextBoxCell()
        End Sub
    End Class

    Public Class TELTANORMoneyTextBoxCell
        Inherits DataGridViewTextBoxCell

        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle,
                                                      ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter,
                                                      ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
            Dim grid As TELTANORGridNET = TryCast(Me.DataGridView, TELTANORGridNET)
            Dim text As String = If(formattedValue Is Nothing, "", formattedValue.ToString)
            If grid IsNot Nothing AndAlso IsNumeric(text) Then
                formattedValue = grid.GlobalMoneyTextBox.FormatAmount(text)
            End If
            Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
        End Function
    End Class
End Namespace
