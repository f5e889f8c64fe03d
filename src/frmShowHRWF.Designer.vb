<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowHRWF
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowHRWF))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblReqNo = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstData = New System.Windows.Forms.ListBox()
        Me.chkChange = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkApprove = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkHistory = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.lblHeadings = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPrevious = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbAttachments = New System.Windows.Forms.ToolStripButton()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.MediumPurple
        Me.Panel1.Controls.Add(Me.TeltanorLabel1)
        Me.Panel1.Controls.Add(Me.lblReqNo)
        Me.Panel1.Location = New System.Drawing.Point(19, 79)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(923, 30)
        Me.Panel1.TabIndex = 46
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BackColor = System.Drawing.Color.MediumPurple
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeltanorLabel1.ForeColor = System.Drawing.Color.Moccasin
        Me.TeltanorLabel1.Location = New System.Drawing.Point(12, 7)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(105, 13)
        Me.TeltanorLabel1.TabIndex = 2
        Me.TeltanorLabel1.Text = "Request Number:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'lblReqNo
        '
        Me.lblReqNo.AutoSize = True
        Me.lblReqNo.BackColor = System.Drawing.Color.MediumPurple
        Me.lblReqNo.BorderColor = System.Drawing.Color.Blue
        Me.lblReqNo.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblReqNo.BorderWidth = 1.3!
        Me.lblReqNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReqNo.ForeColor = System.Drawing.Color.Moccasin
        Me.lblReqNo.Location = New System.Drawing.Point(123, 7)
        Me.lblReqNo.Name = "lblReqNo"
        Me.lblReqNo.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblReqNo.Size = New System.Drawing.Size(66, 13)
        Me.lblReqNo.TabIndex = 3
        Me.lblReqNo.Text = "TeltanorLabel2"
        Me.lblReqNo.WillDrawBorder = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lstData)
        Me.GroupBox1.Controls.Add(Me.chkChange)
        Me.GroupBox1.Controls.Add(Me.chkApprove)
        Me.GroupBox1.Controls.Add(Me.chkHistory)
        Me.GroupBox1.Controls.Add(Me.lblHeadings)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 115)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(937, 422)
        Me.GroupBox1.TabIndex = 45
        Me.GroupBox1.TabStop = False
        '
        'lstData
        '
        Me.lstData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstData.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstData.FormattingEnabled = True
        Me.lstData.ItemHeight = 18
        Me.lstData.Location = New System.Drawing.Point(21, 33)
        Me.lstData.Name = "lstData"
        Me.lstData.Size = New System.Drawing.Size(896, 364)
        Me.lstData.TabIndex = 16
        '
        'chkChange
        '
        Me.chkChange.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkChange.AutoSize = True
        Me.chkChange.Editable = True
        Me.chkChange.Location = New System.Drawing.Point(551, 399)
        Me.chkChange.Name = "chkChange"
        Me.chkChange.Size = New System.Drawing.Size(114, 17)
        Me.chkChange.TabIndex = 15
        Me.chkChange.Text = "Show Change Log"
        Me.chkChange.UseVisualStyleBackColor = True
        '
        'chkApprove
        '
        Me.chkApprove.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkApprove.AutoSize = True
        Me.chkApprove.Editable = True
        Me.chkApprove.Location = New System.Drawing.Point(417, 399)
        Me.chkApprove.Name = "chkApprove"
        Me.chkApprove.Size = New System.Drawing.Size(104, 17)
        Me.chkApprove.TabIndex = 14
        Me.chkApprove.Text = "Show Approvers"
        Me.chkApprove.UseVisualStyleBackColor = True
        '
        'chkHistory
        '
        Me.chkHistory.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkHistory.AutoSize = True
        Me.chkHistory.Editable = True
        Me.chkHistory.Location = New System.Drawing.Point(299, 399)
        Me.chkHistory.Name = "chkHistory"
        Me.chkHistory.Size = New System.Drawing.Size(88, 17)
        Me.chkHistory.TabIndex = 13
        Me.chkHistory.Text = "Show History"
        Me.chkHistory.UseVisualStyleBackColor = True
        '
        'lblHeadings
        '
        Me.lblHeadings.AutoSize = True
        Me.lblHeadings.BorderColor = System.Drawing.Color.Blue
        Me.lblHeadings.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblHeadings.BorderWidth = 1.3!
        Me.lblHeadings.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadings.Location = New System.Drawing.Point(22, 16)
        Me.lblHeadings.Name = "lblHeadings"
        Me.lblHeadings.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblHeadings.Size = New System.Drawing.Size(28, 18)
        Me.lblHeadings.TabIndex = 12
        Me.lblHeadings.Text = """"""
        Me.lblHeadings.WillDrawBorder = True
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(954, 24)
        Me.mnuMain.TabIndex = 43
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuExit.Size = New System.Drawing.Size(128, 22)
        Me.mnuExit.Text = "Close"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrint, Me.ToolStripMenuItem2, Me.tsmFirst, Me.tsmPrevious, Me.tsmNext, Me.tsmLast})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(162, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(159, 6)
        '
        'tsmFirst
        '
        Me.tsmFirst.Name = "tsmFirst"
        Me.tsmFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.tsmFirst.Size = New System.Drawing.Size(162, 22)
        Me.tsmFirst.Text = "First"
        Me.tsmFirst.ToolTipText = "First Employee"
        '
        'tsmPrevious
        '
        Me.tsmPrevious.AutoToolTip = True
        Me.tsmPrevious.Name = "tsmPrevious"
        Me.tsmPrevious.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmPrevious.Size = New System.Drawing.Size(162, 22)
        Me.tsmPrevious.Text = "Previous"
        '
        'tsmNext
        '
        Me.tsmNext.AutoToolTip = True
        Me.tsmNext.Name = "tsmNext"
        Me.tsmNext.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.tsmNext.Size = New System.Drawing.Size(162, 22)
        Me.tsmNext.Text = "Next"
        '
        'tsmLast
        '
        Me.tsmLast.AutoToolTip = True
        Me.tsmLast.Name = "tsmLast"
        Me.tsmLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.tsmLast.Size = New System.Drawing.Size(162, 22)
        Me.tsmLast.Text = "Last"
        '
        'tsbClose
        '
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(64, 28)
        Me.tsbClose.Text = "Close"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 31)
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New System.Drawing.Size(23, 28)
        Me.tsbFirst.ToolTipText = "First Record"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New System.Drawing.Size(23, 28)
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(23, 28)
        Me.tsbNext.Text = "ToolStripButton3"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(23, 28)
        Me.tsbLast.Text = "ToolStripButton4"
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.ToolStripSeparator4, Me.tsbPrintScreen, Me.ToolStripSeparator5, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.tsbAttachments})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(954, 31)
        Me.tsMain.TabIndex = 44
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbAttachments
        '
        Me.tsbAttachments.Image = CType(resources.GetObject("tsbAttachments.Image"), System.Drawing.Image)
        Me.tsbAttachments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAttachments.Name = "tsbAttachments"
        Me.tsbAttachments.Size = New System.Drawing.Size(103, 28)
        Me.tsbAttachments.Text = "Attachments"
        '
        'frmShowHRWF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(954, 567)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmShowHRWF"
        Me.Text = "frmShowHRWF"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblReqNo As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstData As System.Windows.Forms.ListBox
    Friend WithEvents chkChange As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkApprove As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkHistory As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents lblHeadings As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip

    Friend WithEvents tsbAttachments As System.Windows.Forms.ToolStripButton
End Class
