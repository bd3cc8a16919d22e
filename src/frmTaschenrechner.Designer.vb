<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaschenrechner
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaschenrechner))
        Me.lblErgebnis = New System.Windows.Forms.Label()
        Me.cmdCE = New System.Windows.Forms.Button()
        Me.cmd1 = New System.Windows.Forms.Button()
        Me.cmd2 = New System.Windows.Forms.Button()
        Me.cmd3 = New System.Windows.Forms.Button()
        Me.cmd6 = New System.Windows.Forms.Button()
        Me.cmd5 = New System.Windows.Forms.Button()
        Me.cmd4 = New System.Windows.Forms.Button()
        Me.cmd9 = New System.Windows.Forms.Button()
        Me.cmd8 = New System.Windows.Forms.Button()
        Me.cmd7 = New System.Windows.Forms.Button()
        Me.cmdDivision = New System.Windows.Forms.Button()
        Me.cmdMultipl = New System.Windows.Forms.Button()
        Me.cmdSubtrakt = New System.Windows.Forms.Button()
        Me.cmdAddition = New System.Windows.Forms.Button()
        Me.cmd0 = New System.Windows.Forms.Button()
        Me.cmdPunkt = New System.Windows.Forms.Button()
        Me.cmdGleich = New System.Windows.Forms.Button()
        Me.cmdNeg = New System.Windows.Forms.Button()
        Me.cmdProzent = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblErgebnis
        '
        Me.lblErgebnis.BackColor = System.Drawing.Color.White
        Me.lblErgebnis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblErgebnis, "lblErgebnis")
        Me.lblErgebnis.Name = "lblErgebnis"
        '
        'cmdCE
        '
        resources.ApplyResources(Me.cmdCE, "cmdCE")
        Me.cmdCE.Name = "cmdCE"
        '
        'cmd1
        '
        resources.ApplyResources(Me.cmd1, "cmd1")
        Me.cmd1.Name = "cmd1"
        '
        'cmd2
        '
        resources.ApplyResources(Me.cmd2, "cmd2")
        Me.cmd2.Name = "cmd2"
        '
        'cmd3
        '
        resources.ApplyResources(Me.cmd3, "cmd3")
        Me.cmd3.Name = "cmd3"
        '
        'cmd6
        '
        resources.ApplyResources(Me.cmd6, "cmd6")
        Me.cmd6.Name = "cmd6"
        '
        'cmd5
        '
        resources.ApplyResources(Me.cmd5, "cmd5")
        Me.cmd5.Name = "cmd5"
        '
        'cmd4
        '
        resources.ApplyResources(Me.cmd4, "cmd4")
        Me.cmd4.Name = "cmd4"
        '
        'cmd9
        '
        resources.ApplyResources(Me.cmd9, "cmd9")
        Me.cmd9.Name = "cmd9"
        '
        'cmd8
        '
        resources.ApplyResources(Me.cmd8, "cmd8")
        Me.cmd8.Name = "cmd8"
        '
        'cmd7
        '
        resources.ApplyResources(Me.cmd7, "cmd7")
        Me.cmd7.Name = "cmd7"
        '
        'cmdDivision
        '
        resources.ApplyResources(Me.cmdDivision, "cmdDivision")
        Me.cmdDivision.Name = "cmdDivision"
        '
        'cmdMultipl
        '
        resources.ApplyResources(Me.cmdMultipl, "cmdMultipl")
        Me.cmdMultipl.Name = "cmdMultipl"
        '
        'cmdSubtrakt
        '
        resources.ApplyResources(Me.cmdSubtrakt, "cmdSubtrakt")
        Me.cmdSubtrakt.Name = "cmdSubtrakt"
        '
        'cmdAddition
        '
        resources.ApplyResources(Me.cmdAddition, "cmdAddition")
        Me.cmdAddition.Name = "cmdAddition"
        '
        'cmd0
        '
        resources.ApplyResources(Me.cmd0, "cmd0")
        Me.cmd0.Name = "cmd0"
        '
        'cmdPunkt
        '
        resources.ApplyResources(Me.cmdPunkt, "cmdPunkt")
        Me.cmdPunkt.Name = "cmdPunkt"
        '
        'cmdGleich
        '
        resources.ApplyResources(Me.cmdGleich, "cmdGleich")
        Me.cmdGleich.Name = "cmdGleich"
        '
        'cmdNeg
        '
        resources.ApplyResources(Me.cmdNeg, "cmdNeg")
        Me.cmdNeg.Name = "cmdNeg"
        '
        'cmdProzent
        '
        resources.ApplyResources(Me.cmdProzent, "cmdProzent")
        Me.cmdProzent.Name = "cmdProzent"
        '
        'frmTaschenrechner
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.cmdProzent)
        Me.Controls.Add(Me.cmdNeg)
        Me.Controls.Add(Me.cmdGleich)
        Me.Controls.Add(Me.cmdPunkt)
        Me.Controls.Add(Me.cmd0)
        Me.Controls.Add(Me.cmdAddition)
        Me.Controls.Add(Me.cmdSubtrakt)
        Me.Controls.Add(Me.cmdMultipl)
        Me.Controls.Add(Me.cmdDivision)
        Me.Controls.Add(Me.cmd9)
        Me.Controls.Add(Me.cmd8)
        Me.Controls.Add(Me.cmd7)
        Me.Controls.Add(Me.cmd6)
        Me.Controls.Add(Me.cmd5)
        Me.Controls.Add(Me.cmd4)
        Me.Controls.Add(Me.cmd3)
        Me.Controls.Add(Me.cmd2)
        Me.Controls.Add(Me.cmd1)
        Me.Controls.Add(Me.cmdCE)
        Me.Controls.Add(Me.lblErgebnis)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "frmTaschenrechner"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblErgebnis As System.Windows.Forms.Label
    Friend WithEvents cmdCE As System.Windows.Forms.Button
    Friend WithEvents cmd1 As System.Windows.Forms.Button
    Friend WithEvents cmd2 As System.Windows.Forms.Button
    Friend WithEvents cmd3 As System.Windows.Forms.Button
    Friend WithEvents cmd6 As System.Windows.Forms.Button
    Friend WithEvents cmd5 As System.Windows.Forms.Button
    Friend WithEvents cmd4 As System.Windows.Forms.Button
    Friend WithEvents cmd9 As System.Windows.Forms.Button
    Friend WithEvents cmd8 As System.Windows.Forms.Button
    Friend WithEvents cmd7 As System.Windows.Forms.Button
    Friend WithEvents cmdDivision As System.Windows.Forms.Button
    Friend WithEvents cmdMultipl As System.Windows.Forms.Button
    Friend WithEvents cmdAddition As System.Windows.Forms.Button
    Friend WithEvents cmd0 As System.Windows.Forms.Button
    Friend WithEvents cmdPunkt As System.Windows.Forms.Button
    Friend WithEvents cmdGleich As System.Windows.Forms.Button
    Friend WithEvents cmdNeg As System.Windows.Forms.Button
    Friend WithEvents cmdProzent As System.Windows.Forms.Button
    Friend WithEvents cmdSubtrakt As System.Windows.Forms.Button
End Class
