' Stand-in for the maker's printing: instead of paper, a form's image is saved as a PNG and a
' report's lines as a text file, in the user data folder (temp), and the user is told where.
Imports System.IO
Imports System.Windows.Forms

Namespace TELTANORSystem.TELTANORNetBase
    Public Class TELTANORFormPrinter
        ''' <summary>Saves the form's image; returns the file written.</summary>
        Public Shared Function PrintForm(frm As Form, b1 As Boolean, b2 As Boolean) As String
            Dim fileName As String = Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, "temp", frm.Name & "_" & DateTime.Now.ToString("yyyyMMddHHmmssfff") & ".png")
            ' What is on the screen is copied from it (DrawToBitmap paints only the background under
            ' Mono); a part off the screen keeps that background.
            Dim onScreen As Rectangle = Rectangle.Intersect(frm.Bounds, Screen.FromControl(frm).Bounds)
            Using bmp As New Bitmap(Math.Max(1, frm.Width), Math.Max(1, frm.Height)), g As Graphics = Graphics.FromImage(bmp)
                frm.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
                If Not onScreen.IsEmpty Then g.CopyFromScreen(onScreen.Location, New Point(onScreen.X - frm.Left, onScreen.Y - frm.Top), onScreen.Size)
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
