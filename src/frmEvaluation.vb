<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form


#Region " Declarations "

#Region " Form level declarations "


    ' Announces, which chart type is currently shown:


    ' Hover information:
    Dim ttpButtons() As ToolTip


    ' DataTables with vehicles and their variable costs to be compared...
    Dim TableConsumption As DataTable
    ''' <summary>
    ''' Like every reference-type field declared with Dim here, it is Nothing until code assigns it;
    ''' the declaration itself creates no table.
    ''' </summary>
    Dim TableCompVeh As DataTable

    ''' <summary>
    ''' The initializer runs when the form is constructed, before the constructor body calls
    ''' InitializeComponent, so the flag reads False throughout control setup.
    ''' </summary>
    Dim FormLoadFinished As Boolean = False

    ' Indicates the total amount of vehicles to be displayed:
    Dim TotalVehShown As Integer


#End Region


#End Region

    ''' <summary>
    ''' InitializeComponent has to run first. Every control field below stays Nothing until it is
    ''' assigned there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form release its window and child controls even if disposing the
        ' component list throws.
        Try
            ' Only on an explicit Dispose, because on the finalizer path other managed objects may
            ' already be gone. components holds imlVehCompSel and cmnVehComp, which are not in any
            ' Controls collection.
            If disposing AndAlso components IsNot Nothing Then
                ' Only the image list and the context menu were constructed with this container;
                ' the color, save and print dialogs and the print document were not, so this call
                ' does not reach them.
                components.Dispose()
            End If
        Finally
            ' Passing disposing through lets the base form make the same explicit-versus-finalizer
            ' distinction for its own resources.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvaluation))
        Me.tabEvaluation = New System.Windows.Forms.TabControl()
        Me.tabHome = New System.Windows.Forms.TabPage()
        Me.spcPrintEval = New System.Windows.Forms.SplitContainer()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnSavePic = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.tabView = New System.Windows.Forms.TabPage()
        Me.spcMileage = New System.Windows.Forms.SplitContainer()
        Me.btnComparison = New System.Windows.Forms.Button()
        Me.btnCostOverview = New System.Windows.Forms.Button()
        Me.btnMileage = New System.Windows.Forms.Button()
        Me.btnFuelConsumption = New System.Windows.Forms.Button()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.cmbPeriod = New System.Windows.Forms.ComboBox()
        Me.tabTools = New System.Windows.Forms.TabPage()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.picEvaluation = New System.Windows.Forms.PictureBox()
        Me.dgvComparison = New System.Windows.Forms.DataGridView()
        Me.btnCompSelect = New System.Windows.Forms.Button()
        Me.imlVehCompSel = New System.Windows.Forms.ImageList(Me.components)
        Me.cdlEvaluation = New System.Windows.Forms.ColorDialog()
        Me.cmnVehComp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnChangeColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.sfdEvaluation = New System.Windows.Forms.SaveFileDialog()
        Me.dlgPrintEvaluation = New System.Windows.Forms.PrintDialog()
        Me.prdEvaluation = New System.Drawing.Printing.PrintDocument()
        Me.spcComparison = New System.Windows.Forms.SplitContainer()
        Me.tabEvaluation.SuspendLayout
        Me.tabHome.SuspendLayout
        CType(Me.spcPrintEval,System.ComponentModel.ISupportInitialize).BeginInit
        Me.spcPrintEval.SuspendLayout
        Me.tabView.SuspendLayout
        CType(Me.spcMileage,System.ComponentModel.ISupportInitialize).BeginInit
        Me.spcMileage.SuspendLayout
        Me.tabTools.SuspendLayout
        CType(Me.picEvaluation,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgvComparison,System.ComponentModel.ISupportInitialize).BeginInit
        Me.cmnVehComp.SuspendLayout
        CType(Me.spcComparison,System.ComponentModel.ISupportInitialize).BeginInit
        Me.spcComparison.SuspendLayout
        Me.SuspendLayout
        '
        'tabEvaluation
        '
        Me.tabEvaluation.Controls.Add(Me.tabHome)
        Me.tabEvaluation.Controls.Add(Me.tabView)
        Me.tabEvaluation.Controls.Add(Me.tabTools)
        Me.tabEvaluation.Location = New System.Drawing.Point(2, 10)
        Me.tabEvaluation.Margin = New System.Windows.Forms.Padding(1)
        Me.tabEvaluation.Name = "tabEvaluation"
        Me.tabEvaluation.Padding = New System.Drawing.Point(8, 5)
        Me.tabEvaluation.SelectedIndex = 0
        Me.tabEvaluation.Size = New System.Drawing.Size(738, 69)
        Me.tabEvaluation.TabIndex = 0
        '
        'tabHome
        '
        Me.tabHome.Controls.Add(Me.spcPrintEval)
        Me.tabHome.Controls.Add(Me.btnPrint)
        Me.tabHome.Controls.Add(Me.btnSavePic)
        Me.tabHome.Controls.Add(Me.btnExit)
        Me.tabHome.Location = New System.Drawing.Point(4, 26)
        Me.tabHome.Name = "tabHome"
        Me.tabHome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHome.Size = New System.Drawing.Size(730, 39)
        Me.tabHome.TabIndex = 0
        Me.tabHome.Text = "Home"
        Me.tabHome.UseVisualStyleBackColor = true
        '
        'spcPrintEval
        '
        Me.spcPrintEval.Location = New System.Drawing.Point(333, 4)
        Me.spcPrintEval.Name = "spcPrintEval"
        '
        'spcPrintEval.Panel1
        '
        Me.spcPrintEval.Panel1.BackgroundImage = CType(resources.GetObject("spcPrintEval.Panel1.BackgroundImage"),System.Drawing.Image)
        Me.spcPrintEval.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.spcPrintEval.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spcPrintEval.Panel1MinSize = 30
        '
        'spcPrintEval.Panel2
        '
        Me.spcPrintEval.Panel2.BackgroundImage = CType(resources.GetObject("spcPrintEval.Panel2.BackgroundImage"),System.Drawing.Image)
        Me.spcPrintEval.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.spcPrintEval.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spcPrintEval.Panel2MinSize = 30
        Me.spcPrintEval.Size = New System.Drawing.Size(64, 30)
        Me.spcPrintEval.SplitterDistance = 30
        Me.spcPrintEval.TabIndex = 12
        Me.spcPrintEval.Visible = false
        '
        'btnPrint
        '
        Me.btnPrint.BackgroundImage = CType(resources.GetObject("btnPrint.BackgroundImage"),System.Drawing.Image)
        Me.btnPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrint.Location = New System.Drawing.Point(3, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(30, 30)
        Me.btnPrint.TabIndex = 3
        Me.btnPrint.UseVisualStyleBackColor = true
        '
        'btnSavePic
        '
        Me.btnSavePic.BackgroundImage = CType(resources.GetObject("btnSavePic.BackgroundImage"),System.Drawing.Image)
        Me.btnSavePic.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSavePic.Location = New System.Drawing.Point(38, 4)
        Me.btnSavePic.Name = "btnSavePic"
        Me.btnSavePic.Size = New System.Drawing.Size(30, 30)
        Me.btnSavePic.TabIndex = 2
        Me.btnSavePic.UseVisualStyleBackColor = true
        '
        'btnExit
        '
        Me.btnExit.BackgroundImage = CType(resources.GetObject("btnExit.BackgroundImage"),System.Drawing.Image)
        Me.btnExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExit.Location = New System.Drawing.Point(73, 4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(30, 30)
        Me.btnExit.TabIndex = 1
        Me.btnExit.UseVisualStyleBackColor = true
        '
        'tabView
        '
        Me.tabView.Controls.Add(Me.spcComparison)
        Me.tabView.Controls.Add(Me.spcMileage)
        Me.tabView.Controls.Add(Me.btnComparison)
        Me.tabView.Controls.Add(Me.btnCostOverview)
        Me.tabView.Controls.Add(Me.btnMileage)
        Me.tabView.Controls.Add(Me.btnFuelConsumption)
        Me.tabView.Controls.Add(Me.lblPeriod)
        Me.tabView.Controls.Add(Me.cmbPeriod)
        Me.tabView.Location = New System.Drawing.Point(4, 26)
        Me.tabView.Name = "tabView"
        Me.tabView.Padding = New System.Windows.Forms.Padding(3)
        Me.tabView.Size = New System.Drawing.Size(730, 39)
        Me.tabView.TabIndex = 1
        Me.tabView.Text = "Ansicht"
        Me.tabView.UseVisualStyleBackColor = true
        '
        'spcMileage
        '
        Me.spcMileage.Location = New System.Drawing.Point(333, 4)
        Me.spcMileage.Name = "spcMileage"
        '
        'spcMileage.Panel1
        '
        Me.spcMileage.Panel1.BackgroundImage = CType(resources.GetObject("spcMileage.Panel1.BackgroundImage"),System.Drawing.Image)
        Me.spcMileage.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        '
        'spcMileage.Panel2
        '
        Me.spcMileage.Panel2.BackgroundImage = CType(resources.GetObject("spcMileage.Panel2.BackgroundImage"),System.Drawing.Image)
        Me.spcMileage.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.spcMileage.Panel2MinSize = 30
        Me.spcMileage.Size = New System.Drawing.Size(64, 30)
        Me.spcMileage.SplitterDistance = 30
        Me.spcMileage.TabIndex = 11
        Me.spcMileage.Visible = false
        '
        'btnComparison
        '
        Me.btnComparison.BackgroundImage = CType(resources.GetObject("btnComparison.BackgroundImage"),System.Drawing.Image)
        Me.btnComparison.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnComparison.Location = New System.Drawing.Point(108, 4)
        Me.btnComparison.Name = "btnComparison"
        Me.btnComparison.Size = New System.Drawing.Size(30, 30)
        Me.btnComparison.TabIndex = 10
        Me.btnComparison.UseVisualStyleBackColor = true
        '
        'btnCostOverview
        '
        Me.btnCostOverview.BackgroundImage = CType(resources.GetObject("btnCostOverview.BackgroundImage"),System.Drawing.Image)
        Me.btnCostOverview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCostOverview.Location = New System.Drawing.Point(38, 4)
        Me.btnCostOverview.Name = "btnCostOverview"
        Me.btnCostOverview.Size = New System.Drawing.Size(30, 30)
        Me.btnCostOverview.TabIndex = 9
        Me.btnCostOverview.UseVisualStyleBackColor = true
        '
        'btnMileage
        '
        Me.btnMileage.BackgroundImage = CType(resources.GetObject("btnMileage.BackgroundImage"),System.Drawing.Image)
        Me.btnMileage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMileage.Location = New System.Drawing.Point(73, 4)
        Me.btnMileage.Name = "btnMileage"
        Me.btnMileage.Size = New System.Drawing.Size(30, 30)
        Me.btnMileage.TabIndex = 8
        Me.btnMileage.UseVisualStyleBackColor = true
        '
        'btnFuelConsumption
        '
        Me.btnFuelConsumption.BackgroundImage = CType(resources.GetObject("btnFuelConsumption.BackgroundImage"),System.Drawing.Image)
        Me.btnFuelConsumption.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnFuelConsumption.Location = New System.Drawing.Point(3, 4)
        Me.btnFuelConsumption.Name = "btnFuelConsumption"
        Me.btnFuelConsumption.Size = New System.Drawing.Size(30, 30)
        Me.btnFuelConsumption.TabIndex = 7
        Me.btnFuelConsumption.UseVisualStyleBackColor = true
        '
        'lblPeriod
        '
        Me.lblPeriod.Location = New System.Drawing.Point(546, 9)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(51, 13)
        Me.lblPeriod.TabIndex = 6
        Me.lblPeriod.Text = "Zeitraum:"
        Me.lblPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPeriod
        '
        Me.cmbPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriod.FormattingEnabled = true
        Me.cmbPeriod.Location = New System.Drawing.Point(603, 6)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(120, 21)
        Me.cmbPeriod.TabIndex = 5
        '
        'tabTools
        '
        Me.tabTools.Controls.Add(Me.btnOptions)
        Me.tabTools.Controls.Add(Me.btnHelp)
        Me.tabTools.Location = New System.Drawing.Point(4, 26)
        Me.tabTools.Name = "tabTools"
        Me.tabTools.Size = New System.Drawing.Size(730, 39)
        Me.tabTools.TabIndex = 2
        Me.tabTools.Text = "Extras"
        Me.tabTools.UseVisualStyleBackColor = true
        '
        'btnOptions
        '
        Me.btnOptions.BackgroundImage = CType(resources.GetObject("btnOptions.BackgroundImage"),System.Drawing.Image)
        Me.btnOptions.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOptions.Location = New System.Drawing.Point(3, 4)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(30, 30)
        Me.btnOptions.TabIndex = 1
        Me.btnOptions.UseVisualStyleBackColor = true
        '
        'btnHelp
        '
        Me.btnHelp.BackgroundImage = CType(resources.GetObject("btnHelp.BackgroundImage"),System.Drawing.Image)
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.Location = New System.Drawing.Point(697, 4)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(30, 30)
        Me.btnHelp.TabIndex = 0
        Me.btnHelp.UseVisualStyleBackColor = true
        '
        'picEvaluation
        '
        Me.picEvaluation.BackColor = System.Drawing.Color.White
        Me.picEvaluation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picEvaluation.Location = New System.Drawing.Point(142, 83)
        Me.picEvaluation.Name = "picEvaluation"
        Me.picEvaluation.Size = New System.Drawing.Size(596, 378)
        Me.picEvaluation.TabIndex = 1
        Me.picEvaluation.TabStop = false
        '
        'dgvComparison
        '
        Me.dgvComparison.AllowUserToAddRows = false
        Me.dgvComparison.AllowUserToDeleteRows = false
        Me.dgvComparison.AllowUserToResizeColumns = false
        Me.dgvComparison.AllowUserToResizeRows = false
        Me.dgvComparison.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvComparison.ColumnHeadersVisible = false
        Me.dgvComparison.Location = New System.Drawing.Point(2, 83)
        Me.dgvComparison.MultiSelect = false
        Me.dgvComparison.Name = "dgvComparison"
        Me.dgvComparison.RowHeadersVisible = false
        Me.dgvComparison.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvComparison.Size = New System.Drawing.Size(134, 336)
        Me.dgvComparison.TabIndex = 2
        '
        'btnCompSelect
        '
        Me.btnCompSelect.BackgroundImage = CType(resources.GetObject("btnCompSelect.BackgroundImage"),System.Drawing.Image)
        Me.btnCompSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCompSelect.Location = New System.Drawing.Point(2, 431)
        Me.btnCompSelect.Name = "btnCompSelect"
        Me.btnCompSelect.Size = New System.Drawing.Size(30, 30)
        Me.btnCompSelect.TabIndex = 3
        Me.btnCompSelect.UseVisualStyleBackColor = true
        '
        'imlVehCompSel
        '
        Me.imlVehCompSel.ImageStream = CType(resources.GetObject("imlVehCompSel.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.imlVehCompSel.TransparentColor = System.Drawing.Color.Transparent
        Me.imlVehCompSel.Images.SetKeyName(0, "button_select_all_b.png")
        '
        'cmnVehComp
        '
        Me.cmnVehComp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnChangeColor})
        Me.cmnVehComp.Name = "cmnVehComp"
        Me.cmnVehComp.ShowImageMargin = false
        Me.cmnVehComp.Size = New System.Drawing.Size(128, 26)
        '
        'cmnChangeColor
        '
        Me.cmnChangeColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmnChangeColor.Name = "cmnChangeColor"
        Me.cmnChangeColor.Size = New System.Drawing.Size(127, 22)
        Me.cmnChangeColor.Text = "Farbe ӓndern..."
        '
        'dlgPrintEvaluation
        '
        Me.dlgPrintEvaluation.UseEXDialog = true
        '
        'spcComparison
        '
        Me.spcComparison.Location = New System.Drawing.Point(403, 4)
        Me.spcComparison.Name = "spcComparison"
        '
        'spcComparison.Panel1
        '
        Me.spcComparison.Panel1.BackgroundImage = CType(resources.GetObject("spcComparison.Panel1.BackgroundImage"),System.Drawing.Image)
        Me.spcComparison.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        '
        'spcComparison.Panel2
        '
        Me.spcComparison.Panel2.BackgroundImage = CType(resources.GetObject("spcComparison.Panel2.BackgroundImage"),System.Drawing.Image)
        Me.spcComparison.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.spcComparison.Panel2MinSize = 30
        Me.spcComparison.Size = New System.Drawing.Size(64, 30)
        Me.spcComparison.SplitterDistance = 30
        Me.spcComparison.TabIndex = 12
        Me.spcComparison.Visible = false
        '
        'frmEvaluation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(741, 464)
        Me.Controls.Add(Me.btnCompSelect)
        Me.Controls.Add(Me.dgvComparison)
        Me.Controls.Add(Me.picEvaluation)
        Me.Controls.Add(Me.tabEvaluation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.Name = "frmEvaluation"
        Me.Text = "Auswertung..."
        Me.tabEvaluation.ResumeLayout(false)
        Me.tabHome.ResumeLayout(false)
        CType(Me.spcPrintEval,System.ComponentModel.ISupportInitialize).EndInit
        Me.spcPrintEval.ResumeLayout(false)
        Me.tabView.ResumeLayout(false)
        CType(Me.spcMileage,System.ComponentModel.ISupportInitialize).EndInit
        Me.spcMileage.ResumeLayout(false)
        Me.tabTools.ResumeLayout(false)
        CType(Me.picEvaluation,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgvComparison,System.ComponentModel.ISupportInitialize).EndInit
        Me.cmnVehComp.ResumeLayout(false)
        CType(Me.spcComparison,System.ComponentModel.ISupportInitialize).EndInit
        Me.spcComparison.ResumeLayout(false)
        Me.ResumeLayout(false)

    End Sub

    ''' <summary>
    ''' These WithEvents fields are set once in InitializeComponent. Assigning a new object to one
    ''' moves its Handles event wiring to that object.
    ''' </summary>
    Friend WithEvents tabEvaluation As System.Windows.Forms.TabControl
    ''' <summary>
    ''' The pages are added to tabEvaluation as Home, View, Tools, so SelectedIndex 0 opens the form
    ''' on tabHome.
    ''' </summary>
    Friend WithEvents tabHome As System.Windows.Forms.TabPage
    Friend WithEvents tabView As System.Windows.Forms.TabPage
    Friend WithEvents tabTools As System.Windows.Forms.TabPage
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    ''' <summary>
    ''' The four view buttons sit at x = 3, 38, 73 and 108 in the order fuel consumption, cost
    ''' overview, mileage, comparison: each is 30 pixels wide plus a 5-pixel gap, a 35-pixel step,
    ''' and the Home buttons follow the same grid.
    ''' </summary>
    Friend WithEvents btnCostOverview As System.Windows.Forms.Button
    Friend WithEvents btnMileage As System.Windows.Forms.Button
    Friend WithEvents btnFuelConsumption As System.Windows.Forms.Button
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    ''' <summary>
    ''' DropDownList lets the user pick only listed entries, and InitializeComponent adds none, so
    ''' the box starts empty with no selection.
    ''' </summary>
    Friend WithEvents cmbPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents picEvaluation As System.Windows.Forms.PictureBox
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents btnComparison As System.Windows.Forms.Button
    Friend WithEvents btnSavePic As System.Windows.Forms.Button
    ''' <summary>
    ''' With headers hidden, adding and deleting rows off, and single full-row selection, a click
    ''' selects exactly one whole row.
    ''' </summary>
    Friend WithEvents dgvComparison As System.Windows.Forms.DataGridView
    Friend WithEvents btnCompSelect As System.Windows.Forms.Button
    Friend WithEvents imlVehCompSel As System.Windows.Forms.ImageList
    Friend WithEvents cdlEvaluation As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' Holds only the color-change item, and InitializeComponent attaches it to no control.
    ''' </summary>
    Friend WithEvents cmnVehComp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnChangeColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sfdEvaluation As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents dlgPrintEvaluation As System.Windows.Forms.PrintDialog
    Friend WithEvents prdEvaluation As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The three split containers start hidden. spcPrintEval and spcMileage share one location on
    ''' different tabs.
    ''' </summary>
    Friend WithEvents spcPrintEval As System.Windows.Forms.SplitContainer
    Friend WithEvents spcMileage As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' SplitterDistance 30 plus the default 4-pixel splitter width leaves Panel2 30 of the 64
    ''' pixels, exactly its Panel2MinSize.
    ''' </summary>
    Friend WithEvents spcComparison As System.Windows.Forms.SplitContainer

End Class
