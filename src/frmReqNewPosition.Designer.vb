Partial Class frmReqNewPosition
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReqNewPosition))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grpGrid = New System.Windows.Forms.GroupBox()
        Me.tsGrid = New System.Windows.Forms.ToolStrip()
        Me.tsbAddRow = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteRow = New System.Windows.Forms.ToolStripButton()
        Me.grdMain = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveClose = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAndSubmit = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSortByCode = New System.Windows.Forms.ToolStripButton()
        Me.tsbSortByDesc = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbAttachments = New System.Windows.Forms.ToolStripButton()
        Me.cboType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAndSubmit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSortByCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortByDesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrevious = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRequestedBy = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtPositionName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDescription = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtComments = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboFiscalYear = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboLocation = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TeltanorLabel23 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtFTE = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.dtpStart = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.dtpEnd = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2()
        Me.TeltanorLabel1 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboNumberOfPositions = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me._AccountsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TeltanorLabel18 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtMonthYear = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.TeltanorLabel19 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtDaysYear = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.TeltanorLabel20 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtHoursDay = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.TeltanorLabel2 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtExpectedPosNum = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.cboBU = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.TeltanorLabel32 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblEmpType = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboEmpType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboGroups = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboWorkCal = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtAssignedPosNo = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel3 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtReqNumber = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.TeltanorLabel4 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboJobCode = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboJobCategory = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TeltanorLabel5 = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtDaysWeek = New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl()
        Me.Placement1 = New PELVOTOR.uctlPlacement()
        Me.cboSupPosition = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grpGrid.SuspendLayout()
        Me.tsGrid.SuspendLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsMain.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        CType(Me._AccountsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpGrid
        '
        Me.grpGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpGrid.Controls.Add(Me.tsGrid)
        Me.grpGrid.Controls.Add(Me.grdMain)
        Me.grpGrid.Location = New System.Drawing.Point(9, 345)
        Me.grpGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.grpGrid.Name = "grpGrid"
        Me.grpGrid.Padding = New System.Windows.Forms.Padding(0)
        Me.grpGrid.Size = New System.Drawing.Size(996, 189)
        Me.grpGrid.TabIndex = 25
        Me.grpGrid.TabStop = False
        '
        'tsGrid
        '
        Me.tsGrid.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddRow, Me.tsbDeleteRow})
        Me.tsGrid.Location = New System.Drawing.Point(0, 13)
        Me.tsGrid.Name = "tsGrid"
        Me.tsGrid.Size = New System.Drawing.Size(996, 25)
        Me.tsGrid.TabIndex = 0
        Me.tsGrid.Text = "ToolStrip1"
        '
        'tsbAddRow
        '
        Me.tsbAddRow.Image = CType(resources.GetObject("tsbAddRow.Image"), System.Drawing.Image)
        Me.tsbAddRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddRow.Name = "tsbAddRow"
        Me.tsbAddRow.Size = New System.Drawing.Size(97, 22)
        Me.tsbAddRow.Text = "Add Account"
        '
        'tsbDeleteRow
        '
        Me.tsbDeleteRow.Image = CType(resources.GetObject("tsbDeleteRow.Image"), System.Drawing.Image)
        Me.tsbDeleteRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteRow.Name = "tsbDeleteRow"
        Me.tsbDeleteRow.Size = New System.Drawing.Size(108, 22)
        Me.tsbDeleteRow.Text = "Delete Account"
        '
        'grdMain
        '
        Me.grdMain.AllowAddNew = False
        Me.grdMain.AllowUserToAddRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.grdMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdMain.AutoTabInReadOnlyCell = False
        Me.grdMain.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdMain.ChangeCellOnRightClick = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMain.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Normal
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.DefaultCellStyle = DataGridViewCellStyle4
        Me.grdMain.Editable = False
        Me.grdMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdMain.FileSaveLocation = ""
        Me.grdMain.GlobalGLDSYSDistrict = Nothing
        Me.grdMain.GridBold = False
        Me.grdMain.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.GrowingCombo = False
        Me.grdMain.HeaderBold = False
        Me.grdMain.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMain.ImportAllowFixedLengthFile = False
        Me.grdMain.ImportAppendData = True
        Me.grdMain.ImportBypassRowsWithDuplicateData = False
        Me.grdMain.ImportColumns = Nothing
        Me.grdMain.ImportFileLocation = Nothing
        Me.grdMain.ImportFixedLengthFileFilter = ""
        Me.grdMain.ImportFixedLengthFileFilterCol = -1
        Me.grdMain.ImportMaximumRows = 10000
        Me.grdMain.ImportProcessEveryAcctLine = False
        Me.grdMain.ImportRemoveHeader = True
        Me.grdMain.ImportReturnFixedLengthFileRow = False
        Me.grdMain.InterceptTabs = True
        Me.grdMain.JustCalculateNoOfPages = False
        Me.grdMain.Location = New System.Drawing.Point(10, 41)
        Me.grdMain.MultiSelect = False
        Me.grdMain.Name = "grdMain"
        Me.grdMain.Persistence = False
        Me.grdMain.PresetNewAccountClassColumnWithWildCards = False
        Me.grdMain.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMain.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdMain.RowHeight = 22
        Me.grdMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdMain.Size = New System.Drawing.Size(976, 145)
        Me.grdMain.SmartCombo = False
        Me.grdMain.TabIndex = 0
        Me.grdMain.WordWrap = True
        '
        'tsMain
        '
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbSaveClose, Me.tsbSaveAndSubmit, Me.tsbExit, Me.tsbCopy, Me.ToolStripSeparator5, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator1, Me.tsbSortByCode, Me.tsbSortByDesc, Me.ToolStripSeparator4, Me.tsbPrintScreen, Me.tsbAttachments})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(1012, 31)
        Me.tsMain.TabIndex = 283
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbSave
        '
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(35, 28)
        Me.tsbSave.Text = "Save"
        '
        'tsbSaveClose
        '
        Me.tsbSaveClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveClose.Name = "tsbSaveClose"
        Me.tsbSaveClose.Size = New System.Drawing.Size(90, 28)
        Me.tsbSaveClose.Text = "Save and Close"
        '
        'tsbSaveAndSubmit
        '
        Me.tsbSaveAndSubmit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAndSubmit.Name = "tsbSaveAndSubmit"
        Me.tsbSaveAndSubmit.Size = New System.Drawing.Size(99, 28)
        Me.tsbSaveAndSubmit.Text = "Save and Submit"
        '
        'tsbExit
        '
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Size = New System.Drawing.Size(40, 28)
        Me.tsbExit.Text = "Close"
        '
        'tsbCopy
        '
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(85, 28)
        Me.tsbCopy.Text = "Copy Position"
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbSortByCode
        '
        Me.tsbSortByCode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSortByCode.Image = CType(resources.GetObject("tsbSortByCode.Image"), System.Drawing.Image)
        Me.tsbSortByCode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSortByCode.Name = "tsbSortByCode"
        Me.tsbSortByCode.Size = New System.Drawing.Size(28, 28)
        Me.tsbSortByCode.Text = "ToolStripButton1"
        '
        'tsbSortByDesc
        '
        Me.tsbSortByDesc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSortByDesc.Image = CType(resources.GetObject("tsbSortByDesc.Image"), System.Drawing.Image)
        Me.tsbSortByDesc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSortByDesc.Name = "tsbSortByDesc"
        Me.tsbSortByDesc.Size = New System.Drawing.Size(28, 28)
        Me.tsbSortByDesc.Text = "ToolStripButton1"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(23, 28)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'tsbAttachments
        '
        Me.tsbAttachments.Image = CType(resources.GetObject("tsbAttachments.Image"), System.Drawing.Image)
        Me.tsbAttachments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAttachments.Name = "tsbAttachments"
        Me.tsbAttachments.Size = New System.Drawing.Size(103, 28)
        Me.tsbAttachments.Text = "Attachments"
        '
        'cboType
        '
        Me.cboType.AssociateLabel = Nothing
        Me.cboType.AssociateLabelAutoSize = False
        Me.cboType.AssociateLabelHighlightOnFocus = False
        Me.cboType.AssociateLabelPadding = 0
        Me.cboType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboType.AssociateLabelText = Nothing
        Me.cboType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboType.BackColor = System.Drawing.Color.White
        Me.cboType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.DropDownWidth = 1
        Me.cboType.Editable = True
        Me.cboType.FormattingEnabled = True
        Me.cboType.GrowOnGotFocus = False
        Me.cboType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboType.HasAssociateLabel = False
        Me.cboType.IsMasterFile = False
        Me.cboType.Location = New System.Drawing.Point(125, 130)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(85, 21)
        Me.cboType.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(85, 134)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 285
        Me.Label1.Text = "Type:"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1012, 24)
        Me.mnuMain.TabIndex = 282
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
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSave, Me.mnuSaveClose, Me.mnuSaveAndSubmit, Me.mnuAddRow, Me.mnuDeleteRow, Me.mnuCopy, Me.ToolStripSeparator2, Me.mnuSortByCode, Me.mnuSortByDesc, Me.ToolStripMenuItem2, Me.mnuFirst, Me.mnuPrevious, Me.mnuNext, Me.mnuLast, Me.ToolStripSeparator8, Me.mnuPrint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuSave.Size = New System.Drawing.Size(247, 22)
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save this Form"
        '
        'mnuSaveClose
        '
        Me.mnuSaveClose.Name = "mnuSaveClose"
        Me.mnuSaveClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuSaveClose.Size = New System.Drawing.Size(247, 22)
        Me.mnuSaveClose.Text = "Save and Close"
        '
        'mnuSaveAndSubmit
        '
        Me.mnuSaveAndSubmit.Name = "mnuSaveAndSubmit"
        Me.mnuSaveAndSubmit.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuSaveAndSubmit.Size = New System.Drawing.Size(247, 22)
        Me.mnuSaveAndSubmit.Text = "Save and Submit"
        '
        'mnuAddRow
        '
        Me.mnuAddRow.Name = "mnuAddRow"
        Me.mnuAddRow.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuAddRow.Size = New System.Drawing.Size(247, 22)
        Me.mnuAddRow.Text = "Add Account"
        '
        'mnuDeleteRow
        '
        Me.mnuDeleteRow.Name = "mnuDeleteRow"
        Me.mnuDeleteRow.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.mnuDeleteRow.Size = New System.Drawing.Size(247, 22)
        Me.mnuDeleteRow.Text = "Delete Account"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(247, 22)
        Me.mnuCopy.Text = "Copy Position"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(244, 6)
        '
        'mnuSortByCode
        '
        Me.mnuSortByCode.Name = "mnuSortByCode"
        Me.mnuSortByCode.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.mnuSortByCode.Size = New System.Drawing.Size(247, 22)
        Me.mnuSortByCode.Text = "Sort By Code"
        '
        'mnuSortByDesc
        '
        Me.mnuSortByDesc.Name = "mnuSortByDesc"
        Me.mnuSortByDesc.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.mnuSortByDesc.Size = New System.Drawing.Size(247, 22)
        Me.mnuSortByDesc.Text = "Sort By Description"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(244, 6)
        '
        'mnuFirst
        '
        Me.mnuFirst.Name = "mnuFirst"
        Me.mnuFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuFirst.Size = New System.Drawing.Size(247, 22)
        Me.mnuFirst.Text = "First"
        Me.mnuFirst.ToolTipText = "First Employee"
        '
        'mnuPrevious
        '
        Me.mnuPrevious.AutoToolTip = True
        Me.mnuPrevious.Name = "mnuPrevious"
        Me.mnuPrevious.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuPrevious.Size = New System.Drawing.Size(247, 22)
        Me.mnuPrevious.Text = "Previous"
        '
        'mnuNext
        '
        Me.mnuNext.AutoToolTip = True
        Me.mnuNext.Name = "mnuNext"
        Me.mnuNext.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuNext.Size = New System.Drawing.Size(247, 22)
        Me.mnuNext.Text = "Next"
        '
        'mnuLast
        '
        Me.mnuLast.AutoToolTip = True
        Me.mnuLast.Name = "mnuLast"
        Me.mnuLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuLast.Size = New System.Drawing.Size(247, 22)
        Me.mnuLast.Text = "Last"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(244, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuPrint.Size = New System.Drawing.Size(247, 22)
        Me.mnuPrint.Text = "&Print Screen"
        Me.mnuPrint.ToolTipText = "Print the Screen"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(42, 161)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 303
        Me.Label2.Text = "Requested By:"
        '
        'txtRequestedBy
        '
        Me.txtRequestedBy.AllowNegativeNumbers = False
        Me.txtRequestedBy.AssociateLabel = Nothing
        Me.txtRequestedBy.AssociateLabelAutoSize = False
        Me.txtRequestedBy.AssociateLabelHighlightOnFocus = False
        Me.txtRequestedBy.AssociateLabelPadding = 0
        Me.txtRequestedBy.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtRequestedBy.AssociateLabelText = Nothing
        Me.txtRequestedBy.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRequestedBy.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRequestedBy.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtRequestedBy.ChangeBackColorOnFocus = True
        Me.txtRequestedBy.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtRequestedBy.Editable = True
        Me.txtRequestedBy.EnforceLowerCase = False
        Me.txtRequestedBy.EnforceNormalCase = False
        Me.txtRequestedBy.EnforceUpperCase = False
        Me.txtRequestedBy.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRequestedBy.HasAssociateLabel = False
        Me.txtRequestedBy.Location = New System.Drawing.Point(125, 157)
        Me.txtRequestedBy.MaxLength = 30
        Me.txtRequestedBy.MoneyPrecision = 2
        Me.txtRequestedBy.Name = "txtRequestedBy"
        Me.txtRequestedBy.Size = New System.Drawing.Size(216, 21)
        Me.txtRequestedBy.StripTabsAndNewlinesFromClipboardText = False
        Me.txtRequestedBy.StripTabsFromClipboardText = True
        Me.txtRequestedBy.TabIndex = 2
        '
        'txtPositionName
        '
        Me.txtPositionName.AllowNegativeNumbers = False
        Me.txtPositionName.AssociateLabel = Nothing
        Me.txtPositionName.AssociateLabelAutoSize = False
        Me.txtPositionName.AssociateLabelHighlightOnFocus = False
        Me.txtPositionName.AssociateLabelPadding = 0
        Me.txtPositionName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtPositionName.AssociateLabelText = Nothing
        Me.txtPositionName.BackColor = System.Drawing.Color.White
        Me.txtPositionName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPositionName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtPositionName.CausesValidation = False
        Me.txtPositionName.ChangeBackColorOnFocus = False
        Me.txtPositionName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtPositionName.Editable = True
        Me.txtPositionName.EnforceLowerCase = False
        Me.txtPositionName.EnforceNormalCase = False
        Me.txtPositionName.EnforceUpperCase = False
        Me.txtPositionName.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPositionName.HasAssociateLabel = False
        Me.txtPositionName.Location = New System.Drawing.Point(125, 238)
        Me.txtPositionName.MaxLength = 30
        Me.txtPositionName.MoneyPrecision = 2
        Me.txtPositionName.Name = "txtPositionName"
        Me.txtPositionName.Size = New System.Drawing.Size(216, 21)
        Me.txtPositionName.StripTabsAndNewlinesFromClipboardText = False
        Me.txtPositionName.StripTabsFromClipboardText = True
        Me.txtPositionName.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(41, 242)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 305
        Me.Label3.Text = "Position Name:"
        '
        'txtDescription
        '
        Me.txtDescription.AllowNegativeNumbers = False
        Me.txtDescription.AssociateLabel = Nothing
        Me.txtDescription.AssociateLabelAutoSize = False
        Me.txtDescription.AssociateLabelHighlightOnFocus = False
        Me.txtDescription.AssociateLabelPadding = 0
        Me.txtDescription.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtDescription.AssociateLabelText = Nothing
        Me.txtDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDescription.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDescription.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDescription.ChangeBackColorOnFocus = True
        Me.txtDescription.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtDescription.Editable = True
        Me.txtDescription.EnforceLowerCase = False
        Me.txtDescription.EnforceNormalCase = False
        Me.txtDescription.EnforceUpperCase = False
        Me.txtDescription.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.HasAssociateLabel = False
        Me.txtDescription.Location = New System.Drawing.Point(125, 265)
        Me.txtDescription.MaxLength = 30
        Me.txtDescription.MoneyPrecision = 2
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(216, 21)
        Me.txtDescription.StripTabsAndNewlinesFromClipboardText = False
        Me.txtDescription.StripTabsFromClipboardText = True
        Me.txtDescription.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(56, 269)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 307
        Me.Label4.Text = "Description:"
        '
        'txtComments
        '
        Me.txtComments.AllowNegativeNumbers = False
        Me.txtComments.AssociateLabel = Nothing
        Me.txtComments.AssociateLabelAutoSize = False
        Me.txtComments.AssociateLabelHighlightOnFocus = False
        Me.txtComments.AssociateLabelPadding = 0
        Me.txtComments.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtComments.AssociateLabelText = Nothing
        Me.txtComments.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtComments.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtComments.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtComments.ChangeBackColorOnFocus = True
        Me.txtComments.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtComments.Editable = True
        Me.txtComments.EnforceLowerCase = False
        Me.txtComments.EnforceNormalCase = False
        Me.txtComments.EnforceUpperCase = False
        Me.txtComments.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComments.HasAssociateLabel = False
        Me.txtComments.Location = New System.Drawing.Point(125, 292)
        Me.txtComments.MaxLength = 30
        Me.txtComments.MoneyPrecision = 2
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(216, 21)
        Me.txtComments.StripTabsAndNewlinesFromClipboardText = False
        Me.txtComments.StripTabsFromClipboardText = True
        Me.txtComments.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(60, 295)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 309
        Me.Label5.Text = "Comments:"
        '
        'cboFiscalYear
        '
        Me.cboFiscalYear.AssociateLabel = Nothing
        Me.cboFiscalYear.AssociateLabelAutoSize = False
        Me.cboFiscalYear.AssociateLabelHighlightOnFocus = False
        Me.cboFiscalYear.AssociateLabelPadding = 0
        Me.cboFiscalYear.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboFiscalYear.AssociateLabelText = Nothing
        Me.cboFiscalYear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFiscalYear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFiscalYear.BackColor = System.Drawing.Color.White
        Me.cboFiscalYear.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFiscalYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiscalYear.DropDownWidth = 1
        Me.cboFiscalYear.Editable = True
        Me.cboFiscalYear.FormattingEnabled = True
        Me.cboFiscalYear.GrowOnGotFocus = False
        Me.cboFiscalYear.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboFiscalYear.HasAssociateLabel = False
        Me.cboFiscalYear.IsMasterFile = False
        Me.cboFiscalYear.Location = New System.Drawing.Point(735, 184)
        Me.cboFiscalYear.Name = "cboFiscalYear"
        Me.cboFiscalYear.Size = New System.Drawing.Size(37, 21)
        Me.cboFiscalYear.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(649, 188)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 312
        Me.Label6.Text = "For Fiscal Year:"
        '
        'cboLocation
        '
        Me.cboLocation.AssociateLabel = Nothing
        Me.cboLocation.AssociateLabelAutoSize = False
        Me.cboLocation.AssociateLabelHighlightOnFocus = False
        Me.cboLocation.AssociateLabelPadding = 0
        Me.cboLocation.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboLocation.AssociateLabelText = Nothing
        Me.cboLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboLocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboLocation.BackColor = System.Drawing.Color.White
        Me.cboLocation.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLocation.DropDownWidth = 250
        Me.cboLocation.Editable = True
        Me.cboLocation.FormattingEnabled = True
        Me.cboLocation.GrowOnGotFocus = False
        Me.cboLocation.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboLocation.HasAssociateLabel = False
        Me.cboLocation.IsMasterFile = False
        Me.cboLocation.Location = New System.Drawing.Point(735, 211)
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.Size = New System.Drawing.Size(216, 21)
        Me.cboLocation.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(678, 214)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 314
        Me.Label7.Text = "Location:"
        '
        'TeltanorLabel23
        '
        Me.TeltanorLabel23.AutoSize = True
        Me.TeltanorLabel23.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel23.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel23.BorderWidth = 1.3!
        Me.TeltanorLabel23.Location = New System.Drawing.Point(485, 161)
        Me.TeltanorLabel23.Name = "TeltanorLabel23"
        Me.TeltanorLabel23.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel23.Size = New System.Drawing.Size(30, 13)
        Me.TeltanorLabel23.TabIndex = 316
        Me.TeltanorLabel23.Text = "FTE:"
        Me.TeltanorLabel23.WillDrawBorder = True
        '
        'txtFTE
        '
        Me.txtFTE.AutoCompleteCustomSource = False
        Me.txtFTE.AutoCompleteMode = False
        Me.txtFTE.AutoCompleteSource = False
        Me.txtFTE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFTE.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFTE.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFTE.ChangeBackColorOnFocus = True
        Me.txtFTE.CharacterCasing = False
        Me.txtFTE.Editable = True
        Me.txtFTE.FormattedValue = ".0000"
        Me.txtFTE.GridReturnUnformatted = False
        Me.txtFTE.HideSelection = False
        Me.txtFTE.Lines = False
        Me.txtFTE.Location = New System.Drawing.Point(523, 158)
        Me.txtFTE.MaxAmount = 1.0R
        Me.txtFTE.MinAmount = 0.0R
        Me.txtFTE.MoneyPrecision = 4
        Me.txtFTE.Name = "txtFTE"
        Me.txtFTE.ScrollBars = False
        Me.txtFTE.Size = New System.Drawing.Size(42, 20)
        Me.txtFTE.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFTE.StripTabsFromClipboardText = True
        Me.txtFTE.TabIndex = 10
        Me.txtFTE.Text = ".0000"
        Me.txtFTE.UnformattedLength = 5
        Me.txtFTE.UnformattedValue = "00000"
        Me.txtFTE.WordWrap = False
        '
        'dtpStart
        '
        Me.dtpStart.AssociateLabel = Nothing
        Me.dtpStart.AssociateLabelAutoSize = False
        Me.dtpStart.AssociateLabelHighlightOnFocus = False
        Me.dtpStart.AssociateLabelPadding = 0
        Me.dtpStart.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.dtpStart.AssociateLabelText = Nothing
        Me.dtpStart.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpStart.ChangeBackColorOnFocus = True
        Me.dtpStart.CustomFormat = "MM/dd/yyyy"
        Me.dtpStart.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.CurrentDate
        Me.dtpStart.DateOnScreen = New Date(2007, 7, 23, 0, 0, 0, 0)
        Me.dtpStart.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.ShortDate
        Me.dtpStart.Editable = True
        Me.dtpStart.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStart.HasAssociateLabel = False
        Me.dtpStart.Location = New System.Drawing.Point(735, 292)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(86, 21)
        Me.dtpStart.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.dtpStart.TabIndex = 23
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
        Me.dtpEnd.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.dtpEnd.AssociateLabelText = Nothing
        Me.dtpEnd.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.dtpEnd.ChangeBackColorOnFocus = True
        Me.dtpEnd.CustomFormat = "MM/dd/yyyy"
        Me.dtpEnd.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.CurrentDate
        Me.dtpEnd.DateOnScreen = New Date(2007, 7, 23, 0, 0, 0, 0)
        Me.dtpEnd.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.ShortDate
        Me.dtpEnd.Editable = True
        Me.dtpEnd.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.HasAssociateLabel = False
        Me.dtpEnd.Location = New System.Drawing.Point(830, 292)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(86, 21)
        Me.dtpEnd.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.Standard
        Me.dtpEnd.TabIndex = 24
        Me.dtpEnd.TabStop = False
        Me.dtpEnd.Tag = ""
        Me.dtpEnd.Value = New Date(2007, 7, 23, 0, 0, 0, 0)
        '
        'TeltanorLabel1
        '
        Me.TeltanorLabel1.AutoSize = True
        Me.TeltanorLabel1.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel1.BorderWidth = 1.3!
        Me.TeltanorLabel1.Location = New System.Drawing.Point(673, 295)
        Me.TeltanorLabel1.Name = "TeltanorLabel1"
        Me.TeltanorLabel1.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel1.Size = New System.Drawing.Size(56, 13)
        Me.TeltanorLabel1.TabIndex = 319
        Me.TeltanorLabel1.Text = "Start/End:"
        Me.TeltanorLabel1.WillDrawBorder = True
        '
        'cboNumberOfPositions
        '
        Me.cboNumberOfPositions.AssociateLabel = Nothing
        Me.cboNumberOfPositions.AssociateLabelAutoSize = False
        Me.cboNumberOfPositions.AssociateLabelHighlightOnFocus = False
        Me.cboNumberOfPositions.AssociateLabelPadding = 0
        Me.cboNumberOfPositions.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboNumberOfPositions.AssociateLabelText = Nothing
        Me.cboNumberOfPositions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboNumberOfPositions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboNumberOfPositions.BackColor = System.Drawing.Color.White
        Me.cboNumberOfPositions.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboNumberOfPositions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumberOfPositions.DropDownWidth = 1
        Me.cboNumberOfPositions.Editable = True
        Me.cboNumberOfPositions.FormattingEnabled = True
        Me.cboNumberOfPositions.GrowOnGotFocus = False
        Me.cboNumberOfPositions.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboNumberOfPositions.HasAssociateLabel = False
        Me.cboNumberOfPositions.IsMasterFile = False
        Me.cboNumberOfPositions.Location = New System.Drawing.Point(523, 292)
        Me.cboNumberOfPositions.Name = "cboNumberOfPositions"
        Me.cboNumberOfPositions.Size = New System.Drawing.Size(40, 21)
        Me.cboNumberOfPositions.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(417, 295)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 13)
        Me.Label8.TabIndex = 325
        Me.Label8.Text = "Positions to Create:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(669, 107)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 327
        Me.Label9.Text = "Placement:"
        '
        'BackgroundWorker2
        '
        '
        'TeltanorLabel18
        '
        Me.TeltanorLabel18.AutoSize = True
        Me.TeltanorLabel18.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel18.BorderWidth = 1.3!
        Me.TeltanorLabel18.Location = New System.Drawing.Point(443, 188)
        Me.TeltanorLabel18.Name = "TeltanorLabel18"
        Me.TeltanorLabel18.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel18.Size = New System.Drawing.Size(72, 13)
        Me.TeltanorLabel18.TabIndex = 329
        Me.TeltanorLabel18.Text = "Months/Year:"
        Me.TeltanorLabel18.WillDrawBorder = True
        '
        'txtMonthYear
        '
        Me.txtMonthYear.AutoCompleteCustomSource = False
        Me.txtMonthYear.AutoCompleteMode = False
        Me.txtMonthYear.AutoCompleteSource = False
        Me.txtMonthYear.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtMonthYear.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtMonthYear.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtMonthYear.ChangeBackColorOnFocus = True
        Me.txtMonthYear.CharacterCasing = False
        Me.txtMonthYear.Editable = True
        Me.txtMonthYear.FormattedValue = ".00"
        Me.txtMonthYear.GridReturnUnformatted = False
        Me.txtMonthYear.HideSelection = False
        Me.txtMonthYear.Lines = False
        Me.txtMonthYear.Location = New System.Drawing.Point(523, 185)
        Me.txtMonthYear.MaxAmount = 12.0R
        Me.txtMonthYear.MinAmount = 0.0R
        Me.txtMonthYear.Name = "txtMonthYear"
        Me.txtMonthYear.ScrollBars = False
        Me.txtMonthYear.Size = New System.Drawing.Size(34, 20)
        Me.txtMonthYear.StripTabsAndNewlinesFromClipboardText = False
        Me.txtMonthYear.StripTabsFromClipboardText = True
        Me.txtMonthYear.TabIndex = 11
        Me.txtMonthYear.Text = ".00"
        Me.txtMonthYear.UnformattedLength = 4
        Me.txtMonthYear.UnformattedValue = "0000"
        Me.txtMonthYear.WordWrap = False
        '
        'TeltanorLabel19
        '
        Me.TeltanorLabel19.AutoSize = True
        Me.TeltanorLabel19.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel19.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel19.BorderWidth = 1.3!
        Me.TeltanorLabel19.Location = New System.Drawing.Point(454, 214)
        Me.TeltanorLabel19.Name = "TeltanorLabel19"
        Me.TeltanorLabel19.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel19.Size = New System.Drawing.Size(61, 13)
        Me.TeltanorLabel19.TabIndex = 331
        Me.TeltanorLabel19.Text = "Days/Year:"
        Me.TeltanorLabel19.WillDrawBorder = True
        '
        'txtDaysYear
        '
        Me.txtDaysYear.AutoCompleteCustomSource = False
        Me.txtDaysYear.AutoCompleteMode = False
        Me.txtDaysYear.AutoCompleteSource = False
        Me.txtDaysYear.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDaysYear.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDaysYear.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDaysYear.ChangeBackColorOnFocus = True
        Me.txtDaysYear.CharacterCasing = False
        Me.txtDaysYear.Editable = True
        Me.txtDaysYear.FormattedValue = ".00"
        Me.txtDaysYear.GridReturnUnformatted = False
        Me.txtDaysYear.HideSelection = False
        Me.txtDaysYear.Lines = False
        Me.txtDaysYear.Location = New System.Drawing.Point(523, 212)
        Me.txtDaysYear.MaxAmount = 366.0R
        Me.txtDaysYear.MinAmount = 0.0R
        Me.txtDaysYear.Name = "txtDaysYear"
        Me.txtDaysYear.ScrollBars = False
        Me.txtDaysYear.Size = New System.Drawing.Size(43, 20)
        Me.txtDaysYear.StripTabsAndNewlinesFromClipboardText = False
        Me.txtDaysYear.StripTabsFromClipboardText = True
        Me.txtDaysYear.TabIndex = 12
        Me.txtDaysYear.Text = ".00"
        Me.txtDaysYear.UnformattedLength = 5
        Me.txtDaysYear.UnformattedValue = "00000"
        Me.txtDaysYear.WordWrap = False
        '
        'TeltanorLabel20
        '
        Me.TeltanorLabel20.AutoSize = True
        Me.TeltanorLabel20.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel20.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel20.BorderWidth = 1.3!
        Me.TeltanorLabel20.Location = New System.Drawing.Point(453, 242)
        Me.TeltanorLabel20.Name = "TeltanorLabel20"
        Me.TeltanorLabel20.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel20.Size = New System.Drawing.Size(62, 13)
        Me.TeltanorLabel20.TabIndex = 333
        Me.TeltanorLabel20.Text = "Hours/Day:"
        Me.TeltanorLabel20.WillDrawBorder = True
        '
        'txtHoursDay
        '
        Me.txtHoursDay.AutoCompleteCustomSource = False
        Me.txtHoursDay.AutoCompleteMode = False
        Me.txtHoursDay.AutoCompleteSource = False
        Me.txtHoursDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtHoursDay.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtHoursDay.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtHoursDay.ChangeBackColorOnFocus = True
        Me.txtHoursDay.CharacterCasing = False
        Me.txtHoursDay.Editable = True
        Me.txtHoursDay.FormattedValue = ".00"
        Me.txtHoursDay.GridReturnUnformatted = False
        Me.txtHoursDay.HideSelection = False
        Me.txtHoursDay.Lines = False
        Me.txtHoursDay.Location = New System.Drawing.Point(523, 239)
        Me.txtHoursDay.MaxAmount = 12.0R
        Me.txtHoursDay.MinAmount = 0.0R
        Me.txtHoursDay.Name = "txtHoursDay"
        Me.txtHoursDay.ScrollBars = False
        Me.txtHoursDay.Size = New System.Drawing.Size(34, 20)
        Me.txtHoursDay.StripTabsAndNewlinesFromClipboardText = False
        Me.txtHoursDay.StripTabsFromClipboardText = True
        Me.txtHoursDay.TabIndex = 13
        Me.txtHoursDay.Text = ".00"
        Me.txtHoursDay.UnformattedLength = 4
        Me.txtHoursDay.UnformattedValue = "0000"
        Me.txtHoursDay.WordWrap = False
        '
        'TeltanorLabel2
        '
        Me.TeltanorLabel2.AutoSize = True
        Me.TeltanorLabel2.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel2.BorderWidth = 1.3!
        Me.TeltanorLabel2.Location = New System.Drawing.Point(380, 134)
        Me.TeltanorLabel2.Name = "TeltanorLabel2"
        Me.TeltanorLabel2.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel2.Size = New System.Drawing.Size(135, 13)
        Me.TeltanorLabel2.TabIndex = 335
        Me.TeltanorLabel2.Text = "Expected Position Number:"
        Me.TeltanorLabel2.WillDrawBorder = True
        '
        'txtExpectedPosNum
        '
        Me.txtExpectedPosNum.AllowNegativeNumbers = False
        Me.txtExpectedPosNum.AssociateLabel = Nothing
        Me.txtExpectedPosNum.AssociateLabelAutoSize = False
        Me.txtExpectedPosNum.AssociateLabelHighlightOnFocus = False
        Me.txtExpectedPosNum.AssociateLabelPadding = 0
        Me.txtExpectedPosNum.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtExpectedPosNum.AssociateLabelText = Nothing
        Me.txtExpectedPosNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtExpectedPosNum.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtExpectedPosNum.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtExpectedPosNum.ChangeBackColorOnFocus = True
        Me.txtExpectedPosNum.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Alphanumeric
        Me.txtExpectedPosNum.Editable = True
        Me.txtExpectedPosNum.EnforceLowerCase = False
        Me.txtExpectedPosNum.EnforceNormalCase = False
        Me.txtExpectedPosNum.EnforceUpperCase = False
        Me.txtExpectedPosNum.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExpectedPosNum.HasAssociateLabel = False
        Me.txtExpectedPosNum.Location = New System.Drawing.Point(523, 130)
        Me.txtExpectedPosNum.MaxLength = 6
        Me.txtExpectedPosNum.MoneyPrecision = 2
        Me.txtExpectedPosNum.Name = "txtExpectedPosNum"
        Me.txtExpectedPosNum.Size = New System.Drawing.Size(63, 21)
        Me.txtExpectedPosNum.StripTabsAndNewlinesFromClipboardText = False
        Me.txtExpectedPosNum.StripTabsFromClipboardText = True
        Me.txtExpectedPosNum.TabIndex = 9
        '
        'cboBU
        '
        Me.cboBU.AssociateLabel = Nothing
        Me.cboBU.AssociateLabelAutoSize = False
        Me.cboBU.AssociateLabelHighlightOnFocus = False
        Me.cboBU.AssociateLabelPadding = 0
        Me.cboBU.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboBU.AssociateLabelText = Nothing
        Me.cboBU.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboBU.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBU.BackColor = System.Drawing.Color.White
        Me.cboBU.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboBU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBU.DropDownWidth = 300
        Me.cboBU.Editable = True
        Me.cboBU.FormattingEnabled = True
        Me.cboBU.GrowOnGotFocus = False
        Me.cboBU.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboBU.HasAssociateLabel = False
        Me.cboBU.IsMasterFile = False
        Me.cboBU.Location = New System.Drawing.Point(735, 130)
        Me.cboBU.Name = "cboBU"
        Me.cboBU.Size = New System.Drawing.Size(216, 21)
        Me.cboBU.TabIndex = 17
        '
        'TeltanorLabel32
        '
        Me.TeltanorLabel32.AutoSize = True
        Me.TeltanorLabel32.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel32.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel32.BorderWidth = 1.3!
        Me.TeltanorLabel32.Location = New System.Drawing.Point(647, 134)
        Me.TeltanorLabel32.Name = "TeltanorLabel32"
        Me.TeltanorLabel32.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel32.Size = New System.Drawing.Size(82, 13)
        Me.TeltanorLabel32.TabIndex = 338
        Me.TeltanorLabel32.Text = "Bargaining Unit:"
        Me.TeltanorLabel32.WillDrawBorder = True
        '
        'lblEmpType
        '
        Me.lblEmpType.AutoSize = True
        Me.lblEmpType.BorderColor = System.Drawing.Color.Blue
        Me.lblEmpType.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblEmpType.BorderWidth = 1.3!
        Me.lblEmpType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblEmpType.Location = New System.Drawing.Point(668, 161)
        Me.lblEmpType.Name = "lblEmpType"
        Me.lblEmpType.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblEmpType.Size = New System.Drawing.Size(61, 13)
        Me.lblEmpType.TabIndex = 340
        Me.lblEmpType.Text = "Emp Type :"
        Me.lblEmpType.WillDrawBorder = True
        '
        'cboEmpType
        '
        Me.cboEmpType.AssociateLabel = Nothing
        Me.cboEmpType.AssociateLabelAutoSize = False
        Me.cboEmpType.AssociateLabelHighlightOnFocus = False
        Me.cboEmpType.AssociateLabelPadding = 0
        Me.cboEmpType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboEmpType.AssociateLabelText = Nothing
        Me.cboEmpType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboEmpType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboEmpType.BackColor = System.Drawing.Color.White
        Me.cboEmpType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboEmpType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmpType.Editable = True
        Me.cboEmpType.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboEmpType.FormattingEnabled = True
        Me.cboEmpType.GrowOnGotFocus = False
        Me.cboEmpType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboEmpType.HasAssociateLabel = False
        Me.cboEmpType.IsMasterFile = False
        Me.cboEmpType.Location = New System.Drawing.Point(735, 155)
        Me.cboEmpType.Name = "cboEmpType"
        Me.cboEmpType.Size = New System.Drawing.Size(216, 23)
        Me.cboEmpType.TabIndex = 18
        Me.cboEmpType.Tag = "EMPTYPE "
        '
        'cboGroups
        '
        Me.cboGroups.AssociateLabel = Nothing
        Me.cboGroups.AssociateLabelAutoSize = False
        Me.cboGroups.AssociateLabelHighlightOnFocus = False
        Me.cboGroups.AssociateLabelPadding = 0
        Me.cboGroups.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboGroups.AssociateLabelText = Nothing
        Me.cboGroups.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboGroups.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboGroups.BackColor = System.Drawing.Color.White
        Me.cboGroups.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroups.DropDownWidth = 250
        Me.cboGroups.Editable = True
        Me.cboGroups.FormattingEnabled = True
        Me.cboGroups.GrowOnGotFocus = False
        Me.cboGroups.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboGroups.HasAssociateLabel = False
        Me.cboGroups.IsMasterFile = False
        Me.cboGroups.Location = New System.Drawing.Point(735, 265)
        Me.cboGroups.Name = "cboGroups"
        Me.cboGroups.Size = New System.Drawing.Size(218, 21)
        Me.cboGroups.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(650, 269)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(79, 13)
        Me.Label10.TabIndex = 342
        Me.Label10.Text = "Routing Group:"
        '
        'cboWorkCal
        '
        Me.cboWorkCal.AssociateLabel = Nothing
        Me.cboWorkCal.AssociateLabelAutoSize = False
        Me.cboWorkCal.AssociateLabelHighlightOnFocus = False
        Me.cboWorkCal.AssociateLabelPadding = 0
        Me.cboWorkCal.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboWorkCal.AssociateLabelText = Nothing
        Me.cboWorkCal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboWorkCal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboWorkCal.BackColor = System.Drawing.Color.White
        Me.cboWorkCal.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboWorkCal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWorkCal.DropDownWidth = 250
        Me.cboWorkCal.Editable = True
        Me.cboWorkCal.FormattingEnabled = True
        Me.cboWorkCal.GrowOnGotFocus = False
        Me.cboWorkCal.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboWorkCal.HasAssociateLabel = False
        Me.cboWorkCal.IsMasterFile = False
        Me.cboWorkCal.Location = New System.Drawing.Point(735, 238)
        Me.cboWorkCal.Name = "cboWorkCal"
        Me.cboWorkCal.Size = New System.Drawing.Size(216, 21)
        Me.cboWorkCal.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(648, 242)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(81, 13)
        Me.Label11.TabIndex = 344
        Me.Label11.Text = "Work Calendar:"
        '
        'txtAssignedPosNo
        '
        Me.txtAssignedPosNo.AllowNegativeNumbers = False
        Me.txtAssignedPosNo.AssociateLabel = Nothing
        Me.txtAssignedPosNo.AssociateLabelAutoSize = False
        Me.txtAssignedPosNo.AssociateLabelHighlightOnFocus = False
        Me.txtAssignedPosNo.AssociateLabelPadding = 0
        Me.txtAssignedPosNo.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtAssignedPosNo.AssociateLabelText = Nothing
        Me.txtAssignedPosNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAssignedPosNo.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAssignedPosNo.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtAssignedPosNo.ChangeBackColorOnFocus = True
        Me.txtAssignedPosNo.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Alphanumeric
        Me.txtAssignedPosNo.Editable = False
        Me.txtAssignedPosNo.EnforceLowerCase = False
        Me.txtAssignedPosNo.EnforceNormalCase = False
        Me.txtAssignedPosNo.EnforceUpperCase = False
        Me.txtAssignedPosNo.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAssignedPosNo.HasAssociateLabel = False
        Me.txtAssignedPosNo.Location = New System.Drawing.Point(523, 103)
        Me.txtAssignedPosNo.MaxLength = 6
        Me.txtAssignedPosNo.MoneyPrecision = 2
        Me.txtAssignedPosNo.Name = "txtAssignedPosNo"
        Me.txtAssignedPosNo.ReadOnly = True
        Me.txtAssignedPosNo.Size = New System.Drawing.Size(63, 21)
        Me.txtAssignedPosNo.StripTabsAndNewlinesFromClipboardText = False
        Me.txtAssignedPosNo.StripTabsFromClipboardText = True
        Me.txtAssignedPosNo.TabIndex = 8
        '
        'TeltanorLabel3
        '
        Me.TeltanorLabel3.AutoSize = True
        Me.TeltanorLabel3.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel3.BorderWidth = 1.3!
        Me.TeltanorLabel3.Location = New System.Drawing.Point(382, 107)
        Me.TeltanorLabel3.Name = "TeltanorLabel3"
        Me.TeltanorLabel3.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel3.Size = New System.Drawing.Size(133, 13)
        Me.TeltanorLabel3.TabIndex = 346
        Me.TeltanorLabel3.Text = "Assigned Position Number:"
        Me.TeltanorLabel3.WillDrawBorder = True
        '
        'txtReqNumber
        '
        Me.txtReqNumber.AllowNegativeNumbers = False
        Me.txtReqNumber.AssociateLabel = Nothing
        Me.txtReqNumber.AssociateLabelAutoSize = False
        Me.txtReqNumber.AssociateLabelHighlightOnFocus = False
        Me.txtReqNumber.AssociateLabelPadding = 0
        Me.txtReqNumber.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtReqNumber.AssociateLabelText = Nothing
        Me.txtReqNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtReqNumber.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtReqNumber.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtReqNumber.ChangeBackColorOnFocus = True
        Me.txtReqNumber.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Alphanumeric
        Me.txtReqNumber.Editable = False
        Me.txtReqNumber.EnforceLowerCase = False
        Me.txtReqNumber.EnforceNormalCase = False
        Me.txtReqNumber.EnforceUpperCase = False
        Me.txtReqNumber.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReqNumber.HasAssociateLabel = False
        Me.txtReqNumber.Location = New System.Drawing.Point(125, 103)
        Me.txtReqNumber.MaxLength = 6
        Me.txtReqNumber.MoneyPrecision = 2
        Me.txtReqNumber.Name = "txtReqNumber"
        Me.txtReqNumber.ReadOnly = True
        Me.txtReqNumber.Size = New System.Drawing.Size(85, 21)
        Me.txtReqNumber.StripTabsAndNewlinesFromClipboardText = False
        Me.txtReqNumber.StripTabsFromClipboardText = True
        Me.txtReqNumber.TabIndex = 0
        '
        'TeltanorLabel4
        '
        Me.TeltanorLabel4.AutoSize = True
        Me.TeltanorLabel4.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel4.BorderWidth = 1.3!
        Me.TeltanorLabel4.Location = New System.Drawing.Point(29, 107)
        Me.TeltanorLabel4.Name = "TeltanorLabel4"
        Me.TeltanorLabel4.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel4.Size = New System.Drawing.Size(90, 13)
        Me.TeltanorLabel4.TabIndex = 348
        Me.TeltanorLabel4.Text = "Request Number:"
        Me.TeltanorLabel4.WillDrawBorder = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(64, 188)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 350
        Me.Label12.Text = "Job Code:"
        '
        'cboJobCode
        '
        Me.cboJobCode.AssociateLabel = Nothing
        Me.cboJobCode.AssociateLabelAutoSize = False
        Me.cboJobCode.AssociateLabelHighlightOnFocus = False
        Me.cboJobCode.AssociateLabelPadding = 0
        Me.cboJobCode.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboJobCode.AssociateLabelText = Nothing
        Me.cboJobCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboJobCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboJobCode.BackColor = System.Drawing.Color.White
        Me.cboJobCode.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboJobCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJobCode.DropDownWidth = 250
        Me.cboJobCode.Editable = True
        Me.cboJobCode.FormattingEnabled = True
        Me.cboJobCode.GrowOnGotFocus = False
        Me.cboJobCode.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboJobCode.HasAssociateLabel = False
        Me.cboJobCode.IsMasterFile = False
        Me.cboJobCode.Location = New System.Drawing.Point(125, 184)
        Me.cboJobCode.Name = "cboJobCode"
        Me.cboJobCode.Size = New System.Drawing.Size(216, 21)
        Me.cboJobCode.TabIndex = 3
        '
        'cboJobCategory
        '
        Me.cboJobCategory.AssociateLabel = Nothing
        Me.cboJobCategory.AssociateLabelAutoSize = False
        Me.cboJobCategory.AssociateLabelHighlightOnFocus = False
        Me.cboJobCategory.AssociateLabelPadding = 0
        Me.cboJobCategory.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboJobCategory.AssociateLabelText = Nothing
        Me.cboJobCategory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboJobCategory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboJobCategory.BackColor = System.Drawing.Color.White
        Me.cboJobCategory.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboJobCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJobCategory.DropDownWidth = 250
        Me.cboJobCategory.Editable = True
        Me.cboJobCategory.FormattingEnabled = True
        Me.cboJobCategory.GrowOnGotFocus = False
        Me.cboJobCategory.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboJobCategory.HasAssociateLabel = False
        Me.cboJobCategory.IsMasterFile = False
        Me.cboJobCategory.Location = New System.Drawing.Point(125, 211)
        Me.cboJobCategory.Name = "cboJobCategory"
        Me.cboJobCategory.Size = New System.Drawing.Size(216, 21)
        Me.cboJobCategory.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(47, 214)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 352
        Me.Label13.Text = "Job Category:"
        '
        'TeltanorLabel5
        '
        Me.TeltanorLabel5.AutoSize = True
        Me.TeltanorLabel5.BorderColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TeltanorLabel5.BorderWidth = 1.3!
        Me.TeltanorLabel5.Location = New System.Drawing.Point(447, 269)
        Me.TeltanorLabel5.Name = "TeltanorLabel5"
        Me.TeltanorLabel5.OnFocusForeColor = System.Drawing.Color.Blue
        Me.TeltanorLabel5.Size = New System.Drawing.Size(68, 13)
        Me.TeltanorLabel5.TabIndex = 355
        Me.TeltanorLabel5.Text = "Days/Week:"
        Me.TeltanorLabel5.WillDrawBorder = True
        '
        'txtDaysWeek
        '
        Me.txtDaysWeek.AutoCompleteCustomSource = False
        Me.txtDaysWeek.AutoCompleteMode = False
        Me.txtDaysWeek.AutoCompleteSource = False
        Me.txtDaysWeek.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDaysWeek.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDaysWeek.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtDaysWeek.ChangeBackColorOnFocus = True
        Me.txtDaysWeek.CharacterCasing = False
        Me.txtDaysWeek.Editable = True
        Me.txtDaysWeek.FormattedValue = ".00"
        Me.txtDaysWeek.GridReturnUnformatted = False
        Me.txtDaysWeek.HideSelection = False
        Me.txtDaysWeek.Lines = False
        Me.txtDaysWeek.Location = New System.Drawing.Point(523, 266)
        Me.txtDaysWeek.MaxAmount = 7.0R
        Me.txtDaysWeek.MinAmount = 0.0R
        Me.txtDaysWeek.Name = "txtDaysWeek"
        Me.txtDaysWeek.ScrollBars = False
        Me.txtDaysWeek.Size = New System.Drawing.Size(34, 20)
        Me.txtDaysWeek.StripTabsAndNewlinesFromClipboardText = False
        Me.txtDaysWeek.StripTabsFromClipboardText = True
        Me.txtDaysWeek.TabIndex = 14
        Me.txtDaysWeek.Text = ".00"
        Me.txtDaysWeek.UnformattedLength = 4
        Me.txtDaysWeek.UnformattedValue = "0000"
        Me.txtDaysWeek.WordWrap = False
        '
        'Placement1
        '
        Me.Placement1.CellAmount = ""
        Me.Placement1.District = Nothing
        Me.Placement1.FiscalYear = Nothing
        Me.Placement1.Location = New System.Drawing.Point(733, 79)
        Me.Placement1.Name = "Placement1"
        Me.Placement1.Range = ""
        Me.Placement1.SalarySchedule = "00"
        Me.Placement1.Size = New System.Drawing.Size(149, 53)
        Me.Placement1.Step = "00"
        Me.Placement1.TabIndex = 16
        Me.Placement1.Title = "Placement"
        '
        'cboSupPosition
        '
        Me.cboSupPosition.AssociateLabel = Nothing
        Me.cboSupPosition.AssociateLabelAutoSize = False
        Me.cboSupPosition.AssociateLabelHighlightOnFocus = False
        Me.cboSupPosition.AssociateLabelPadding = 0
        Me.cboSupPosition.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboSupPosition.AssociateLabelText = Nothing
        Me.cboSupPosition.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboSupPosition.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSupPosition.BackColor = System.Drawing.Color.White
        Me.cboSupPosition.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboSupPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSupPosition.DropDownWidth = 250
        Me.cboSupPosition.Editable = True
        Me.cboSupPosition.FormattingEnabled = True
        Me.cboSupPosition.GrowOnGotFocus = False
        Me.cboSupPosition.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.NoGrow
        Me.cboSupPosition.HasAssociateLabel = False
        Me.cboSupPosition.IsMasterFile = False
        Me.cboSupPosition.Location = New System.Drawing.Point(125, 319)
        Me.cboSupPosition.Name = "cboSupPosition"
        Me.cboSupPosition.Size = New System.Drawing.Size(216, 21)
        Me.cboSupPosition.TabIndex = 356
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(14, 322)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(105, 13)
        Me.Label14.TabIndex = 357
        Me.Label14.Text = "Supervising Position:"
        '
        'frmReqNewPosition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1012, 555)
        Me.Controls.Add(Me.cboSupPosition)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.TeltanorLabel5)
        Me.Controls.Add(Me.txtDaysWeek)
        Me.Controls.Add(Me.cboJobCategory)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cboJobCode)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtReqNumber)
        Me.Controls.Add(Me.TeltanorLabel4)
        Me.Controls.Add(Me.txtAssignedPosNo)
        Me.Controls.Add(Me.TeltanorLabel3)
        Me.Controls.Add(Me.cboWorkCal)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cboGroups)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblEmpType)
        Me.Controls.Add(Me.cboEmpType)
        Me.Controls.Add(Me.TeltanorLabel32)
        Me.Controls.Add(Me.cboBU)
        Me.Controls.Add(Me.txtExpectedPosNum)
        Me.Controls.Add(Me.TeltanorLabel2)
        Me.Controls.Add(Me.TeltanorLabel20)
        Me.Controls.Add(Me.txtHoursDay)
        Me.Controls.Add(Me.TeltanorLabel19)
        Me.Controls.Add(Me.txtDaysYear)
        Me.Controls.Add(Me.TeltanorLabel18)
        Me.Controls.Add(Me.txtMonthYear)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cboNumberOfPositions)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TeltanorLabel1)
        Me.Controls.Add(Me.dtpStart)
        Me.Controls.Add(Me.dtpEnd)
        Me.Controls.Add(Me.TeltanorLabel23)
        Me.Controls.Add(Me.txtFTE)
        Me.Controls.Add(Me.cboLocation)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboFiscalYear)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPositionName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRequestedBy)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grpGrid)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Placement1)
        Me.Name = "frmReqNewPosition"
        Me.Text = "frmReqNewPosition"
        Me.grpGrid.ResumeLayout(False)
        Me.grpGrid.PerformLayout()
        Me.tsGrid.ResumeLayout(False)
        Me.tsGrid.PerformLayout()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me._AccountsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
