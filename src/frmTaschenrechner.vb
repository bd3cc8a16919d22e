''' <summary>
''' Runs a four-function calculator with a percent key, keeping the entered number as text in
''' lblErgebnis and the running total in Wert_1. Digit and decimal-point clicks build the display
''' text, and each operator click either stores the first operand or passes the display as Wert_2 to
''' Berechnung, which folds it into Wert_1. The flags OperatorClick, IstGleichClick and ProzentClick
''' are shared by every handler: they tell the next digit to start a new number and stop a repeated
''' operator click from calculating twice. The form disables FormMain.btnCalculator when it loads
''' and enables it again when it closes, and a TextChanged handler keeps at most one decimal
''' separator on display.
''' </summary>
Public Class frmTaschenrechner

    ''' <summary>
    ''' Wert_1 is the running total and left operand, and Wert_2 is the right operand that
    ''' Berechnung consumes and then resets to 0.
    ''' </summary>
    Private Wert_1 As Single = 0, Wert_2 As Single = 0
    ''' <summary>
    ''' Operator$ and [Operator] are the same field, holding the pending operation ("Add", "Subtr",
    ''' "Mult", "Div" or "" for none); OperatorNext holds the operation chosen while another was
    ''' pending, and Berechnung moves it into Operator.
    ''' </summary>
    Private Operator$ = "", OperatorNext As String = ""
    Private OperatorClick As Boolean = False, IstGleichClick As Boolean = False, ProzentClick As Boolean = False '-> Zweck der Entscheidungsvariablen: Erster Operatorclick, gefolgt von einer Berechnung
    ''' <summary>
    ''' The current culture supplies the decimal separator, so it can be "," or "." depending on the
    ''' system, and CSng parses the display with the same culture.
    ''' </summary>
    Private Trennzeichen As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
#Region "Initialisierung Formular"
    Private Sub frmTaschenrechner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The main form's calculator button stays disabled while this form is open, so the form is
        ' not opened a second time.
        FormMain.btnCalculator.Enabled = False

        Set_Language_frmTaschenrechner()

        lblErgebnis.Text = "0"

    End Sub
    Private Sub frmTaschenrechner_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        FormMain.btnCalculator.Enabled = True

    End Sub
#End Region
#Region "Buttonevents"

    Private Sub cmdCE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCE.Click     'CE-Button'
        ' Wert_2 is not cleared here, but the next Berechnung always follows a fresh assignment of
        ' Wert_2 from the display or from the percent key.
        Wert_1 = 0
        lblErgebnis.Text = "0"
        Operator$ = ""
        OperatorNext = ""
        OperatorClick = False
        IstGleichClick = False
        ProzentClick = False
    End Sub

    '-> Je nach Button wird zum Anzeigewert eine Zahl hinzuaddiert

    'Zahlenwert 0, 1 , 2 , 3 etc.'
    Private Sub cmd0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd0.Click

        ' A digit is appended only while the user is still typing the current number; after an
        ' operator, "=", "%" or a lone "0", the digit replaces the display and the flags are
        ' cleared, so typing 7 after "+" shows "7" rather than "87".
        If OperatorClick = False And IstGleichClick = False And ProzentClick = False And lblErgebnis.Text <> "0" Then
            lblErgebnis.Text = lblErgebnis.Text + "0"
        Else
            lblErgebnis.Text = "0"
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        End If

    End Sub
    Private Sub cmd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd1.Click

        If OperatorClick = False And IstGleichClick = False And ProzentClick = False And lblErgebnis.Text <> "0" Then
            lblErgebnis.Text = lblErgebnis.Text + "1"
        Else
            lblErgebnis.Text = "1"
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        End If

    End Sub
    Private Sub cmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd2.Click

        If OperatorClick = False And IstGleichClick = False And ProzentClick = False And lblErgebnis.Text <> "0" Then
            lblErgebnis.Text = lblErgebnis.Text + "2"
        Else
            lblErgebnis.Text = "2"
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        End If

    End Sub
    Private Sub cmd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd3.Click

        If OperatorClick = False And IstGleichClick = False And ProzentClick = False And lblErgebnis.Text <> "0" Then
            lblErgebnis.Text = lblErgebnis.Text + "3"
        Else
            lblErgebnis.Text = "3"
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        End If

    End Sub
    Private Sub cmd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd4.Click

        If OperatorClick = False And IstGleichClick = False And ProzentClick = False And lblErgebnis.Text <> "0" Then
            lblErgebnis.Text = lblErgebnis.Text + "4"
        Else
            lblErgebnis.Text = "4"
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        End If

    End Sub
    Private Sub cmd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd5.Click

        If OperatorClick = False And IstGleichClick = False And ProzentClick = False And lblErgebnis.Text <> "0" Then
            lblErgebnis.Text = lblErgebnis.Text + "5"
        Else
            lblErgebnis.Text = "5"
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        End If

    End Sub
    Private Sub cmd6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd6.Click

        If OperatorClick = False And IstGleichClick = False And ProzentClick = False And lblErgebnis.Text <> "0" Then
            lblErgebnis.Text = lblErgebnis.Text + "6"
        Else
            lblErgebnis.Text = "6"
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        End If

    End Sub
    Private Sub cmd7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd7.Click

        If OperatorClick = False And IstGleichClick = False And ProzentClick = False And lblErgebnis.Text <> "0" Then
            lblErgebnis.Text = lblErgebnis.Text + "7"
        Else
            lblErgebnis.Text = "7"
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        End If

    End Sub
    Private Sub cmd8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd8.Click

        If OperatorClick = False And IstGleichClick = False And ProzentClick = False And lblErgebnis.Text <> "0" Then
            lblErgebnis.Text = lblErgebnis.Text + "8"
        Else
            lblErgebnis.Text = "8"
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        End If

    End Sub
    Private Sub cmd9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd9.Click

        If OperatorClick = False And IstGleichClick = False And ProzentClick = False And lblErgebnis.Text <> "0" Then
            lblErgebnis.Text = lblErgebnis.Text + "9"
        Else
            lblErgebnis.Text = "9"
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        End If

    End Sub
    Private Sub cmdPunkt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPunkt.Click

        ' A decimal point at the start of a new number, or on a plain "0", gives "0" plus the
        ' separator, for example "0,".
        If OperatorClick = True Or IstGleichClick = True Or ProzentClick = True Or lblErgebnis.Text = "0" Then
            lblErgebnis.Text = "0" + Trennzeichen.NumberDecimalSeparator
            OperatorClick = False
            IstGleichClick = False
            ProzentClick = False
        Else
            If OperatorClick = False And IstGleichClick = False And ProzentClick = False Then
                lblErgebnis.Text = lblErgebnis.Text + Trennzeichen.NumberDecimalSeparator
            End If
        End If

    End Sub

    'Weitere Funktionen'
    Private Sub cmdNeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNeg.Click

        ' Zero is never given a sign; otherwise a leading "-" is removed if present or added if
        ' absent, so "12" becomes "-12" and back.
        If CSng(lblErgebnis.Text) <> 0 And lblErgebnis.Text <> "" Then
            If lblErgebnis.Text.Substring(0, 1) = "-" Then
                lblErgebnis.Text = lblErgebnis.Text.Substring(1, lblErgebnis.Text.Length - 1) 'remove x number of characters from the start of a string
            Else
                lblErgebnis.Text = "-" + lblErgebnis.Text
            End If
        End If

    End Sub

#Region "Operatorcommands"
    Private Sub cmdAddition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddition.Click
        ' While OperatorClick is True a second operator click is ignored, so pressing "+" twice
        ' does not add the same number twice.
        If OperatorClick = False Then
            If [Operator] = "" Then
                ' After a percent press with no pending operation, Wert_1 already holds the
                ' percent value (50 % gives 0.5), so it is shown instead of being read back from
                ' the display.
                If ProzentClick = False Then
                    Wert_1 = CSng(lblErgebnis.Text)
                Else
                    lblErgebnis.Text = Wert_1
                    ProzentClick = False
                End If
                [Operator] = "Add"
            Else
                ' With a pending operation the display becomes the right operand, unless "%" has
                ' already put the percentage into Wert_2. Example: 5 + 3 + stores Wert_2 = 3,
                ' Berechnung makes Wert_1 = 8 and leaves "Add" pending for the next number.
                If ProzentClick = False Then
                    Wert_2 = CSng(lblErgebnis.Text)
                Else
                    ProzentClick = False
                End If
                OperatorNext = "Add" ' -> Rechenoperators für Berechnung()
                Berechnung()
            End If
            OperatorClick = True
        End If
    End Sub
    Private Sub cmdSubtrakt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubtrakt.Click
        If OperatorClick = False Then
            If [Operator] = "" Then
                If ProzentClick = False Then
                    Wert_1 = CSng(lblErgebnis.Text)
                Else
                    lblErgebnis.Text = Wert_1
                    ProzentClick = False
                End If
                [Operator] = "Subtr"
            Else
                If ProzentClick = False Then
                    Wert_2 = CSng(lblErgebnis.Text)
                Else
                    ProzentClick = False
                End If
                OperatorNext = "Subtr" ' -> Rechenoperators für Berechnung()
                Berechnung()
            End If
            OperatorClick = True
        End If
    End Sub
    Private Sub cmdMultipl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultipl.Click
        If OperatorClick = False Then
            If [Operator] = "" Then
                If ProzentClick = False Then
                    Wert_1 = CSng(lblErgebnis.Text)
                Else
                    lblErgebnis.Text = Wert_1
                    ProzentClick = False
                End If
                [Operator] = "Mult"
            Else
                If ProzentClick = False Then
                    Wert_2 = CSng(lblErgebnis.Text)
                Else
                    ProzentClick = False
                End If
                OperatorNext = "Mult" ' -> Rechenoperators für Berechnung()
                Berechnung()
            End If
            OperatorClick = True
        End If
    End Sub
    Private Sub cmdDivision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDivision.Click
        If OperatorClick = False Then
            If [Operator] = "" Then
                If ProzentClick = False Then
                    Wert_1 = CSng(lblErgebnis.Text)
                Else
                    lblErgebnis.Text = Wert_1
                    ProzentClick = False
                End If
                [Operator] = "Div"
            Else
                If ProzentClick = False Then
                    Wert_2 = CSng(lblErgebnis.Text)
                Else
                    ProzentClick = False
                End If
                OperatorNext = "Div" ' -> Rechenoperators für Berechnung()
                Berechnung()
            End If
            OperatorClick = True
        End If
    End Sub
    ''' <summary>
    ''' The percent key only computes values and sets ProzentClick; it does not change the display.
    ''' With no operation pending, Wert_1 becomes display/100. Otherwise Wert_2 becomes a percentage
    ''' of Wert_1, so 200 + 10 % = gives Wert_2 = 20 and the result 220.
    ''' </summary>
    Private Sub cmdProzent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProzent.Click
        If OperatorClick = False Then
            If [Operator] = "" Then
                Wert_1 = CSng(lblErgebnis.Text) / 100
            Else
                Wert_2 = Wert_1 * CSng(lblErgebnis.Text) / 100
            End If
            ProzentClick = True
        End If
    End Sub

#End Region

    Private Sub cmdGleich_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGleich.Click

        ' ^Condition1 = Operator_Button wurde gedrückt, danach eine Zahl angezeigt
        ' ^Condition2 = Operator wurde gedrückt und gleichzeitig Gleich_Button angeklickt

        If [Operator] <> "" And OperatorClick = False Then
            ' After "%" the percentage is already in Wert_2, so the display is not parsed again.
            If ProzentClick = False Then
                Wert_2 = CSng(lblErgebnis.Text)
            Else
                ProzentClick = False
            End If
            ' OperatorNext is "" at this point, so Berechnung clears Operator and the chain ends;
            ' the next operator click starts again from the displayed result.
            Berechnung()
            ' IstGleichClick makes the next digit or decimal point start a new number instead of
            ' extending the result.
            IstGleichClick = True
        ElseIf [Operator] = "" Then
            ' "=" after a percent with no operation pending, for example 50 % =, shows Wert_1
            ' (0.5). With no operator and no percent, "=" does nothing.
            If ProzentClick = True Then
                lblErgebnis.Text = Wert_1
                ProzentClick = False
                IstGleichClick = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Any second or later decimal separator is removed as the text changes, so "1,2," becomes
    ''' "1,2". The text is read again on every pass, so after a Remove the index i already points at
    ''' the character that followed. The Remove changes the text and raises this event again for the
    ''' shorter string before the loop goes on.
    ''' </summary>
    Private Sub lblErgebnis_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblErgebnis.TextChanged
        Dim i As Integer
        Dim CharDeteced As Boolean
        Dim hstString As String
        If lblErgebnis.Text <> "" Then
            i = 0
            CharDeteced = False
            Do While i < lblErgebnis.Text.Length
                hstString = lblErgebnis.Text.Substring(i, 1)
                Select Case hstString
                    Case Trennzeichen.NumberDecimalSeparator
                        If CharDeteced = False Then
                            i += 1
                            CharDeteced = True
                        Else
                            lblErgebnis.Text = lblErgebnis.Text.Remove(i, 1)
                        End If
                    Case Else
                        i += 1
                End Select
            Loop
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Applies the pending Operator to Wert_1 and Wert_2 and keeps the result in Wert_1. It then
    ''' moves OperatorNext into Operator, so an operator click leaves its own operation pending and
    ''' "=" leaves none.
    ''' </summary>
    Private Sub Berechnung()

        'Berechnungsfunktion
        Select Case [Operator]
            Case "Add"
                Wert_1 = Wert_1 + Wert_2
            Case "Subtr"
                Wert_1 = Wert_1 - Wert_2
            Case "Mult"
                Wert_1 = Wert_1 * Wert_2
            Case "Div"
                ' When dividing by zero, a message in the chosen language is shown and Wert_1
                ' keeps its previous value. The code after the Select still runs, so the old total
                ' is displayed and the operator chain goes on.
                If Wert_2 <> 0 Then
                    Wert_1 = Wert_1 / Wert_2
                Else
                    ' Any language other than the three named ones falls back to the German
                    ' message.
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            MsgBox("Fehler: Division durch Null nicht möglich!", , "Taschenrechner")
                        Case "English"
                            MsgBox("Error: Division by zero not possible!", , "Calculator")
                        Case "Espanol"
                            MsgBox("Error: no se puede dividir por cero!", , "Calculator")
                        Case Else
                            MsgBox("Fehler: Division durch Null nicht möglich!", , "Taschenrechner")
                    End Select

                End If
        End Select
        'Variablen löschen etc.
        Operator$ = OperatorNext
        ' OperatorNext is cleared so that a later "=" does not carry on an operation from an
        ' earlier operator click.
        OperatorNext = ""
        ' The Single is converted to text in the current culture, so the display uses the same
        ' separator that CSng and the decimal-point key expect.
        lblErgebnis.Text = Wert_1
        ' Clearing Wert_2 makes the next operation depend only on the operand given for it.
        Wert_2 = 0

    End Sub

#Region "Sprache"
    ''' <summary>
    ''' Sets the window title from MainOptions.Language, falling back to the German title for any
    ''' unlisted language.
    ''' </summary>
    Private Sub Set_Language_frmTaschenrechner()
        Select Case MainOptions.Language
            Case "Deutsch"
                Me.Text = "Taschenrechner"
            Case "English"
                Me.Text = "Calculator"
            Case "Espanol"
                Me.Text = "Calculadora"
            Case Else
                Me.Text = "Taschenrechner"
        End Select
    End Sub
#End Region

End Class
