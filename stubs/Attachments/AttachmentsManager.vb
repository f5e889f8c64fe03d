' Stand-in for the maker's attachment tool, a separate program: a window naming the request whose
' attachments it holds, listing the files kept for it in the user data folder
' (Attachments\<document type>\<district>\<year>\<request>). It is shown modal over the form
' that opened it (a modeless window over a modal form neither paints nor lets go of the keyboard
' under Mono) and closes with its Close button or Esc.
Imports System.IO
Imports System.Windows.Forms
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.WCFServices.Wrappers.MarshallerObjects

Namespace TELTANORSystem.WCFServices.Wrappers.MarshallerObjects
    Public Enum AttachmentDocType
        HRRequisitionNewPosition
        HRRequisitionReplacement
        HRRequisitionChange
        PositionRequest
        PositionReview
        Transaction
    End Enum

    Public Class AttachmentLookupdata
        Public Property FileNames As New List(Of String)
    End Class
End Namespace

Namespace TELTANORSystem.WCFServices.Wrappers
    Public Class AttachmentsManager
        Private Shared Function AttachmentFolder(docType As AttachmentDocType, dist As String, year As String, reqNo As String) As String
            Return Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, "Attachments", docType.ToString, dist, year, reqNo.Trim)
        End Function

        Public Shared Function GetAttachmentsList(docType As AttachmentDocType, dist As String, year As String, reqNo As String) As AttachmentLookupdata
            Dim data As New AttachmentLookupdata
            Dim folder As String = AttachmentFolder(docType, dist, year, reqNo)
            If Directory.Exists(folder) Then data.FileNames.AddRange(Directory.GetFiles(folder).Select(AddressOf Path.GetFileName))
            Return data
        End Function

        Public Shared Sub LaunchAttachmentTool(docType As AttachmentDocType, dist As String, year As String, reqNo As String)
            ' Without a window manager Mono knows no active form: the opener is then the last form shown.
            Dim owner As Form = If(Form.ActiveForm, Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible))
            Using frm As New Form With {.Name = "frmAttachments", .Width = 480, .Height = 300, .StartPosition = FormStartPosition.CenterParent,
                                        .Text = String.Format("Attachments - Request {0} (district {1}, {2})", reqNo.Trim, dist, year)}
                Dim lst As New ListBox With {.Dock = DockStyle.Fill, .Name = "lstAttachments"}
                lst.Items.AddRange(GetAttachmentsList(docType, dist, year, reqNo).FileNames.ToArray)
                Dim btnClose As New Button With {.Dock = DockStyle.Bottom, .Name = "btnClose", .Text = "Close", .DialogResult = DialogResult.Cancel}
                frm.Controls.AddRange(New Control() {lst, New Label With {.Dock = DockStyle.Top, .Name = "lblRequest", .Text = frm.Text}, btnClose})
                frm.CancelButton = btnClose
                frm.ShowDialog(owner)
            End Using
            ' Mono does not give the keyboard back to the opener by itself.
            If owner IsNot Nothing AndAlso owner.ActiveControl IsNot Nothing Then owner.ActiveControl.Focus()
        End Sub
    End Class
End Namespace
