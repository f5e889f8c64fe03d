' Stand-in for the maker's framework enumerations used by its GUI controls (caption label
' position, grow-to-fit, text content, date picker style and format, date on error). The
' designers set these on the controls; the controls only hold them. Other parts of this
' Partial class (DATA_FORM_MODE, TELTANORStatusStripMode) live with their owners.
Namespace TELTANORSystem.ConstantsAndStructures
    Partial Public Class TELTANOREnumerations

        Public Enum TELTANORCaptionlabelPosition
            None = 0
            Left = 1
            Inside = 2
        End Enum

        Public Enum TELTANORControlGrowToFitSpecs
            None = 0
            NoGrow = 1
        End Enum

        Public Enum TELTANORTextSpec
            Normal = 0
            AnyTextUpToMaxLength = 1
            Alphanumeric = 2
        End Enum

        Public Enum TELTANORDatePickerStyle
            Standard = 0
        End Enum

        Public Enum TELTANORDateTimeFormat
            ShortDate = 0
            DateOnly = 1
        End Enum

        Public Enum TELTANORDateOnErrorSpecs
            Current = 0
            CurrentDate = 1
        End Enum

    End Class
End Namespace
