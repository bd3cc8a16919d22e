<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainPrint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainPrint))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.cmbPeriod = New System.Windows.Forms.ComboBox()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.chkTableOverView = New System.Windows.Forms.CheckBox()
        Me.grpGraphic = New System.Windows.Forms.GroupBox()
        Me.chkGraphComp = New System.Windows.Forms.CheckBox()
        Me.chkGraphMileage = New System.Windows.Forms.CheckBox()
        Me.chkGraphOverview = New System.Windows.Forms.CheckBox()
        Me.chkGraphFuelCons = New System.Windows.Forms.CheckBox()
        Me.dlgPrintMain = New System.Windows.Forms.PrintDialog()
        Me.prdMain = New System.Drawing.Printing.PrintDocument()
        Me.chkTableAll = New System.Windows.Forms.CheckBox()
        Me.pnlLogoPrint = New System.Windows.Forms.Panel()
        Me.grpGraphic.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(6, 233)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(102, 233)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(88, 24)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "Drucken"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'cmbPeriod
        '
        Me.cmbPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Location = New System.Drawing.Point(70, 12)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(120, 21)
        Me.cmbPeriod.TabIndex = 4
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Location = New System.Drawing.Point(4, 15)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(51, 13)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Zeitraum:"
        '
        'chkTableOverView
        '
        Me.chkTableOverView.AutoSize = True
        Me.chkTableOverView.Location = New System.Drawing.Point(7, 49)
        Me.chkTableOverView.Name = "chkTableOverView"
        Me.chkTableOverView.Size = New System.Drawing.Size(109, 17)
        Me.chkTableOverView.TabIndex = 6
        Me.chkTableOverView.Text = "Tabelle Übersicht"
        Me.chkTableOverView.UseVisualStyleBackColor = True
        '
        'grpGraphic
        '
        Me.grpGraphic.Controls.Add(Me.chkGraphComp)
        Me.grpGraphic.Controls.Add(Me.chkGraphMileage)
        Me.grpGraphic.Controls.Add(Me.chkGraphOverview)
        Me.grpGraphic.Controls.Add(Me.chkGraphFuelCons)
        Me.grpGraphic.Location = New System.Drawing.Point(7, 103)
        Me.grpGraphic.Name = "grpGraphic"
        Me.grpGraphic.Size = New System.Drawing.Size(183, 120)
        Me.grpGraphic.TabIndex = 7
        Me.grpGraphic.TabStop = False
        Me.grpGraphic.Text = "Grafiken"
        '
        'chkGraphComp
        '
        Me.chkGraphComp.AutoSize = True
        Me.chkGraphComp.Location = New System.Drawing.Point(20, 88)
        Me.chkGraphComp.Name = "chkGraphComp"
        Me.chkGraphComp.Size = New System.Drawing.Size(117, 17)
        Me.chkGraphComp.TabIndex = 14
        Me.chkGraphComp.Text = "Fahrzeug Vergleich"
        Me.chkGraphComp.UseVisualStyleBackColor = True
        '
        'chkGraphMileage
        '
        Me.chkGraphMileage.AutoSize = True
        Me.chkGraphMileage.Location = New System.Drawing.Point(20, 65)
        Me.chkGraphMileage.Name = "chkGraphMileage"
        Me.chkGraphMileage.Size = New System.Drawing.Size(84, 17)
        Me.chkGraphMileage.TabIndex = 13
        Me.chkGraphMileage.Text = "Wegstrecke"
        Me.chkGraphMileage.UseVisualStyleBackColor = True
        '
        'chkGraphOverview
        '
        Me.chkGraphOverview.AutoSize = True
        Me.chkGraphOverview.Location = New System.Drawing.Point(20, 42)
        Me.chkGraphOverview.Name = "chkGraphOverview"
        Me.chkGraphOverview.Size = New System.Drawing.Size(102, 17)
        Me.chkGraphOverview.TabIndex = 12
        Me.chkGraphOverview.Text = "Kostenübersicht"
        Me.chkGraphOverview.UseVisualStyleBackColor = True
        '
        'chkGraphFuelCons
        '
        Me.chkGraphFuelCons.AutoSize = True
        Me.chkGraphFuelCons.Location = New System.Drawing.Point(20, 19)
        Me.chkGraphFuelCons.Name = "chkGraphFuelCons"
        Me.chkGraphFuelCons.Size = New System.Drawing.Size(116, 17)
        Me.chkGraphFuelCons.TabIndex = 11
        Me.chkGraphFuelCons.Text = "Kraftstoffverbrauch"
        Me.chkGraphFuelCons.UseVisualStyleBackColor = True
        '
        'dlgPrintMain
        '
        Me.dlgPrintMain.UseEXDialog = True
        '
        'prdMain
        '
        '
        'chkTableAll
        '
        Me.chkTableAll.AutoSize = True
        Me.chkTableAll.Location = New System.Drawing.Point(7, 72)
        Me.chkTableAll.Name = "chkTableAll"
        Me.chkTableAll.Size = New System.Drawing.Size(98, 17)
        Me.chkTableAll.TabIndex = 8
        Me.chkTableAll.Text = "Tabelle gesamt"
        Me.chkTableAll.UseVisualStyleBackColor = True
        '
        'pnlLogoPrint
        '
        Me.pnlLogoPrint.BackgroundImage = CType(resources.GetObject("pnlLogoPrint.BackgroundImage"), System.Drawing.Image)
        Me.pnlLogoPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlLogoPrint.Location = New System.Drawing.Point(150, 49)
        Me.pnlLogoPrint.Name = "pnlLogoPrint"
        Me.pnlLogoPrint.Size = New System.Drawing.Size(40, 40)
        Me.pnlLogoPrint.TabIndex = 9
        '
        'frmMainPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(197, 263)
        Me.Controls.Add(Me.pnlLogoPrint)
        Me.Controls.Add(Me.chkTableAll)
        Me.Controls.Add(Me.grpGraphic)
        Me.Controls.Add(Me.chkTableOverView)
        Me.Controls.Add(Me.lblPeriod)
        Me.Controls.Add(Me.cmbPeriod)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMainPrint"
        Me.Text = "Drucken..."
        Me.grpGraphic.ResumeLayout(False)
        Me.grpGraphic.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents cmbPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents chkTableOverView As System.Windows.Forms.CheckBox
    Friend WithEvents grpGraphic As System.Windows.Forms.GroupBox
    Friend WithEvents chkGraphComp As System.Windows.Forms.CheckBox
    Friend WithEvents chkGraphMileage As System.Windows.Forms.CheckBox
    Friend WithEvents chkGraphOverview As System.Windows.Forms.CheckBox
    Friend WithEvents chkGraphFuelCons As System.Windows.Forms.CheckBox
    Friend WithEvents dlgPrintMain As System.Windows.Forms.PrintDialog
    Friend WithEvents prdMain As System.Drawing.Printing.PrintDocument
    Friend WithEvents chkTableAll As System.Windows.Forms.CheckBox
    Friend WithEvents pnlLogoPrint As System.Windows.Forms.Panel
End Class
