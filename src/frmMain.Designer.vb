Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'This particular creator encourages the use of the Microsoft Visual Studio Designer to modify this form.  Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabHome = New System.Windows.Forms.TabPage()
        Me.spcPrintMain = New System.Windows.Forms.SplitContainer()
        Me.btnFullVersion = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.tabEval = New System.Windows.Forms.TabPage()
        Me.spcComparison = New System.Windows.Forms.SplitContainer()
        Me.spcMileage = New System.Windows.Forms.SplitContainer()
        Me.btnComparison = New System.Windows.Forms.Button()
        Me.btnCostOverview = New System.Windows.Forms.Button()
        Me.btnMileage = New System.Windows.Forms.Button()
        Me.btnFuelConsumption = New System.Windows.Forms.Button()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.cmbPeriod = New System.Windows.Forms.ComboBox()
        Me.tabTools = New System.Windows.Forms.TabPage()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.btnDriverLog = New System.Windows.Forms.Button()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.tabInfo = New System.Windows.Forms.TabPage()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnContact = New System.Windows.Forms.Button()
        Me.btnInfo = New System.Windows.Forms.Button()
        Me.dgvMain = New System.Windows.Forms.DataGridView()
        Me.lblSummary = New System.Windows.Forms.Label()
        Me.lblSumValue = New System.Windows.Forms.Label()
        Me.lblSum = New System.Windows.Forms.Label()
        Me.lblSumCurr = New System.Windows.Forms.Label()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.pnlLogo = New System.Windows.Forms.Panel()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.grpVehicle = New System.Windows.Forms.GroupBox()
        Me.lblVehicle = New System.Windows.Forms.Label()
        Me.btnNewVehicle = New System.Windows.Forms.Button()
        Me.cmbVehicle = New System.Windows.Forms.ComboBox()
        Me.grpCosts = New System.Windows.Forms.GroupBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lblAmountCurr = New System.Windows.Forms.Label()
        Me.lblAmount = New System.Windows.Forms.Label()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.chkFull = New System.Windows.Forms.CheckBox()
        Me.lblFuelAmount = New System.Windows.Forms.Label()
        Me.txtFuelAmount = New System.Windows.Forms.TextBox()
        Me.lblMileage = New System.Windows.Forms.Label()
        Me.txtMileage = New System.Windows.Forms.TextBox()
        Me.cmbCategories = New System.Windows.Forms.ComboBox()
        Me.sfdExport = New System.Windows.Forms.SaveFileDialog()
        Me.cmnHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnResetColWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnCarryOver = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnWeekly = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnBiWeekly = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnMonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnQuarterly = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnAnnual = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnUserDef = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnNotCarryOver = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCalculator = New System.Windows.Forms.Button()
        Me.btnCurrCalc = New System.Windows.Forms.Button()
        Me.tabMain.SuspendLayout()
        Me.tabHome.SuspendLayout()
        CType(Me.spcPrintMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcPrintMain.SuspendLayout()
        Me.tabEval.SuspendLayout()
        CType(Me.spcComparison, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcComparison.SuspendLayout()
        CType(Me.spcMileage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcMileage.SuspendLayout()
        Me.tabTools.SuspendLayout()
        Me.tabInfo.SuspendLayout()
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVehicle.SuspendLayout()
        Me.grpCosts.SuspendLayout()
        Me.cmnHeader.SuspendLayout()
        Me.cmnCarryOver.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabHome)
        Me.tabMain.Controls.Add(Me.tabEval)
        Me.tabMain.Controls.Add(Me.tabTools)
        Me.tabMain.Controls.Add(Me.tabInfo)
        Me.tabMain.Location = New System.Drawing.Point(2, 10)
        Me.tabMain.Margin = New System.Windows.Forms.Padding(1)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Padding = New System.Drawing.Point(8, 5)
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(737, 69)
        Me.tabMain.TabIndex = 0
        '
        'tabHome
        '
        Me.tabHome.Controls.Add(Me.spcPrintMain)
        Me.tabHome.Controls.Add(Me.btnFullVersion)
        Me.tabHome.Controls.Add(Me.btnPrint)
        Me.tabHome.Controls.Add(Me.btnExport)
        Me.tabHome.Controls.Add(Me.btnImport)
        Me.tabHome.Controls.Add(Me.btnExit)
        Me.tabHome.Location = New System.Drawing.Point(4, 26)
        Me.tabHome.Name = "tabHome"
        Me.tabHome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHome.Size = New System.Drawing.Size(729, 39)
        Me.tabHome.TabIndex = 0
        Me.tabHome.Text = "Home"
        Me.tabHome.UseVisualStyleBackColor = True
        '
        'spcPrintMain
        '
        Me.spcPrintMain.Location = New System.Drawing.Point(251, 6)
        Me.spcPrintMain.Name = "spcPrintMain"
        '
        'spcPrintMain.Panel1
        '
        Me.spcPrintMain.Panel1.BackgroundImage = CType(resources.GetObject("spcPrintMain.Panel1.BackgroundImage"), System.Drawing.Image)
        Me.spcPrintMain.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.spcPrintMain.Panel1MinSize = 30
        '
        'spcPrintMain.Panel2
        '
        Me.spcPrintMain.Panel2.BackgroundImage = CType(resources.GetObject("spcPrintMain.Panel2.BackgroundImage"), System.Drawing.Image)
        Me.spcPrintMain.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.spcPrintMain.Panel2MinSize = 30
        Me.spcPrintMain.Size = New System.Drawing.Size(64, 30)
        Me.spcPrintMain.SplitterDistance = 30
        Me.spcPrintMain.TabIndex = 11
        Me.spcPrintMain.Visible = False
        '
        'btnFullVersion
        '
        Me.btnFullVersion.BackColor = System.Drawing.Color.Orange
        Me.btnFullVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFullVersion.Location = New System.Drawing.Point(479, 4)
        Me.btnFullVersion.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFullVersion.Name = "btnFullVersion"
        Me.btnFullVersion.Size = New System.Drawing.Size(246, 30)
        Me.btnFullVersion.TabIndex = 10
        Me.btnFullVersion.Text = "Vollversion anmelden / kaufen für 4.79 € ..."
        Me.btnFullVersion.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.BackgroundImage = CType(resources.GetObject("btnPrint.BackgroundImage"), System.Drawing.Image)
        Me.btnPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrint.Location = New System.Drawing.Point(3, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(30, 30)
        Me.btnPrint.TabIndex = 3
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.BackgroundImage = CType(resources.GetObject("btnExport.BackgroundImage"), System.Drawing.Image)
        Me.btnExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExport.Location = New System.Drawing.Point(38, 4)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(30, 30)
        Me.btnExport.TabIndex = 2
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.BackgroundImage = CType(resources.GetObject("btnImport.BackgroundImage"), System.Drawing.Image)
        Me.btnImport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImport.Location = New System.Drawing.Point(73, 4)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(30, 30)
        Me.btnImport.TabIndex = 1
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.BackgroundImage = CType(resources.GetObject("btnExit.BackgroundImage"), System.Drawing.Image)
        Me.btnExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExit.Location = New System.Drawing.Point(109, 4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(30, 30)
        Me.btnExit.TabIndex = 0
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'tabEval
        '
        Me.tabEval.Controls.Add(Me.spcComparison)
        Me.tabEval.Controls.Add(Me.spcMileage)
        Me.tabEval.Controls.Add(Me.btnComparison)
        Me.tabEval.Controls.Add(Me.btnCostOverview)
        Me.tabEval.Controls.Add(Me.btnMileage)
        Me.tabEval.Controls.Add(Me.btnFuelConsumption)
        Me.tabEval.Controls.Add(Me.lblPeriod)
        Me.tabEval.Controls.Add(Me.cmbPeriod)
        Me.tabEval.Location = New System.Drawing.Point(4, 26)
        Me.tabEval.Name = "tabEval"
        Me.tabEval.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEval.Size = New System.Drawing.Size(729, 39)
        Me.tabEval.TabIndex = 1
        Me.tabEval.Text = "Auswertung"
        Me.tabEval.UseVisualStyleBackColor = True
        '
        'spcComparison
        '
        Me.spcComparison.Location = New System.Drawing.Point(336, 4)
        Me.spcComparison.Name = "spcComparison"
        '
        'spcComparison.Panel1
        '
        Me.spcComparison.Panel1.BackgroundImage = CType(resources.GetObject("spcComparison.Panel1.BackgroundImage"), System.Drawing.Image)
        Me.spcComparison.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        '
        'spcComparison.Panel2
        '
        Me.spcComparison.Panel2.BackgroundImage = CType(resources.GetObject("spcComparison.Panel2.BackgroundImage"), System.Drawing.Image)
        Me.spcComparison.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.spcComparison.Panel2MinSize = 30
        Me.spcComparison.Size = New System.Drawing.Size(64, 30)
        Me.spcComparison.SplitterDistance = 30
        Me.spcComparison.TabIndex = 7
        Me.spcComparison.Visible = False
        '
        'spcMileage
        '
        Me.spcMileage.Location = New System.Drawing.Point(266, 4)
        Me.spcMileage.Name = "spcMileage"
        '
        'spcMileage.Panel1
        '
        Me.spcMileage.Panel1.BackgroundImage = CType(resources.GetObject("spcMileage.Panel1.BackgroundImage"), System.Drawing.Image)
        Me.spcMileage.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        '
        'spcMileage.Panel2
        '
        Me.spcMileage.Panel2.BackgroundImage = CType(resources.GetObject("spcMileage.Panel2.BackgroundImage"), System.Drawing.Image)
        Me.spcMileage.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.spcMileage.Panel2MinSize = 30
        Me.spcMileage.Size = New System.Drawing.Size(64, 30)
        Me.spcMileage.SplitterDistance = 30
        Me.spcMileage.TabIndex = 6
        Me.spcMileage.Visible = False
        '
        'btnComparison
        '
        Me.btnComparison.BackgroundImage = CType(resources.GetObject("btnComparison.BackgroundImage"), System.Drawing.Image)
        Me.btnComparison.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnComparison.Location = New System.Drawing.Point(109, 4)
        Me.btnComparison.Name = "btnComparison"
        Me.btnComparison.Size = New System.Drawing.Size(30, 30)
        Me.btnComparison.TabIndex = 5
        Me.btnComparison.UseVisualStyleBackColor = True
        '
        'btnCostOverview
        '
        Me.btnCostOverview.BackgroundImage = CType(resources.GetObject("btnCostOverview.BackgroundImage"), System.Drawing.Image)
        Me.btnCostOverview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCostOverview.Location = New System.Drawing.Point(38, 4)
        Me.btnCostOverview.Name = "btnCostOverview"
        Me.btnCostOverview.Size = New System.Drawing.Size(30, 30)
        Me.btnCostOverview.TabIndex = 4
        Me.btnCostOverview.UseVisualStyleBackColor = True
        '
        'btnMileage
        '
        Me.btnMileage.BackgroundImage = CType(resources.GetObject("btnMileage.BackgroundImage"), System.Drawing.Image)
        Me.btnMileage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMileage.Location = New System.Drawing.Point(73, 4)
        Me.btnMileage.Name = "btnMileage"
        Me.btnMileage.Size = New System.Drawing.Size(30, 30)
        Me.btnMileage.TabIndex = 3
        Me.btnMileage.UseVisualStyleBackColor = True
        '
        'btnFuelConsumption
        '
        Me.btnFuelConsumption.BackgroundImage = CType(resources.GetObject("btnFuelConsumption.BackgroundImage"), System.Drawing.Image)
        Me.btnFuelConsumption.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnFuelConsumption.Location = New System.Drawing.Point(3, 4)
        Me.btnFuelConsumption.Name = "btnFuelConsumption"
        Me.btnFuelConsumption.Size = New System.Drawing.Size(30, 30)
        Me.btnFuelConsumption.TabIndex = 2
        Me.btnFuelConsumption.UseVisualStyleBackColor = True
        '
        'lblPeriod
        '
        Me.lblPeriod.Location = New System.Drawing.Point(546, 9)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(51, 13)
        Me.lblPeriod.TabIndex = 1
        Me.lblPeriod.Text = "Zeitraum:"
        Me.lblPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPeriod
        '
        Me.cmbPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Location = New System.Drawing.Point(603, 6)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(120, 21)
        Me.cmbPeriod.TabIndex = 0
        '
        'tabTools
        '
        Me.tabTools.Controls.Add(Me.btnCurrCalc)
        Me.tabTools.Controls.Add(Me.btnCalculator)
        Me.tabTools.Controls.Add(Me.btnRegister)
        Me.tabTools.Controls.Add(Me.btnDriverLog)
        Me.tabTools.Controls.Add(Me.btnOptions)
        Me.tabTools.Location = New System.Drawing.Point(4, 26)
        Me.tabTools.Name = "tabTools"
        Me.tabTools.Size = New System.Drawing.Size(729, 39)
        Me.tabTools.TabIndex = 2
        Me.tabTools.Text = "Extras"
        Me.tabTools.UseVisualStyleBackColor = True
        '
        'btnRegister
        '
        Me.btnRegister.BackgroundImage = CType(resources.GetObject("btnRegister.BackgroundImage"), System.Drawing.Image)
        Me.btnRegister.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRegister.Location = New System.Drawing.Point(145, 4)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(30, 30)
        Me.btnRegister.TabIndex = 4
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'btnDriverLog
        '
        Me.btnDriverLog.BackgroundImage = CType(resources.GetObject("btnDriverLog.BackgroundImage"), System.Drawing.Image)
        Me.btnDriverLog.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDriverLog.Location = New System.Drawing.Point(38, 4)
        Me.btnDriverLog.Name = "btnDriverLog"
        Me.btnDriverLog.Size = New System.Drawing.Size(30, 30)
        Me.btnDriverLog.TabIndex = 1
        Me.btnDriverLog.UseVisualStyleBackColor = True
        '
        'btnOptions
        '
        Me.btnOptions.BackgroundImage = CType(resources.GetObject("btnOptions.BackgroundImage"), System.Drawing.Image)
        Me.btnOptions.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOptions.Location = New System.Drawing.Point(3, 4)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(30, 30)
        Me.btnOptions.TabIndex = 0
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'tabInfo
        '
        Me.tabInfo.Controls.Add(Me.btnHelp)
        Me.tabInfo.Controls.Add(Me.btnContact)
        Me.tabInfo.Controls.Add(Me.btnInfo)
        Me.tabInfo.Location = New System.Drawing.Point(4, 26)
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.Size = New System.Drawing.Size(729, 39)
        Me.tabInfo.TabIndex = 3
        Me.tabInfo.Text = "?"
        Me.tabInfo.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.BackgroundImage = CType(resources.GetObject("btnHelp.BackgroundImage"), System.Drawing.Image)
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.Location = New System.Drawing.Point(38, 4)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(30, 30)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnContact
        '
        Me.btnContact.BackgroundImage = CType(resources.GetObject("btnContact.BackgroundImage"), System.Drawing.Image)
        Me.btnContact.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnContact.Location = New System.Drawing.Point(3, 4)
        Me.btnContact.Name = "btnContact"
        Me.btnContact.Size = New System.Drawing.Size(30, 30)
        Me.btnContact.TabIndex = 1
        Me.btnContact.UseVisualStyleBackColor = True
        '
        'btnInfo
        '
        Me.btnInfo.Location = New System.Drawing.Point(665, 4)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(60, 30)
        Me.btnInfo.TabIndex = 0
        Me.btnInfo.Text = "Info..."
        Me.btnInfo.UseVisualStyleBackColor = True
        '
        'dgvMain
        '
        Me.dgvMain.AllowUserToAddRows = False
        Me.dgvMain.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMain.Location = New System.Drawing.Point(346, 92)
        Me.dgvMain.Name = "dgvMain"
        Me.dgvMain.ReadOnly = True
        Me.dgvMain.RowHeadersVisible = False
        Me.dgvMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMain.Size = New System.Drawing.Size(390, 301)
        Me.dgvMain.TabIndex = 1
        '
        'lblSummary
        '
        Me.lblSummary.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSummary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSummary.Location = New System.Drawing.Point(346, 396)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(390, 20)
        Me.lblSummary.TabIndex = 2
        Me.lblSummary.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumValue
        '
        Me.lblSumValue.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSumValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSumValue.Location = New System.Drawing.Point(631, 432)
        Me.lblSumValue.Name = "lblSumValue"
        Me.lblSumValue.Size = New System.Drawing.Size(70, 23)
        Me.lblSumValue.TabIndex = 3
        Me.lblSumValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSum
        '
        Me.lblSum.AutoSize = True
        Me.lblSum.Location = New System.Drawing.Point(581, 437)
        Me.lblSum.Name = "lblSum"
        Me.lblSum.Size = New System.Drawing.Size(45, 13)
        Me.lblSum.TabIndex = 4
        Me.lblSum.Text = "Summe:"
        '
        'lblSumCurr
        '
        Me.lblSumCurr.AutoSize = True
        Me.lblSumCurr.Location = New System.Drawing.Point(707, 437)
        Me.lblSumCurr.Name = "lblSumCurr"
        Me.lblSumCurr.Size = New System.Drawing.Size(29, 13)
        Me.lblSumCurr.TabIndex = 5
        Me.lblSumCurr.Text = "CAD"
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(346, 431)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(88, 24)
        Me.btnChange.TabIndex = 6
        Me.btnChange.Text = "Ӓndern"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.BackgroundImage = CType(resources.GetObject("btnDelete.BackgroundImage"), System.Drawing.Image)
        Me.btnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelete.Location = New System.Drawing.Point(440, 431)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'pnlLogo
        '
        Me.pnlLogo.BackgroundImage = CType(resources.GetObject("pnlLogo.BackgroundImage"), System.Drawing.Image)
        Me.pnlLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlLogo.Location = New System.Drawing.Point(173, 92)
        Me.pnlLogo.Name = "pnlLogo"
        Me.pnlLogo.Size = New System.Drawing.Size(163, 52)
        Me.pnlLogo.TabIndex = 8
        '
        'dtpDate
        '
        Me.dtpDate.Location = New System.Drawing.Point(6, 92)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(154, 20)
        Me.dtpDate.TabIndex = 9
        Me.dtpDate.Value = New Date(2013, 8, 4, 0, 0, 0, 0)
        '
        'grpVehicle
        '
        Me.grpVehicle.Controls.Add(Me.lblVehicle)
        Me.grpVehicle.Controls.Add(Me.btnNewVehicle)
        Me.grpVehicle.Controls.Add(Me.cmbVehicle)
        Me.grpVehicle.Location = New System.Drawing.Point(6, 164)
        Me.grpVehicle.Name = "grpVehicle"
        Me.grpVehicle.Size = New System.Drawing.Size(330, 67)
        Me.grpVehicle.TabIndex = 16
        Me.grpVehicle.TabStop = False
        '
        'lblVehicle
        '
        Me.lblVehicle.AutoSize = True
        Me.lblVehicle.Location = New System.Drawing.Point(8, 31)
        Me.lblVehicle.Name = "lblVehicle"
        Me.lblVehicle.Size = New System.Drawing.Size(54, 13)
        Me.lblVehicle.TabIndex = 15
        Me.lblVehicle.Text = "Fahrzeug:"
        '
        'btnNewVehicle
        '
        Me.btnNewVehicle.Location = New System.Drawing.Point(185, 26)
        Me.btnNewVehicle.Name = "btnNewVehicle"
        Me.btnNewVehicle.Size = New System.Drawing.Size(53, 24)
        Me.btnNewVehicle.TabIndex = 14
        Me.btnNewVehicle.Text = "Neu..."
        Me.btnNewVehicle.UseVisualStyleBackColor = True
        '
        'cmbVehicle
        '
        Me.cmbVehicle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVehicle.FormattingEnabled = True
        Me.cmbVehicle.Location = New System.Drawing.Point(64, 28)
        Me.cmbVehicle.Name = "cmbVehicle"
        Me.cmbVehicle.Size = New System.Drawing.Size(90, 21)
        Me.cmbVehicle.TabIndex = 13
        '
        'grpCosts
        '
        Me.grpCosts.Controls.Add(Me.btnAdd)
        Me.grpCosts.Controls.Add(Me.lblAmountCurr)
        Me.grpCosts.Controls.Add(Me.lblAmount)
        Me.grpCosts.Controls.Add(Me.txtAmount)
        Me.grpCosts.Controls.Add(Me.txtNotes)
        Me.grpCosts.Controls.Add(Me.lblNotes)
        Me.grpCosts.Controls.Add(Me.chkFull)
        Me.grpCosts.Controls.Add(Me.lblFuelAmount)
        Me.grpCosts.Controls.Add(Me.txtFuelAmount)
        Me.grpCosts.Controls.Add(Me.lblMileage)
        Me.grpCosts.Controls.Add(Me.txtMileage)
        Me.grpCosts.Controls.Add(Me.cmbCategories)
        Me.grpCosts.Location = New System.Drawing.Point(6, 237)
        Me.grpCosts.Name = "grpCosts"
        Me.grpCosts.Size = New System.Drawing.Size(330, 218)
        Me.grpCosts.TabIndex = 17
        Me.grpCosts.TabStop = False
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(150, 178)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(88, 24)
        Me.btnAdd.TabIndex = 27
        Me.btnAdd.Text = "Hinzufügen"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lblAmountCurr
        '
        Me.lblAmountCurr.AutoSize = True
        Me.lblAmountCurr.Location = New System.Drawing.Point(244, 139)
        Me.lblAmountCurr.Name = "lblAmountCurr"
        Me.lblAmountCurr.Size = New System.Drawing.Size(29, 13)
        Me.lblAmountCurr.TabIndex = 26
        Me.lblAmountCurr.Text = "CAD"
        '
        'lblAmount
        '
        Me.lblAmount.AutoSize = True
        Me.lblAmount.Location = New System.Drawing.Point(61, 139)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(41, 13)
        Me.lblAmount.TabIndex = 25
        Me.lblAmount.Text = "Betrag:"
        '
        'txtAmount
        '
        Me.txtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmount.Location = New System.Drawing.Point(168, 136)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(70, 20)
        Me.txtAmount.TabIndex = 24
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNotes
        '
        Me.txtNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNotes.Location = New System.Drawing.Point(3, 162)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(102, 55)
        Me.txtNotes.TabIndex = 23
        '
        'lblNotes
        '
        Me.lblNotes.AutoSize = True
        Me.lblNotes.Location = New System.Drawing.Point(0, 145)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(46, 13)
        Me.lblNotes.TabIndex = 22
        Me.lblNotes.Text = "Notizen:"
        '
        'chkFull
        '
        Me.chkFull.AutoSize = True
        Me.chkFull.Location = New System.Drawing.Point(247, 97)
        Me.chkFull.Name = "chkFull"
        Me.chkFull.Size = New System.Drawing.Size(51, 17)
        Me.chkFull.TabIndex = 21
        Me.chkFull.Text = "voll..."
        Me.chkFull.UseVisualStyleBackColor = True
        '
        'lblFuelAmount
        '
        Me.lblFuelAmount.AutoSize = True
        Me.lblFuelAmount.Location = New System.Drawing.Point(61, 96)
        Me.lblFuelAmount.Name = "lblFuelAmount"
        Me.lblFuelAmount.Size = New System.Drawing.Size(54, 13)
        Me.lblFuelAmount.TabIndex = 20
        Me.lblFuelAmount.Text = "Menge [l]:"
        '
        'txtFuelAmount
        '
        Me.txtFuelAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFuelAmount.Location = New System.Drawing.Point(150, 94)
        Me.txtFuelAmount.Name = "txtFuelAmount"
        Me.txtFuelAmount.Size = New System.Drawing.Size(88, 20)
        Me.txtFuelAmount.TabIndex = 19
        Me.txtFuelAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMileage
        '
        Me.lblMileage.AutoSize = True
        Me.lblMileage.Location = New System.Drawing.Point(61, 61)
        Me.lblMileage.Name = "lblMileage"
        Me.lblMileage.Size = New System.Drawing.Size(55, 13)
        Me.lblMileage.TabIndex = 18
        Me.lblMileage.Text = "km-Stand:"
        '
        'txtMileage
        '
        Me.txtMileage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMileage.Location = New System.Drawing.Point(150, 59)
        Me.txtMileage.Name = "txtMileage"
        Me.txtMileage.Size = New System.Drawing.Size(88, 20)
        Me.txtMileage.TabIndex = 17
        Me.txtMileage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbCategories
        '
        Me.cmbCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategories.FormattingEnabled = True
        Me.cmbCategories.Location = New System.Drawing.Point(64, 19)
        Me.cmbCategories.Name = "cmbCategories"
        Me.cmbCategories.Size = New System.Drawing.Size(174, 21)
        Me.cmbCategories.TabIndex = 16
        '
        'cmnHeader
        '
        Me.cmnHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnResetColWidth})
        Me.cmnHeader.Name = "cmnHeader"
        Me.cmnHeader.ShowImageMargin = False
        Me.cmnHeader.Size = New System.Drawing.Size(199, 26)
        '
        'cmnResetColWidth
        '
        Me.cmnResetColWidth.Name = "cmnResetColWidth"
        Me.cmnResetColWidth.Size = New System.Drawing.Size(198, 22)
        Me.cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
        '
        'cmnCarryOver
        '
        Me.cmnCarryOver.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnWeekly, Me.cmnBiWeekly, Me.cmnMonthly, Me.cmnQuarterly, Me.cmnAnnual, Me.cmnUserDef, Me.cmnNotCarryOver})
        Me.cmnCarryOver.Name = "cmnCarryOver"
        Me.cmnCarryOver.Size = New System.Drawing.Size(260, 158)
        '
        'cmnWeekly
        '
        Me.cmnWeekly.Name = "cmnWeekly"
        Me.cmnWeekly.Size = New System.Drawing.Size(259, 22)
        Me.cmnWeekly.Text = "wӧchentlich"
        '
        'cmnBiWeekly
        '
        Me.cmnBiWeekly.Name = "cmnBiWeekly"
        Me.cmnBiWeekly.Size = New System.Drawing.Size(259, 22)
        Me.cmnBiWeekly.Text = "zwei-wӧchentlich"
        '
        'cmnMonthly
        '
        Me.cmnMonthly.Name = "cmnMonthly"
        Me.cmnMonthly.Size = New System.Drawing.Size(259, 22)
        Me.cmnMonthly.Text = "monatlich"
        '
        'cmnQuarterly
        '
        Me.cmnQuarterly.Name = "cmnQuarterly"
        Me.cmnQuarterly.Size = New System.Drawing.Size(259, 22)
        Me.cmnQuarterly.Text = "vierteljӓhrlich"
        '
        'cmnAnnual
        '
        Me.cmnAnnual.Name = "cmnAnnual"
        Me.cmnAnnual.Size = New System.Drawing.Size(259, 22)
        Me.cmnAnnual.Text = "jӓhrlich"
        '
        'cmnUserDef
        '
        Me.cmnUserDef.Name = "cmnUserDef"
        Me.cmnUserDef.Size = New System.Drawing.Size(259, 22)
        Me.cmnUserDef.Text = "benutzerdefiniert"
        '
        'cmnNotCarryOver
        '
        Me.cmnNotCarryOver.Name = "cmnNotCarryOver"
        Me.cmnNotCarryOver.Size = New System.Drawing.Size(259, 22)
        Me.cmnNotCarryOver.Text = "NICHT automatisch übernehmen..."
        '
        'btnCalculator
        '
        Me.btnCalculator.BackgroundImage = CType(resources.GetObject("btnCalculator.BackgroundImage"), System.Drawing.Image)
        Me.btnCalculator.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCalculator.Location = New System.Drawing.Point(73, 4)
        Me.btnCalculator.Name = "btnCalculator"
        Me.btnCalculator.Size = New System.Drawing.Size(30, 30)
        Me.btnCalculator.TabIndex = 2
        Me.btnCalculator.UseVisualStyleBackColor = True
        '
        'btnCurrCalc
        '
        Me.btnCurrCalc.BackgroundImage = CType(resources.GetObject("btnCurrCalc.BackgroundImage"), System.Drawing.Image)
        Me.btnCurrCalc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCurrCalc.Location = New System.Drawing.Point(109, 4)
        Me.btnCurrCalc.Name = "btnCurrCalc"
        Me.btnCurrCalc.Size = New System.Drawing.Size(30, 30)
        Me.btnCurrCalc.TabIndex = 3
        Me.btnCurrCalc.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(741, 464)
        Me.Controls.Add(Me.grpCosts)
        Me.Controls.Add(Me.grpVehicle)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.pnlLogo)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.lblSumCurr)
        Me.Controls.Add(Me.lblSum)
        Me.Controls.Add(Me.lblSumValue)
        Me.Controls.Add(Me.lblSummary)
        Me.Controls.Add(Me.dgvMain)
        Me.Controls.Add(Me.tabMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "CarOrganizer 3.0"
        Me.tabMain.ResumeLayout(False)
        Me.tabHome.ResumeLayout(False)
        CType(Me.spcPrintMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcPrintMain.ResumeLayout(False)
        Me.tabEval.ResumeLayout(False)
        CType(Me.spcComparison, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcComparison.ResumeLayout(False)
        CType(Me.spcMileage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcMileage.ResumeLayout(False)
        Me.tabTools.ResumeLayout(False)
        Me.tabInfo.ResumeLayout(False)
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVehicle.ResumeLayout(False)
        Me.grpVehicle.PerformLayout()
        Me.grpCosts.ResumeLayout(False)
        Me.grpCosts.PerformLayout()
        Me.cmnHeader.ResumeLayout(False)
        Me.cmnCarryOver.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
