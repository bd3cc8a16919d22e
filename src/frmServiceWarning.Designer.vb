<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServiceWarning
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServiceWarning))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnlLogo = New System.Windows.Forms.Panel()
        Me.chkMonitorService = New System.Windows.Forms.CheckBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.chkServiceDone = New System.Windows.Forms.CheckBox()
        Me.lblServiceAt = New System.Windows.Forms.Label()
        Me.txtServiceAt = New System.Windows.Forms.TextBox()
        Me.lblServiceInterval = New System.Windows.Forms.Label()
        Me.lblServiceAtUnit = New System.Windows.Forms.Label()
        Me.txtServiceInterval = New System.Windows.Forms.TextBox()
        Me.lblServiceIntervUnit = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(312, 235)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'pnlLogo
        '
        Me.pnlLogo.BackgroundImage = CType(resources.GetObject("pnlLogo.BackgroundImage"), System.Drawing.Image)
        Me.pnlLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlLogo.Location = New System.Drawing.Point(312, 12)
        Me.pnlLogo.Name = "pnlLogo"
        Me.pnlLogo.Size = New System.Drawing.Size(88, 73)
        Me.pnlLogo.TabIndex = 2
        '
        'chkMonitorService
        '
        Me.chkMonitorService.AutoSize = True
        Me.chkMonitorService.Location = New System.Drawing.Point(12, 202)
        Me.chkMonitorService.Name = "chkMonitorService"
        Me.chkMonitorService.Size = New System.Drawing.Size(316, 17)
        Me.chkMonitorService.TabIndex = 3
        Me.chkMonitorService.Text = "Weiterhin Servicemitteilungen für dieses Fahrzeug anzeigen..."
        Me.chkMonitorService.UseVisualStyleBackColor = True
        '
        'lblWarning
        '
        Me.lblWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.Location = New System.Drawing.Point(9, 12)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(288, 126)
        Me.lblWarning.TabIndex = 4
        Me.lblWarning.Text = "Label1"
        '
        'chkServiceDone
        '
        Me.chkServiceDone.AutoSize = True
        Me.chkServiceDone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkServiceDone.Location = New System.Drawing.Point(12, 150)
        Me.chkServiceDone.Name = "chkServiceDone"
        Me.chkServiceDone.Size = New System.Drawing.Size(183, 17)
        Me.chkServiceDone.TabIndex = 5
        Me.chkServiceDone.Text = "Service wurde durchgeführt"
        Me.chkServiceDone.UseVisualStyleBackColor = True
        '
        'lblServiceAt
        '
        Me.lblServiceAt.AutoSize = True
        Me.lblServiceAt.Location = New System.Drawing.Point(30, 174)
        Me.lblServiceAt.Name = "lblServiceAt"
        Me.lblServiceAt.Size = New System.Drawing.Size(24, 13)
        Me.lblServiceAt.TabIndex = 6
        Me.lblServiceAt.Text = "bei:"
        '
        'txtServiceAt
        '
        Me.txtServiceAt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServiceAt.Location = New System.Drawing.Point(60, 171)
        Me.txtServiceAt.Name = "txtServiceAt"
        Me.txtServiceAt.Size = New System.Drawing.Size(81, 20)
        Me.txtServiceAt.TabIndex = 7
        Me.txtServiceAt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblServiceInterval
        '
        Me.lblServiceInterval.AutoSize = True
        Me.lblServiceInterval.Location = New System.Drawing.Point(174, 174)
        Me.lblServiceInterval.Name = "lblServiceInterval"
        Me.lblServiceInterval.Size = New System.Drawing.Size(58, 13)
        Me.lblServiceInterval.TabIndex = 8
        Me.lblServiceInterval.Text = "/ Intervall: "
        '
        'lblServiceAtUnit
        '
        Me.lblServiceAtUnit.AutoSize = True
        Me.lblServiceAtUnit.Location = New System.Drawing.Point(147, 174)
        Me.lblServiceAtUnit.Name = "lblServiceAtUnit"
        Me.lblServiceAtUnit.Size = New System.Drawing.Size(21, 13)
        Me.lblServiceAtUnit.TabIndex = 9
        Me.lblServiceAtUnit.Text = "km"
        '
        'txtServiceInterval
        '
        Me.txtServiceInterval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServiceInterval.Location = New System.Drawing.Point(235, 171)
        Me.txtServiceInterval.Name = "txtServiceInterval"
        Me.txtServiceInterval.Size = New System.Drawing.Size(59, 20)
        Me.txtServiceInterval.TabIndex = 10
        Me.txtServiceInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblServiceIntervUnit
        '
        Me.lblServiceIntervUnit.AutoSize = True
        Me.lblServiceIntervUnit.Location = New System.Drawing.Point(300, 174)
        Me.lblServiceIntervUnit.Name = "lblServiceIntervUnit"
        Me.lblServiceIntervUnit.Size = New System.Drawing.Size(21, 13)
        Me.lblServiceIntervUnit.TabIndex = 11
        Me.lblServiceIntervUnit.Text = "km"
        '
        'frmServiceWarning
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 262)
        Me.Controls.Add(Me.lblServiceIntervUnit)
        Me.Controls.Add(Me.txtServiceInterval)
        Me.Controls.Add(Me.lblServiceAtUnit)
        Me.Controls.Add(Me.lblServiceInterval)
        Me.Controls.Add(Me.txtServiceAt)
        Me.Controls.Add(Me.lblServiceAt)
        Me.Controls.Add(Me.chkServiceDone)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.chkMonitorService)
        Me.Controls.Add(Me.pnlLogo)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmServiceWarning"
        Me.Text = "Service..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pnlLogo As System.Windows.Forms.Panel
    Friend WithEvents chkMonitorService As System.Windows.Forms.CheckBox
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents chkServiceDone As System.Windows.Forms.CheckBox
    Friend WithEvents lblServiceAt As System.Windows.Forms.Label
    Friend WithEvents txtServiceAt As System.Windows.Forms.TextBox
    Friend WithEvents lblServiceInterval As System.Windows.Forms.Label
    Friend WithEvents lblServiceAtUnit As System.Windows.Forms.Label
    Friend WithEvents txtServiceInterval As System.Windows.Forms.TextBox
    Friend WithEvents lblServiceIntervUnit As System.Windows.Forms.Label
End Class
