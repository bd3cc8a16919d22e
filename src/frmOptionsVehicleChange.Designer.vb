<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionsVehicleChange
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptionsVehicleChange))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtVehLastServ = New System.Windows.Forms.TextBox()
        Me.lblVehLastServ = New System.Windows.Forms.Label()
        Me.lblVehServInterv = New System.Windows.Forms.Label()
        Me.txtVehServiceMil = New System.Windows.Forms.TextBox()
        Me.chkVehService = New System.Windows.Forms.CheckBox()
        Me.lblVehMileage = New System.Windows.Forms.Label()
        Me.txtVehMil = New System.Windows.Forms.TextBox()
        Me.txtVehName = New System.Windows.Forms.TextBox()
        Me.lblVehName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(47, 187)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(141, 187)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtVehLastServ
        '
        Me.txtVehLastServ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtVehLastServ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVehLastServ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVehLastServ.Location = New System.Drawing.Point(137, 105)
        Me.txtVehLastServ.Name = "txtVehLastServ"
        Me.txtVehLastServ.Size = New System.Drawing.Size(92, 20)
        Me.txtVehLastServ.TabIndex = 3
        Me.txtVehLastServ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblVehLastServ
        '
        Me.lblVehLastServ.AutoSize = True
        Me.lblVehLastServ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVehLastServ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVehLastServ.Location = New System.Drawing.Point(32, 107)
        Me.lblVehLastServ.Name = "lblVehLastServ"
        Me.lblVehLastServ.Size = New System.Drawing.Size(101, 13)
        Me.lblVehLastServ.TabIndex = 17
        Me.lblVehLastServ.Text = "Letzter Service (km)"
        '
        'lblVehServInterv
        '
        Me.lblVehServInterv.AutoSize = True
        Me.lblVehServInterv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVehServInterv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVehServInterv.Location = New System.Drawing.Point(32, 137)
        Me.lblVehServInterv.Name = "lblVehServInterv"
        Me.lblVehServInterv.Size = New System.Drawing.Size(67, 13)
        Me.lblVehServInterv.TabIndex = 16
        Me.lblVehServInterv.Text = "Intervall (km)"
        '
        'txtVehServiceMil
        '
        Me.txtVehServiceMil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtVehServiceMil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVehServiceMil.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVehServiceMil.Location = New System.Drawing.Point(159, 135)
        Me.txtVehServiceMil.Name = "txtVehServiceMil"
        Me.txtVehServiceMil.Size = New System.Drawing.Size(70, 20)
        Me.txtVehServiceMil.TabIndex = 4
        Me.txtVehServiceMil.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkVehService
        '
        Me.chkVehService.AutoSize = True
        Me.chkVehService.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVehService.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVehService.Location = New System.Drawing.Point(15, 75)
        Me.chkVehService.Name = "chkVehService"
        Me.chkVehService.Size = New System.Drawing.Size(110, 17)
        Me.chkVehService.TabIndex = 2
        Me.chkVehService.TabStop = False
        Me.chkVehService.Text = "Mitteilung Service"
        Me.chkVehService.UseVisualStyleBackColor = True
        '
        'lblVehMileage
        '
        Me.lblVehMileage.AutoSize = True
        Me.lblVehMileage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVehMileage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVehMileage.Location = New System.Drawing.Point(12, 42)
        Me.lblVehMileage.Name = "lblVehMileage"
        Me.lblVehMileage.Size = New System.Drawing.Size(87, 13)
        Me.lblVehMileage.TabIndex = 14
        Me.lblVehMileage.Text = "Tachostand [km]"
        '
        'txtVehMil
        '
        Me.txtVehMil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtVehMil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVehMil.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVehMil.Location = New System.Drawing.Point(137, 40)
        Me.txtVehMil.Name = "txtVehMil"
        Me.txtVehMil.Size = New System.Drawing.Size(92, 20)
        Me.txtVehMil.TabIndex = 1
        Me.txtVehMil.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVehName
        '
        Me.txtVehName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtVehName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVehName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVehName.Location = New System.Drawing.Point(113, 12)
        Me.txtVehName.Name = "txtVehName"
        Me.txtVehName.Size = New System.Drawing.Size(116, 20)
        Me.txtVehName.TabIndex = 0
        '
        'lblVehName
        '
        Me.lblVehName.AutoSize = True
        Me.lblVehName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVehName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVehName.Location = New System.Drawing.Point(12, 14)
        Me.lblVehName.Name = "lblVehName"
        Me.lblVehName.Size = New System.Drawing.Size(35, 13)
        Me.lblVehName.TabIndex = 10
        Me.lblVehName.Text = "Name"
        '
        'frmOptionsVehicleChange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(243, 223)
        Me.Controls.Add(Me.txtVehLastServ)
        Me.Controls.Add(Me.lblVehLastServ)
        Me.Controls.Add(Me.lblVehServInterv)
        Me.Controls.Add(Me.txtVehServiceMil)
        Me.Controls.Add(Me.chkVehService)
        Me.Controls.Add(Me.lblVehMileage)
        Me.Controls.Add(Me.txtVehMil)
        Me.Controls.Add(Me.txtVehName)
        Me.Controls.Add(Me.lblVehName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmOptionsVehicleChange"
        Me.Text = "Fahrzeug ӓndern..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtVehLastServ As System.Windows.Forms.TextBox
    Friend WithEvents lblVehLastServ As System.Windows.Forms.Label
    Friend WithEvents lblVehServInterv As System.Windows.Forms.Label
    Friend WithEvents txtVehServiceMil As System.Windows.Forms.TextBox
    Friend WithEvents chkVehService As System.Windows.Forms.CheckBox
    Friend WithEvents lblVehMileage As System.Windows.Forms.Label
    Friend WithEvents txtVehMil As System.Windows.Forms.TextBox
    Friend WithEvents txtVehName As System.Windows.Forms.TextBox
    Friend WithEvents lblVehName As System.Windows.Forms.Label
End Class
