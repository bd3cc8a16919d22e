''' <summary>
''' Converts an amount typed into a text box from one listed currency into another, using the shared
''' Currencies array and the language in MainOptions. Typing, or changing either combo box, runs
''' Umrechnen, which looks up both selected rates, shows the converted amount and the date of the
''' rate used. Input is cleaned by Kontr_TextBox_Zahl before each conversion. While the form is
''' open, the main form's currency button stays disabled.
''' </summary>
Public Class frmWaehrRechner

    Private Sub frmWaehrRechner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Disabling the main form's button here, and re-enabling it in the Closed handler, keeps
        ' the user from opening this calculator a second time through that button.
        FormMain.btnCurrCalc.Enabled = False

        'Sprachen:
        Select Case MainOptions.Language
            Case "Deutsch"
                Me.Text = "Währungsrechner"
            Case "English"
                Me.Text = "Currency Calculator"
            Case "Espanol"
                Me.Text = "Calculadora de divisas"
            Case Else
                Me.Text = "Währungsrechner"
        End Select

        'cmbWaehrEin und cmbWaehrAus
        Dim i As Integer
        For i = 0 To UBound(Currencies)
            cmbWaehrEin.Items.Add(Currencies(i).Name)
            ' Both lists are filled with the same names in array order. Setting SelectedIndex
            ' raises SelectedIndexChanged, so Umrechnen can run during loading, possibly before
            ' the other list has any entries.
            cmbWaehrEin.SelectedIndex = 0
            cmbWaehrAus.Items.Add(Currencies(i).Name)
            cmbWaehrAus.SelectedIndex = 0
        Next i

    End Sub

    Private Sub frmWaehrRechner_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        FormMain.btnCurrCalc.Enabled = True
    End Sub

    Private Sub txtEingabe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEingabe.TextChanged

        'Eingabe prüfen
        Dim Eingabe As String
        ' The caret position is saved before filtering, moved back by the filter for each
        ' character it strips, then restored. Assigning the filtered text raises TextChanged
        ' again, and that nested pass leaves the already clean text as it is.
        Dim SelIndex As Integer = txtEingabe.SelectionStart
        Eingabe = txtEingabe.Text
        Kontr_TextBox_Zahl(Eingabe, SelIndex)
        txtEingabe.Text = Eingabe
        txtEingabe.SelectionStart = SelIndex

        'Ausgabe bilden
        Umrechnen()

    End Sub

    Private Sub cmbWaehrEin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWaehrEin.SelectedIndexChanged
        Umrechnen()
    End Sub

    Private Sub cmbWaehrAus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWaehrAus.SelectedIndexChanged
        Umrechnen()
    End Sub

    Private Sub Umrechnen()

        Dim Betrag As Single
        ' Filtered text can still be non-numeric, for example a lone decimal separator, so
        ' IsNumeric guards CSng and such input converts as zero.
        If txtEingabe.Text <> "" AndAlso IsNumeric(txtEingabe.Text) Then
            Betrag = CSng(txtEingabe.Text)
        Else
            Betrag = 0
        End If

        'Waehrungsfaktor ermitteln
        Dim i As Integer
        Dim InCurr, OutCurr As Waehr
        ' Both rates are matched by the combo boxes' displayed text. The whole array is scanned,
        ' so a repeated name takes the values of its last entry.
        For i = 0 To UBound(Currencies)
            If cmbWaehrEin.Text = Currencies(i).Name Then
                InCurr.Name = cmbWaehrEin.Text
                InCurr.Faktor = Currencies(i).Faktor
                InCurr.Datum = Currencies(i).Datum
            End If
            If cmbWaehrAus.Text = Currencies(i).Name Then
                OutCurr.Name = cmbWaehrAus.Text
                OutCurr.Faktor = Currencies(i).Faktor
                OutCurr.Datum = Currencies(i).Datum
            End If
        Next

        Dim ausgabe As Single

        'Ausgabe als Dezimalzahl
        ausgabe = Betrag * InCurr.Faktor / OutCurr.Faktor
        lblAusgabe.Text = Format(ausgabe, "0.00")

        'Info-Feld
        Select Case MainOptions.Language
            Case "Deutsch"
                ' The label shows whichever Datum is smaller or equal, so a conversion always
                ' reports its older rate.
                If InCurr.Datum <= OutCurr.Datum Then
                    lblInfo.Text = "Umrechnungskurs vom " & InCurr.Datum
                Else
                    lblInfo.Text = "Umrechnungskurs vom " & OutCurr.Datum
                End If
            Case "English"
                If InCurr.Datum <= OutCurr.Datum Then
                    lblInfo.Text = "Exchange rate from " & InCurr.Datum
                Else
                    lblInfo.Text = "Exchange rate from " & OutCurr.Datum
                End If
            Case "Espanol"
                If InCurr.Datum <= OutCurr.Datum Then
                    lblInfo.Text = "Tasa de cambio desde " & InCurr.Datum
                Else
                    lblInfo.Text = "Tasa de cambio desde " & OutCurr.Datum
                End If
            Case Else
                If InCurr.Datum <= OutCurr.Datum Then
                    lblInfo.Text = "Umrechnungskurs vom " & InCurr.Datum
                Else
                    lblInfo.Text = "Umrechnungskurs vom " & OutCurr.Datum
                End If
        End Select

    End Sub
End Class
