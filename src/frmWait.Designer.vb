<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWait
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWait))
        picIcon = New System.Windows.Forms.PictureBox()
        picMessage = New System.Windows.Forms.PictureBox()
        CType(picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        '
        'picIcon
        '
        picIcon.ErrorImage = Nothing
        picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
        picIcon.Location = New System.Drawing.Point(12, 41)
        picIcon.Name = "picIcon"
        picIcon.Size = New System.Drawing.Size(32, 31)
        picIcon.TabIndex = 0
        picIcon.TabStop = False
        '
        'picMessage
        '
        picMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        picMessage.Location = New System.Drawing.Point(50, 2)
        picMessage.Name = "picMessage"
        picMessage.Size = New System.Drawing.Size(411, 112)
        picMessage.TabIndex = 1
        picMessage.TabStop = False
        '
        'frmWait
        '
        AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        ClientSize = New System.Drawing.Size(462, 116)
        ControlBox = False
        Controls.Add(picMessage)
        Controls.Add(picIcon)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmWait"
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "frmWait"
        CType(picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picMessage, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents picMessage As System.Windows.Forms.PictureBox
End Class
