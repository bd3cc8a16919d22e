<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDriverLogWarning
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDriverLogWarning))
        Me.pnlBild = New System.Windows.Forms.Panel()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.chkHinwAnz = New System.Windows.Forms.CheckBox()
        Me.lblHinweis = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'pnlBild
        '
        Me.pnlBild.BackgroundImage = CType(resources.GetObject("pnlBild.BackgroundImage"), System.Drawing.Image)
        Me.pnlBild.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlBild.Location = New System.Drawing.Point(345, 144)
        Me.pnlBild.Name = "pnlBild"
        Me.pnlBild.Size = New System.Drawing.Size(46, 46)
        Me.pnlBild.TabIndex = 7
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(297, 203)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(96, 24)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        'chkHinwAnz
        '
        Me.chkHinwAnz.Location = New System.Drawing.Point(12, 173)
        Me.chkHinwAnz.Name = "chkHinwAnz"
        Me.chkHinwAnz.Size = New System.Drawing.Size(312, 24)
        Me.chkHinwAnz.TabIndex = 5
        Me.chkHinwAnz.Text = "Diesen Hinweis bei jedem Start anzeigen"
        '
        'lblHinweis
        '
        Me.lblHinweis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Location = New System.Drawing.Point(12, 9)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(381, 144)
        Me.lblHinweis.TabIndex = 4
        Me.lblHinweis.Text = resources.GetString("lblHinweis.Text")
        '
        'frmDriverLogWarning
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(405, 237)
        Me.Controls.Add(Me.pnlBild)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.chkHinwAnz)
        Me.Controls.Add(Me.lblHinweis)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDriverLogWarning"
        Me.Text = "Warnung..."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBild As System.Windows.Forms.Panel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents chkHinwAnz As System.Windows.Forms.CheckBox
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
End Class
