Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tabOptions = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.chkCarryOverFixCost = New System.Windows.Forms.CheckBox()
        Me.btnDeleteNotes = New System.Windows.Forms.Button()
        Me.chkSaveNotes = New System.Windows.Forms.CheckBox()
        Me.cmbLanguage = New System.Windows.Forms.ComboBox()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.grpCateg = New System.Windows.Forms.GroupBox()
        Me.btnCategUp = New System.Windows.Forms.Button()
        Me.btnCategDown = New System.Windows.Forms.Button()
        Me.btnCategABC = New System.Windows.Forms.Button()
        Me.btnDeleteCateg = New System.Windows.Forms.Button()
        Me.btnChangeCateg = New System.Windows.Forms.Button()
        Me.btnAddCateg = New System.Windows.Forms.Button()
        Me.lstCateg = New System.Windows.Forms.ListBox()
        Me.tabVehicles = New System.Windows.Forms.TabPage()
        Me.dgvVehicles = New System.Windows.Forms.DataGridView()
        Me.btnVehRemove = New System.Windows.Forms.Button()
        Me.btnVehChange = New System.Windows.Forms.Button()
        Me.grpNewVehicle = New System.Windows.Forms.GroupBox()
        Me.btnNewVehAdd = New System.Windows.Forms.Button()
        Me.txtNewVehLastServ = New System.Windows.Forms.TextBox()
        Me.lblNewVehLastServ = New System.Windows.Forms.Label()
        Me.lblNewVehServInterv = New System.Windows.Forms.Label()
        Me.txtNewVehServiceMil = New System.Windows.Forms.TextBox()
        Me.chkNewVehService = New System.Windows.Forms.CheckBox()
        Me.lblNewVehMileage = New System.Windows.Forms.Label()
        Me.txtNewVehMil = New System.Windows.Forms.TextBox()
        Me.txtNewVehName = New System.Windows.Forms.TextBox()
        Me.lblNewVehName = New System.Windows.Forms.Label()
        Me.tabCurrencies = New System.Windows.Forms.TabPage()
        Me.lblCurrDefCurr = New System.Windows.Forms.Label()
        Me.grpCurr = New System.Windows.Forms.GroupBox()
        Me.btnCurrChange = New System.Windows.Forms.Button()
        Me.lnkExchange = New System.Windows.Forms.LinkLabel()
        Me.lstCurr = New System.Windows.Forms.ListBox()
        Me.lblCurrOverview = New System.Windows.Forms.Label()
        Me.btnCurrRemove = New System.Windows.Forms.Button()
        Me.btnCurrAdd = New System.Windows.Forms.Button()
        Me.lblEur = New System.Windows.Forms.Label()
        Me.txtCurrFact = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCurrFact = New System.Windows.Forms.Label()
        Me.txtCurrName = New System.Windows.Forms.TextBox()
        Me.lblCurrName = New System.Windows.Forms.Label()
        Me.cmbCurrDefCurr = New System.Windows.Forms.ComboBox()
        Me.tabDriverLog = New System.Windows.Forms.TabPage()
        Me.nudDLSelectedDigits = New System.Windows.Forms.NumericUpDown()
        Me.lblDLSelectedDigits = New System.Windows.Forms.Label()
        Me.chkDLAutoSelectDigits = New System.Windows.Forms.CheckBox()
        Me.cmbDLTimeFormat = New System.Windows.Forms.ComboBox()
        Me.lblDLTimeFormat = New System.Windows.Forms.Label()
        Me.grpDLCateg = New System.Windows.Forms.GroupBox()
        Me.btnDLReset = New System.Windows.Forms.Button()
        Me.btnDLChange = New System.Windows.Forms.Button()
        Me.lstDLCateg = New System.Windows.Forms.ListBox()
        Me.tabUnits = New System.Windows.Forms.TabPage()
        Me.btnUNReset = New System.Windows.Forms.Button()
        Me.cmbUNConsumption = New System.Windows.Forms.ComboBox()
        Me.lblUNConsumption = New System.Windows.Forms.Label()
        Me.cmbUNFuelAmount = New System.Windows.Forms.ComboBox()
        Me.lblUNFuelAmount = New System.Windows.Forms.Label()
        Me.cmbUNMileage = New System.Windows.Forms.ComboBox()
        Me.lblUNMilegae = New System.Windows.Forms.Label()
        Me.imgOptions = New System.Windows.Forms.ImageList(Me.components)
        Me.cmnOptVehHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnResetColWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabOptions.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.grpCateg.SuspendLayout()
        Me.tabVehicles.SuspendLayout()
        CType(Me.dgvVehicles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNewVehicle.SuspendLayout()
        Me.tabCurrencies.SuspendLayout()
        Me.grpCurr.SuspendLayout()
        Me.tabDriverLog.SuspendLayout()
        CType(Me.nudDLSelectedDigits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDLCateg.SuspendLayout()
        Me.tabUnits.SuspendLayout()
        Me.cmnOptVehHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(434, 302)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(340, 302)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.tabGeneral)
        Me.tabOptions.Controls.Add(Me.tabVehicles)
        Me.tabOptions.Controls.Add(Me.tabCurrencies)
        Me.tabOptions.Controls.Add(Me.tabDriverLog)
        Me.tabOptions.Controls.Add(Me.tabUnits)
        Me.tabOptions.Location = New System.Drawing.Point(4, 12)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(522, 284)
        Me.tabOptions.TabIndex = 2
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.chkCarryOverFixCost)
        Me.tabGeneral.Controls.Add(Me.btnDeleteNotes)
        Me.tabGeneral.Controls.Add(Me.chkSaveNotes)
        Me.tabGeneral.Controls.Add(Me.cmbLanguage)
        Me.tabGeneral.Controls.Add(Me.lblLanguage)
        Me.tabGeneral.Controls.Add(Me.grpCateg)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(514, 258)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "Allgemein"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'chkCarryOverFixCost
        '
        Me.chkCarryOverFixCost.AutoSize = True
        Me.chkCarryOverFixCost.Location = New System.Drawing.Point(15, 193)
        Me.chkCarryOverFixCost.Name = "chkCarryOverFixCost"
        Me.chkCarryOverFixCost.Size = New System.Drawing.Size(264, 17)
        Me.chkCarryOverFixCost.TabIndex = 14
        Me.chkCarryOverFixCost.Text = "Fixe Kosten wahlweise automatisch übernehmen..."
        Me.chkCarryOverFixCost.UseVisualStyleBackColor = True
        '
        'btnDeleteNotes
        '
        Me.btnDeleteNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteNotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDeleteNotes.Location = New System.Drawing.Point(323, 158)
        Me.btnDeleteNotes.Name = "btnDeleteNotes"
        Me.btnDeleteNotes.Size = New System.Drawing.Size(88, 24)
        Me.btnDeleteNotes.TabIndex = 13
        Me.btnDeleteNotes.Text = "Zurücksetzen"
        Me.btnDeleteNotes.UseVisualStyleBackColor = True
        '
        'chkSaveNotes
        '
        Me.chkSaveNotes.AutoSize = True
        Me.chkSaveNotes.Location = New System.Drawing.Point(15, 163)
        Me.chkSaveNotes.Name = "chkSaveNotes"
        Me.chkSaveNotes.Size = New System.Drawing.Size(292, 17)
        Me.chkSaveNotes.TabIndex = 12
        Me.chkSaveNotes.Text = "Bemerkungen speichern und automatisch vorschlagen..."
        Me.chkSaveNotes.UseVisualStyleBackColor = True
        '
        'cmbLanguage
        '
        Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.Location = New System.Drawing.Point(96, 8)
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(137, 21)
        Me.cmbLanguage.TabIndex = 11
        '
        'lblLanguage
        '
        Me.lblLanguage.AutoSize = True
        Me.lblLanguage.Location = New System.Drawing.Point(12, 11)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(47, 13)
        Me.lblLanguage.TabIndex = 10
        Me.lblLanguage.Text = "Sprache"
        '
        'grpCateg
        '
        Me.grpCateg.Controls.Add(Me.btnCategUp)
        Me.grpCateg.Controls.Add(Me.btnCategDown)
        Me.grpCateg.Controls.Add(Me.btnCategABC)
        Me.grpCateg.Controls.Add(Me.btnDeleteCateg)
        Me.grpCateg.Controls.Add(Me.btnChangeCateg)
        Me.grpCateg.Controls.Add(Me.btnAddCateg)
        Me.grpCateg.Controls.Add(Me.lstCateg)
        Me.grpCateg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCateg.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpCateg.Location = New System.Drawing.Point(7, 46)
        Me.grpCateg.Name = "grpCateg"
        Me.grpCateg.Size = New System.Drawing.Size(502, 106)
        Me.grpCateg.TabIndex = 9
        Me.grpCateg.TabStop = False
        Me.grpCateg.Text = "Kategorien"
        '
        'btnCategUp
        '
        Me.btnCategUp.BackgroundImage = CType(resources.GetObject("btnCategUp.BackgroundImage"), System.Drawing.Image)
        Me.btnCategUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCategUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCategUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCategUp.Location = New System.Drawing.Point(232, 46)
        Me.btnCategUp.Name = "btnCategUp"
        Me.btnCategUp.Size = New System.Drawing.Size(30, 24)
        Me.btnCategUp.TabIndex = 16
        Me.btnCategUp.UseVisualStyleBackColor = True
        '
        'btnCategDown
        '
        Me.btnCategDown.BackgroundImage = CType(resources.GetObject("btnCategDown.BackgroundImage"), System.Drawing.Image)
        Me.btnCategDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCategDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCategDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCategDown.Location = New System.Drawing.Point(232, 74)
        Me.btnCategDown.Name = "btnCategDown"
        Me.btnCategDown.Size = New System.Drawing.Size(30, 24)
        Me.btnCategDown.TabIndex = 15
        Me.btnCategDown.UseVisualStyleBackColor = True
        '
        'btnCategABC
        '
        Me.btnCategABC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCategABC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCategABC.Location = New System.Drawing.Point(232, 16)
        Me.btnCategABC.Name = "btnCategABC"
        Me.btnCategABC.Size = New System.Drawing.Size(30, 24)
        Me.btnCategABC.TabIndex = 14
        Me.btnCategABC.UseVisualStyleBackColor = True
        '
        'btnDeleteCateg
        '
        Me.btnDeleteCateg.BackgroundImage = CType(resources.GetObject("btnDeleteCateg.BackgroundImage"), System.Drawing.Image)
        Me.btnDeleteCateg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDeleteCateg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteCateg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDeleteCateg.Location = New System.Drawing.Point(316, 74)
        Me.btnDeleteCateg.Name = "btnDeleteCateg"
        Me.btnDeleteCateg.Size = New System.Drawing.Size(24, 24)
        Me.btnDeleteCateg.TabIndex = 13
        Me.btnDeleteCateg.UseVisualStyleBackColor = True
        '
        'btnChangeCateg
        '
        Me.btnChangeCateg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChangeCateg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnChangeCateg.Location = New System.Drawing.Point(316, 46)
        Me.btnChangeCateg.Name = "btnChangeCateg"
        Me.btnChangeCateg.Size = New System.Drawing.Size(88, 24)
        Me.btnChangeCateg.TabIndex = 12
        Me.btnChangeCateg.Text = "Ӓndern"
        Me.btnChangeCateg.UseVisualStyleBackColor = True
        '
        'btnAddCateg
        '
        Me.btnAddCateg.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnAddCateg.Location = New System.Drawing.Point(316, 16)
        Me.btnAddCateg.Name = "btnAddCateg"
        Me.btnAddCateg.Size = New System.Drawing.Size(88, 24)
        Me.btnAddCateg.TabIndex = 11
        Me.btnAddCateg.Text = "Hinzufügen"
        Me.btnAddCateg.UseVisualStyleBackColor = True
        '
        'lstCateg
        '
        Me.lstCateg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCateg.FormattingEnabled = True
        Me.lstCateg.Location = New System.Drawing.Point(89, 16)
        Me.lstCateg.Name = "lstCateg"
        Me.lstCateg.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstCateg.Size = New System.Drawing.Size(137, 82)
        Me.lstCateg.TabIndex = 9
        '
        'tabVehicles
        '
        Me.tabVehicles.Controls.Add(Me.dgvVehicles)
        Me.tabVehicles.Controls.Add(Me.btnVehRemove)
        Me.tabVehicles.Controls.Add(Me.btnVehChange)
        Me.tabVehicles.Controls.Add(Me.grpNewVehicle)
        Me.tabVehicles.Location = New System.Drawing.Point(4, 22)
        Me.tabVehicles.Name = "tabVehicles"
        Me.tabVehicles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVehicles.Size = New System.Drawing.Size(514, 258)
        Me.tabVehicles.TabIndex = 1
        Me.tabVehicles.Text = "Fahrzeuge"
        Me.tabVehicles.UseVisualStyleBackColor = True
        '
        'dgvVehicles
        '
        Me.dgvVehicles.AllowUserToAddRows = False
        Me.dgvVehicles.AllowUserToDeleteRows = False
        Me.dgvVehicles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVehicles.Location = New System.Drawing.Point(267, 11)
        Me.dgvVehicles.Name = "dgvVehicles"
        Me.dgvVehicles.ReadOnly = True
        Me.dgvVehicles.RowHeadersVisible = False
        Me.dgvVehicles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVehicles.Size = New System.Drawing.Size(241, 168)
        Me.dgvVehicles.TabIndex = 15
        '
        'btnVehRemove
        '
        Me.btnVehRemove.BackgroundImage = CType(resources.GetObject("btnVehRemove.BackgroundImage"), System.Drawing.Image)
        Me.btnVehRemove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnVehRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVehRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVehRemove.Location = New System.Drawing.Point(484, 198)
        Me.btnVehRemove.Name = "btnVehRemove"
        Me.btnVehRemove.Size = New System.Drawing.Size(24, 24)
        Me.btnVehRemove.TabIndex = 14
        Me.btnVehRemove.TabStop = False
        '
        'btnVehChange
        '
        Me.btnVehChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVehChange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVehChange.Location = New System.Drawing.Point(390, 198)
        Me.btnVehChange.Name = "btnVehChange"
        Me.btnVehChange.Size = New System.Drawing.Size(88, 24)
        Me.btnVehChange.TabIndex = 13
        Me.btnVehChange.Text = "Ӓndern"
        '
        'grpNewVehicle
        '
        Me.grpNewVehicle.Controls.Add(Me.btnNewVehAdd)
        Me.grpNewVehicle.Controls.Add(Me.txtNewVehLastServ)
        Me.grpNewVehicle.Controls.Add(Me.lblNewVehLastServ)
        Me.grpNewVehicle.Controls.Add(Me.lblNewVehServInterv)
        Me.grpNewVehicle.Controls.Add(Me.txtNewVehServiceMil)
        Me.grpNewVehicle.Controls.Add(Me.chkNewVehService)
        Me.grpNewVehicle.Controls.Add(Me.lblNewVehMileage)
        Me.grpNewVehicle.Controls.Add(Me.txtNewVehMil)
        Me.grpNewVehicle.Controls.Add(Me.txtNewVehName)
        Me.grpNewVehicle.Controls.Add(Me.lblNewVehName)
        Me.grpNewVehicle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpNewVehicle.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpNewVehicle.Location = New System.Drawing.Point(6, 11)
        Me.grpNewVehicle.Name = "grpNewVehicle"
        Me.grpNewVehicle.Size = New System.Drawing.Size(240, 221)
        Me.grpNewVehicle.TabIndex = 0
        Me.grpNewVehicle.TabStop = False
        Me.grpNewVehicle.Text = "Neues Fahrzeug..."
        '
        'btnNewVehAdd
        '
        Me.btnNewVehAdd.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnNewVehAdd.Location = New System.Drawing.Point(137, 187)
        Me.btnNewVehAdd.Name = "btnNewVehAdd"
        Me.btnNewVehAdd.Size = New System.Drawing.Size(88, 24)
        Me.btnNewVehAdd.TabIndex = 12
        Me.btnNewVehAdd.Text = "Hinzufügen"
        Me.btnNewVehAdd.UseVisualStyleBackColor = True
        '
        'txtNewVehLastServ
        '
        Me.txtNewVehLastServ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewVehLastServ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewVehLastServ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNewVehLastServ.Location = New System.Drawing.Point(133, 118)
        Me.txtNewVehLastServ.Name = "txtNewVehLastServ"
        Me.txtNewVehLastServ.Size = New System.Drawing.Size(92, 20)
        Me.txtNewVehLastServ.TabIndex = 2
        Me.txtNewVehLastServ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNewVehLastServ
        '
        Me.lblNewVehLastServ.AutoSize = True
        Me.lblNewVehLastServ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewVehLastServ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNewVehLastServ.Location = New System.Drawing.Point(28, 120)
        Me.lblNewVehLastServ.Name = "lblNewVehLastServ"
        Me.lblNewVehLastServ.Size = New System.Drawing.Size(101, 13)
        Me.lblNewVehLastServ.TabIndex = 8
        Me.lblNewVehLastServ.Text = "Letzter Service (km)"
        '
        'lblNewVehServInterv
        '
        Me.lblNewVehServInterv.AutoSize = True
        Me.lblNewVehServInterv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewVehServInterv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNewVehServInterv.Location = New System.Drawing.Point(28, 150)
        Me.lblNewVehServInterv.Name = "lblNewVehServInterv"
        Me.lblNewVehServInterv.Size = New System.Drawing.Size(67, 13)
        Me.lblNewVehServInterv.TabIndex = 7
        Me.lblNewVehServInterv.Text = "Intervall (km)"
        '
        'txtNewVehServiceMil
        '
        Me.txtNewVehServiceMil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewVehServiceMil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewVehServiceMil.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNewVehServiceMil.Location = New System.Drawing.Point(155, 148)
        Me.txtNewVehServiceMil.Name = "txtNewVehServiceMil"
        Me.txtNewVehServiceMil.Size = New System.Drawing.Size(70, 20)
        Me.txtNewVehServiceMil.TabIndex = 3
        Me.txtNewVehServiceMil.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkNewVehService
        '
        Me.chkNewVehService.AutoSize = True
        Me.chkNewVehService.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNewVehService.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNewVehService.Location = New System.Drawing.Point(11, 88)
        Me.chkNewVehService.Name = "chkNewVehService"
        Me.chkNewVehService.Size = New System.Drawing.Size(110, 17)
        Me.chkNewVehService.TabIndex = 5
        Me.chkNewVehService.TabStop = False
        Me.chkNewVehService.Text = "Mitteilung Service"
        Me.chkNewVehService.UseVisualStyleBackColor = True
        '
        'lblNewVehMileage
        '
        Me.lblNewVehMileage.AutoSize = True
        Me.lblNewVehMileage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewVehMileage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNewVehMileage.Location = New System.Drawing.Point(8, 55)
        Me.lblNewVehMileage.Name = "lblNewVehMileage"
        Me.lblNewVehMileage.Size = New System.Drawing.Size(52, 13)
        Me.lblNewVehMileage.TabIndex = 4
        Me.lblNewVehMileage.Text = "km-Stand"
        '
        'txtNewVehMil
        '
        Me.txtNewVehMil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewVehMil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewVehMil.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNewVehMil.Location = New System.Drawing.Point(133, 53)
        Me.txtNewVehMil.Name = "txtNewVehMil"
        Me.txtNewVehMil.Size = New System.Drawing.Size(92, 20)
        Me.txtNewVehMil.TabIndex = 1
        Me.txtNewVehMil.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNewVehName
        '
        Me.txtNewVehName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewVehName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewVehName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNewVehName.Location = New System.Drawing.Point(109, 25)
        Me.txtNewVehName.Name = "txtNewVehName"
        Me.txtNewVehName.Size = New System.Drawing.Size(116, 20)
        Me.txtNewVehName.TabIndex = 0
        '
        'lblNewVehName
        '
        Me.lblNewVehName.AutoSize = True
        Me.lblNewVehName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewVehName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNewVehName.Location = New System.Drawing.Point(8, 27)
        Me.lblNewVehName.Name = "lblNewVehName"
        Me.lblNewVehName.Size = New System.Drawing.Size(35, 13)
        Me.lblNewVehName.TabIndex = 0
        Me.lblNewVehName.Text = "Name"
        '
        'tabCurrencies
        '
        Me.tabCurrencies.Controls.Add(Me.lblCurrDefCurr)
        Me.tabCurrencies.Controls.Add(Me.grpCurr)
        Me.tabCurrencies.Controls.Add(Me.cmbCurrDefCurr)
        Me.tabCurrencies.Location = New System.Drawing.Point(4, 22)
        Me.tabCurrencies.Name = "tabCurrencies"
        Me.tabCurrencies.Size = New System.Drawing.Size(514, 258)
        Me.tabCurrencies.TabIndex = 2
        Me.tabCurrencies.Text = "Wӓhrungen"
        Me.tabCurrencies.UseVisualStyleBackColor = True
        '
        'lblCurrDefCurr
        '
        Me.lblCurrDefCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrDefCurr.Location = New System.Drawing.Point(12, 11)
        Me.lblCurrDefCurr.Name = "lblCurrDefCurr"
        Me.lblCurrDefCurr.Size = New System.Drawing.Size(112, 21)
        Me.lblCurrDefCurr.TabIndex = 7
        Me.lblCurrDefCurr.Text = "Standardwährung"
        '
        'grpCurr
        '
        Me.grpCurr.Controls.Add(Me.btnCurrChange)
        Me.grpCurr.Controls.Add(Me.lnkExchange)
        Me.grpCurr.Controls.Add(Me.lstCurr)
        Me.grpCurr.Controls.Add(Me.lblCurrOverview)
        Me.grpCurr.Controls.Add(Me.btnCurrRemove)
        Me.grpCurr.Controls.Add(Me.btnCurrAdd)
        Me.grpCurr.Controls.Add(Me.lblEur)
        Me.grpCurr.Controls.Add(Me.txtCurrFact)
        Me.grpCurr.Controls.Add(Me.Label7)
        Me.grpCurr.Controls.Add(Me.lblCurrFact)
        Me.grpCurr.Controls.Add(Me.txtCurrName)
        Me.grpCurr.Controls.Add(Me.lblCurrName)
        Me.grpCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCurr.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpCurr.Location = New System.Drawing.Point(7, 43)
        Me.grpCurr.Name = "grpCurr"
        Me.grpCurr.Size = New System.Drawing.Size(502, 195)
        Me.grpCurr.TabIndex = 8
        Me.grpCurr.TabStop = False
        Me.grpCurr.Text = "Währung hinzufügen / entfernen"
        '
        'btnCurrChange
        '
        Me.btnCurrChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCurrChange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCurrChange.Location = New System.Drawing.Point(136, 122)
        Me.btnCurrChange.Name = "btnCurrChange"
        Me.btnCurrChange.Size = New System.Drawing.Size(88, 24)
        Me.btnCurrChange.TabIndex = 12
        Me.btnCurrChange.Text = "Ӓndern"
        '
        'lnkExchange
        '
        Me.lnkExchange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkExchange.Location = New System.Drawing.Point(133, 176)
        Me.lnkExchange.Name = "lnkExchange"
        Me.lnkExchange.Size = New System.Drawing.Size(417, 17)
        Me.lnkExchange.TabIndex = 11
        Me.lnkExchange.TabStop = True
        Me.lnkExchange.Text = "aktuelle Umrechnungskurse aus dem Internet (www.google.de)"
        '
        'lstCurr
        '
        Me.lstCurr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstCurr.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCurr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lstCurr.ItemHeight = 14
        Me.lstCurr.Location = New System.Drawing.Point(283, 32)
        Me.lstCurr.Name = "lstCurr"
        Me.lstCurr.Size = New System.Drawing.Size(160, 100)
        Me.lstCurr.TabIndex = 4
        '
        'lblCurrOverview
        '
        Me.lblCurrOverview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCurrOverview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrOverview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrOverview.Location = New System.Drawing.Point(283, 152)
        Me.lblCurrOverview.Name = "lblCurrOverview"
        Me.lblCurrOverview.Size = New System.Drawing.Size(160, 24)
        Me.lblCurrOverview.TabIndex = 9
        '
        'btnCurrRemove
        '
        Me.btnCurrRemove.BackgroundImage = CType(resources.GetObject("btnCurrRemove.BackgroundImage"), System.Drawing.Image)
        Me.btnCurrRemove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCurrRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCurrRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCurrRemove.Location = New System.Drawing.Point(136, 152)
        Me.btnCurrRemove.Name = "btnCurrRemove"
        Me.btnCurrRemove.Size = New System.Drawing.Size(24, 24)
        Me.btnCurrRemove.TabIndex = 5
        Me.btnCurrRemove.TabStop = False
        '
        'btnCurrAdd
        '
        Me.btnCurrAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCurrAdd.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnCurrAdd.Location = New System.Drawing.Point(136, 90)
        Me.btnCurrAdd.Name = "btnCurrAdd"
        Me.btnCurrAdd.Size = New System.Drawing.Size(88, 24)
        Me.btnCurrAdd.TabIndex = 3
        Me.btnCurrAdd.Text = "Hinzufügen"
        '
        'lblEur
        '
        Me.lblEur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEur.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblEur.Location = New System.Drawing.Point(224, 63)
        Me.lblEur.Name = "lblEur"
        Me.lblEur.Size = New System.Drawing.Size(53, 24)
        Me.lblEur.TabIndex = 5
        Me.lblEur.Text = "EUR)"
        '
        'txtCurrFact
        '
        Me.txtCurrFact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurrFact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrFact.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCurrFact.Location = New System.Drawing.Point(160, 60)
        Me.txtCurrFact.Name = "txtCurrFact"
        Me.txtCurrFact.Size = New System.Drawing.Size(64, 20)
        Me.txtCurrFact.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label7.Location = New System.Drawing.Point(144, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(19, 24)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "(="
        '
        'lblCurrFact
        '
        Me.lblCurrFact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrFact.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrFact.Location = New System.Drawing.Point(8, 62)
        Me.lblCurrFact.Name = "lblCurrFact"
        Me.lblCurrFact.Size = New System.Drawing.Size(120, 24)
        Me.lblCurrFact.TabIndex = 2
        Me.lblCurrFact.Text = "Umrechnungsfaktor"
        '
        'txtCurrName
        '
        Me.txtCurrName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurrName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCurrName.Location = New System.Drawing.Point(160, 32)
        Me.txtCurrName.Name = "txtCurrName"
        Me.txtCurrName.Size = New System.Drawing.Size(64, 20)
        Me.txtCurrName.TabIndex = 1
        '
        'lblCurrName
        '
        Me.lblCurrName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrName.Location = New System.Drawing.Point(8, 33)
        Me.lblCurrName.Name = "lblCurrName"
        Me.lblCurrName.Size = New System.Drawing.Size(120, 24)
        Me.lblCurrName.TabIndex = 0
        Me.lblCurrName.Text = "Name (Kurzzeichen)"
        '
        'cmbCurrDefCurr
        '
        Me.cmbCurrDefCurr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCurrDefCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCurrDefCurr.Location = New System.Drawing.Point(167, 8)
        Me.cmbCurrDefCurr.Name = "cmbCurrDefCurr"
        Me.cmbCurrDefCurr.Size = New System.Drawing.Size(82, 21)
        Me.cmbCurrDefCurr.TabIndex = 6
        '
        'tabDriverLog
        '
        Me.tabDriverLog.Controls.Add(Me.nudDLSelectedDigits)
        Me.tabDriverLog.Controls.Add(Me.lblDLSelectedDigits)
        Me.tabDriverLog.Controls.Add(Me.chkDLAutoSelectDigits)
        Me.tabDriverLog.Controls.Add(Me.cmbDLTimeFormat)
        Me.tabDriverLog.Controls.Add(Me.lblDLTimeFormat)
        Me.tabDriverLog.Controls.Add(Me.grpDLCateg)
        Me.tabDriverLog.Location = New System.Drawing.Point(4, 22)
        Me.tabDriverLog.Name = "tabDriverLog"
        Me.tabDriverLog.Size = New System.Drawing.Size(514, 258)
        Me.tabDriverLog.TabIndex = 3
        Me.tabDriverLog.Text = "Fahrtenbuch"
        Me.tabDriverLog.UseVisualStyleBackColor = True
        '
        'nudDLSelectedDigits
        '
        Me.nudDLSelectedDigits.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudDLSelectedDigits.Location = New System.Drawing.Point(195, 170)
        Me.nudDLSelectedDigits.Name = "nudDLSelectedDigits"
        Me.nudDLSelectedDigits.Size = New System.Drawing.Size(34, 20)
        Me.nudDLSelectedDigits.TabIndex = 17
        '
        'lblDLSelectedDigits
        '
        Me.lblDLSelectedDigits.AutoSize = True
        Me.lblDLSelectedDigits.Location = New System.Drawing.Point(28, 172)
        Me.lblDLSelectedDigits.Name = "lblDLSelectedDigits"
        Me.lblDLSelectedDigits.Size = New System.Drawing.Size(145, 13)
        Me.lblDLSelectedDigits.TabIndex = 16
        Me.lblDLSelectedDigits.Text = "Feste Anzahl selktierter Digits"
        '
        'chkDLAutoSelectDigits
        '
        Me.chkDLAutoSelectDigits.AutoSize = True
        Me.chkDLAutoSelectDigits.Location = New System.Drawing.Point(11, 147)
        Me.chkDLAutoSelectDigits.Name = "chkDLAutoSelectDigits"
        Me.chkDLAutoSelectDigits.Size = New System.Drawing.Size(313, 17)
        Me.chkDLAutoSelectDigits.TabIndex = 15
        Me.chkDLAutoSelectDigits.Text = "Anzahl selektierter Digits im km-Stand automatisch ermitteln..."
        Me.chkDLAutoSelectDigits.UseVisualStyleBackColor = True
        '
        'cmbDLTimeFormat
        '
        Me.cmbDLTimeFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDLTimeFormat.FormattingEnabled = True
        Me.cmbDLTimeFormat.Location = New System.Drawing.Point(92, 110)
        Me.cmbDLTimeFormat.Name = "cmbDLTimeFormat"
        Me.cmbDLTimeFormat.Size = New System.Drawing.Size(81, 21)
        Me.cmbDLTimeFormat.TabIndex = 14
        '
        'lblDLTimeFormat
        '
        Me.lblDLTimeFormat.AutoSize = True
        Me.lblDLTimeFormat.Location = New System.Drawing.Point(8, 113)
        Me.lblDLTimeFormat.Name = "lblDLTimeFormat"
        Me.lblDLTimeFormat.Size = New System.Drawing.Size(54, 13)
        Me.lblDLTimeFormat.TabIndex = 13
        Me.lblDLTimeFormat.Text = "Zeitformat"
        '
        'grpDLCateg
        '
        Me.grpDLCateg.Controls.Add(Me.btnDLReset)
        Me.grpDLCateg.Controls.Add(Me.btnDLChange)
        Me.grpDLCateg.Controls.Add(Me.lstDLCateg)
        Me.grpDLCateg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDLCateg.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpDLCateg.Location = New System.Drawing.Point(3, 13)
        Me.grpDLCateg.Name = "grpDLCateg"
        Me.grpDLCateg.Size = New System.Drawing.Size(502, 86)
        Me.grpDLCateg.TabIndex = 12
        Me.grpDLCateg.TabStop = False
        Me.grpDLCateg.Text = "Kategorien"
        '
        'btnDLReset
        '
        Me.btnDLReset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDLReset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDLReset.Location = New System.Drawing.Point(240, 48)
        Me.btnDLReset.Name = "btnDLReset"
        Me.btnDLReset.Size = New System.Drawing.Size(88, 24)
        Me.btnDLReset.TabIndex = 17
        Me.btnDLReset.Text = "Zurücksetzen"
        Me.btnDLReset.UseVisualStyleBackColor = True
        '
        'btnDLChange
        '
        Me.btnDLChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDLChange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDLChange.Location = New System.Drawing.Point(240, 16)
        Me.btnDLChange.Name = "btnDLChange"
        Me.btnDLChange.Size = New System.Drawing.Size(88, 24)
        Me.btnDLChange.TabIndex = 12
        Me.btnDLChange.Text = "Ӓndern"
        Me.btnDLChange.UseVisualStyleBackColor = True
        '
        'lstDLCateg
        '
        Me.lstDLCateg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDLCateg.FormattingEnabled = True
        Me.lstDLCateg.Location = New System.Drawing.Point(89, 16)
        Me.lstDLCateg.Name = "lstDLCateg"
        Me.lstDLCateg.Size = New System.Drawing.Size(137, 56)
        Me.lstDLCateg.TabIndex = 9
        '
        'tabUnits
        '
        Me.tabUnits.Controls.Add(Me.btnUNReset)
        Me.tabUnits.Controls.Add(Me.cmbUNConsumption)
        Me.tabUnits.Controls.Add(Me.lblUNConsumption)
        Me.tabUnits.Controls.Add(Me.cmbUNFuelAmount)
        Me.tabUnits.Controls.Add(Me.lblUNFuelAmount)
        Me.tabUnits.Controls.Add(Me.cmbUNMileage)
        Me.tabUnits.Controls.Add(Me.lblUNMilegae)
        Me.tabUnits.Location = New System.Drawing.Point(4, 22)
        Me.tabUnits.Name = "tabUnits"
        Me.tabUnits.Size = New System.Drawing.Size(514, 258)
        Me.tabUnits.TabIndex = 4
        Me.tabUnits.Text = "Einheiten"
        Me.tabUnits.UseVisualStyleBackColor = True
        '
        'btnUNReset
        '
        Me.btnUNReset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUNReset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUNReset.Location = New System.Drawing.Point(124, 118)
        Me.btnUNReset.Name = "btnUNReset"
        Me.btnUNReset.Size = New System.Drawing.Size(88, 24)
        Me.btnUNReset.TabIndex = 18
        Me.btnUNReset.Text = "Zurücksetzen"
        Me.btnUNReset.UseVisualStyleBackColor = True
        '
        'cmbUNConsumption
        '
        Me.cmbUNConsumption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUNConsumption.FormattingEnabled = True
        Me.cmbUNConsumption.Location = New System.Drawing.Point(124, 76)
        Me.cmbUNConsumption.Name = "cmbUNConsumption"
        Me.cmbUNConsumption.Size = New System.Drawing.Size(184, 21)
        Me.cmbUNConsumption.TabIndex = 16
        '
        'lblUNConsumption
        '
        Me.lblUNConsumption.AutoSize = True
        Me.lblUNConsumption.Location = New System.Drawing.Point(12, 79)
        Me.lblUNConsumption.Name = "lblUNConsumption"
        Me.lblUNConsumption.Size = New System.Drawing.Size(56, 13)
        Me.lblUNConsumption.TabIndex = 15
        Me.lblUNConsumption.Text = "Verbrauch"
        '
        'cmbUNFuelAmount
        '
        Me.cmbUNFuelAmount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUNFuelAmount.FormattingEnabled = True
        Me.cmbUNFuelAmount.Location = New System.Drawing.Point(124, 42)
        Me.cmbUNFuelAmount.Name = "cmbUNFuelAmount"
        Me.cmbUNFuelAmount.Size = New System.Drawing.Size(127, 21)
        Me.cmbUNFuelAmount.TabIndex = 14
        '
        'lblUNFuelAmount
        '
        Me.lblUNFuelAmount.AutoSize = True
        Me.lblUNFuelAmount.Location = New System.Drawing.Point(12, 45)
        Me.lblUNFuelAmount.Name = "lblUNFuelAmount"
        Me.lblUNFuelAmount.Size = New System.Drawing.Size(81, 13)
        Me.lblUNFuelAmount.TabIndex = 13
        Me.lblUNFuelAmount.Text = "Kraftstoffmenge"
        '
        'cmbUNMileage
        '
        Me.cmbUNMileage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUNMileage.FormattingEnabled = True
        Me.cmbUNMileage.Location = New System.Drawing.Point(124, 8)
        Me.cmbUNMileage.Name = "cmbUNMileage"
        Me.cmbUNMileage.Size = New System.Drawing.Size(127, 21)
        Me.cmbUNMileage.TabIndex = 12
        '
        'lblUNMilegae
        '
        Me.lblUNMilegae.AutoSize = True
        Me.lblUNMilegae.Location = New System.Drawing.Point(12, 11)
        Me.lblUNMilegae.Name = "lblUNMilegae"
        Me.lblUNMilegae.Size = New System.Drawing.Size(65, 13)
        Me.lblUNMilegae.TabIndex = 11
        Me.lblUNMilegae.Text = "Wegstrecke"
        '
        'imgOptions
        '
        Me.imgOptions.ImageStream = CType(resources.GetObject("imgOptions.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgOptions.TransparentColor = System.Drawing.Color.Transparent
        Me.imgOptions.Images.SetKeyName(0, "abc_up.png")
        Me.imgOptions.Images.SetKeyName(1, "abc_down.png")
        '
        'cmnOptVehHeader
        '
        Me.cmnOptVehHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnResetColWidth})
        Me.cmnOptVehHeader.Name = "cmnOptVehHeader"
        Me.cmnOptVehHeader.ShowImageMargin = False
        Me.cmnOptVehHeader.Size = New System.Drawing.Size(199, 26)
        '
        'cmnResetColWidth
        '
        Me.cmnResetColWidth.Name = "cmnResetColWidth"
        Me.cmnResetColWidth.Size = New System.Drawing.Size(198, 22)
        Me.cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(529, 332)
        Me.Controls.Add(Me.tabOptions)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmOptions"
        Me.Text = "Optionen"
        Me.tabOptions.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.grpCateg.ResumeLayout(False)
        Me.tabVehicles.ResumeLayout(False)
        CType(Me.dgvVehicles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNewVehicle.ResumeLayout(False)
        Me.grpNewVehicle.PerformLayout()
        Me.tabCurrencies.ResumeLayout(False)
        Me.grpCurr.ResumeLayout(False)
        Me.grpCurr.PerformLayout()
        Me.tabDriverLog.ResumeLayout(False)
        Me.tabDriverLog.PerformLayout()
        CType(Me.nudDLSelectedDigits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDLCateg.ResumeLayout(False)
        Me.tabUnits.ResumeLayout(False)
        Me.tabUnits.PerformLayout()
        Me.cmnOptVehHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
