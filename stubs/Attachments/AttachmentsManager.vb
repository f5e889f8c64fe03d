' Stand-in for the maker's attachment tool, a separate program: a window naming the request whose
' attachments it holds, listing the files kept for it in the user data folder
' (Attachments\<document type>\<district>\<year>\<request>).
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
            Dim frm As New Form With {.Name = "frmAttachments", .Width = 480, .Height = 300,
                                      .Text = String.Format("Attachments - Request {0} (district {1}, {2})", reqNo.Trim, dist, year)}
            Dim lst As New ListBox With {.Dock = DockStyle.Fill, .Name = "lstAttachments"}
            lst.Items.AddRange(GetAttachmentsList(docType, dist, year, reqNo).FileNames.ToArray)
            frm.Controls.Add(lst)
            frm.Show()
        End Sub
    End Class
End Namespace
