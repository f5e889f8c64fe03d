<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctlPlacement
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.cboPlacementStep = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboPlacementRange = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboPlacementSS = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblCellAmount = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblTitle = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.SuspendLayout()
        '
        'cboPlacementStep
        '
        Me.cboPlacementStep.AssociateLabel = Nothing
        Me.cboPlacementStep.AssociateLabelAutoSize = False
        Me.cboPlacementStep.AssociateLabelHighlightOnFocus = False
        Me.cboPlacementStep.AssociateLabelPadding = 0
        Me.cboPlacementStep.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboPlacementStep.AssociateLabelText = Nothing
        Me.cboPlacementStep.BackColor = System.Drawing.Color.White
        Me.cboPlacementStep.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboPlacementStep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlacementStep.DropDownWidth = 300
        Me.cboPlacementStep.Editable = True
        Me.cboPlacementStep.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboPlacementStep.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPlacementStep.FormattingEnabled = True
        Me.cboPlacementStep.GrowOnGotFocus = False
        Me.cboPlacementStep.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboPlacementStep.HasAssociateLabel = False
        Me.cboPlacementStep.IsMasterFile = False
        Me.cboPlacementStep.Location = New System.Drawing.Point(107, 22)
        Me.cboPlacementStep.MaxLength = 2
        Me.cboPlacementStep.Name = "cboPlacementStep"
        Me.cboPlacementStep.Size = New System.Drawing.Size(38, 23)
        Me.cboPlacementStep.TabIndex = 91
        '
        'cboPlacementRange
        '
        Me.cboPlacementRange.AssociateLabel = Nothing
        Me.cboPlacementRange.AssociateLabelAutoSize = False
        Me.cboPlacementRange.AssociateLabelHighlightOnFocus = False
        Me.cboPlacementRange.AssociateLabelPadding = 0
        Me.cboPlacementRange.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboPlacementRange.AssociateLabelText = Nothing
        Me.cboPlacementRange.BackColor = System.Drawing.Color.White
        Me.cboPlacementRange.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboPlacementRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlacementRange.DropDownWidth = 300
        Me.cboPlacementRange.Editable = True
        Me.cboPlacementRange.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboPlacementRange.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPlacementRange.FormattingEnabled = True
        Me.cboPlacementRange.GrowOnGotFocus = False
        Me.cboPlacementRange.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboPlacementRange.HasAssociateLabel = False
        Me.cboPlacementRange.IsMasterFile = False
        Me.cboPlacementRange.Location = New System.Drawing.Point(47, 22)
        Me.cboPlacementRange.MaxLength = 4
        Me.cboPlacementRange.Name = "cboPlacementRange"
        Me.cboPlacementRange.Size = New System.Drawing.Size(54, 23)
        Me.cboPlacementRange.TabIndex = 90
        '
        'cboPlacementSS
        '
        Me.cboPlacementSS.AssociateLabel = Nothing
        Me.cboPlacementSS.AssociateLabelAutoSize = False
        Me.cboPlacementSS.AssociateLabelHighlightOnFocus = False
        Me.cboPlacementSS.AssociateLabelPadding = 0
        Me.cboPlacementSS.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboPlacementSS.AssociateLabelText = Nothing
        Me.cboPlacementSS.BackColor = System.Drawing.Color.White
        Me.cboPlacementSS.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboPlacementSS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlacementSS.DropDownWidth = 300
        Me.cboPlacementSS.Editable = True
        Me.cboPlacementSS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboPlacementSS.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPlacementSS.FormattingEnabled = True
        Me.cboPlacementSS.GrowOnGotFocus = False
        Me.cboPlacementSS.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboPlacementSS.HasAssociateLabel = False
        Me.cboPlacementSS.IsMasterFile = False
        Me.cboPlacementSS.Location = New System.Drawing.Point(3, 22)
        Me.cboPlacementSS.MaxLength = 2
        Me.cboPlacementSS.Name = "cboPlacementSS"
        Me.cboPlacementSS.Size = New System.Drawing.Size(38, 23)
        Me.cboPlacementSS.TabIndex = 89
        '
        'lblCellAmount
        '
        Me.lblCellAmount.BorderColor = System.Drawing.Color.Blue
        Me.lblCellAmount.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblCellAmount.BorderWidth = 1.3!
        Me.lblCellAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblCellAmount.Location = New System.Drawing.Point(60, 8)
        Me.lblCellAmount.Name = "lblCellAmount"
        Me.lblCellAmount.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblCellAmount.Size = New System.Drawing.Size(86, 19)
        Me.lblCellAmount.TabIndex = 93
        Me.lblCellAmount.Text = "37.50 H"
        Me.lblCellAmount.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblCellAmount.WillDrawBorder = True
        '
        'lblTitle
        '
        Me.lblTitle.BorderColor = System.Drawing.Color.Blue
        Me.lblTitle.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblTitle.BorderWidth = 1.3!
        Me.lblTitle.Location = New System.Drawing.Point(3, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblTitle.Size = New System.Drawing.Size(68, 19)
        Me.lblTitle.TabIndex = 92
        Me.lblTitle.Text = "Placement"
        Me.lblTitle.WillDrawBorder = True
        '
        'uctlPlacement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cboPlacementStep)
        Me.Controls.Add(Me.cboPlacementRange)
        Me.Controls.Add(Me.cboPlacementSS)
        Me.Controls.Add(Me.lblCellAmount)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "uctlPlacement"
        Me.Size = New System.Drawing.Size(149, 53)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboPlacementStep As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboPlacementRange As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboPlacementSS As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblCellAmount As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblTitle As TELTANORSystem.GUI.Controls.TELTANORLabel

End Class
