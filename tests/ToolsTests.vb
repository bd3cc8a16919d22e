' The main window's tools as a user opens them: calculator, currency converter, info, and the
' full-version dialogs of the free version.
Public Class ToolsTests

    ''' <summary>Clicks the calculator's keys in order, e.g. {cmd1, cmdAddition, cmd2, cmdGleich}.</summary>
    Private Shared Sub Press(ParamArray Keys() As Button)
        ' Each click runs synchronously, so one key's handler finishes before the next key is
        ' pressed.
        For Each Key In Keys
            Key.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub CalculatorWorksLeftToRightAndBlocksTheMainButtonWhileOpen()
        NewHome()
        Using Watcher As New DialogWatcher
            ' The watcher is created first so it answers any message box shown while the window
            ' starts on the empty folder.
            Dim Main As frmMain = OptionsTests.StartFresh()
            Main.tabMain.SelectedTab = Main.tabTools
            Main.btnCalculator.PerformClick()
            ' Single fails unless exactly one calculator is open, so the button must open it as a
            ' window that does not block the test.
            Dim Calc As frmTaschenrechner = Application.OpenForms.OfType(Of frmTaschenrechner).Single()
            ' The button stays disabled while the calculator is open and must be enabled again
            ' once it closes.
            Assert.False(Main.btnCalculator.Enabled)
            With Calc
                ' 12.5 + 7 x 2 = takes the operations in the order typed: (12.5 + 7) x 2.
                Press(.cmd1, .cmd2, .cmdPunkt, .cmd5, .cmdAddition, .cmd7, .cmdMultipl, .cmd2, .cmdGleich)
                Assert.Equal(CStr(39), .lblErgebnis.Text)
                ' 200 + 10 % = adds ten percent of 200.
                Press(.cmdCE, .cmd2, .cmd0, .cmd0, .cmdAddition, .cmd1, .cmd0, .cmdProzent, .cmdGleich)
                Assert.Equal(CStr(220), .lblErgebnis.Text)
                ' Dividing by zero shows a message box, which the watcher records and answers, and
                ' the display keeps the first operand 8.
                Press(.cmdCE, .cmd8, .cmdDivision, .cmd0, .cmdGleich)
                Assert.Equal("Error: Division by zero not possible!", Watcher.Messages.Last())
                Assert.Equal("8", .lblErgebnis.Text)
                .Close()
            End With
            Assert.True(Main.btnCalculator.Enabled)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CurrencyConverterUsesTheRateEnteredInOptions()
        NewHome()
        Using Watcher As New DialogWatcher
            Dim Main As frmMain = OptionsTests.StartFresh()
            OptionsTests.InOptions(Watcher, Main, Sub(f)
                                                      f.tabOptions.SelectedTab = f.tabCurrencies
                                                      f.txtCurrName.Text = "USD"
                                                      ' CStr writes 0.9 with the current culture's decimal
                                                      ' sign, as a user would type it.
                                                      f.txtCurrFact.Text = CStr(0.9)
                                                      f.btnCurrAdd.PerformClick()
                                                      f.btnOK.PerformClick()
                                                  End Sub)
            Main.btnCurrCalc.PerformClick()
            Dim Conv As frmWaehrRechner = Application.OpenForms.OfType(Of frmWaehrRechner).Single()
            Assert.False(Main.btnCurrCalc.Enabled)
            Conv.txtEingabe.Text = "100"
            Conv.cmbWaehrEin.SelectedItem = "USD"
            Conv.cmbWaehrAus.SelectedItem = "EUR"
            ' With 0.9 as the USD factor, 100 USD gives 90.00 EUR and 90 EUR gives back 100.00
            ' USD, so the factor multiplies one way and divides the other.
            Assert.Equal(Format(90, "0.00"), Conv.lblAusgabe.Text)
            Conv.txtEingabe.Text = "90"
            Conv.cmbWaehrEin.SelectedItem = "EUR"
            Conv.cmbWaehrAus.SelectedItem = "USD"
            Assert.Equal(Format(100, "0.00"), Conv.lblAusgabe.Text)
            ' The info line must show today's date, the day the rate was entered above.
            Assert.Equal("Exchange rate from " & Today.Date, Conv.lblInfo.Text)
            Conv.Close()
            Assert.True(Main.btnCurrCalc.Enabled)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub InfoShowsTheProgramAndTheFreeVersion()
        NewHome()
        Using Watcher As New DialogWatcher
            Dim Main As frmMain = OptionsTests.StartFresh()
            Dim Texts As String() = Nothing
            Watcher.OnDialog(Of frmInfo)(Sub(f)
                                             ' Both labels are read while the dialog is still
                                             ' open, before OK closes it.
                                             Texts = {f.lblTitle.Text, f.lblVersion.Text}
                                             f.btnOK.PerformClick()
                                         End Sub)
            Main.tabMain.SelectedTab = Main.tabInfo
            Main.btnInfo.PerformClick()
            ' The second label must read "Free version", since nothing was activated.
            Assert.Equal({MsgTitle, "Free version"}, Texts)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub WrongOrEmptyCodeUnlocksNothing()
        NewHome()
        Using Watcher As New DialogWatcher
            Dim Main As frmMain = OptionsTests.StartFresh()
            ' Posted rather than run in the watcher's tick, so the watcher still answers the message.
            Watcher.OnDialog(Of frmActivate)(Sub(f) f.BeginInvoke(Sub()
                                                                      ' Over a well-formed wrong code and an empty one,
                                                                      ' exactly one "Activation was not successfull."
                                                                      ' message is expected, so only one of the two tries
                                                                      ' may give it.
                                                                      f.txtCode.Text = "ABCD-1234"
                                                                      f.btnActivate.PerformClick()
                                                                      f.txtCode.Text = ""
                                                                      f.btnActivate.PerformClick()
                                                                      f.Close()
                                                                  End Sub))
            Main.tabMain.SelectedTab = Main.tabHome
            Main.btnFullVersion.PerformClick()
            Assert.Single(Watcher.Messages.Where(Function(m) m.StartsWith("Activation was not successfull.")))
            Assert.False(MainOptions.FullVersion)
            ' The activation button stays visible and the title stays "CarOrganizer 3.0", as
            ' before the attempts.
            Assert.True(Main.btnFullVersion.Visible)
            Assert.Equal("CarOrganizer 3.0", Main.Text)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub FreeVersionShowsTheAdvertForPrintMileageAndComparison()
        NewHome()
        Using Watcher As New DialogWatcher
            Dim Main As frmMain = OptionsTests.StartFresh()
            Dim Shown As New List(Of String)
            Watcher.OnDialog(Of frmAdvertiseFullVersion)(Sub(f)
                                                             ' The advert's text names the function between
                                                             ' single quotes, and Split("'"c)(1) takes that part,
                                                             ' e.g. "Print".
                                                             Shown.Add(f.lblText.Text)
                                                             f.btnClose.PerformClick()
                                                         End Sub)
            Main.tabMain.SelectedTab = Main.tabHome
            Main.btnPrint.PerformClick()
            Main.tabMain.SelectedTab = Main.tabEval
            Main.btnMileage.PerformClick()
            Main.btnComparison.PerformClick()
            Assert.Equal({"Print", "Mileage", "Vehicle comparison"},
                         Shown.Select(Function(t) t.Split("'"c)(1)))
            ' Dialogs records every modal form the watcher handles or closes, so any dialog
            ' besides the three adverts would fail this.
            Assert.Equal({"frmAdvertiseFullVersion", "frmAdvertiseFullVersion", "frmAdvertiseFullVersion"}, Watcher.Dialogs)
            Main.Close()
        End Using
    End Sub

End Class
