<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivate))
        Me.pnlLogo = New System.Windows.Forms.Panel()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.btnBuy = New System.Windows.Forms.Button()
        Me.lblUpper = New System.Windows.Forms.Label()
        Me.lblLower = New System.Windows.Forms.Label()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'pnlLogo
        '
        Me.pnlLogo.BackgroundImage = CType(resources.GetObject("pnlLogo.BackgroundImage"), System.Drawing.Image)
        Me.pnlLogo.Location = New System.Drawing.Point(4, 5)
        Me.pnlLogo.Name = "pnlLogo"
        Me.pnlLogo.Size = New System.Drawing.Size(313, 55)
        Me.pnlLogo.TabIndex = 0
        '
        'txtCode
        '
        Me.txtCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCode.Location = New System.Drawing.Point(4, 286)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(160, 20)
        Me.txtCode.TabIndex = 1
        '
        'btnBuy
        '
        Me.btnBuy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuy.Location = New System.Drawing.Point(4, 136)
        Me.btnBuy.Name = "btnBuy"
        Me.btnBuy.Size = New System.Drawing.Size(313, 71)
        Me.btnBuy.TabIndex = 0
        Me.btnBuy.Text = "CarOrganizer 3.0 PREMIUM  kaufen"
        Me.btnBuy.UseVisualStyleBackColor = True
        '
        'lblUpper
        '
        Me.lblUpper.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpper.Location = New System.Drawing.Point(1, 79)
        Me.lblUpper.Name = "lblUpper"
        Me.lblUpper.Size = New System.Drawing.Size(313, 46)
        Me.lblUpper.TabIndex = 2
        Me.lblUpper.Text = "Um die Vollversion 'CarOrganizer 3.0 Premium' für nur 4.79 € zu kaufen, klicken S" & _
            "ie bitte hier..."
        '
        'lblLower
        '
        Me.lblLower.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLower.Location = New System.Drawing.Point(4, 225)
        Me.lblLower.Name = "lblLower"
        Me.lblLower.Size = New System.Drawing.Size(313, 46)
        Me.lblLower.TabIndex = 3
        Me.lblLower.Text = "Um eine bereits gekaufte Version anzumelden, geben Sie bitte hier Ihren Anmeldeco" & _
            "de ein und klicken Sie auf 'Anmelden'..."
        '
        'btnActivate
        '
        Me.btnActivate.Location = New System.Drawing.Point(214, 284)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(100, 24)
        Me.btnActivate.TabIndex = 2
        Me.btnActivate.Text = "Anmelden"
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'frmActivate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Orange
        Me.ClientSize = New System.Drawing.Size(320, 327)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.lblLower)
        Me.Controls.Add(Me.lblUpper)
        Me.Controls.Add(Me.btnBuy)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.pnlLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmActivate"
        Me.Text = "Vollversion anmelden / kaufen..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlLogo As System.Windows.Forms.Panel
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents btnBuy As System.Windows.Forms.Button
    Friend WithEvents lblUpper As System.Windows.Forms.Label
    Friend WithEvents lblLower As System.Windows.Forms.Label
    Friend WithEvents btnActivate As System.Windows.Forms.Button
End Class
