' Drives the main window's period selection, evaluation and toolbar buttons, localized captions,
' and the expense grid with its totals. Handlers branch on MainOptions.Language with "Deutsch" and
' "English" cases, and each Case Else repeats the German texts, so any other language falls back
' to German. The options and driver log handlers share one order of steps. They record cmbPeriod
' and dtpDate, clear FormLoadFinished and show their dialog modally. Then they rebuild captions,
' categories and vehicles, restore the recorded values, set the flag back to True, and finish with
' Set_Currency and Show_Expenses. Show_Expenses reads StartDate and EndDate, which
' cmbPeriod_SelectedIndexChanged recomputes before each redisplay.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Main Window"

    ''' <summary>
    ''' Index 3 is the fourth entry SetLanguage_frmMain adds to cmbPeriod, the user defined period.
    ''' Only that entry, selected while FormLoadFinished is False, passes False as the last argument
    ''' of Determine_StartEndDates; every other case passes True.
    ''' </summary>
    Private Sub cmbPeriod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPeriod.SelectedIndexChanged

        ' And does not short-circuit in Visual Basic, so both sides are evaluated. The condition
        ' holds, for example, when btnOptions_Click restores SelectedIndex 3 before it sets
        ' FormLoadFinished back to True.
        If Not FormLoadFinished And cmbPeriod.SelectedIndex = 3 Then
            Determine_StartEndDates(StartDate, EndDate, TableExpenses, cmbPeriod, False)
        Else
            Determine_StartEndDates(StartDate, EndDate, TableExpenses, cmbPeriod, True)
        End If

        ' Runs on every selection change, including those caused when the handlers below write
        ' cmbPeriod.SelectedIndex back, so the grid and total follow the recomputed range.
        Show_Expenses()
    End Sub

#End Region

#Region "Evaluation buttons"

    ''' <summary>
    ''' The strings passed to OpenEvaluationWindow select the evaluation. Fuel consumption and cost
    ''' overview open in both editions, while mileage and comparison below check
    ''' MainOptions.FullVersion first.
    ''' </summary>
    Private Sub btnFuelConsumption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuelConsumption.Click
        OpenEvaluationWindow("FuelConsumption")
    End Sub

    Private Sub btnCostOverview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCostOverview.Click
        OpenEvaluationWindow("CostOverview")
    End Sub

    Private Sub btnMileage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMileage.Click
        ' Without FullVersion, a frmAdvertiseFullVersion dialog is shown modally instead. Its
        ' FunctionName is set to the localized name of the blocked feature.
        If MainOptions.FullVersion Then
            OpenEvaluationWindow("Mileage")
        Else
            With New frmAdvertiseFullVersion
                Select Case MainOptions.Language
                    Case "Deutsch"
                        .FunctionName = "Fahrtstrecke"
                    Case "English"
                        .FunctionName = "Mileage"
                    Case Else
                        .FunctionName = "Fahrtstrecke"
                End Select
                .ShowDialog()
            End With
        End If
    End Sub

    Private Sub btnComparison_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComparison.Click
        ' Same gate as btnMileage_Click, with the vehicle comparison name as FunctionName.
        If MainOptions.FullVersion Then
            OpenEvaluationWindow("Comparison")
        Else
            With New frmAdvertiseFullVersion
                Select Case MainOptions.Language
                    Case "Deutsch"
                        .FunctionName = "Fahrzeugvergleich"
                    Case "English"
                        .FunctionName = "Vehicle comparison"
                    Case Else
                        .FunctionName = "Fahrzeugvergleich"
                End Select
                .ShowDialog()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Only in the free edition, a left click on tabEval whose point falls inside cmbPeriod's
    ''' rectangle opens the advert for a user defined period. e.X and e.Y are relative to tabEval
    ''' and are compared with cmbPeriod's Left, Top, Width and Height, which are relative to
    ''' cmbPeriod's parent.
    ''' </summary>
    Private Sub tabEval_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabEval.Click
        If MainOptions.FullVersion = False Then
            ' Both edges count as inside. Example: with cmbPeriod at Left 10, Top 20, Width 100
            ' and Height 21, a click at (110, 41) qualifies and one at (50, 42) does not.
            If e.Button = MouseButtons.Left And e.Y >= cmbPeriod.Top And e.Y <= cmbPeriod.Top + cmbPeriod.Height And e.X >= cmbPeriod.Left And e.X <= cmbPeriod.Left + cmbPeriod.Width Then
                With New frmAdvertiseFullVersion
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            .FunctionName = "Zeitraum frei wӓhlbar"
                        Case "English"
                            .FunctionName = "User defined period of time"
                        Case Else
                            .FunctionName = "Zeitraum frei wӓhlbar"
                    End Select
                    .ShowDialog()
                End With
            End If
        End If
    End Sub

#End Region

#Region "Toolbar Buttons"

    ''' <summary>
    ''' Brackets the modal options dialog. The Write_ calls store the data of vehicle
    ''' MainOptions.DefVehID before the dialog opens, and the matching Read_ calls load it back
    ''' afterwards. The window is then rebuilt and the previous period and date are put back.
    ''' </summary>
    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        Dim FrmOpt As New frmOptions()
        Dim curr As Integer = -1
        Dim old As Date = Today
        'The following definitions are temporarily needed
        Dim str2(1) As String
        'save visual vars
        curr = cmbPeriod.SelectedIndex
        ' cmbPeriod and dtpDate are recorded because SetLanguage_frmMain refills cmbPeriod, which
        ' loses the selection.
        old = dtpDate.Value
        'save table settings
        Write_COData(MainOptions.DefVehID)
        Write_CarryOverExp(MainOptions.DefVehID)
        Write_DriverLog(MainOptions.DefVehID)
        ' FormLoadFinished stays False until every control is rebuilt and restored. Restoring the
        ' user defined period therefore reaches the False path of cmbPeriod_SelectedIndexChanged.
        FormLoadFinished = False
        FrmOpt.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here
        ' explicitly.
        FrmOpt.Dispose()
        'save column caption
        str2(0) = TableDriverLog.Columns(8).Caption
        str2(1) = TableDriverLog.Columns(9).Caption
        'reset table settings
        Read_COData(TableExpenses, MainOptions.DefVehID)
        Read_CarryOverExp(MainOptions.DefVehID)
        Read_DriverLog(MainOptions.DefVehID)
        'reset column captions
        TableDriverLog.Columns(8).Caption = str2(0)
        TableDriverLog.Columns(9).Caption = str2(1)
        ' SetLanguage_frmMain clears and refills cmbPeriod. That is why the recorded index is
        ' assigned only after this call and the other rebuild calls.
        SetLanguage_frmMain()
        Check_Categ_Fuel()
        Show_CategMain()
        Show_Vehicles()
        'reset visual vars
        cmbPeriod.SelectedIndex = curr
        dtpDate.Value = old
        'reset category
        Select Case MainOptions.Language
            Case "Deutsch"
                cmbCategories.Text = "Tanken"
            Case "English"
                cmbCategories.Text = "Fuel"
            Case Else
                cmbCategories.Text = "Tanken"
        End Select
        ' Set_Currency and Show_Expenses run only after the flag is True, so the labels and grid
        ' use the reloaded options and the restored period.
        FormLoadFinished = True
        Set_Currency()
        Show_Expenses()
    End Sub

    ''' <summary>
    ''' Follows the same restore sequence as btnOptions_Click, without the Write_ and Read_ bracket
    ''' or the column caption handling. frmDriverLog receives the current StartDate and EndDate
    ''' before it is shown. With DefVehID below 0, only a localized message box appears and no
    ''' dialog opens.
    ''' </summary>
    Private Sub btnDriverLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDriverLog.Click
        Dim DLog As New frmDriverLog
        Dim curr As Integer = -1
        Dim old As Date = Today
        If MainOptions.DefVehID > -1 Then
            curr = cmbPeriod.SelectedIndex
            old = dtpDate.Value
            FormLoadFinished = False
            DLog.StartDate = StartDate
            DLog.EndDate = EndDate
            DLog.ShowDialog()
            SetLanguage_frmMain()
            Check_Categ_Fuel()
            Show_CategMain()
            Show_Vehicles()
            'reset visual vars
            cmbPeriod.SelectedIndex = curr
            dtpDate.Value = old
            'reset category
            Select Case MainOptions.Language
                Case "Deutsch"
                    cmbCategories.Text = "Tanken"
                Case "English"
                    cmbCategories.Text = "Fuel"
                Case Else
                    cmbCategories.Text = "Tanken"
            End Select
            FormLoadFinished = True
            Set_Currency()
            Show_Expenses()
        Else
            'no default vehicle defined
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Bitte wӓhlen Sie ein Fahrzeug aus!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English"
                    MsgBox("Please select a vehicle!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else
                    MsgBox("Bitte wӓhlen Sie ein Fahrzeug aus!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select
        End If
        ' DLog is disposed on both paths, including when it was created but never shown.
        DLog.Dispose()
    End Sub

    Private Sub btnCalculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculator.Click
        Dim cw As New frmTaschenrechner
        ' Show is modeless and returns at once. Each click opens another instance.
        cw.Show()
    End Sub

    Private Sub btnCurrCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCurrCalc.Click
        Dim cr As New frmWaehrRechner
        ' Modeless like the calculator; each click creates a new frmWaehrRechner.
        cr.Show()
    End Sub

    ''' <summary>
    ''' Opens the registration address through the shell. The lan query value is de for German and
    ''' for any unknown language, and en for English.
    ''' </summary>
    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Select Case MainOptions.Language
            Case "Deutsch"
                System.Diagnostics.Process.Start("http://www.vendor.example/php/registration/register.php?softw=CO&lan=de")
            Case "English"
                System.Diagnostics.Process.Start("http://www.vendor.example/php/registration/register.php?softw=CO&lan=en")
            Case Else
                System.Diagnostics.Process.Start("http://www.vendor.example/php/registration/register.php?softw=CO&lan=de")
        End Select
    End Sub

    ''' <summary>
    ''' Opens the contact page through the shell, choosing the German page for "Deutsch" and for
    ''' unknown languages.
    ''' </summary>
    Private Sub btnContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContact.Click
        Select Case MainOptions.Language
            Case "Deutsch"
                System.Diagnostics.Process.Start("http://www.vendor-de.example/contact.php")
            Case "English"
                System.Diagnostics.Process.Start("http://www.vendor.example/contact.php")
            Case Else
                System.Diagnostics.Process.Start("http://www.vendor-de.example/contact.php")
        End Select
    End Sub

    ''' <summary>
    ''' Builds the help address from LinkToDocumentationMainPath, a language-specific page and a
    ''' version suffix. Only ApplicationType "DL" depends on the edition: "DLP" for the full version
    ''' and "DL" otherwise. Any other type is appended as is, so English with type "X" ends in
    ''' "index_en.php?version=X".
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim link As String = ""
        Select Case MainOptions.Language
            Case "Deutsch"
                link = LinkToDocumentationMainPath & "index.php?version="
            Case "English"
                link = LinkToDocumentationMainPath & "index_en.php?version="
            Case Else
                link = LinkToDocumentationMainPath & "index.php?version="
        End Select
        If ApplicationType = "DL" Then  'distinguish between free and full version
            If MainOptions.FullVersion Then
                link = link & "DLP"
            Else
                link = link & "DL"
            End If
        Else
            link = link & ApplicationType
        End If
        System.Diagnostics.Process.Start(link)
    End Sub

    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        Dim fi As New frmInfo
        fi.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sets every localized text on the main window: balloon tooltips for 17 toolbar buttons,
    ''' context menu items, tab titles, the period entries and the data entry labels. The order in
    ''' which cmbPeriod entries are added defines the indexes the period handler relies on, with 3
    ''' as the user defined period.
    ''' </summary>
    Private Sub SetLanguage_frmMain()
        Dim i As Integer = 0
        ' Gives 17 tooltips, indexes 0 to 16, one per toolbar button below. Each call replaces the
        ' whole array with new ToolTip objects; the previous ones are disposed first.
        If Not IsNothing(ttpButtons) Then
            ' Disposes each previous tooltip before the array is replaced, so repeated language
            ' changes do not keep old tooltips attached to the buttons.
            For i = 0 To UBound(ttpButtons)
                If Not IsNothing(ttpButtons(i)) Then ttpButtons(i).Dispose()
            Next
        End If
        ReDim ttpButtons(16)
        For i = 0 To UBound(ttpButtons)
            ttpButtons(i) = New System.Windows.Forms.ToolTip
            ttpButtons(i).IsBalloon = True
        Next
        Select Case MainOptions.Language
            Case "Deutsch"
                'Tooltips and context menus
                ttpButtons(0).SetToolTip(btnExit, "Schließen")
                ttpButtons(1).SetToolTip(btnDelete, "Lӧschen")
                ttpButtons(2).SetToolTip(btnOptions, "Optionen")
                ttpButtons(3).SetToolTip(btnContact, "Kontakt")
                ttpButtons(4).SetToolTip(btnNewVehicle, "Neues Fahrzeug hinzufügen...")
                ttpButtons(5).SetToolTip(btnImport, "Import")
                ttpButtons(6).SetToolTip(btnExport, "Export (*.csv)")
                ttpButtons(7).SetToolTip(btnDriverLog, "Fahrtenbuch")
                ttpButtons(8).SetToolTip(btnHelp, "Online Hilfe")
                ttpButtons(9).SetToolTip(btnFuelConsumption, "Kraftstoffverbrauch")
                ttpButtons(10).SetToolTip(btnMileage, "Fahrtstrecke")
                ttpButtons(11).SetToolTip(btnCostOverview, "Gesamtkosten")
                ttpButtons(12).SetToolTip(btnComparison, "Vergleich aller Fahrzeuge")
                ttpButtons(13).SetToolTip(btnPrint, "Drucken")
                ttpButtons(14).SetToolTip(btnRegister, "Online Registrierung...")
                ttpButtons(15).SetToolTip(btnCalculator, "Taschenrechner")
                ttpButtons(16).SetToolTip(btnCurrCalc, "Wӓhrungsrechner")
                cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
                cmnWeekly.Text = "wӧchentlich"
                cmnBiWeekly.Text = "zwei-wӧchentlich"
                cmnMonthly.Text = "monatlich"
                cmnQuarterly.Text = "vierteljӓhrlich"
                cmnAnnual.Text = "jӓhrlich"
                cmnUserDef.Text = "benutzerdefiniert"
                cmnNotCarryOver.Text = "NICHT automatisch übernehmen..."
                ' PriceFullVersion is formatted with two decimals in the current culture. For
                ' example, 9.9 is shown as 9.90 or 9,90 depending on the decimal separator.
                btnFullVersion.Text = "Vollversion anmelden / kaufen für " & Format(PriceFullVersion, "0.00") & " €..."
                'Tabpages
                tabEval.Text = "Auswertung"
                tabTools.Text = "Extras"
                'Period setting
                lblPeriod.Text = "Zeitraum:"
                'Period
                cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("gewӓhlter Monat")
                cmbPeriod.Items.Add("gewӓhltes Jahr")
                cmbPeriod.Items.Add("alle Daten")
                cmbPeriod.Items.Add("benutzerdefiniert")
                'Data input
                btnChange.Text = "Ӓndern"
                lblSum.Text = "Summe:"
                lblVehicle.Text = "Fahrzeug:"
                btnNewVehicle.Text = "Neu..."
                ' Units are read from MainOptions each time this runs, so the unit labels follow a
                ' change only after the next call, as happens after the options dialog.
                lblMileage.Text = "Tachostand [" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "]"
                lblFuelAmount.Text = "Menge [" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount") & "]:"
                chkFull.Text = "voll..."
                lblNotes.Text = "Notizen:"
                lblAmount.Text = "Betrag:"
                btnAdd.Text = "Hinzufügen"
            Case "English"
                'Tooltips and context menus
                ttpButtons(0).SetToolTip(btnExit, "Close")
                ttpButtons(1).SetToolTip(btnDelete, "Delete")
                ttpButtons(2).SetToolTip(btnOptions, "Options")
                ttpButtons(3).SetToolTip(btnContact, "Contact")
                ttpButtons(4).SetToolTip(btnNewVehicle, "Add new vehicle...")
                ttpButtons(5).SetToolTip(btnImport, "Import")
                ttpButtons(6).SetToolTip(btnExport, "Export (*.csv)")
                ttpButtons(7).SetToolTip(btnDriverLog, "Driver log")
                ttpButtons(8).SetToolTip(btnHelp, "Online help")
                ttpButtons(9).SetToolTip(btnFuelConsumption, "Fuel consumption")
                ttpButtons(10).SetToolTip(btnMileage, "Mileage")
                ttpButtons(11).SetToolTip(btnCostOverview, "Total cost overview")
                ttpButtons(12).SetToolTip(btnComparison, "Comparison of all vehicles")
                ttpButtons(13).SetToolTip(btnPrint, "Print")
                ttpButtons(14).SetToolTip(btnRegister, "Register online...")
                ttpButtons(15).SetToolTip(btnCalculator, "Calculator")
                ttpButtons(16).SetToolTip(btnCurrCalc, "Currency calculator")
                cmnResetColWidth.Text = "Reset column width..."
                cmnWeekly.Text = "weekly"
                cmnBiWeekly.Text = "bi-weekly"
                cmnMonthly.Text = "monthly"
                cmnQuarterly.Text = "quarterly"
                cmnAnnual.Text = "annual"
                cmnUserDef.Text = "user defined"
                cmnNotCarryOver.Text = "do NOT carry over automatically..."
                btnFullVersion.Text = "Activate / buy full version for " & Format(PriceFullVersion, "0.00") & " €..."
                'Tabpages
                tabEval.Text = "Evaluation"
                tabTools.Text = "Tools"
                'Period setting
                lblPeriod.Text = "Period:"
                'Period
                cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("selected month")
                cmbPeriod.Items.Add("selected year")
                cmbPeriod.Items.Add("all data")
                cmbPeriod.Items.Add("user defined")
                'Data input
                btnChange.Text = "Edit"
                lblSum.Text = "Total:"
                lblVehicle.Text = "Vehicle:"
                btnNewVehicle.Text = "New..."
                lblMileage.Text = "Mileage [" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "]:"
                lblFuelAmount.Text = "Amount [" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount") & "]:"
                chkFull.Text = "full..."
                lblNotes.Text = "Notes:"
                lblAmount.Text = "Amount:"
                btnAdd.Text = "Add"
            Case Else
                'Tooltips and context menus
                ttpButtons(0).SetToolTip(btnExit, "Schließen")
                ttpButtons(1).SetToolTip(btnDelete, "Lӧschen")
                ttpButtons(2).SetToolTip(btnOptions, "Optionen")
                ttpButtons(3).SetToolTip(btnContact, "Kontakt")
                ttpButtons(4).SetToolTip(btnNewVehicle, "Neues Fahrzeug hinzufügen...")
                ttpButtons(5).SetToolTip(btnImport, "Import")
                ttpButtons(6).SetToolTip(btnExport, "Export (*.csv)")
                ttpButtons(7).SetToolTip(btnDriverLog, "Fahrtenbuch")
                ttpButtons(8).SetToolTip(btnHelp, "Online Hilfe")
                ttpButtons(9).SetToolTip(btnFuelConsumption, "Kraftstoffverbrauch")
                ttpButtons(10).SetToolTip(btnMileage, "Fahrtstrecke")
                ttpButtons(11).SetToolTip(btnCostOverview, "Gesamtkosten")
                ttpButtons(12).SetToolTip(btnComparison, "Vergleich aller Fahrzeuge")
                ttpButtons(13).SetToolTip(btnPrint, "Drucken")
                ttpButtons(14).SetToolTip(btnRegister, "Online Registrierung...")
                ttpButtons(15).SetToolTip(btnCalculator, "Taschenrechner")
                ttpButtons(16).SetToolTip(btnCurrCalc, "Wӓhrungsrechner")
                cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
                cmnWeekly.Text = "wӧchentlich"
                cmnBiWeekly.Text = "zwei-wӧchentlich"
                cmnMonthly.Text = "monatlich"
                cmnQuarterly.Text = "vierteljӓhrlich"
                cmnAnnual.Text = "jӓhrlich"
                cmnUserDef.Text = "benutzerdefiniert"
                cmnNotCarryOver.Text = "NICHT automatisch übernehmen..."
                btnFullVersion.Text = "Vollversion anmelden / kaufen für " & Format(PriceFullVersion, "0.00") & " €..."
                'Tabpages
                tabEval.Text = "Auswertung"
                tabTools.Text = "Extras"
                'Period setting
                lblPeriod.Text = "Zeitraum:"
                'Period
                cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("gewӓhlter Monat")
                cmbPeriod.Items.Add("gewӓhltes Jahr")
                cmbPeriod.Items.Add("alle Daten")
                cmbPeriod.Items.Add("benutzerdefiniert")
                'Data input
                btnChange.Text = "Ӓndern"
                lblSum.Text = "Summe:"
                lblVehicle.Text = "Fahrzeug:"
                btnNewVehicle.Text = "Neu..."
                lblMileage.Text = "Tachostand [" & Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage") & "]"
                lblFuelAmount.Text = "Menge [" & Translate_Unit_Idx_To_Name(MainOptions.UnitFuelAmount, "FuelAmount") & "]:"
                chkFull.Text = "voll..."
                lblNotes.Text = "Notizen:"
                lblAmount.Text = "Betrag:"
                btnAdd.Text = "Hinzufügen"
        End Select
    End Sub

    ''' <summary>
    ''' Fills cmbVehicle with column 1 of each TableVehicles row. It then shows the name Erm_FzgName
    ''' returns for the default vehicle. The selection is skipped when DefVehID is below 0 or the
    ''' returned name is empty.
    ''' </summary>
    Private Sub Show_Vehicles()
        Dim i As Integer = 0
        ' The list is cleared first, so repeated calls do not duplicate entries. A Nothing or
        ' empty table leaves the list empty.
        cmbVehicle.Items.Clear()
        If Not IsNothing(TableVehicles) Then
            If TableVehicles.Rows.Count > 0 Then
                For i = 0 To TableVehicles.Rows.Count - 1
                    cmbVehicle.Items.Add(TableVehicles.Rows(i)(1))
                Next
            End If
        End If
        If MainOptions.DefVehID > -1 Then
            If Not Erm_FzgName(MainOptions.DefVehID) = "" Then
                cmbVehicle.Text = Erm_FzgName(MainOptions.DefVehID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds Categories(i).Name for every index from 0 to UBound, in array order. When Categories is
    ''' Nothing, the combo stays empty.
    ''' </summary>
    Private Sub Show_CategMain()
        Dim i As Integer = 0
        cmbCategories.Items.Clear()
        If Not IsNothing(Categories) Then
            For i = 0 To UBound(Categories)
                cmbCategories.Items.Add(Categories(i).Name)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Both labels show the default currency name, the same name Show_SubTotalMain appends to its
    ''' subtotal text.
    ''' </summary>
    Private Sub Set_Currency()
        lblAmountCurr.Text = MainOptions.DefCurr.Name
        lblSumCurr.Text = MainOptions.DefCurr.Name
    End Sub

    ''' <summary>
    ''' Determine_TableViewMain builds TableViewExpenses for StartDate to EndDate. dgvMain is then
    ''' rebound to it and the stored widths are applied to columns 0 to 4, so the view must have at
    ''' least five columns. Column 3 is right aligned with two decimals, and column 4 is right
    ''' aligned.
    ''' </summary>
    Private Sub Show_Expenses()
        Dim iStart As Integer
        Dim tot As Single = -1
        Determine_TableViewMain(TableViewExpenses, StartDate, EndDate)
        dgvMain.DataSource = TableViewExpenses
        ' CInt rounds to the nearest integer, with halves going to the even number. A stored width
        ' of 120.5 becomes 120 and 121.5 becomes 122.
        dgvMain.Columns(0).Width = CInt(MainOptions.ColWidthCateg)
        dgvMain.Columns(1).Width = CInt(MainOptions.ColWidthDate)
        dgvMain.Columns(2).Width = CInt(MainOptions.ColWidthRemarks)
        dgvMain.Columns(3).Width = CInt(MainOptions.ColWidthAmount)
        dgvMain.Columns(4).Width = CInt(MainOptions.ColWidthCurrency)
        dgvMain.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvMain.Columns(3).DefaultCellStyle.Format = "0.00"
        dgvMain.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Every column header, not just the five sized ones, gets cmnHeader as its context menu.
        ' This runs again on each redisplay because the binding is renewed.
        For iStart = 0 To dgvMain.Columns.Count - 1
            dgvMain.Columns(iStart).HeaderCell.ContextMenuStrip = Me.cmnHeader
        Next
        'set total
        GesamtSumme(TableViewExpenses, tot)
        If tot > -1 Then
            lblSumValue.Text = Format(tot, "0.00")
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    lblSumValue.Text = "Fehler"
                Case "English"
                    lblSumValue.Text = "Error"
                Case Else
                    lblSumValue.Text = "Fehler"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Writes a selection summary for GridView into LabelRem: the count of selected rows, with
    ''' singular wording for exactly one, and the subtotal from ZwischenSumme with the default
    ''' currency name. A subtotal of -1 or below shows a currency error text, and no selection
    ''' clears the label.
    ''' </summary>
    Private Sub Show_SubTotalMain(ByRef GridView As DataGridView, ByRef LabelRem As Label)
        ' subt starts at 0, so if ZwischenSumme does not assign it, the label shows 0.00.
        Dim subt As Single
        'set subtotal
        ZwischenSumme(GridView, subt)
        If GridView.SelectedRows.Count > 0 Then
            If subt > -1 Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        If GridView.SelectedRows.Count = 1 Then
                            LabelRem.Text = "1 Eintrag selektiert   /   Zwischensumme: " & Format(subt, "0.00") & " " & MainOptions.DefCurr.Name
                        Else
                            LabelRem.Text = GridView.SelectedRows.Count & " Eintrӓge selektiert   /   Zwischensumme: " & Format(subt, "0.00") & " " & MainOptions.DefCurr.Name
                        End If
                    Case "English"
                        If GridView.SelectedRows.Count = 1 Then
                            LabelRem.Text = "1 item selected   /   sub total: " & Format(subt, "0.00") & " " & MainOptions.DefCurr.Name
                        Else
                            ' Example: three selected rows with subt 12.5 give "3 items selected
                            ' /   sub total: 12.50" followed by a space and the currency name.
                            LabelRem.Text = GridView.SelectedRows.Count & " items selected   /   sub total: " & Format(subt, "0.00") & " " & MainOptions.DefCurr.Name
                        End If
                    Case Else
                        If GridView.SelectedRows.Count = 1 Then
                            LabelRem.Text = "1 Eintrag selektiert   /   Zwischensumme: " & Format(subt, "0.00") & " " & MainOptions.DefCurr.Name
                        Else
                            LabelRem.Text = GridView.SelectedRows.Count & " Eintrӓge selektiert   /   Zwischensumme: " & Format(subt, "0.00") & " " & MainOptions.DefCurr.Name
                        End If
                End Select
            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        LabelRem.Text = "Wӓhrungsfehler (Berechnung nicht mӧglich)"
                    Case "English"
                        LabelRem.Text = "currency error (evaluation not possible)"
                    Case Else
                        LabelRem.Text = "Wӓhrungsfehler (Berechnung nicht mӧglich)"
                End Select
            End If
        Else
            LabelRem.Text = ""
        End If
    End Sub

#End Region

End Class
