<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvaluationOptions
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvaluationOptions))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.tabEvalOptions = New System.Windows.Forms.TabControl
        Me.tabConsumption = New System.Windows.Forms.TabPage
        Me.chkHighlightMinMaxCons = New System.Windows.Forms.CheckBox
        Me.chkShowValuesCons = New System.Windows.Forms.CheckBox
        Me.chkShadowCons = New System.Windows.Forms.CheckBox
        Me.lblMileageCons = New System.Windows.Forms.Label
        Me.lblCostsCons = New System.Windows.Forms.Label
        Me.lblFuelCons = New System.Windows.Forms.Label
        Me.btnMileageCons = New System.Windows.Forms.Button
        Me.picMileageCons = New System.Windows.Forms.PictureBox
        Me.btnCostsCons = New System.Windows.Forms.Button
        Me.picCostsCons = New System.Windows.Forms.PictureBox
        Me.btnConsCons = New System.Windows.Forms.Button
        Me.picConsCons = New System.Windows.Forms.PictureBox
        Me.btnBackgrCons = New System.Windows.Forms.Button
        Me.lblBackgrCons = New System.Windows.Forms.Label
        Me.picBackgrCons = New System.Windows.Forms.PictureBox
        Me.tabOverview = New System.Windows.Forms.TabPage
        Me.grpTypeOverv = New System.Windows.Forms.GroupBox
        Me.chk3DPieOverv = New System.Windows.Forms.CheckBox
        Me.rdbPieChartOverv = New System.Windows.Forms.RadioButton
        Me.rdbColChartOverv = New System.Windows.Forms.RadioButton
        Me.chkShowValuesOverv = New System.Windows.Forms.CheckBox
        Me.lblCategOverv = New System.Windows.Forms.Label
        Me.btnColOverv = New System.Windows.Forms.Button
        Me.dgvColOverv = New System.Windows.Forms.DataGridView
        Me.btnBackgrOverv = New System.Windows.Forms.Button
        Me.lblBackgrOverv = New System.Windows.Forms.Label
        Me.picBackgrOverv = New System.Windows.Forms.PictureBox
        Me.tabComparison = New System.Windows.Forms.TabPage
        Me.chkShowMinMaxComp = New System.Windows.Forms.CheckBox
        Me.btnColComparison = New System.Windows.Forms.Button
        Me.dgvColorComparison = New System.Windows.Forms.DataGridView
        Me.chkShowCategComp = New System.Windows.Forms.CheckBox
        Me.chk3DComp = New System.Windows.Forms.CheckBox
        Me.chkShowValuesComp = New System.Windows.Forms.CheckBox
        Me.btnBackgrComp = New System.Windows.Forms.Button
        Me.lblBackgrComp = New System.Windows.Forms.Label
        Me.picBackgrComp = New System.Windows.Forms.PictureBox
        Me.cdlEvalOptions = New System.Windows.Forms.ColorDialog
        Me.cmnHeaderCons = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnResetColWidth = New System.Windows.Forms.ToolStripMenuItem
        Me.tabPrint = New System.Windows.Forms.TabPage
        Me.rdbPrintNormal = New System.Windows.Forms.RadioButton
        Me.rdbPrintMaximum = New System.Windows.Forms.RadioButton
        Me.picPrintPreview = New System.Windows.Forms.PictureBox
        Me.tabEvalOptions.SuspendLayout()
        Me.tabConsumption.SuspendLayout()
        CType(Me.picMileageCons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCostsCons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picConsCons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBackgrCons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOverview.SuspendLayout()
        Me.grpTypeOverv.SuspendLayout()
        CType(Me.dgvColOverv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBackgrOverv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabComparison.SuspendLayout()
        CType(Me.dgvColorComparison, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBackgrComp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnHeaderCons.SuspendLayout()
        Me.tabPrint.SuspendLayout()
        CType(Me.picPrintPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(132, 280)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(226, 280)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'tabEvalOptions
        '
        Me.tabEvalOptions.Controls.Add(Me.tabConsumption)
        Me.tabEvalOptions.Controls.Add(Me.tabOverview)
        Me.tabEvalOptions.Controls.Add(Me.tabComparison)
        Me.tabEvalOptions.Controls.Add(Me.tabPrint)
        Me.tabEvalOptions.Location = New System.Drawing.Point(3, 6)
        Me.tabEvalOptions.Name = "tabEvalOptions"
        Me.tabEvalOptions.SelectedIndex = 0
        Me.tabEvalOptions.Size = New System.Drawing.Size(315, 268)
        Me.tabEvalOptions.TabIndex = 0
        '
        'tabConsumption
        '
        Me.tabConsumption.Controls.Add(Me.chkHighlightMinMaxCons)
        Me.tabConsumption.Controls.Add(Me.chkShowValuesCons)
        Me.tabConsumption.Controls.Add(Me.chkShadowCons)
        Me.tabConsumption.Controls.Add(Me.lblMileageCons)
        Me.tabConsumption.Controls.Add(Me.lblCostsCons)
        Me.tabConsumption.Controls.Add(Me.lblFuelCons)
        Me.tabConsumption.Controls.Add(Me.btnMileageCons)
        Me.tabConsumption.Controls.Add(Me.picMileageCons)
        Me.tabConsumption.Controls.Add(Me.btnCostsCons)
        Me.tabConsumption.Controls.Add(Me.picCostsCons)
        Me.tabConsumption.Controls.Add(Me.btnConsCons)
        Me.tabConsumption.Controls.Add(Me.picConsCons)
        Me.tabConsumption.Controls.Add(Me.btnBackgrCons)
        Me.tabConsumption.Controls.Add(Me.lblBackgrCons)
        Me.tabConsumption.Controls.Add(Me.picBackgrCons)
        Me.tabConsumption.Location = New System.Drawing.Point(4, 22)
        Me.tabConsumption.Name = "tabConsumption"
        Me.tabConsumption.Padding = New System.Windows.Forms.Padding(3)
        Me.tabConsumption.Size = New System.Drawing.Size(328, 242)
        Me.tabConsumption.TabIndex = 0
        Me.tabConsumption.Text = "Verbrauch / Fahrtstrecke"
        Me.tabConsumption.UseVisualStyleBackColor = True
        '
        'chkHighlightMinMaxCons
        '
        Me.chkHighlightMinMaxCons.AutoSize = True
        Me.chkHighlightMinMaxCons.Location = New System.Drawing.Point(9, 195)
        Me.chkHighlightMinMaxCons.Name = "chkHighlightMinMaxCons"
        Me.chkHighlightMinMaxCons.Size = New System.Drawing.Size(138, 17)
        Me.chkHighlightMinMaxCons.TabIndex = 5
        Me.chkHighlightMinMaxCons.Text = "Min. / Max. markieren..."
        Me.chkHighlightMinMaxCons.UseVisualStyleBackColor = True
        '
        'chkShowValuesCons
        '
        Me.chkShowValuesCons.AutoSize = True
        Me.chkShowValuesCons.Location = New System.Drawing.Point(9, 168)
        Me.chkShowValuesCons.Name = "chkShowValuesCons"
        Me.chkShowValuesCons.Size = New System.Drawing.Size(110, 17)
        Me.chkShowValuesCons.TabIndex = 4
        Me.chkShowValuesCons.Text = "Werte anzeigen..."
        Me.chkShowValuesCons.UseVisualStyleBackColor = True
        '
        'chkShadowCons
        '
        Me.chkShadowCons.AutoSize = True
        Me.chkShadowCons.Location = New System.Drawing.Point(9, 221)
        Me.chkShadowCons.Name = "chkShadowCons"
        Me.chkShadowCons.Size = New System.Drawing.Size(40, 17)
        Me.chkShadowCons.TabIndex = 6
        Me.chkShadowCons.Text = "3D"
        Me.chkShadowCons.UseVisualStyleBackColor = True
        '
        'lblMileageCons
        '
        Me.lblMileageCons.AutoSize = True
        Me.lblMileageCons.Location = New System.Drawing.Point(6, 121)
        Me.lblMileageCons.Name = "lblMileageCons"
        Me.lblMileageCons.Size = New System.Drawing.Size(66, 13)
        Me.lblMileageCons.TabIndex = 14
        Me.lblMileageCons.Text = "Fahrtstrecke"
        '
        'lblCostsCons
        '
        Me.lblCostsCons.AutoSize = True
        Me.lblCostsCons.Location = New System.Drawing.Point(6, 87)
        Me.lblCostsCons.Name = "lblCostsCons"
        Me.lblCostsCons.Size = New System.Drawing.Size(81, 13)
        Me.lblCostsCons.TabIndex = 12
        Me.lblCostsCons.Text = "Kraftstoffkosten"
        '
        'lblFuelCons
        '
        Me.lblFuelCons.AutoSize = True
        Me.lblFuelCons.Location = New System.Drawing.Point(6, 53)
        Me.lblFuelCons.Name = "lblFuelCons"
        Me.lblFuelCons.Size = New System.Drawing.Size(97, 13)
        Me.lblFuelCons.TabIndex = 11
        Me.lblFuelCons.Text = "Kraftstoffverbrauch"
        '
        'btnMileageCons
        '
        Me.btnMileageCons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMileageCons.Location = New System.Drawing.Point(165, 116)
        Me.btnMileageCons.Name = "btnMileageCons"
        Me.btnMileageCons.Size = New System.Drawing.Size(30, 22)
        Me.btnMileageCons.TabIndex = 3
        Me.btnMileageCons.Text = "..."
        Me.btnMileageCons.UseVisualStyleBackColor = True
        '
        'picMileageCons
        '
        Me.picMileageCons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picMileageCons.Location = New System.Drawing.Point(121, 117)
        Me.picMileageCons.Name = "picMileageCons"
        Me.picMileageCons.Size = New System.Drawing.Size(30, 20)
        Me.picMileageCons.TabIndex = 9
        Me.picMileageCons.TabStop = False
        '
        'btnCostsCons
        '
        Me.btnCostsCons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCostsCons.Location = New System.Drawing.Point(165, 82)
        Me.btnCostsCons.Name = "btnCostsCons"
        Me.btnCostsCons.Size = New System.Drawing.Size(30, 22)
        Me.btnCostsCons.TabIndex = 2
        Me.btnCostsCons.Text = "..."
        Me.btnCostsCons.UseVisualStyleBackColor = True
        '
        'picCostsCons
        '
        Me.picCostsCons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCostsCons.Location = New System.Drawing.Point(121, 83)
        Me.picCostsCons.Name = "picCostsCons"
        Me.picCostsCons.Size = New System.Drawing.Size(30, 20)
        Me.picCostsCons.TabIndex = 5
        Me.picCostsCons.TabStop = False
        '
        'btnConsCons
        '
        Me.btnConsCons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConsCons.Location = New System.Drawing.Point(165, 48)
        Me.btnConsCons.Name = "btnConsCons"
        Me.btnConsCons.Size = New System.Drawing.Size(30, 22)
        Me.btnConsCons.TabIndex = 1
        Me.btnConsCons.Text = "..."
        Me.btnConsCons.UseVisualStyleBackColor = True
        '
        'picConsCons
        '
        Me.picConsCons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picConsCons.Location = New System.Drawing.Point(121, 49)
        Me.picConsCons.Name = "picConsCons"
        Me.picConsCons.Size = New System.Drawing.Size(30, 20)
        Me.picConsCons.TabIndex = 3
        Me.picConsCons.TabStop = False
        '
        'btnBackgrCons
        '
        Me.btnBackgrCons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBackgrCons.Location = New System.Drawing.Point(165, 14)
        Me.btnBackgrCons.Name = "btnBackgrCons"
        Me.btnBackgrCons.Size = New System.Drawing.Size(30, 22)
        Me.btnBackgrCons.TabIndex = 0
        Me.btnBackgrCons.Text = "..."
        Me.btnBackgrCons.UseVisualStyleBackColor = True
        '
        'lblBackgrCons
        '
        Me.lblBackgrCons.AutoSize = True
        Me.lblBackgrCons.Location = New System.Drawing.Point(6, 19)
        Me.lblBackgrCons.Name = "lblBackgrCons"
        Me.lblBackgrCons.Size = New System.Drawing.Size(59, 13)
        Me.lblBackgrCons.TabIndex = 1
        Me.lblBackgrCons.Text = "Hintergund"
        '
        'picBackgrCons
        '
        Me.picBackgrCons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBackgrCons.Location = New System.Drawing.Point(121, 15)
        Me.picBackgrCons.Name = "picBackgrCons"
        Me.picBackgrCons.Size = New System.Drawing.Size(30, 20)
        Me.picBackgrCons.TabIndex = 0
        Me.picBackgrCons.TabStop = False
        '
        'tabOverview
        '
        Me.tabOverview.Controls.Add(Me.grpTypeOverv)
        Me.tabOverview.Controls.Add(Me.chkShowValuesOverv)
        Me.tabOverview.Controls.Add(Me.lblCategOverv)
        Me.tabOverview.Controls.Add(Me.btnColOverv)
        Me.tabOverview.Controls.Add(Me.dgvColOverv)
        Me.tabOverview.Controls.Add(Me.btnBackgrOverv)
        Me.tabOverview.Controls.Add(Me.lblBackgrOverv)
        Me.tabOverview.Controls.Add(Me.picBackgrOverv)
        Me.tabOverview.Location = New System.Drawing.Point(4, 22)
        Me.tabOverview.Name = "tabOverview"
        Me.tabOverview.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOverview.Size = New System.Drawing.Size(245, 242)
        Me.tabOverview.TabIndex = 1
        Me.tabOverview.Text = "Übersicht"
        Me.tabOverview.UseVisualStyleBackColor = True
        '
        'grpTypeOverv
        '
        Me.grpTypeOverv.Controls.Add(Me.chk3DPieOverv)
        Me.grpTypeOverv.Controls.Add(Me.rdbPieChartOverv)
        Me.grpTypeOverv.Controls.Add(Me.rdbColChartOverv)
        Me.grpTypeOverv.Location = New System.Drawing.Point(9, 172)
        Me.grpTypeOverv.Name = "grpTypeOverv"
        Me.grpTypeOverv.Size = New System.Drawing.Size(230, 64)
        Me.grpTypeOverv.TabIndex = 9
        Me.grpTypeOverv.TabStop = False
        '
        'chk3DPieOverv
        '
        Me.chk3DPieOverv.AutoSize = True
        Me.chk3DPieOverv.Location = New System.Drawing.Point(156, 15)
        Me.chk3DPieOverv.Name = "chk3DPieOverv"
        Me.chk3DPieOverv.Size = New System.Drawing.Size(40, 17)
        Me.chk3DPieOverv.TabIndex = 4
        Me.chk3DPieOverv.Text = "3D"
        Me.chk3DPieOverv.UseVisualStyleBackColor = True
        '
        'rdbPieChartOverv
        '
        Me.rdbPieChartOverv.AutoSize = True
        Me.rdbPieChartOverv.Location = New System.Drawing.Point(7, 38)
        Me.rdbPieChartOverv.Name = "rdbPieChartOverv"
        Me.rdbPieChartOverv.Size = New System.Drawing.Size(101, 17)
        Me.rdbPieChartOverv.TabIndex = 5
        Me.rdbPieChartOverv.TabStop = True
        Me.rdbPieChartOverv.Text = "Tortendiagramm"
        Me.rdbPieChartOverv.UseVisualStyleBackColor = True
        '
        'rdbColChartOverv
        '
        Me.rdbColChartOverv.AutoSize = True
        Me.rdbColChartOverv.Location = New System.Drawing.Point(7, 15)
        Me.rdbColChartOverv.Name = "rdbColChartOverv"
        Me.rdbColChartOverv.Size = New System.Drawing.Size(103, 17)
        Me.rdbColChartOverv.TabIndex = 3
        Me.rdbColChartOverv.TabStop = True
        Me.rdbColChartOverv.Text = "Sӓulendiagramm"
        Me.rdbColChartOverv.UseVisualStyleBackColor = True
        '
        'chkShowValuesOverv
        '
        Me.chkShowValuesOverv.AutoSize = True
        Me.chkShowValuesOverv.Location = New System.Drawing.Point(9, 156)
        Me.chkShowValuesOverv.Name = "chkShowValuesOverv"
        Me.chkShowValuesOverv.Size = New System.Drawing.Size(110, 17)
        Me.chkShowValuesOverv.TabIndex = 2
        Me.chkShowValuesOverv.Text = "Werte anzeigen..."
        Me.chkShowValuesOverv.UseVisualStyleBackColor = True
        '
        'lblCategOverv
        '
        Me.lblCategOverv.AutoSize = True
        Me.lblCategOverv.Location = New System.Drawing.Point(6, 42)
        Me.lblCategOverv.Name = "lblCategOverv"
        Me.lblCategOverv.Size = New System.Drawing.Size(67, 13)
        Me.lblCategOverv.TabIndex = 7
        Me.lblCategOverv.Text = "Kategorien..."
        '
        'btnColOverv
        '
        Me.btnColOverv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnColOverv.Location = New System.Drawing.Point(209, 58)
        Me.btnColOverv.Name = "btnColOverv"
        Me.btnColOverv.Size = New System.Drawing.Size(30, 22)
        Me.btnColOverv.TabIndex = 1
        Me.btnColOverv.Text = "..."
        Me.btnColOverv.UseVisualStyleBackColor = True
        '
        'dgvColOverv
        '
        Me.dgvColOverv.AllowUserToAddRows = False
        Me.dgvColOverv.AllowUserToDeleteRows = False
        Me.dgvColOverv.AllowUserToResizeRows = False
        Me.dgvColOverv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColOverv.Location = New System.Drawing.Point(9, 58)
        Me.dgvColOverv.MultiSelect = False
        Me.dgvColOverv.Name = "dgvColOverv"
        Me.dgvColOverv.ReadOnly = True
        Me.dgvColOverv.RowHeadersVisible = False
        Me.dgvColOverv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvColOverv.Size = New System.Drawing.Size(186, 92)
        Me.dgvColOverv.TabIndex = 5
        '
        'btnBackgrOverv
        '
        Me.btnBackgrOverv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBackgrOverv.Location = New System.Drawing.Point(165, 14)
        Me.btnBackgrOverv.Name = "btnBackgrOverv"
        Me.btnBackgrOverv.Size = New System.Drawing.Size(30, 22)
        Me.btnBackgrOverv.TabIndex = 0
        Me.btnBackgrOverv.Text = "..."
        Me.btnBackgrOverv.UseVisualStyleBackColor = True
        '
        'lblBackgrOverv
        '
        Me.lblBackgrOverv.AutoSize = True
        Me.lblBackgrOverv.Location = New System.Drawing.Point(6, 19)
        Me.lblBackgrOverv.Name = "lblBackgrOverv"
        Me.lblBackgrOverv.Size = New System.Drawing.Size(59, 13)
        Me.lblBackgrOverv.TabIndex = 4
        Me.lblBackgrOverv.Text = "Hintergund"
        '
        'picBackgrOverv
        '
        Me.picBackgrOverv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBackgrOverv.Location = New System.Drawing.Point(121, 15)
        Me.picBackgrOverv.Name = "picBackgrOverv"
        Me.picBackgrOverv.Size = New System.Drawing.Size(30, 20)
        Me.picBackgrOverv.TabIndex = 2
        Me.picBackgrOverv.TabStop = False
        '
        'tabComparison
        '
        Me.tabComparison.Controls.Add(Me.chkShowMinMaxComp)
        Me.tabComparison.Controls.Add(Me.btnColComparison)
        Me.tabComparison.Controls.Add(Me.dgvColorComparison)
        Me.tabComparison.Controls.Add(Me.chkShowCategComp)
        Me.tabComparison.Controls.Add(Me.chk3DComp)
        Me.tabComparison.Controls.Add(Me.chkShowValuesComp)
        Me.tabComparison.Controls.Add(Me.btnBackgrComp)
        Me.tabComparison.Controls.Add(Me.lblBackgrComp)
        Me.tabComparison.Controls.Add(Me.picBackgrComp)
        Me.tabComparison.Location = New System.Drawing.Point(4, 22)
        Me.tabComparison.Name = "tabComparison"
        Me.tabComparison.Size = New System.Drawing.Size(328, 242)
        Me.tabComparison.TabIndex = 2
        Me.tabComparison.Text = "Vergleich"
        Me.tabComparison.UseVisualStyleBackColor = True
        '
        'chkShowMinMaxComp
        '
        Me.chkShowMinMaxComp.AutoSize = True
        Me.chkShowMinMaxComp.Location = New System.Drawing.Point(9, 220)
        Me.chkShowMinMaxComp.Name = "chkShowMinMaxComp"
        Me.chkShowMinMaxComp.Size = New System.Drawing.Size(135, 17)
        Me.chkShowMinMaxComp.TabIndex = 15
        Me.chkShowMinMaxComp.Text = "Min. / Max. anzeigen..."
        Me.chkShowMinMaxComp.UseVisualStyleBackColor = True
        '
        'btnColComparison
        '
        Me.btnColComparison.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnColComparison.Location = New System.Drawing.Point(208, 77)
        Me.btnColComparison.Name = "btnColComparison"
        Me.btnColComparison.Size = New System.Drawing.Size(30, 22)
        Me.btnColComparison.TabIndex = 2
        Me.btnColComparison.Text = "..."
        Me.btnColComparison.UseVisualStyleBackColor = True
        '
        'dgvColorComparison
        '
        Me.dgvColorComparison.AllowUserToAddRows = False
        Me.dgvColorComparison.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColorComparison.Location = New System.Drawing.Point(9, 77)
        Me.dgvColorComparison.MultiSelect = False
        Me.dgvColorComparison.Name = "dgvColorComparison"
        Me.dgvColorComparison.ReadOnly = True
        Me.dgvColorComparison.RowHeadersVisible = False
        Me.dgvColorComparison.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvColorComparison.Size = New System.Drawing.Size(186, 114)
        Me.dgvColorComparison.TabIndex = 14
        '
        'chkShowCategComp
        '
        Me.chkShowCategComp.AutoSize = True
        Me.chkShowCategComp.Location = New System.Drawing.Point(9, 54)
        Me.chkShowCategComp.Name = "chkShowCategComp"
        Me.chkShowCategComp.Size = New System.Drawing.Size(167, 17)
        Me.chkShowCategComp.TabIndex = 1
        Me.chkShowCategComp.Text = "Kosten in Kategorien aufteilen"
        Me.chkShowCategComp.UseVisualStyleBackColor = True
        '
        'chk3DComp
        '
        Me.chk3DComp.AutoSize = True
        Me.chk3DComp.Location = New System.Drawing.Point(165, 197)
        Me.chk3DComp.Name = "chk3DComp"
        Me.chk3DComp.Size = New System.Drawing.Size(40, 17)
        Me.chk3DComp.TabIndex = 4
        Me.chk3DComp.Text = "3D"
        Me.chk3DComp.UseVisualStyleBackColor = True
        '
        'chkShowValuesComp
        '
        Me.chkShowValuesComp.AutoSize = True
        Me.chkShowValuesComp.Location = New System.Drawing.Point(9, 197)
        Me.chkShowValuesComp.Name = "chkShowValuesComp"
        Me.chkShowValuesComp.Size = New System.Drawing.Size(101, 17)
        Me.chkShowValuesComp.TabIndex = 3
        Me.chkShowValuesComp.Text = "Werte anzeigen"
        Me.chkShowValuesComp.UseVisualStyleBackColor = True
        '
        'btnBackgrComp
        '
        Me.btnBackgrComp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBackgrComp.Location = New System.Drawing.Point(165, 14)
        Me.btnBackgrComp.Name = "btnBackgrComp"
        Me.btnBackgrComp.Size = New System.Drawing.Size(30, 22)
        Me.btnBackgrComp.TabIndex = 0
        Me.btnBackgrComp.Text = "..."
        Me.btnBackgrComp.UseVisualStyleBackColor = True
        '
        'lblBackgrComp
        '
        Me.lblBackgrComp.AutoSize = True
        Me.lblBackgrComp.Location = New System.Drawing.Point(6, 19)
        Me.lblBackgrComp.Name = "lblBackgrComp"
        Me.lblBackgrComp.Size = New System.Drawing.Size(59, 13)
        Me.lblBackgrComp.TabIndex = 10
        Me.lblBackgrComp.Text = "Hintergund"
        '
        'picBackgrComp
        '
        Me.picBackgrComp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBackgrComp.Location = New System.Drawing.Point(121, 15)
        Me.picBackgrComp.Name = "picBackgrComp"
        Me.picBackgrComp.Size = New System.Drawing.Size(30, 20)
        Me.picBackgrComp.TabIndex = 8
        Me.picBackgrComp.TabStop = False
        '
        'cmnHeaderCons
        '
        Me.cmnHeaderCons.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnResetColWidth})
        Me.cmnHeaderCons.Name = "cmnHeaderCons"
        Me.cmnHeaderCons.ShowImageMargin = False
        Me.cmnHeaderCons.Size = New System.Drawing.Size(199, 26)
        '
        'cmnResetColWidth
        '
        Me.cmnResetColWidth.Name = "cmnResetColWidth"
        Me.cmnResetColWidth.Size = New System.Drawing.Size(198, 22)
        Me.cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
        '
        'tabPrint
        '
        Me.tabPrint.Controls.Add(Me.picPrintPreview)
        Me.tabPrint.Controls.Add(Me.rdbPrintMaximum)
        Me.tabPrint.Controls.Add(Me.rdbPrintNormal)
        Me.tabPrint.Location = New System.Drawing.Point(4, 22)
        Me.tabPrint.Name = "tabPrint"
        Me.tabPrint.Size = New System.Drawing.Size(307, 242)
        Me.tabPrint.TabIndex = 3
        Me.tabPrint.Text = "Drucken"
        Me.tabPrint.UseVisualStyleBackColor = True
        '
        'rdbPrintNormal
        '
        Me.rdbPrintNormal.AutoSize = True
        Me.rdbPrintNormal.Location = New System.Drawing.Point(6, 19)
        Me.rdbPrintNormal.Name = "rdbPrintNormal"
        Me.rdbPrintNormal.Size = New System.Drawing.Size(67, 17)
        Me.rdbPrintNormal.TabIndex = 0
        Me.rdbPrintNormal.TabStop = True
        Me.rdbPrintNormal.Text = "Normal..."
        Me.rdbPrintNormal.UseVisualStyleBackColor = True
        '
        'rdbPrintMaximum
        '
        Me.rdbPrintMaximum.AutoSize = True
        Me.rdbPrintMaximum.Location = New System.Drawing.Point(6, 48)
        Me.rdbPrintMaximum.Name = "rdbPrintMaximum"
        Me.rdbPrintMaximum.Size = New System.Drawing.Size(133, 17)
        Me.rdbPrintMaximum.TabIndex = 1
        Me.rdbPrintMaximum.TabStop = True
        Me.rdbPrintMaximum.Text = "Maximal... (Querformat)"
        Me.rdbPrintMaximum.UseVisualStyleBackColor = True
        '
        'picPrintPreview
        '
        Me.picPrintPreview.BackColor = System.Drawing.Color.DarkGray
        Me.picPrintPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPrintPreview.Location = New System.Drawing.Point(180, 19)
        Me.picPrintPreview.Name = "picPrintPreview"
        Me.picPrintPreview.Size = New System.Drawing.Size(118, 156)
        Me.picPrintPreview.TabIndex = 2
        Me.picPrintPreview.TabStop = False
        '
        'frmEvaluationOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 310)
        Me.Controls.Add(Me.tabEvalOptions)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmEvaluationOptions"
        Me.Text = "Grafikoptionen..."
        Me.tabEvalOptions.ResumeLayout(False)
        Me.tabConsumption.ResumeLayout(False)
        Me.tabConsumption.PerformLayout()
        CType(Me.picMileageCons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCostsCons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picConsCons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBackgrCons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOverview.ResumeLayout(False)
        Me.tabOverview.PerformLayout()
        Me.grpTypeOverv.ResumeLayout(False)
        Me.grpTypeOverv.PerformLayout()
        CType(Me.dgvColOverv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBackgrOverv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabComparison.ResumeLayout(False)
        Me.tabComparison.PerformLayout()
        CType(Me.dgvColorComparison, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBackgrComp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnHeaderCons.ResumeLayout(False)
        Me.tabPrint.ResumeLayout(False)
        Me.tabPrint.PerformLayout()
        CType(Me.picPrintPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tabEvalOptions As System.Windows.Forms.TabControl
    Friend WithEvents tabConsumption As System.Windows.Forms.TabPage
    Friend WithEvents tabOverview As System.Windows.Forms.TabPage
    Friend WithEvents tabComparison As System.Windows.Forms.TabPage
    Friend WithEvents cdlEvalOptions As System.Windows.Forms.ColorDialog
    Friend WithEvents lblBackgrCons As System.Windows.Forms.Label
    Friend WithEvents picBackgrCons As System.Windows.Forms.PictureBox
    Friend WithEvents btnBackgrCons As System.Windows.Forms.Button
    Friend WithEvents btnMileageCons As System.Windows.Forms.Button
    Friend WithEvents picMileageCons As System.Windows.Forms.PictureBox
    Friend WithEvents btnCostsCons As System.Windows.Forms.Button
    Friend WithEvents picCostsCons As System.Windows.Forms.PictureBox
    Friend WithEvents btnConsCons As System.Windows.Forms.Button
    Friend WithEvents picConsCons As System.Windows.Forms.PictureBox
    Friend WithEvents lblFuelCons As System.Windows.Forms.Label
    Friend WithEvents lblCostsCons As System.Windows.Forms.Label
    Friend WithEvents lblMileageCons As System.Windows.Forms.Label
    Friend WithEvents chkShadowCons As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowValuesCons As System.Windows.Forms.CheckBox
    Friend WithEvents btnBackgrOverv As System.Windows.Forms.Button
    Friend WithEvents lblBackgrOverv As System.Windows.Forms.Label
    Friend WithEvents picBackgrOverv As System.Windows.Forms.PictureBox
    Friend WithEvents btnColOverv As System.Windows.Forms.Button
    Friend WithEvents dgvColOverv As System.Windows.Forms.DataGridView
    Friend WithEvents lblCategOverv As System.Windows.Forms.Label
    Friend WithEvents chkShowValuesOverv As System.Windows.Forms.CheckBox
    Friend WithEvents grpTypeOverv As System.Windows.Forms.GroupBox
    Friend WithEvents rdbPieChartOverv As System.Windows.Forms.RadioButton
    Friend WithEvents rdbColChartOverv As System.Windows.Forms.RadioButton
    Friend WithEvents chk3DPieOverv As System.Windows.Forms.CheckBox
    Friend WithEvents cmnHeaderCons As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnResetColWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkHighlightMinMaxCons As System.Windows.Forms.CheckBox
    Friend WithEvents btnBackgrComp As System.Windows.Forms.Button
    Friend WithEvents lblBackgrComp As System.Windows.Forms.Label
    Friend WithEvents picBackgrComp As System.Windows.Forms.PictureBox
    Friend WithEvents chkShowCategComp As System.Windows.Forms.CheckBox
    Friend WithEvents chk3DComp As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowValuesComp As System.Windows.Forms.CheckBox
    Friend WithEvents btnColComparison As System.Windows.Forms.Button
    Friend WithEvents dgvColorComparison As System.Windows.Forms.DataGridView
    Friend WithEvents chkShowMinMaxComp As System.Windows.Forms.CheckBox
    Friend WithEvents tabPrint As System.Windows.Forms.TabPage
    Friend WithEvents rdbPrintMaximum As System.Windows.Forms.RadioButton
    Friend WithEvents rdbPrintNormal As System.Windows.Forms.RadioButton
    Friend WithEvents picPrintPreview As System.Windows.Forms.PictureBox
End Class
