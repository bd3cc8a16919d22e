<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDriverLogChangeItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDriverLogChangeItem))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtDLTo = New System.Windows.Forms.TextBox()
        Me.lblDLTo = New System.Windows.Forms.Label()
        Me.txtDLFrom = New System.Windows.Forms.TextBox()
        Me.lblDLFrom = New System.Windows.Forms.Label()
        Me.cmbDLType = New System.Windows.Forms.ComboBox()
        Me.txtMileageEnd = New System.Windows.Forms.TextBox()
        Me.txtMileageStart = New System.Windows.Forms.TextBox()
        Me.lblDLMileageEnd = New System.Windows.Forms.Label()
        Me.lblDLMileageStart = New System.Windows.Forms.Label()
        Me.dtpDLTimeEnd = New System.Windows.Forms.DateTimePicker()
        Me.dtpDLTimeStart = New System.Windows.Forms.DateTimePicker()
        Me.txtPeopleVis = New System.Windows.Forms.TextBox()
        Me.txtPurpose = New System.Windows.Forms.TextBox()
        Me.lblPeopleVis = New System.Windows.Forms.Label()
        Me.lblPurpose = New System.Windows.Forms.Label()
        Me.dtpDLEnd = New System.Windows.Forms.DateTimePicker()
        Me.dtpDLStart = New System.Windows.Forms.DateTimePicker()
        Me.lblDLEnd = New System.Windows.Forms.Label()
        Me.lblDLStart = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(539, 71)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnOK.Location = New System.Drawing.Point(539, 103)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtDLTo
        '
        Me.txtDLTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDLTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDLTo.Location = New System.Drawing.Point(509, 45)
        Me.txtDLTo.Name = "txtDLTo"
        Me.txtDLTo.Size = New System.Drawing.Size(118, 20)
        Me.txtDLTo.TabIndex = 7
        '
        'lblDLTo
        '
        Me.lblDLTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLTo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDLTo.Location = New System.Drawing.Point(469, 47)
        Me.lblDLTo.Name = "lblDLTo"
        Me.lblDLTo.Size = New System.Drawing.Size(34, 20)
        Me.lblDLTo.TabIndex = 52
        Me.lblDLTo.Text = "nach:"
        Me.lblDLTo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDLFrom
        '
        Me.txtDLFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDLFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDLFrom.Location = New System.Drawing.Point(509, 12)
        Me.txtDLFrom.Name = "txtDLFrom"
        Me.txtDLFrom.Size = New System.Drawing.Size(118, 20)
        Me.txtDLFrom.TabIndex = 3
        '
        'lblDLFrom
        '
        Me.lblDLFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLFrom.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDLFrom.Location = New System.Drawing.Point(472, 15)
        Me.lblDLFrom.Name = "lblDLFrom"
        Me.lblDLFrom.Size = New System.Drawing.Size(31, 14)
        Me.lblDLFrom.TabIndex = 51
        Me.lblDLFrom.Text = "von:"
        Me.lblDLFrom.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbDLType
        '
        Me.cmbDLType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDLType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDLType.FormattingEnabled = True
        Me.cmbDLType.Location = New System.Drawing.Point(7, 12)
        Me.cmbDLType.Name = "cmbDLType"
        Me.cmbDLType.Size = New System.Drawing.Size(82, 21)
        Me.cmbDLType.TabIndex = 50
        Me.cmbDLType.TabStop = False
        '
        'txtMileageEnd
        '
        Me.txtMileageEnd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMileageEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMileageEnd.Location = New System.Drawing.Point(376, 45)
        Me.txtMileageEnd.Name = "txtMileageEnd"
        Me.txtMileageEnd.Size = New System.Drawing.Size(59, 20)
        Me.txtMileageEnd.TabIndex = 6
        Me.txtMileageEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMileageStart
        '
        Me.txtMileageStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMileageStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMileageStart.Location = New System.Drawing.Point(376, 12)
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
        Me.lblDLMileageEnd.Location = New System.Drawing.Point(437, 47)
        Me.lblDLMileageEnd.Name = "lblDLMileageEnd"
        Me.lblDLMileageEnd.Size = New System.Drawing.Size(21, 13)
        Me.lblDLMileageEnd.TabIndex = 49
        Me.lblDLMileageEnd.Text = "km"
        '
        'lblDLMileageStart
        '
        Me.lblDLMileageStart.AutoSize = True
        Me.lblDLMileageStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLMileageStart.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDLMileageStart.Location = New System.Drawing.Point(437, 15)
        Me.lblDLMileageStart.Name = "lblDLMileageStart"
        Me.lblDLMileageStart.Size = New System.Drawing.Size(21, 13)
        Me.lblDLMileageStart.TabIndex = 48
        Me.lblDLMileageStart.Text = "km"
        '
        'dtpDLTimeEnd
        '
        Me.dtpDLTimeEnd.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDLTimeEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDLTimeEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpDLTimeEnd.Location = New System.Drawing.Point(293, 45)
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
        Me.dtpDLTimeStart.Location = New System.Drawing.Point(293, 12)
        Me.dtpDLTimeStart.Name = "dtpDLTimeStart"
        Me.dtpDLTimeStart.ShowUpDown = True
        Me.dtpDLTimeStart.Size = New System.Drawing.Size(72, 20)
        Me.dtpDLTimeStart.TabIndex = 1
        '
        'txtPeopleVis
        '
        Me.txtPeopleVis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPeopleVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeopleVis.Location = New System.Drawing.Point(135, 108)
        Me.txtPeopleVis.Name = "txtPeopleVis"
        Me.txtPeopleVis.Size = New System.Drawing.Size(300, 20)
        Me.txtPeopleVis.TabIndex = 9
        '
        'txtPurpose
        '
        Me.txtPurpose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPurpose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPurpose.Location = New System.Drawing.Point(135, 76)
        Me.txtPurpose.Name = "txtPurpose"
        Me.txtPurpose.Size = New System.Drawing.Size(300, 20)
        Me.txtPurpose.TabIndex = 8
        '
        'lblPeopleVis
        '
        Me.lblPeopleVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeopleVis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblPeopleVis.Location = New System.Drawing.Point(19, 110)
        Me.lblPeopleVis.Name = "lblPeopleVis"
        Me.lblPeopleVis.Size = New System.Drawing.Size(110, 18)
        Me.lblPeopleVis.TabIndex = 44
        Me.lblPeopleVis.Text = "Besuchte Personen"
        Me.lblPeopleVis.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPurpose
        '
        Me.lblPurpose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPurpose.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblPurpose.Location = New System.Drawing.Point(19, 78)
        Me.lblPurpose.Name = "lblPurpose"
        Me.lblPurpose.Size = New System.Drawing.Size(110, 18)
        Me.lblPurpose.TabIndex = 42
        Me.lblPurpose.Text = "Reisezweck"
        Me.lblPurpose.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtpDLEnd
        '
        Me.dtpDLEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDLEnd.Location = New System.Drawing.Point(135, 45)
        Me.dtpDLEnd.Name = "dtpDLEnd"
        Me.dtpDLEnd.Size = New System.Drawing.Size(145, 20)
        Me.dtpDLEnd.TabIndex = 4
        '
        'dtpDLStart
        '
        Me.dtpDLStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDLStart.Location = New System.Drawing.Point(135, 12)
        Me.dtpDLStart.Name = "dtpDLStart"
        Me.dtpDLStart.Size = New System.Drawing.Size(145, 20)
        Me.dtpDLStart.TabIndex = 0
        '
        'lblDLEnd
        '
        Me.lblDLEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLEnd.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDLEnd.Location = New System.Drawing.Point(93, 47)
        Me.lblDLEnd.Name = "lblDLEnd"
        Me.lblDLEnd.Size = New System.Drawing.Size(36, 13)
        Me.lblDLEnd.TabIndex = 36
        Me.lblDLEnd.Text = "Ende"
        Me.lblDLEnd.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDLStart
        '
        Me.lblDLStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDLStart.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDLStart.Location = New System.Drawing.Point(95, 15)
        Me.lblDLStart.Name = "lblDLStart"
        Me.lblDLStart.Size = New System.Drawing.Size(34, 13)
        Me.lblDLStart.TabIndex = 35
        Me.lblDLStart.Text = "Start"
        Me.lblDLStart.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmDriverLogChangeItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 140)
        Me.Controls.Add(Me.txtDLTo)
        Me.Controls.Add(Me.lblDLTo)
        Me.Controls.Add(Me.txtDLFrom)
        Me.Controls.Add(Me.lblDLFrom)
        Me.Controls.Add(Me.cmbDLType)
        Me.Controls.Add(Me.txtMileageEnd)
        Me.Controls.Add(Me.txtMileageStart)
        Me.Controls.Add(Me.lblDLMileageEnd)
        Me.Controls.Add(Me.lblDLMileageStart)
        Me.Controls.Add(Me.dtpDLTimeEnd)
        Me.Controls.Add(Me.dtpDLTimeStart)
        Me.Controls.Add(Me.txtPeopleVis)
        Me.Controls.Add(Me.txtPurpose)
        Me.Controls.Add(Me.lblPeopleVis)
        Me.Controls.Add(Me.lblPurpose)
        Me.Controls.Add(Me.dtpDLEnd)
        Me.Controls.Add(Me.dtpDLStart)
        Me.Controls.Add(Me.lblDLEnd)
        Me.Controls.Add(Me.lblDLStart)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDriverLogChangeItem"
        Me.Text = "Eintrag bearbeiten..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtDLTo As System.Windows.Forms.TextBox
    Friend WithEvents lblDLTo As System.Windows.Forms.Label
    Friend WithEvents txtDLFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblDLFrom As System.Windows.Forms.Label
    Friend WithEvents cmbDLType As System.Windows.Forms.ComboBox
    Friend WithEvents txtMileageEnd As System.Windows.Forms.TextBox
    Friend WithEvents txtMileageStart As System.Windows.Forms.TextBox
    Friend WithEvents lblDLMileageEnd As System.Windows.Forms.Label
    Friend WithEvents lblDLMileageStart As System.Windows.Forms.Label
    Friend WithEvents dtpDLTimeEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDLTimeStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtPeopleVis As System.Windows.Forms.TextBox
    Friend WithEvents txtPurpose As System.Windows.Forms.TextBox
    Friend WithEvents lblPeopleVis As System.Windows.Forms.Label
    Friend WithEvents lblPurpose As System.Windows.Forms.Label
    Friend WithEvents dtpDLEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDLStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDLEnd As System.Windows.Forms.Label
    Friend WithEvents lblDLStart As System.Windows.Forms.Label
End Class
