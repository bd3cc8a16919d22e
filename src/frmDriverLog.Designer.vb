Partial Class frmDriverLog
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDriverLog))
        Me.tabDLMenu = New System.Windows.Forms.TabControl
        Me.tabHome = New System.Windows.Forms.TabPage
        Me.btnExport = New System.Windows.Forms.Button
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.cmbPeriod = New System.Windows.Forms.ComboBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.tabTools = New System.Windows.Forms.TabPage
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnInfo = New System.Windows.Forms.Button
        Me.btnOptions = New System.Windows.Forms.Button
        Me.grpNewEntry = New System.Windows.Forms.GroupBox
        Me.txtDLTo = New System.Windows.Forms.TextBox
        Me.lblDLTo = New System.Windows.Forms.Label
        Me.txtDLFrom = New System.Windows.Forms.TextBox
        Me.lblDLFrom = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnChange = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.cmbDLType = New System.Windows.Forms.ComboBox
        Me.txtMileageEnd = New System.Windows.Forms.TextBox
        Me.txtMileageStart = New System.Windows.Forms.TextBox
        Me.lblDLMileageEnd = New System.Windows.Forms.Label
        Me.lblDLMileageStart = New System.Windows.Forms.Label
        Me.dtpDLTimeEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpDLTimeStart = New System.Windows.Forms.DateTimePicker
        Me.txtPeopleVis = New System.Windows.Forms.TextBox
        Me.txtPurpose = New System.Windows.Forms.TextBox
        Me.lblPeopleVis = New System.Windows.Forms.Label
        Me.lblPurpose = New System.Windows.Forms.Label
        Me.dtpDLEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpDLStart = New System.Windows.Forms.DateTimePicker
        Me.lblDLEnd = New System.Windows.Forms.Label
        Me.lblDLStart = New System.Windows.Forms.Label
        Me.dgvDLTable = New System.Windows.Forms.DataGridView
        Me.cmnHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnResetColWidth = New System.Windows.Forms.ToolStripMenuItem
        Me.btnItemDown = New System.Windows.Forms.Button
        Me.btnItemUp = New System.Windows.Forms.Button
        Me.lblSummary = New System.Windows.Forms.Label
        Me.ofdImportDriverLog = New System.Windows.Forms.OpenFileDialog
        Me.spcPrintDriverLog = New System.Windows.Forms.SplitContainer
        Me.tabDLMenu.SuspendLayout()
        Me.tabHome.SuspendLayout()
        Me.tabTools.SuspendLayout()
        Me.grpNewEntry.SuspendLayout()
        CType(Me.dgvDLTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnHeader.SuspendLayout()
        CType(Me.spcPrintDriverLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcPrintDriverLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabDLMenu
        '
        Me.tabDLMenu.Controls.Add(Me.tabHome)
        Me.tabDLMenu.Controls.Add(Me.tabTools)
        Me.tabDLMenu.Location = New System.Drawing.Point(2, 10)
        Me.tabDLMenu.Margin = New System.Windows.Forms.Padding(1)
        Me.tabDLMenu.Name = "tabDLMenu"
        Me.tabDLMenu.Padding = New System.Drawing.Point(8, 5)
        Me.tabDLMenu.SelectedIndex = 0
        Me.tabDLMenu.Size = New System.Drawing.Size(639, 69)
        Me.tabDLMenu.TabIndex = 0
        '
        'tabHome
        '
        Me.tabHome.Controls.Add(Me.spcPrintDriverLog)
        Me.tabHome.Controls.Add(Me.btnExport)
        Me.tabHome.Controls.Add(Me.btnImport)
        Me.tabHome.Controls.Add(Me.btnPrint)
        Me.tabHome.Controls.Add(Me.lblPeriod)
        Me.tabHome.Controls.Add(Me.cmbPeriod)
        Me.tabHome.Controls.Add(Me.btnExit)
        Me.tabHome.Location = New System.Drawing.Point(4, 26)
        Me.tabHome.Name = "tabHome"
        Me.tabHome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHome.Size = New System.Drawing.Size(631, 39)
        Me.tabHome.TabIndex = 0
        Me.tabHome.Text = "Home"
        Me.tabHome.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.BackgroundImage = CType(resources.GetObject("btnExport.BackgroundImage"), System.Drawing.Image)
        Me.btnExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExport.Location = New System.Drawing.Point(38, 4)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(30, 30)
        Me.btnExport.TabIndex = 6
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.BackgroundImage = CType(resources.GetObject("btnImport.BackgroundImage"), System.Drawing.Image)
        Me.btnImport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImport.Location = New System.Drawing.Point(73, 4)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(30, 30)
        Me.btnImport.TabIndex = 5
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.BackgroundImage = CType(resources.GetObject("btnPrint.BackgroundImage"), System.Drawing.Image)
        Me.btnPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrint.Location = New System.Drawing.Point(3, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(30, 30)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'lblPeriod
        '
        Me.lblPeriod.Location = New System.Drawing.Point(448, 13)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(51, 13)
        Me.lblPeriod.TabIndex = 3
        Me.lblPeriod.Text = "Zeitraum:"
        Me.lblPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPeriod
        '
        Me.cmbPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Location = New System.Drawing.Point(505, 10)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(118, 21)
        Me.cmbPeriod.TabIndex = 2
        '
        'btnExit
        '
        Me.btnExit.BackgroundImage = CType(resources.GetObject("btnExit.BackgroundImage"), System.Drawing.Image)
        Me.btnExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExit.Location = New System.Drawing.Point(108, 4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(30, 30)
        Me.btnExit.TabIndex = 1
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'tabTools
        '
        Me.tabTools.Controls.Add(Me.btnHelp)
        Me.tabTools.Controls.Add(Me.btnInfo)
        Me.tabTools.Controls.Add(Me.btnOptions)
        Me.tabTools.Location = New System.Drawing.Point(4, 26)
        Me.tabTools.Name = "tabTools"
        Me.tabTools.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTools.Size = New System.Drawing.Size(631, 39)
        Me.tabTools.TabIndex = 1
        Me.tabTools.Text = "Extras"
        Me.tabTools.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.BackgroundImage = CType(resources.GetObject("btnHelp.BackgroundImage"), System.Drawing.Image)
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.Location = New System.Drawing.Point(532, 4)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(30, 30)
        Me.btnHelp.TabIndex = 3
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnInfo
        '
        Me.btnInfo.BackColor = System.Drawing.Color.Orange
        Me.btnInfo.Location = New System.Drawing.Point(568, 4)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(60, 30)
        Me.btnInfo.TabIndex = 2
        Me.btnInfo.Text = "Info..."
        Me.btnInfo.UseVisualStyleBackColor = False
        '
        'btnOptions
        '
        Me.btnOptions.BackgroundImage = CType(resources.GetObject("btnOptions.BackgroundImage"), System.Drawing.Image)
        Me.btnOptions.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOptions.Location = New System.Drawing.Point(3, 4)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(30, 30)
        Me.btnOptions.TabIndex = 1
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'grpNewEntry
        '
        Me.grpNewEntry.Controls.Add(Me.txtDLTo)
        Me.grpNewEntry.Controls.Add(Me.lblDLTo)
        Me.grpNewEntry.Controls.Add(Me.txtDLFrom)
        Me.grpNewEntry.Controls.Add(Me.lblDLFrom)
        Me.grpNewEntry.Controls.Add(Me.btnDelete)
        Me.grpNewEntry.Controls.Add(Me.btnChange)
        Me.grpNewEntry.Controls.Add(Me.btnAdd)
        Me.grpNewEntry.Controls.Add(Me.cmbDLType)
        Me.grpNewEntry.Controls.Add(Me.txtMileageEnd)
        Me.grpNewEntry.Controls.Add(Me.txtMileageStart)
        Me.grpNewEntry.Controls.Add(Me.lblDLMileageEnd)
        Me.grpNewEntry.Controls.Add(Me.lblDLMileageStart)
        Me.grpNewEntry.Controls.Add(Me.dtpDLTimeEnd)
        Me.grpNewEntry.Controls.Add(Me.dtpDLTimeStart)
        Me.grpNewEntry.Controls.Add(Me.txtPeopleVis)
        Me.grpNewEntry.Controls.Add(Me.txtPurpose)
        Me.grpNewEntry.Controls.Add(Me.lblPeopleVis)
        Me.grpNewEntry.Controls.Add(Me.lblPurpose)
        Me.grpNewEntry.Controls.Add(Me.dtpDLEnd)
        Me.grpNewEntry.Controls.Add(Me.dtpDLStart)
        Me.grpNewEntry.Controls.Add(Me.lblDLEnd)
        Me.grpNewEntry.Controls.Add(Me.lblDLStart)
        Me.grpNewEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpNewEntry.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpNewEntry.Location = New System.Drawing.Point(2, 83)
        Me.grpNewEntry.Name = "grpNewEntry"
        Me.grpNewEntry.Size = New System.Drawing.Size(639, 148)
        Me.grpNewEntry.TabIndex = 1
        Me.grpNewEntry.TabStop = False
        Me.grpNewEntry.Text = "Neuer Eintrag"
        '
        'txtDLTo
        '
        Me.txtDLTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDLTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDLTo.Location = New System.Drawing.Point(509, 55)
        Me.txtDLTo.Name = "txtDLTo"
        Me.txtDLTo.Size = New System.Drawing.Size(118, 20)
        Me.txtDLTo.TabIndex = 7
        '
        'lblDLTo
        '
        Me.lblDLTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLTo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDLTo.Location = New System.Drawing.Point(469, 57)
        Me.lblDLTo.Name = "lblDLTo"
        Me.lblDLTo.Size = New System.Drawing.Size(34, 20)
        Me.lblDLTo.TabIndex = 33
        Me.lblDLTo.Text = "nach:"
        Me.lblDLTo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDLFrom
        '
        Me.txtDLFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDLFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDLFrom.Location = New System.Drawing.Point(509, 22)
        Me.txtDLFrom.Name = "txtDLFrom"
        Me.txtDLFrom.Size = New System.Drawing.Size(118, 20)
        Me.txtDLFrom.TabIndex = 3
        '
        'lblDLFrom
        '
        Me.lblDLFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLFrom.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDLFrom.Location = New System.Drawing.Point(472, 25)
        Me.lblDLFrom.Name = "lblDLFrom"
        Me.lblDLFrom.Size = New System.Drawing.Size(31, 14)
        Me.lblDLFrom.TabIndex = 31
        Me.lblDLFrom.Text = "von:"
        Me.lblDLFrom.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnDelete
        '
        Me.btnDelete.BackgroundImage = CType(resources.GetObject("btnDelete.BackgroundImage"), System.Drawing.Image)
        Me.btnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelete.Location = New System.Drawing.Point(603, 114)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnDelete.TabIndex = 12
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnChange
        '
        Me.btnChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChange.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnChange.Location = New System.Drawing.Point(509, 114)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(88, 24)
        Me.btnChange.TabIndex = 11
        Me.btnChange.Text = "Ӓndern"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(509, 82)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(88, 24)
        Me.btnAdd.TabIndex = 10
        Me.btnAdd.Text = "Hinzufügen"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'cmbDLType
        '
        Me.cmbDLType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDLType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDLType.FormattingEnabled = True
        Me.cmbDLType.Location = New System.Drawing.Point(7, 22)
        Me.cmbDLType.Name = "cmbDLType"
        Me.cmbDLType.Size = New System.Drawing.Size(82, 21)
        Me.cmbDLType.TabIndex = 14
        Me.cmbDLType.TabStop = False
        '
        'txtMileageEnd
        '
        Me.txtMileageEnd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMileageEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMileageEnd.Location = New System.Drawing.Point(376, 55)
        Me.txtMileageEnd.Name = "txtMileageEnd"
        Me.txtMileageEnd.Size = New System.Drawing.Size(59, 20)
        Me.txtMileageEnd.TabIndex = 6
        Me.txtMileageEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMileageStart
        '
        Me.txtMileageStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMileageStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMileageStart.Location = New System.Drawing.Point(376, 22)
        Me.txtMileageStart.Name = "txtMileageStart"
        Me.txtMileageStart.Size = New System.Drawing.Size(59, 20)
        Me.txtMileageStart.TabIndex = 2
        Me.txtMileageStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDLMileageEnd
        '
        Me.lblDLMileageEnd.AutoSize = True
        Me.lblDLMileageEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLMileageEnd.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDLMileageEnd.Location = New System.Drawing.Point(437, 57)
        Me.lblDLMileageEnd.Name = "lblDLMileageEnd"
        Me.lblDLMileageEnd.Size = New System.Drawing.Size(21, 13)
        Me.lblDLMileageEnd.TabIndex = 13
        Me.lblDLMileageEnd.Text = "km"
        '
        'lblDLMileageStart
        '
        Me.lblDLMileageStart.AutoSize = True
        Me.lblDLMileageStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLMileageStart.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDLMileageStart.Location = New System.Drawing.Point(437, 25)
        Me.lblDLMileageStart.Name = "lblDLMileageStart"
        Me.lblDLMileageStart.Size = New System.Drawing.Size(21, 13)
        Me.lblDLMileageStart.TabIndex = 12
        Me.lblDLMileageStart.Text = "km"
        '
        'dtpDLTimeEnd
        '
        Me.dtpDLTimeEnd.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDLTimeEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDLTimeEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpDLTimeEnd.Location = New System.Drawing.Point(293, 55)
        Me.dtpDLTimeEnd.Name = "dtpDLTimeEnd"
        Me.dtpDLTimeEnd.ShowUpDown = True
        Me.dtpDLTimeEnd.Size = New System.Drawing.Size(72, 20)
        Me.dtpDLTimeEnd.TabIndex = 5
        '
        'dtpDLTimeStart
        '
        Me.dtpDLTimeStart.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDLTimeStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDLTimeStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpDLTimeStart.Location = New System.Drawing.Point(293, 22)
        Me.dtpDLTimeStart.Name = "dtpDLTimeStart"
        Me.dtpDLTimeStart.ShowUpDown = True
        Me.dtpDLTimeStart.Size = New System.Drawing.Size(72, 20)
        Me.dtpDLTimeStart.TabIndex = 1
        '
        'txtPeopleVis
        '
        Me.txtPeopleVis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPeopleVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeopleVis.Location = New System.Drawing.Point(135, 118)
        Me.txtPeopleVis.Name = "txtPeopleVis"
        Me.txtPeopleVis.Size = New System.Drawing.Size(300, 20)
        Me.txtPeopleVis.TabIndex = 9
        '
        'txtPurpose
        '
        Me.txtPurpose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPurpose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPurpose.Location = New System.Drawing.Point(135, 86)
        Me.txtPurpose.Name = "txtPurpose"
        Me.txtPurpose.Size = New System.Drawing.Size(300, 20)
        Me.txtPurpose.TabIndex = 8
        '
        'lblPeopleVis
        '
        Me.lblPeopleVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeopleVis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblPeopleVis.Location = New System.Drawing.Point(19, 120)
        Me.lblPeopleVis.Name = "lblPeopleVis"
        Me.lblPeopleVis.Size = New System.Drawing.Size(110, 18)
        Me.lblPeopleVis.TabIndex = 6
        Me.lblPeopleVis.Text = "Besuchte Personen"
        Me.lblPeopleVis.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPurpose
        '
        Me.lblPurpose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPurpose.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblPurpose.Location = New System.Drawing.Point(19, 88)
        Me.lblPurpose.Name = "lblPurpose"
        Me.lblPurpose.Size = New System.Drawing.Size(110, 18)
        Me.lblPurpose.TabIndex = 5
        Me.lblPurpose.Text = "Reisezweck"
        Me.lblPurpose.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtpDLEnd
        '
        Me.dtpDLEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDLEnd.Location = New System.Drawing.Point(135, 55)
        Me.dtpDLEnd.Name = "dtpDLEnd"
        Me.dtpDLEnd.Size = New System.Drawing.Size(145, 20)
        Me.dtpDLEnd.TabIndex = 4
        '
        'dtpDLStart
        '
        Me.dtpDLStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDLStart.Location = New System.Drawing.Point(135, 22)
        Me.dtpDLStart.Name = "dtpDLStart"
        Me.dtpDLStart.Size = New System.Drawing.Size(145, 20)
        Me.dtpDLStart.TabIndex = 0
        '
        'lblDLEnd
        '
        Me.lblDLEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLEnd.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDLEnd.Location = New System.Drawing.Point(93, 57)
        Me.lblDLEnd.Name = "lblDLEnd"
        Me.lblDLEnd.Size = New System.Drawing.Size(36, 13)
        Me.lblDLEnd.TabIndex = 1
        Me.lblDLEnd.Text = "Ende"
        Me.lblDLEnd.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDLStart
        '
        Me.lblDLStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLStart.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDLStart.Location = New System.Drawing.Point(95, 25)
        Me.lblDLStart.Name = "lblDLStart"
        Me.lblDLStart.Size = New System.Drawing.Size(34, 13)
        Me.lblDLStart.TabIndex = 0
        Me.lblDLStart.Text = "Start"
        Me.lblDLStart.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dgvDLTable
        '
        Me.dgvDLTable.AllowUserToAddRows = False
        Me.dgvDLTable.AllowUserToDeleteRows = False
        Me.dgvDLTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDLTable.Location = New System.Drawing.Point(2, 237)
        Me.dgvDLTable.Name = "dgvDLTable"
        Me.dgvDLTable.ReadOnly = True
        Me.dgvDLTable.RowHeadersVisible = False
        Me.dgvDLTable.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDLTable.Size = New System.Drawing.Size(639, 215)
        Me.dgvDLTable.TabIndex = 2
        Me.dgvDLTable.TabStop = False
        '
        'cmnHeader
        '
        Me.cmnHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnResetColWidth})
        Me.cmnHeader.Name = "cmnHeader"
        Me.cmnHeader.ShowImageMargin = False
        Me.cmnHeader.Size = New System.Drawing.Size(190, 26)
        '
        'cmnResetColWidth
        '
        Me.cmnResetColWidth.Name = "cmnResetColWidth"
        Me.cmnResetColWidth.Size = New System.Drawing.Size(189, 22)
        Me.cmnResetColWidth.Text = "Spaltenbreite zurücksetzen"
        '
        'btnItemDown
        '
        Me.btnItemDown.BackgroundImage = CType(resources.GetObject("btnItemDown.BackgroundImage"), System.Drawing.Image)
        Me.btnItemDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnItemDown.Location = New System.Drawing.Point(1, 460)
        Me.btnItemDown.Name = "btnItemDown"
        Me.btnItemDown.Size = New System.Drawing.Size(30, 15)
        Me.btnItemDown.TabIndex = 3
        Me.btnItemDown.UseVisualStyleBackColor = True
        '
        'btnItemUp
        '
        Me.btnItemUp.BackgroundImage = CType(resources.GetObject("btnItemUp.BackgroundImage"), System.Drawing.Image)
        Me.btnItemUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnItemUp.Location = New System.Drawing.Point(35, 460)
        Me.btnItemUp.Name = "btnItemUp"
        Me.btnItemUp.Size = New System.Drawing.Size(30, 15)
        Me.btnItemUp.TabIndex = 4
        Me.btnItemUp.UseVisualStyleBackColor = True
        '
        'lblSummary
        '
        Me.lblSummary.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSummary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSummary.Location = New System.Drawing.Point(137, 455)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(504, 20)
        Me.lblSummary.TabIndex = 5
        Me.lblSummary.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'spcPrintDriverLog
        '
        Me.spcPrintDriverLog.Location = New System.Drawing.Point(283, 4)
        Me.spcPrintDriverLog.Name = "spcPrintDriverLog"
        '
        'spcPrintDriverLog.Panel1
        '
        Me.spcPrintDriverLog.Panel1.BackgroundImage = CType(resources.GetObject("spcPrintDriverLog.Panel1.BackgroundImage"), System.Drawing.Image)
        Me.spcPrintDriverLog.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.spcPrintDriverLog.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spcPrintDriverLog.Panel1MinSize = 30
        '
        'spcPrintDriverLog.Panel2
        '
        Me.spcPrintDriverLog.Panel2.BackgroundImage = CType(resources.GetObject("spcPrintDriverLog.Panel2.BackgroundImage"), System.Drawing.Image)
        Me.spcPrintDriverLog.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.spcPrintDriverLog.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spcPrintDriverLog.Panel2MinSize = 30
        Me.spcPrintDriverLog.Size = New System.Drawing.Size(64, 30)
        Me.spcPrintDriverLog.SplitterDistance = 30
        Me.spcPrintDriverLog.TabIndex = 13
        Me.spcPrintDriverLog.Visible = False
        '
        'frmDriverLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(644, 478)
        Me.Controls.Add(Me.lblSummary)
        Me.Controls.Add(Me.btnItemUp)
        Me.Controls.Add(Me.dgvDLTable)
        Me.Controls.Add(Me.btnItemDown)
        Me.Controls.Add(Me.grpNewEntry)
        Me.Controls.Add(Me.tabDLMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDriverLog"
        Me.Text = "Fahrtenbuch"
        Me.tabDLMenu.ResumeLayout(False)
        Me.tabHome.ResumeLayout(False)
        Me.tabTools.ResumeLayout(False)
        Me.grpNewEntry.ResumeLayout(False)
        Me.grpNewEntry.PerformLayout()
        CType(Me.dgvDLTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnHeader.ResumeLayout(False)
        CType(Me.spcPrintDriverLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcPrintDriverLog.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
