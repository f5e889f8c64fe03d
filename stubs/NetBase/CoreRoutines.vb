' Stand-in for the maker's core routines that the program calls.
Imports System.Windows.Forms

Namespace TELTANORSystem.TELTANORNetBase
    Public Class CoreRoutines
        ''' <summary>The text cut or padded to the length; padRight False pads on the left.</summary>
        Public Shared Function GetFixedLengthString(text As String, length As Integer, padChar As Char, padRight As Boolean) As String
            If text Is Nothing Then text = ""
            If text.Length > length Then Return text.Substring(0, length)
            Return If(padRight, text.PadRight(length, padChar), text.PadLeft(length, padChar))
        End Function

        ''' <summary>Captions the form with the screen, the district and the system.</summary>
        Public Shared Sub SetupFormCaption(frm As Form, screenName As String, district As String, systemName As String)
            frm.Text = String.Format("{0} - {1} - {2}", screenName, district, systemName)
        End Sub
    End Class
End Namespace
