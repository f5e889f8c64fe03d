' Stand-in for the maker's layout settings: a form's size and place and a grid's column widths,
' kept through the settings server stand-in (QSSXDSProxy).
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Namespace TELTANORSystem.TELTANORNetBase
    Public Module SaveCustomSettings
        <Extension()>
        Public Sub LoadFormSettings(frm As Form, defaultWidth As Integer, defaultHeight As Integer, key As String)
            Dim stored As String = QSSXDSProxy.SettingValue("FORMS", frm.Name & key, "")
            Dim parts() As String = stored.Split(","c)
            If parts.Length = 4 Then
                frm.StartPosition = FormStartPosition.Manual
                frm.SetBounds(CInt(parts(0)), CInt(parts(1)), CInt(parts(2)), CInt(parts(3)))
            Else
                ' The default size, or the form's own where its controls were scaled up past it.
                frm.Size = New Size(Math.Max(defaultWidth, frm.Width), Math.Max(defaultHeight, frm.Height))
            End If
        End Sub

        <Extension()>
        Public Sub SaveFormSettings(frm As Form, key As String)
            Dim b As Rectangle = If(frm.WindowState = FormWindowState.Normal, frm.Bounds, frm.RestoreBounds)
            QSSXDSProxy.AddSettingsUpdate("FORMS", frm.Name & key, String.Join(",", b.Left, b.Top, b.Width, b.Height), frm.Name, False)
            QSSXDSProxy.UpdateSettings()
        End Sub

        <Extension()>
        Public Sub LoadGridSettings(grid As DataGridView, b1 As Boolean, b2 As Boolean, b3 As Boolean, key As String)
            Dim widths() As String = QSSXDSProxy.SettingValue("GRIDS", key, "").Split(","c)
            If widths.Length <> grid.Columns.Count Then Exit Sub
            For i As Integer = 0 To widths.Length - 1
                grid.Columns(i).Width = CInt(widths(i))
            Next
        End Sub

        <Extension()>
        Public Sub SaveGridSettings(grid As DataGridView, b1 As Boolean, b2 As Boolean, b3 As Boolean, key As String)
            Dim widths = grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Width.ToString)
            QSSXDSProxy.AddSettingsUpdate("GRIDS", key, String.Join(",", widths), key, False)
            QSSXDSProxy.UpdateSettings()
        End Sub
    End Module
End Namespace
