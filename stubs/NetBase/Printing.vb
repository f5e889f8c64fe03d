' Stand-in for the maker's printing: instead of paper, a form's image is saved as a PNG and a
' report's lines as a text file, in the user data folder (temp), and the user is told where.
Imports System.IO
Imports System.Windows.Forms

Namespace TELTANORSystem.TELTANORNetBase
    Public Class TELTANORFormPrinter
        ''' <summary>Saves the form's image; returns the file written.</summary>
        Public Shared Function PrintForm(frm As Form, b1 As Boolean, b2 As Boolean) As String
            Dim fileName As String = Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, "temp", frm.Name & "_" & DateTime.Now.ToString("yyyyMMddHHmmssfff") & ".png")
            Using bmp As New Bitmap(Math.Max(1, frm.Width), Math.Max(1, frm.Height))
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.CopyFromScreen(frm.Location, Point.Empty, bmp.Size)
                End Using
                bmp.Save(fileName, Imaging.ImageFormat.Png)
            End Using
            TELTANORGlobal.SetFormDisplayStatus(frm, "Printed to " & fileName)
            Return fileName
        End Function
    End Class
End Namespace

Namespace TELTANORSystem
    Public Class TELTANORInstaPrint
        Inherits Control
        Private ReadOnly _lines As New List(Of String)

        Public Property Caption As String
        Public Property FileSaveLocation As String
        Public Property FormHeight As Integer
        Public Property FormLeft As Integer
        Public Property FormTop As Integer
        Public Property FormWidth As Integer
        Public Property HTMLText As String
        Public Property SetDefaultFontSize As Font
        Public Property SetFormWidth As Integer
        Public Property SetDefaultPageSettings As Drawing.Printing.PageSettings

        Public Sub ClearText()
            _lines.Clear()
        End Sub

        Public Sub AddLine(text As String, indent As Integer)
            _lines.Add(New String(" "c, indent) & text)
        End Sub

        ''' <summary>Writes the report's lines to a file in the save location.</summary>
        Public Sub ShowInstaPrint(b As Boolean)
            Directory.CreateDirectory(FileSaveLocation)
            File.WriteAllLines(Path.Combine(FileSaveLocation, "InstaPrint_" & DateTime.Now.ToString("yyyyMMddHHmmssfff") & ".txt"), _lines)
        End Sub
    End Class
End Namespace
