<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctReqNewPosition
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboDistrict = New System.Windows.Forms.ComboBox()
        Me.TeltanorLabel6 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtRequestedBy = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuInspect = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSubmit = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtWarrHigh = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.inpMain = New TELTANORSystem.TELTANORInstaPrint()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.txtWarrLow = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel11 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtAuditID = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorPanel1 = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboSearchInfo = New System.Windows.Forms.ComboBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.dtpStart = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.dtpEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboForFY = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboLocation = New System.Windows.Forms.ComboBox()
        Me.TeltanorLabel7 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtPositionTitle = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cmnuShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu1.SuspendLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TeltanorPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(89, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "District :"
        '
        'cboDistrict
        '
        Me.cboDistrict.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboDistrict.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDistrict.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDistrict.DropDownWidth = 300
        Me.cboDistrict.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDistrict.FormattingEnabled = True
        Me.cboDistrict.Location = New System.Drawing.Point(140, 13)
        Me.cboDistrict.Name = "cboDistrict"
        Me.cboDistrict.Size = New System.Drawing.Size(46, 22)
        Me.cboDistrict.Sorted = True
        Me.cboDistrict.TabIndex = 0
        '
        'TeltanorLabel6
        '
        Me.TeltanorLabel6.AutoSize = True
        Me.TeltanorLabel6.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel6.BorderWidth = 1.3!
        Me.TeltanorLabel6.Location = New System.Drawing.Point(359, 18)
        Me.TeltanorLabel6.Name = "TeltanorLabel6"
        Me.TeltanorLabel6.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel6.Size = New System.Drawing.Size(77, 13)
        Me.TeltanorLabel6.TabIndex = 28
        Me.TeltanorLabel6.Text = "Requested By:"
        Me.TeltanorLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel6.WillDrawBorder = True
        '
        'txtRequestedBy
        '
        Me.txtRequestedBy.AllowNegativeNumbers = False
        Me.txtRequestedBy.AssociateLabel = Nothing
        Me.txtRequestedBy.AssociateLabelAutoSize = False
        Me.txtRequestedBy.AssociateLabelHighlightOnFocus = False
        Me.txtRequestedBy.AssociateLabelPadding = 0
        Me.txtRequestedBy.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Inside
        Me.txtRequestedBy.AssociateLabelText = Nothing
        Me.txtRequestedBy.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRequestedBy.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRequestedBy.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRequestedBy.ChangeBackColorOnFocus = True
        Me.txtRequestedBy.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AnyTextUpToMaxLength
        Me.txtRequestedBy.Editable = True
        Me.txtRequestedBy.EnforceLowerCase = False
        Me.txtRequestedBy.EnforceNormalCase = False
        Me.txtRequestedBy.EnforceUpperCase = False
        Me.txtRequestedBy.HasAssociateLabel = False
        Me.txtRequestedBy.Location = New System.Drawing.Point(442, 15)
        Me.txtRequestedBy.MaxLength = 30
        Me.txtRequestedBy.MoneyPrecision = 2
        Me.txtRequestedBy.Name = "txtRequestedBy"
        Me.txtRequestedBy.Size = New System.Drawing.Size(214, 20)
        Me.txtRequestedBy.StripTabsAndNewlinesFromClipboardText = False
        Me.txtRequestedBy.StripTabsFromClipboardText = True
        Me.txtRequestedBy.TabIndex = 6
        '
        'ContextMenu1
        '
        Me.ContextMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuInspect, Me.cmnuCopy, Me.cmnuSubmit, Me.cmnuShow})
        Me.ContextMenu1.Name = "ContextMenuStrip1"
        Me.ContextMenu1.Size = New System.Drawing.Size(181, 114)
        '
        'cmnuInspect
        '
        Me.cmnuInspect.Name = "cmnuInspect"
        Me.cmnuInspect.Size = New System.Drawing.Size(180, 22)
        Me.cmnuInspect.Text = "Inspect"
        '
        'cmnuCopy
        '
        Me.cmnuCopy.Name = "cmnuCopy"
        Me.cmnuCopy.Size = New System.Drawing.Size(180, 22)
        Me.cmnuCopy.Text = "Copy"
        '
        'cmnuSubmit
        '
        Me.cmnuSubmit.Name = "cmnuSubmit"
        Me.cmnuSubmit.Size = New System.Drawing.Size(180, 22)
        Me.cmnuSubmit.Text = "Submit"
        '
        'txtWarrHigh
        '
        Me.txtWarrHigh.AllowNegativeNumbers = False
        Me.txtWarrHigh.AssociateLabel = Nothing
        Me.txtWarrHigh.AssociateLabelAutoSize = False
        Me.txtWarrHigh.AssociateLabelHighlightOnFocus = False
        Me.txtWarrHigh.AssociateLabelPadding = 0
        Me.txtWarrHigh.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Inside
        Me.txtWarrHigh.AssociateLabelText = Nothing
        Me.txtWarrHigh.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtWarrHigh.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtWarrHigh.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtWarrHigh.ChangeBackColorOnFocus = True
        Me.txtWarrHigh.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AnyTextUpToMaxLength
        Me.txtWarrHigh.Editable = True
        Me.txtWarrHigh.EnforceLowerCase = False
        Me.txtWarrHigh.EnforceNormalCase = False
        Me.txtWarrHigh.EnforceUpperCase = False
        Me.txtWarrHigh.HasAssociateLabel = False
        Me.txtWarrHigh.Location = New System.Drawing.Point(247, 39)
        Me.txtWarrHigh.MaxLength = 8
        Me.txtWarrHigh.MoneyPrecision = 2
        Me.txtWarrHigh.Name = "txtWarrHigh"
        Me.txtWarrHigh.Size = New System.Drawing.Size(79, 20)
        Me.txtWarrHigh.StripTabsAndNewlinesFromClipboardText = False
        Me.txtWarrHigh.StripTabsFromClipboardText = True
        Me.txtWarrHigh.TabIndex = 2
        Me.txtWarrHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'inpMain
        '
        Me.inpMain.Caption = Nothing
        Me.inpMain.FileSaveLocation = Nothing
        Me.inpMain.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inpMain.FormHeight = 0
        Me.inpMain.FormLeft = 0
        Me.inpMain.FormTop = 0
        Me.inpMain.FormWidth = 0
        Me.inpMain.HTMLText = Nothing
        Me.inpMain.Location = New System.Drawing.Point(352, 314)
        Me.inpMain.Name = "inpMain"
        Me.inpMain.Size = New System.Drawing.Size(10, 10)
        Me.inpMain.TabIndex = 71
        Me.inpMain.Visible = False
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(62, 42)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(72, 13)
        Me.TeltanorLabel1.TabIndex = 0
        Me.TeltanorLabel1.Text = "Requisition #:"
        Me.TeltanorLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'grdMain
        '
        Me.grdMain.AllowAddNew = False
        Me.grdMain.AllowUserToAddRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdMain.AutoTabInReadOnlyCell = False
        Me.grdMain.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMain.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.StringColumn
        Me.grdMain.ContextMenuStrip = Me.ContextMenu1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdMain.Editable = False
        Me.grdMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdMain.FileSaveLocation = Nothing
        Me.grdMain.GlobalGLDSYSDistrict = Nothing
        Me.grdMain.GridBold = False
        Me.grdMain.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.GrowingCombo = False
        Me.grdMain.HeaderBold = False
        Me.grdMain.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.ImportAllowFixedLengthFile = False
        Me.grdMain.ImportAppendData = True
        Me.grdMain.ImportBypassRowsWithDuplicateData = False
        Me.grdMain.ImportColumns = 0
        Me.grdMain.ImportFileLocation = Nothing
        Me.grdMain.ImportFixedLengthFileFilter = ""
        Me.grdMain.ImportFixedLengthFileFilterCol = -1
        Me.grdMain.ImportMaximumRows = 10000
        Me.grdMain.ImportProcessEveryAcctLine = False
        Me.grdMain.ImportRemoveHeader = True
        Me.grdMain.ImportReturnFixedLengthFileRow = False
        Me.grdMain.InterceptTabs = True
        Me.grdMain.JustCalculateNoOfPages = False
        Me.grdMain.Location = New System.Drawing.Point(0, 162)
        Me.grdMain.Name = "grdMain"
        Me.grdMain.Persistence = False
        Me.grdMain.PresetNewAccountClassColumnWithWildCards = False
        Me.grdMain.ProcessBackTabKeyPressed = False
        Me.grdMain.RowHeight = 22
        Me.grdMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdMain.Size = New System.Drawing.Size(694, 385)
        Me.grdMain.SmartCombo = False
        Me.grdMain.TabIndex = 0
        Me.grdMain.WordWrap = True
        '
        'txtWarrLow
        '
        Me.txtWarrLow.AllowNegativeNumbers = False
        Me.txtWarrLow.AssociateLabel = Nothing
        Me.txtWarrLow.AssociateLabelAutoSize = False
        Me.txtWarrLow.AssociateLabelHighlightOnFocus = False
        Me.txtWarrLow.AssociateLabelPadding = 0
        Me.txtWarrLow.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Inside
        Me.txtWarrLow.AssociateLabelText = Nothing
        Me.txtWarrLow.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtWarrLow.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtWarrLow.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtWarrLow.ChangeBackColorOnFocus = True
        Me.txtWarrLow.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AnyTextUpToMaxLength
        Me.txtWarrLow.Editable = True
        Me.txtWarrLow.EnforceLowerCase = False
        Me.txtWarrLow.EnforceNormalCase = False
        Me.txtWarrLow.EnforceUpperCase = False
        Me.txtWarrLow.HasAssociateLabel = False
        Me.txtWarrLow.Location = New System.Drawing.Point(140, 39)
        Me.txtWarrLow.MaxLength = 8
        Me.txtWarrLow.MoneyPrecision = 2
        Me.txtWarrLow.Name = "txtWarrLow"
        Me.txtWarrLow.Size = New System.Drawing.Size(79, 20)
        Me.txtWarrLow.StripTabsAndNewlinesFromClipboardText = False
        Me.txtWarrLow.StripTabsFromClipboardText = True
        Me.txtWarrLow.TabIndex = 1
        Me.txtWarrLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeltanorLabel11
        '
        Me.TeltanorLabel11.AutoSize = True
        Me.TeltanorLabel11.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel11.BorderWidth = 1.3!
        Me.TeltanorLabel11.Location = New System.Drawing.Point(388, 70)
        Me.TeltanorLabel11.Name = "TeltanorLabel11"
        Me.TeltanorLabel11.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel11.Size = New System.Drawing.Size(48, 13)
        Me.TeltanorLabel11.TabIndex = 10
        Me.TeltanorLabel11.Text = "Audit ID:"
        Me.TeltanorLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel11.WillDrawBorder = True
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(225, 42)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel3.TabIndex = 2
        Me.TeltanorLabel3.Text = "to"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'txtAuditID
        '
        Me.txtAuditID.AcceptsTab = True
        Me.txtAuditID.AllowNegativeNumbers = False
        Me.txtAuditID.AssociateLabel = Nothing
        Me.txtAuditID.AssociateLabelAutoSize = False
        Me.txtAuditID.AssociateLabelHighlightOnFocus = False
        Me.txtAuditID.AssociateLabelPadding = 0
        Me.txtAuditID.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Inside
        Me.txtAuditID.AssociateLabelText = Nothing
        Me.txtAuditID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAuditID.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAuditID.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAuditID.ChangeBackColorOnFocus = True
        Me.txtAuditID.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AnyTextUpToMaxLength
        Me.txtAuditID.Editable = True
        Me.txtAuditID.EnforceLowerCase = False
        Me.txtAuditID.EnforceNormalCase = False
        Me.txtAuditID.EnforceUpperCase = False
        Me.txtAuditID.HasAssociateLabel = False
        Me.txtAuditID.Location = New System.Drawing.Point(442, 67)
        Me.txtAuditID.MaxLength = 8
        Me.txtAuditID.MoneyPrecision = 2
        Me.txtAuditID.Name = "txtAuditID"
        Me.txtAuditID.Size = New System.Drawing.Size(95, 20)
        Me.txtAuditID.StripTabsAndNewlinesFromClipboardText = False
        Me.txtAuditID.StripTabsFromClipboardText = True
        Me.txtAuditID.TabIndex = 8
        '
        'TeltanorPanel1
        '
        Me.TeltanorPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeltanorPanel1.AutoSize = True
        Me.TeltanorPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.TeltanorPanel1.BorderColor = System.Drawing.SystemColors.Control
        Me.TeltanorPanel1.Controls.Add(Me.Label5)
        Me.TeltanorPanel1.Controls.Add(Me.cboStatus)
        Me.TeltanorPanel1.Controls.Add(Me.Label4)
        Me.TeltanorPanel1.Controls.Add(Me.cboSearchInfo)
        Me.TeltanorPanel1.Controls.Add(Me.TeltanorLabel4)
        Me.TeltanorPanel1.Controls.Add(Me.TeltanorLabel2)
        Me.TeltanorPanel1.Controls.Add(Me.dtpStart)
        Me.TeltanorPanel1.Controls.Add(Me.dtpEnd)
        Me.TeltanorPanel1.Controls.Add(Me.Label3)
        Me.TeltanorPanel1.Controls.Add(Me.cboForFY)
        Me.TeltanorPanel1.Controls.Add(Me.Label2)
        Me.TeltanorPanel1.Controls.Add(Me.cboLocation)
        Me.TeltanorPanel1.Controls.Add(Me.TeltanorLabel7)
        Me.TeltanorPanel1.Controls.Add(Me.txtPositionTitle)
        Me.TeltanorPanel1.Controls.Add(Me.Label1)
        Me.TeltanorPanel1.Controls.Add(Me.cboDistrict)
        Me.TeltanorPanel1.Controls.Add(Me.TeltanorLabel6)
        Me.TeltanorPanel1.Controls.Add(Me.txtRequestedBy)
        Me.TeltanorPanel1.Controls.Add(Me.txtWarrHigh)
        Me.TeltanorPanel1.Controls.Add(Me.TeltanorLabel1)
        Me.TeltanorPanel1.Controls.Add(Me.txtWarrLow)
        Me.TeltanorPanel1.Controls.Add(Me.TeltanorLabel11)
        Me.TeltanorPanel1.Controls.Add(Me.TeltanorLabel3)
        Me.TeltanorPanel1.Controls.Add(Me.txtAuditID)
        Me.TeltanorPanel1.Curvature = 10
        Me.TeltanorPanel1.CurveMode = TELTANORSystem.GUI.Controls.CornerCurveMode.TopLeftRoundedBottomRightRounded
        Me.TeltanorPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TeltanorPanel1.Name = "TeltanorPanel1"
        Me.TeltanorPanel1.Padding = New System.Windows.Forms.Padding(10)
        Me.TeltanorPanel1.Size = New System.Drawing.Size(694, 195)
        Me.TeltanorPanel1.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(396, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 330
        Me.Label5.Text = "Status:"
        '
        'cboStatus
        '
        Me.cboStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.DropDownWidth = 1
        Me.cboStatus.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Location = New System.Drawing.Point(442, 120)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(109, 22)
        Me.cboStatus.Sorted = True
        Me.cboStatus.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(100, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 327
        Me.Label4.Text = "Type:"
        '
        'cboSearchInfo
        '
        Me.cboSearchInfo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboSearchInfo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSearchInfo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSearchInfo.DropDownWidth = 1
        Me.cboSearchInfo.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSearchInfo.FormattingEnabled = True
        Me.cboSearchInfo.Location = New System.Drawing.Point(140, 121)
        Me.cboSearchInfo.Name = "cboSearchInfo"
        Me.cboSearchInfo.Size = New System.Drawing.Size(109, 22)
        Me.cboSearchInfo.Sorted = True
        Me.cboSearchInfo.TabIndex = 5
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(534, 96)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(16, 13)
        Me.TeltanorLabel4.TabIndex = 323
        Me.TeltanorLabel4.Text = "to"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(363, 96)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(73, 13)
        Me.TeltanorLabel2.TabIndex = 322
        Me.TeltanorLabel2.Text = "Created Date:"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'dtpStart
        '
        Me.dtpStart.AssociateLabel = Nothing
        Me.dtpStart.AssociateLabelAutoSize = False
        Me.dtpStart.AssociateLabelHighlightOnFocus = False
        Me.dtpStart.AssociateLabelPadding = 0
        Me.dtpStart.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Inside
        Me.dtpStart.AssociateLabelText = Nothing
        Me.dtpStart.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpStart.ChangeBackColorOnFocus = True
        Me.dtpStart.CustomFormat = "MM/dd/yyyy"
        Me.dtpStart.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Current
        Me.dtpStart.DateOnScreen = New Date(2007, 7, 23, 0, 0, 0, 0)
        Me.dtpStart.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.DateOnly
        Me.dtpStart.Editable = True
        Me.dtpStart.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStart.HasAssociateLabel = False
        Me.dtpStart.Location = New System.Drawing.Point(442, 93)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(86, 21)
        Me.dtpStart.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.dtpStart.TabIndex = 9
        Me.dtpStart.TabStop = False
        Me.dtpStart.Tag = ""
        Me.dtpStart.Value = New Date(2007, 7, 23, 0, 0, 0, 0)
        '
        'dtpEnd
        '
        Me.dtpEnd.AssociateLabel = Nothing
        Me.dtpEnd.AssociateLabelAutoSize = False
        Me.dtpEnd.AssociateLabelHighlightOnFocus = False
        Me.dtpEnd.AssociateLabelPadding = 0
        Me.dtpEnd.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Inside
        Me.dtpEnd.AssociateLabelText = Nothing
        Me.dtpEnd.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpEnd.ChangeBackColorOnFocus = True
        Me.dtpEnd.CustomFormat = "MM/dd/yyyy"
        Me.dtpEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.Current
        Me.dtpEnd.DateOnScreen = New Date(2007, 7, 23, 0, 0, 0, 0)
        Me.dtpEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.DateOnly
        Me.dtpEnd.Editable = True
        Me.dtpEnd.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.HasAssociateLabel = False
        Me.dtpEnd.Location = New System.Drawing.Point(556, 93)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(86, 21)
        Me.dtpEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.dtpEnd.TabIndex = 10
        Me.dtpEnd.TabStop = False
        Me.dtpEnd.Tag = ""
        Me.dtpEnd.Value = New Date(2007, 7, 23, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(90, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "For FY :"
        '
        'cboForFY
        '
        Me.cboForFY.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboForFY.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboForFY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboForFY.DropDownWidth = 300
        Me.cboForFY.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboForFY.FormattingEnabled = True
        Me.cboForFY.Location = New System.Drawing.Point(140, 93)
        Me.cboForFY.Name = "cboForFY"
        Me.cboForFY.Size = New System.Drawing.Size(55, 22)
        Me.cboForFY.Sorted = False
        Me.cboForFY.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(83, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Location:"
        '
        'cboLocation
        '
        Me.cboLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboLocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLocation.DropDownWidth = 300
        Me.cboLocation.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLocation.FormattingEnabled = True
        Me.cboLocation.Location = New System.Drawing.Point(140, 65)
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.Size = New System.Drawing.Size(55, 22)
        Me.cboLocation.Sorted = True
        Me.cboLocation.TabIndex = 3
        '
        'TeltanorLabel7
        '
        Me.TeltanorLabel7.AutoSize = True
        Me.TeltanorLabel7.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel7.BorderWidth = 1.3!
        Me.TeltanorLabel7.Location = New System.Drawing.Point(366, 44)
        Me.TeltanorLabel7.Name = "TeltanorLabel7"
        Me.TeltanorLabel7.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel7.Size = New System.Drawing.Size(70, 13)
        Me.TeltanorLabel7.TabIndex = 35
        Me.TeltanorLabel7.Text = "Position Title:"
        Me.TeltanorLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TeltanorLabel7.WillDrawBorder = True
        '
        'txtPositionTitle
        '
        Me.txtPositionTitle.AllowNegativeNumbers = False
        Me.txtPositionTitle.AssociateLabel = Nothing
        Me.txtPositionTitle.AssociateLabelAutoSize = False
        Me.txtPositionTitle.AssociateLabelHighlightOnFocus = False
        Me.txtPositionTitle.AssociateLabelPadding = 0
        Me.txtPositionTitle.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Inside
        Me.txtPositionTitle.AssociateLabelText = Nothing
        Me.txtPositionTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPositionTitle.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPositionTitle.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPositionTitle.ChangeBackColorOnFocus = True
        Me.txtPositionTitle.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.AnyTextUpToMaxLength
        Me.txtPositionTitle.Editable = True
        Me.txtPositionTitle.EnforceLowerCase = False
        Me.txtPositionTitle.EnforceNormalCase = False
        Me.txtPositionTitle.EnforceUpperCase = False
        Me.txtPositionTitle.HasAssociateLabel = False
        Me.txtPositionTitle.Location = New System.Drawing.Point(442, 41)
        Me.txtPositionTitle.MaxLength = 30
        Me.txtPositionTitle.MoneyPrecision = 2
        Me.txtPositionTitle.Name = "txtPositionTitle"
        Me.txtPositionTitle.Size = New System.Drawing.Size(214, 20)
        Me.txtPositionTitle.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPositionTitle.StripTabsFromClipboardText = True
        Me.txtPositionTitle.TabIndex = 7
        '
        'cmnuShow
        '
        Me.cmnuShow.Name = "cmnuShow"
        Me.cmnuShow.Size = New System.Drawing.Size(180, 22)
        Me.cmnuShow.Text = "Show"
        '
        'uctReqNewPosition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.inpMain)
        Me.Controls.Add(Me.grdMain)
        Me.Controls.Add(Me.TeltanorPanel1)
        Me.MinimumSize = New System.Drawing.Size(694, 547)
        Me.Name = "uctReqNewPosition"
        Me.Size = New System.Drawing.Size(694, 547)
        Me.ContextMenu1.ResumeLayout(False)
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TeltanorPanel1.ResumeLayout(False)
        Me.TeltanorPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDistrict As System.Windows.Forms.ComboBox
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtRequestedBy As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuInspect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtWarrHigh As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents inpMain As TELTANORSystem.TELTANORInstaPrint
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents grdMain As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents txtWarrLow As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel11 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtAuditID As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorPanel1 As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents TeltanorLabel7 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtPositionTitle As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboLocation As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboForFY As System.Windows.Forms.ComboBox
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents dtpStart As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents dtpEnd As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cmnuSubmit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboSearchInfo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboStatus As ComboBox
    Friend WithEvents cmnuShow As ToolStripMenuItem
End Class
