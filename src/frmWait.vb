' Wait dialog that draws a shared message as filled bold text. Each time it is shown, it starts a
' background worker whose completion adds a picture box that copies the icon. Setting WaitMessage
' invalidates the default form instance. Its Paint handler then invalidates both picture boxes, so
' picMessage_Paint redraws the text.
Imports System.Windows.Forms
Imports System.Drawing

Public Class frmWait
    Private Shared _waitMessage As String = Nothing
#Region "Properties"
    Private WithEvents BW As New System.ComponentModel.BackgroundWorker


    ''' <summary>
    ''' Shared so callers can set it without a form reference; the setter acts on My.Forms.frmWait,
    ''' the default instance.
    ''' </summary>
    Public Shared Property WaitMessage As String
        Get
            Return _waitMessage
        End Get
        Set(value As String)
            _waitMessage = value
            Application.DoEvents()
            My.Forms.frmWait.Invalidate()
        End Set
    End Property

#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Closing by the user or the code is cancelled and the form is hidden instead, so the same
    ''' instance is shown again; application exit and shutdown close it.
    ''' </summary>
    Private Sub frmWait_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Visible = False
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
    End Sub
    Private Sub frmWait_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Me.picMessage.Invalidate()
        Me.picIcon.Invalidate()
        Application.DoEvents()
    End Sub

    Private Sub picMessage_Paint(sender As Object, e As PaintEventArgs) Handles picMessage.Paint
        Dim myBrush As New SolidBrush(Color.BlueViolet)
        Dim format As New StringFormat()

        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center

        Dim gPath As New Drawing2D.GraphicsPath

        ' A Nothing message draws as empty text. The string is centred both ways in picMessage's
        ' client area at size 14.
        gPath.AddString(If(_waitMessage, ""), Me.Font.FontFamily, CInt(FontStyle.Bold), 14, picMessage.ClientRectangle, format)

        Application.DoEvents()

        e.Graphics.FillPath(myBrush, gPath)
        myBrush.Dispose()
        format.Dispose()
        gPath.Dispose()
    End Sub


    Private Sub frmWait_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' RunWorkerCompleted is raised on the thread that started the worker, so adding controls here
    ''' happens on the UI thread.
    ''' </summary>
    Private Sub BW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Me.LoadGif()
    End Sub
    Private Sub LoadGif()
        Dim newPicbox As PictureBox = New PictureBox
        newPicbox.Image = picIcon.Image
        newPicbox.Location = picIcon.Location
        newPicbox.BringToFront()
        Me.Controls.Add(newPicbox)
    End Sub
    ''' <summary>
    ''' Each completed run adds another PictureBox, so repeated showings accumulate overlapping
    ''' copies of the icon.
    ''' </summary>
    Private Sub frmWait_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            ' Runs on every showing, unless the worker is still busy from an earlier showing.
            If Not BW.IsBusy Then BW.RunWorkerAsync()
        End If
    End Sub


#End Region

#Region "Methods"


#End Region


End Class
