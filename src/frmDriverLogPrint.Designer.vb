<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDriverLogPrint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDriverLogPrint))
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.cmbPeriod = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.lblPrintColumns = New System.Windows.Forms.Label()
        Me.dgvPrint = New System.Windows.Forms.DataGridView()
        Me.pnlLogoPrint = New System.Windows.Forms.Panel()
        Me.dlgPrintDriverLog = New System.Windows.Forms.PrintDialog()
        Me.prdDriverLog = New System.Drawing.Printing.PrintDocument()
        Me.pnlLogoExport = New System.Windows.Forms.Panel()
        Me.sfdExportDriverLog = New System.Windows.Forms.SaveFileDialog()
        CType(Me.dgvPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Location = New System.Drawing.Point(1, 13)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(51, 13)
        Me.lblPeriod.TabIndex = 0
        Me.lblPeriod.Text = "Zeitraum:"
        '
        'cmbPeriod
        '
        Me.cmbPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Location = New System.Drawing.Point(58, 10)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(106, 21)
        Me.cmbPeriod.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(36, 264)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnPrint.Location = New System.Drawing.Point(130, 264)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(88, 24)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "Drucken"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'lblPrintColumns
        '
        Me.lblPrintColumns.AutoSize = True
        Me.lblPrintColumns.Location = New System.Drawing.Point(1, 54)
        Me.lblPrintColumns.Name = "lblPrintColumns"
        Me.lblPrintColumns.Size = New System.Drawing.Size(113, 13)
        Me.lblPrintColumns.TabIndex = 4
        Me.lblPrintColumns.Text = "Spalten im Ausdruck..."
        '
        'dgvPrint
        '
        Me.dgvPrint.AllowUserToAddRows = False
        Me.dgvPrint.AllowUserToDeleteRows = False
        Me.dgvPrint.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPrint.Location = New System.Drawing.Point(4, 72)
        Me.dgvPrint.Name = "dgvPrint"
        Me.dgvPrint.RowHeadersVisible = False
        Me.dgvPrint.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPrint.Size = New System.Drawing.Size(213, 186)
        Me.dgvPrint.TabIndex = 5
        '
        'pnlLogoPrint
        '
        Me.pnlLogoPrint.BackgroundImage = CType(resources.GetObject("pnlLogoPrint.BackgroundImage"), System.Drawing.Image)
        Me.pnlLogoPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlLogoPrint.Location = New System.Drawing.Point(178, 10)
        Me.pnlLogoPrint.Name = "pnlLogoPrint"
        Me.pnlLogoPrint.Size = New System.Drawing.Size(40, 40)
        Me.pnlLogoPrint.TabIndex = 6
        '
        'dlgPrintDriverLog
        '
        Me.dlgPrintDriverLog.UseEXDialog = True
        '
        'pnlLogoExport
        '
        Me.pnlLogoExport.BackgroundImage = CType(resources.GetObject("pnlLogoExport.BackgroundImage"), System.Drawing.Image)
        Me.pnlLogoExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlLogoExport.Location = New System.Drawing.Point(169, 27)
        Me.pnlLogoExport.Name = "pnlLogoExport"
        Me.pnlLogoExport.Size = New System.Drawing.Size(40, 40)
        Me.pnlLogoExport.TabIndex = 0
        '
        'frmDriverLogPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(221, 293)
        Me.Controls.Add(Me.pnlLogoExport)
        Me.Controls.Add(Me.pnlLogoPrint)
        Me.Controls.Add(Me.dgvPrint)
        Me.Controls.Add(Me.lblPrintColumns)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.cmbPeriod)
        Me.Controls.Add(Me.lblPeriod)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDriverLogPrint"
        Me.Text = "Drucken..."
        CType(Me.dgvPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents cmbPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents lblPrintColumns As System.Windows.Forms.Label
    Friend WithEvents dgvPrint As System.Windows.Forms.DataGridView
    Friend WithEvents pnlLogoPrint As System.Windows.Forms.Panel
    Friend WithEvents dlgPrintDriverLog As System.Windows.Forms.PrintDialog
    Friend WithEvents prdDriverLog As System.Drawing.Printing.PrintDocument
    Friend WithEvents pnlLogoExport As System.Windows.Forms.Panel
    Friend WithEvents sfdExportDriverLog As System.Windows.Forms.SaveFileDialog
End Class
