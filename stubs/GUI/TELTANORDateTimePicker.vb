' Stand-in for the maker's date pickers. TELTANORDateTimePicker carries ZERO_DATE, the "no
' date" value (Date.MinValue, the default of an unset Date). TELTANORDateTimePicker2 is a
' WinForms DateTimePicker whose DateOnScreen is either a date or ZERO_DATE: set to ZERO_DATE
' (or any date the picker cannot hold) it shows blank and reads back ZERO_DATE; a date the
' user picks or code sets is shown and read back. Delete or Backspace blanks it again.
' The caption-label, colour and style settings are only held.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Namespace TELTANORSystem.GUI.Controls
    Public Class TELTANORDateTimePicker
        Inherits DateTimePicker

        Public Shared ReadOnly ZERO_DATE As Date = Date.MinValue
    End Class

    Public Class TELTANORDateTimePicker2
        Inherits TELTANORDateTimePicker

        Public Property AssociateLabel As Label
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
        Public Property AssociateLabelText As String
        Public Property BackColorOnUnEditable As Color
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property DateOnError As TELTANORDateOnErrorSpecs
        Public Property DateTimeFormat As TELTANORDateTimeFormat
        Public Property Editable As Boolean = True
        Public Property HasAssociateLabel As Boolean
        Public Property Style As TELTANORDatePickerStyle

        Private _isZero As Boolean = False
        Private _settingDate As Boolean = False
        Private _customFormat As String

        ''' <summary>The date shown, or ZERO_DATE when the picker is blank.</summary>
        Public Property DateOnScreen As Date
            Get
                If _isZero Then Return ZERO_DATE
                Return MyBase.Value.Date
            End Get
            Set(ByVal value As Date)
                _settingDate = True
                Try
                    If value < MinDate OrElse value > MaxDate Then
                        _isZero = True
                    Else
                        _isZero = False
                        MyBase.Value = value
                    End If
                    ShowFormat()
                Finally
                    _settingDate = False
                End Try
            End Set
        End Property

        ''' <summary>Same as DateOnScreen: a date outside the picker's range blanks it.</summary>
        Public Shadows Property Value As Date
            Get
                Return DateOnScreen
            End Get
            Set(ByVal value As Date)
                DateOnScreen = value
            End Set
        End Property

        ''' <summary>The display format for a date; a blank picker shows nothing.</summary>
        Public Shadows Property CustomFormat As String
            Get
                Return _customFormat
            End Get
            Set(ByVal value As String)
                _customFormat = value
                ShowFormat()
            End Set
        End Property

        Private Sub ShowFormat()
            MyBase.CustomFormat = If(_isZero, " ", _customFormat)
            ' Mono's CustomFormat does not repaint the box: without this a blanked picker shows its old date.
            Invalidate()
        End Sub

        Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
            ' A date picked by the user fills a blank picker.
            If Not _settingDate AndAlso _isZero Then
                _isZero = False
                ShowFormat()
            End If
            MyBase.OnValueChanged(eventargs)
        End Sub

        Protected Overrides Sub OnCloseUp(ByVal eventargs As EventArgs)
            ' Picking the date the blank picker already held raises no ValueChanged.
            If _isZero Then
                _isZero = False
                ShowFormat()
            End If
            MyBase.OnCloseUp(eventargs)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
                DateOnScreen = ZERO_DATE
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub
    End Class
End Namespace
