''' <summary>
''' Shows a notice that a named feature needs the full version, quoting the price, and lets the user
''' open a purchase page or close the dialog. The caller must set FunctionName before the form
''' loads, because Load reads it once to build the message text. All texts depend on
''' MainOptions.Language: "English" gives English, and any other value, "Deutsch" included, gives
''' German. The button and the link open the same language-dependent page.
''' </summary>
Public Class frmAdvertiseFullVersion
    ' Zugriffsfunktion setzen
    Public Property FunctionName() As String
        Get
            Return _FunctionName
        End Get
        Set(value As String)
            _FunctionName = value
        End Set
    End Property
    ''' <summary>
    ''' If this is never set, it stays Nothing, and the message then shows empty quotes where the
    ''' feature name belongs.
    ''' </summary>
    Private _FunctionName As String

    Private Sub frmAdvertiseFullVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_Language_frmAdvertiseFullVersion()
    End Sub

    Private Sub btnFullVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFullVersion.Click
        ' The comparison is exact, so a value such as "english" falls to Case Else and opens the
        ' German page. Each address is the base path plus the page name plus the query version=DL.
        Select Case mdlDataInOut.MainOptions.Language
            Case "Deutsch"
                System.Diagnostics.Process.Start(LinkToDocumentationMainPath & "fullversion.php?version=DL")
            Case "English"
                System.Diagnostics.Process.Start(LinkToDocumentationMainPath & "fullversion_en.php?version=DL")
            Case Else
                System.Diagnostics.Process.Start(LinkToDocumentationMainPath & "fullversion.php?version=DL")
        End Select
    End Sub

    Private Sub lklInfos_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklInfos.LinkClicked
        ' The link reuses the button handler, and that handler ignores its arguments.
        btnFullVersion_Click(sender, e)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub Set_Language_frmAdvertiseFullVersion()
        Dim sFunctionName As String
        ' The name is read only here, so changing FunctionName after Load does not update the
        ' label.
        sFunctionName = Me.FunctionName
        Select Case mdlDataInOut.MainOptions.Language
            Case "Deutsch"
                Me.Text = "Vollversion erforderlich..."
                lklInfos.Text = "weitere Infos zu dieser Funktion..."
                btnFullVersion.Text = "Vollversion kaufen für " & PriceFullVersion & " € "
                btnClose.Text = "Schließen"
                lblText.Text = "Für die Zusatzfunktion '" & sFunctionName & "' ist die Vollversion des Programms erforderlich. Diese kӧnnen Sie für " & PriceFullVersion & " € kaufen."
            Case "English"
                Me.Text = "Full version required..."
                lklInfos.Text = "more infos to this feature..."
                btnFullVersion.Text = "Buy full version for " & PriceFullVersion & " € "
                btnClose.Text = "Close"
                lblText.Text = "The supplementary function '" & sFunctionName & "' requires the full version of this software. You can buy this full version for " & PriceFullVersion & " €."
            ' This branch repeats the German texts, so unknown languages show German.
            Case Else
                Me.Text = "Vollversion erforderlich..."
                lklInfos.Text = "weitere Infos zu dieser Funktion..."
                btnFullVersion.Text = "Vollversion kaufen für " & PriceFullVersion & " € "
                btnClose.Text = "Schließen"
                lblText.Text = "Für die Zusatzfunktion '" & sFunctionName & "' ist die Vollversion des Programms erforderlich. Diese kӧnnen Sie für " & PriceFullVersion & " € kaufen."
        End Select
    End Sub

End Class
