''' <summary>
''' Displays a notice about the driver's log feature and records whether it should keep being shown.
''' Load sets the notice text and checkbox caption from MainOptions.Language, then ticks the
''' checkbox. The OK button writes the checkbox state into MainOptions.DriverLogWarning and closes
''' the dialog.
''' </summary>
Public Class frmDriverLogWarning

    ''' <summary>
    ''' Captions are set before the checkbox is forced on. Because the stored
    ''' MainOptions.DriverLogWarning value is never read here, the box always opens ticked, and
    ''' clicking OK without unticking it turns the notice back on.
    ''' </summary>
    Private Sub frmDriverLogWarning_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Hinweistext entsprechend der aktuellen Sprache anzeigen:
        Call Sprache_Einstellen_FahrtenbuchHinweise()

        'Standardmäßig immer anzeigen:
        chkHinwAnz.Checked = True

    End Sub

    ''' <summary>
    ''' This is the only place in this form that writes the option, so closing the dialog any other
    ''' way leaves MainOptions.DriverLogWarning unchanged.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        'Programm-Optionen holen und entsprechend des Wertes von 'chkHinwAnz' setzen:
        MainOptions.DriverLogWarning = chkHinwAnz.Checked

        'Dialog schließen:
        Me.Close()

    End Sub

#Region "Sprachumstellung"

    Private Sub Sprache_Einstellen_FahrtenbuchHinweise()

        ' Only the exact strings "Deutsch" and "English" are matched; any other value, including
        ' an empty one, falls through to Case Else.
        Dim mySpr As String = MainOptions.Language

        Select Case mySpr

            Case "Deutsch"

                'CheckBox einstellen:
                chkHinwAnz.Text = "Hinweis bei jedem Start anzeigen"

                'Text für Label 'lblHinweis' einstellen:
                lblHinweis.Text = "Bitte beachten Sie: Die Funktion 'Fahrtenbuch' ist eher gedacht um ein persӧnliches Log-Buch zu führen." & Chr(10) & _
                                  "Sollten Sie das Fahrtenbuch für Ihre Steuererklӓrung verwenden wollen, erfragen Sie bitte vorher bei Ihrem zustӓndigen Finanzamt " & _
                                  "ob der Ausdruck anerkannt wird. Im Falle einer Nichtanerkennung übernimmt Talmera Software keine Haftung für Schäden irgendeiner Art."

            ' Unlike the German text, the English label is a single paragraph with no Chr(10) line
            ' break.
            Case "English"

                'CheckBox einstellen:
                chkHinwAnz.Text = "Always show this remark"

                'Text für Label 'lblHinweis' einstellen:
                lblHinweis.Text = "The driver's log of this software should be used as sort of personal log book. If you want to use the driver's log for your tax declaration, please enquire in avdance at your revenue agency whether the print out of this software will be accepted. CarOrganizer is not officially certified for this purpose. In case the print out is not accepted, Talmera Software cannot assume any liability."

            ' Unknown languages get the same German texts as the "Deutsch" case, so any change to
            ' that wording must be made in both branches.
            Case Else

                'CheckBox einstellen:
                chkHinwAnz.Text = "Hinweis bei jedem Start anzeigen"

                'Text für Label 'lblHinweis' einstellen:
                lblHinweis.Text = "Bitte beachten Sie: Die Funktion 'Fahrtenbuch' ist eher gedacht um ein persӧnliches Log-Buch zu führen." & Chr(10) & _
                                  "Sollten Sie das Fahrtenbuch für Ihre Steuererklӓrung verwenden wollen, erfragen Sie bitte vorher bei Ihrem zustӓndigen Finanzamt " & _
                                  "ob der Ausdruck anerkannt wird. Im Falle einer Nichtanerkennung übernimmt Talmera Software keine Haftung für Schäden irgendeiner Art."

        End Select

    End Sub

#End Region

End Class
