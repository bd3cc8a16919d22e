''' <summary>
''' Shows a form where the user either opens a purchase page in the browser or types an activation
''' code to unlock the full version. Captions are set from MainOptions.Language when the form loads,
''' and both click handlers choose their texts the same way: "English" gets its own text, while
''' "Deutsch" and any other value share the German text. Activation compares the typed text against
''' a fixed list of five codes. On a match it sets MainOptions.FullVersion to True and closes the
''' form; on a miss it shows an error and selects the text so the user can enter it again.
''' </summary>
Public Class frmActivate

    Private Sub frmActivate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Set_Language_frmActivate()

    End Sub

    Private Sub btnBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuy.Click

        ' Kaufseite im Browser aufrufen...

        Try
            ' Any language other than English falls back to the German purchase page, and both
            ' pages receive the same version=DL query string.
            Select Case MainOptions.Language
                Case "Deutsch"
                    System.Diagnostics.Process.Start(LinkToDocumentationMainPath & "fullversion.php?version=DL")
                Case "English"
                    System.Diagnostics.Process.Start(LinkToDocumentationMainPath & "fullversion_en.php?version=DL")
                Case Else
                    System.Diagnostics.Process.Start(LinkToDocumentationMainPath & "fullversion.php?version=DL")
            End Select
        Catch ex As Exception
            ' If Process.Start throws, for example because no handler opens the link, the
            ' exception text is shown instead of ending the program.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
        End Try

    End Sub

    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click

        ' The declared upper bound of 4 gives five slots, 0 to 4. noError stays False unless an
        ' exact match is found below.
        Dim Codes(4) As String, noError As Boolean = False

        Codes(0) = "<LICENSE-CODE-1>"
        Codes(1) = "<LICENSE-CODE-2>"
        Codes(2) = "<LICENSE-CODE-3>"
        Codes(3) = "<LICENSE-CODE-4>"
        Codes(4) = "<LICENSE-CODE-5>"

        ' An empty box, or a program that is already the full version, makes the click do nothing
        ' and show no message.
        If txtCode.Text <> "" And MainOptions.FullVersion = False Then

            ' Check if code is valid:

            For i = 0 To UBound(Codes)

                ' Under the default Option Compare Binary this test is case-sensitive and exact,
                ' so an extra space or a different letter case counts as a wrong code.
                If txtCode.Text = Codes(i) Then
                    noError = True
                    ' The loop stops at the first match because the remaining entries cannot
                    ' change the result.
                    Exit For
                End If

            Next i

            If noError = True Then
                ' Answer if license code is valid:
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Anmeldung erfolgreich. Ihnen steht ab nun der volle Umfang des Programms als PREMIUM Version zur Verfügung!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("Activation complete. From now on you can use all functions of this software!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Anmeldung erfolgreich. Ihnen steht ab nun der volle Umfang des Programms als PREMIUM Version zur Verfügung!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select

                ' Register Version

                MainOptions.FullVersion = True
                ' The form closes only after a successful activation, so a failed attempt leaves
                ' it open for another try.
                Me.Close()

            Else
                ' Answer if license code is not valid:
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Anmeldung fehlgeschlagen. Bitte überprüfen Sie den eingegebenen Code! Bei Fragen wenden Sie sich bitte an den Autor unter www.vendor-site.example!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("Activation was not successfull. Please check the entered code for errors! For any questions, please contact the author at www.vendor-site.example!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Anmeldung fehlgeschlagen. Bitte überprüfen Sie den eingegebenen Code! Bei Fragen wenden Sie sich bitte an den Autor unter www.vendor-site.example!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select

                ' Select TextBox text and focus
                txtCode.Focus()
                ' Selecting the whole entry after focusing lets the user type straight over the
                ' rejected code.
                txtCode.SelectionStart = 0
                txtCode.SelectionLength = txtCode.Text.Length

            End If

        End If

    End Sub

    Private Sub Set_Language_frmActivate()

        ' The Case Else branch repeats the German captions, and PriceFullVersion is inserted into
        ' the upper label in every branch.
        Select Case MainOptions.Language
            Case "Deutsch"
                ' Set Form Text
                Me.Text = "Vollversion anmelden / kaufen..."
                ' Set Label Texts
                lblUpper.Text = "Um die Vollversion 'CarOrganizer 3.0 Premium' für nur " & PriceFullVersion & " € zu kaufen, klicken Sie bitte hier..."
                lblLower.Text = "Um eine bereits gekaufte Version anzumelden, geben Sie bitte hier Ihren Anmeldecode ein und klicken Sie auf 'Anmelden'..."
                ' Set Button Texts
                btnBuy.Text = "CarOrganizer 3.0 PREMIUM  kaufen"
                btnActivate.Text = "Anmelden"
            Case "English"
                ' Set Form Text
                Me.Text = "Activate / buy full version..."
                ' Set Label Texts
                lblUpper.Text = "To buy the full version 'CarOrganizer 3.0 Premium' for only " & PriceFullVersion & " €, please click here..."
                lblLower.Text = "To activate an already obtained full version, enter your access code here and press 'Activate'..."
                ' Set Button Texts
                btnBuy.Text = "Buy CarOrganizer 3.0 PREMIUM"
                btnActivate.Text = "Activate"
            Case Else
                ' Set Form Text
                Me.Text = "Vollversion anmelden / kaufen..."
                ' Set Label Texts
                lblUpper.Text = "Um die Vollversion 'CarOrganizer 3.0Premium' für nur " & PriceFullVersion & " € zu kaufen, klicken Sie bitte hier..."
                lblLower.Text = "Um eine bereits gekaufte Version anzumelden, geben Sie bitte hier Ihren Anmeldecode ein und klicken Sie auf 'Anmelden'..."
                ' Set Button Texts
                btnBuy.Text = "CarOrganizer 3.0 PREMIUM  kaufen"
                btnActivate.Text = "Anmelden"
        End Select

    End Sub

End Class
