''' <summary>
''' Fills the info dialog with the program title and a full- or free-version label, in English only
''' when the language option is English and in German otherwise; OK closes it.
''' </summary>
Public Class frmInfo

    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblTitle.Text = MsgTitle
        Select Case MainOptions.Language
            Case "English"
                lblVersion.Text = If(MainOptions.FullVersion, "Full version", "Free version")
            Case Else
                lblVersion.Text = If(MainOptions.FullVersion, "Vollversion", "Kostenlose Version")
        End Select
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
