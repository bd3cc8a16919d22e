' Handlers for the evaluation form that switch the active chart view, recompute the reporting
' period, and open help or options. Each chart button stores its view in the shared ChartType
' string and calls Select_Button with the chosen button, the other three buttons and a caption
' built from the language, the default vehicle's name and StartDate/EndDate. Mileage, comparison
' and the free period choice are gated by MainOptions.FullVersion; in the limited edition an
' advertising dialog names the locked feature instead. cmbPeriod_SelectedIndexChanged reads
' ChartType to rebuild the active view's caption, then refreshes the derived tables in a fixed
' order before DrawChart.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    Private Sub btnCostOverview_Click(sender As System.Object, e As System.EventArgs) Handles btnCostOverview.Click

        ' The caption always names the default vehicle from MainOptions.DefVehID, not a vehicle
        ' picked elsewhere on the form.
        Dim fzgNameSelected As String = Erm_FzgName(MainOptions.DefVehID)
        ' cmbPeriod_SelectedIndexChanged matches this exact string in its Select Case, so a
        ' spelling change here must be mirrored there or period changes stop refreshing this
        ' caption.
        ChartType = "CostOverview"

        ' Any language value other than "English" falls back to the German caption, the same as
        ' "Deutsch".
        Select Case MainOptions.Language
            Case "Deutsch"
                ' The caption's dates are whatever the last period change stored in StartDate and
                ' EndDate; this handler does not recompute them.
                Select_Button(btnCostOverview, {btnFuelConsumption, btnMileage, btnComparison}, "Auswertung...Kostenübersicht..." & fzgNameSelected & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
            Case "English"
                Select_Button(btnCostOverview, {btnFuelConsumption, btnMileage, btnComparison}, "Evaluation...cost overview..." & fzgNameSelected & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
            Case Else
                Select_Button(btnCostOverview, {btnFuelConsumption, btnMileage, btnComparison}, "Auswertung...Kostenübersicht..." & fzgNameSelected & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
        End Select

    End Sub

    Private Sub btnMileage_Click(sender As System.Object, e As System.EventArgs) Handles btnMileage.Click

        Dim fzgNameSelected As String = Erm_FzgName(MainOptions.DefVehID)

        ' In the limited edition ChartType is left unchanged, so the previous view stays active
        ' and later period changes keep redrawing it.
        If MainOptions.FullVersion = True Then
            ChartType = "Mileage"
            Select Case MainOptions.Language
                Case "Deutsch"
                    Select_Button(btnMileage, {btnFuelConsumption, btnCostOverview, btnComparison}, "Auswertung...Wegstrecke..." & fzgNameSelected & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                Case "English"
                    Select_Button(btnMileage, {btnFuelConsumption, btnCostOverview, btnComparison}, "Evaluation...mileage..." & fzgNameSelected & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                Case Else
                    Select_Button(btnMileage, {btnFuelConsumption, btnCostOverview, btnComparison}, "Auswertung...Wegstrecke..." & fzgNameSelected & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
            End Select
        Else
            ' FunctionName is set before the modal ShowDialog so the dialog can name the locked
            ' feature; nothing else on the form changes.
            Dim dlg As New frmAdvertiseFullVersion
            Select Case MainOptions.Language
                Case "Deutsch"
                    dlg.FunctionName = "Fahrtstrecke"
                Case "English"
                    dlg.FunctionName = "Mileage"
                Case Else
                    dlg.FunctionName = "Fahrtstrecke"
            End Select

            dlg.ShowDialog()
        End If

    End Sub

    Private Sub btnComparison_Click(sender As System.Object, e As System.EventArgs) Handles btnComparison.Click

        ' The comparison spans vehicles, so its caption carries only the period and no vehicle
        ' name.
        If MainOptions.FullVersion = True Then
            ChartType = "Comparison"
            Select Case MainOptions.Language
                Case "Deutsch"
                    Select_Button(btnComparison, {btnFuelConsumption, btnCostOverview, btnMileage}, "Auswertung...Vergleich...(" & StartDate.Date & " - " & EndDate.Date & ")")
                Case "English"
                    Select_Button(btnComparison, {btnFuelConsumption, btnCostOverview, btnMileage}, "Evaluation...comparison...(" & StartDate.Date & " - " & EndDate.Date & ")")
                Case Else
                    Select_Button(btnComparison, {btnFuelConsumption, btnCostOverview, btnMileage}, "Auswertung...Vergleich...(" & StartDate.Date & " - " & EndDate.Date & ")")
            End Select
        Else
            Dim dlg As New frmAdvertiseFullVersion

            Select Case MainOptions.Language
                Case "Deutsch"
                    dlg.FunctionName = "Fahrzeugvergleich"
                Case "English"
                    dlg.FunctionName = "Vehicle comparison"
                Case Else
                    dlg.FunctionName = "Fahrzeugvergleich"
            End Select

            dlg.ShowDialog()
        End If

    End Sub

    Private Sub cmbPeriod_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPeriod.SelectedIndexChanged

        Dim fzgName As String = Erm_FzgName(MainOptions.DefVehID)

        ' Both branches differ only in the final argument, which always equals FormLoadFinished,
        ' so Determine_StartEndDates is told whether the form has finished loading.
        If FormLoadFinished = False Then
            Determine_StartEndDates(StartDate, EndDate, TableExpenses, cmbPeriod, False)
        Else
            Determine_StartEndDates(StartDate, EndDate, TableExpenses, cmbPeriod, True)
        End If

        ' A ChartType matching none of the four cases, such as an empty value, leaves the caption
        ' untouched, but the tables and chart below are still recomputed.
        Select Case ChartType
            Case "FuelConsumption"
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Select_Button(btnFuelConsumption, {btnCostOverview, btnMileage, btnComparison}, "Auswertung...Kraftstoffverbrauch..." & fzgName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                    Case "English"
                        Select_Button(btnFuelConsumption, {btnCostOverview, btnMileage, btnComparison}, "Evaluation...fuel consumption..." & fzgName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                    Case Else
                        Select_Button(btnFuelConsumption, {btnCostOverview, btnMileage, btnComparison}, "Auswertung...Kraftstoffverbrauch..." & fzgName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                End Select
            Case "CostOverview"
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Select_Button(btnCostOverview, {btnFuelConsumption, btnMileage, btnComparison}, "Auswertung...Kostenübersicht..." & fzgName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                    Case "English"
                        Select_Button(btnCostOverview, {btnFuelConsumption, btnMileage, btnComparison}, "Evaluation...cost overview..." & fzgName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                    Case Else
                        Select_Button(btnCostOverview, {btnFuelConsumption, btnMileage, btnComparison}, "Auswertung...Kostenübersicht..." & fzgName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                End Select
            Case "Mileage"
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Select_Button(btnMileage, {btnFuelConsumption, btnCostOverview, btnComparison}, "Auswertung...Wegstrecke..." & fzgName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                    Case "English"
                        Select_Button(btnMileage, {btnFuelConsumption, btnCostOverview, btnComparison}, "Evaluation...mileage..." & fzgName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                    Case Else
                        Select_Button(btnMileage, {btnFuelConsumption, btnCostOverview, btnComparison}, "Auswertung...Wegstrecke..." & fzgName & "...(" & StartDate.Date & " - " & EndDate.Date & ")")
                End Select
            Case "Comparison"
                Select Case MainOptions.Language
                    Case "Deutsch"
                        ' Unlike btnComparison_Click, this caption omits the date range, so the
                        ' title loses its dates after a period change.
                        Select_Button(btnComparison, {btnFuelConsumption, btnCostOverview, btnMileage}, "Auswertung...Vergleich")
                    Case "English"
                        Select_Button(btnComparison, {btnFuelConsumption, btnCostOverview, btnMileage}, "Evaluation...comparison")
                    Case Else
                        Select_Button(btnComparison, {btnFuelConsumption, btnCostOverview, btnMileage}, "Auswertung...Vergleich")
                End Select
        End Select

        ' Comparison data is recomputed for every view, not only when ChartType is "Comparison".
        Determine_VehicleCompData(StartDate, EndDate, cmbPeriod)

        ' TableChartsShow must be filled from TableExpenses before TableCategorySum is derived
        ' from it, and DrawChart comes last because it draws from these freshly built tables.
        Call Determine_TableShowGraphExpenses(TableChartsShow, TableExpenses, StartDate, EndDate)
        Call Determine_TableCategorySum(TableCategorySum, TableChartsShow)
        Call Determine_TableShowFuelConsumption(TableConsumption, TableExpenses, StartDate, EndDate)
        DrawChart()

    End Sub

    Private Sub tabView_Click(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles tabView.Click

        If Not MainOptions.FullVersion Then

            ' The hit test compares the click position on tabView with cmbPeriod's bounds, edges
            ' included; for example, with Top 10 and Height 21, any Y from 10 to 31 counts. Only
            ' left clicks qualify, and the full edition skips the check.
            If e.Button = System.Windows.Forms.MouseButtons.Left And _
            e.Y >= Me.cmbPeriod.Top And e.Y <= Me.cmbPeriod.Top + Me.cmbPeriod.Height And _
            e.X >= Me.cmbPeriod.Left And e.X <= Me.cmbPeriod.Left + Me.cmbPeriod.Width Then

                Dim dlg As New frmAdvertiseFullVersion
                Select Case MainOptions.Language
                    Case "Deutsch"
                        ' The letter that looks like "ӓ" is not the usual Latin umlaut, so a
                        ' search or comparison on this text with a plain "ä" will not match it.
                        dlg.FunctionName = "Zeitraum frei wӓhlbar"
                    Case "English"
                        dlg.FunctionName = "User defined period of time"
                    Case Else
                        dlg.FunctionName = "Zeitraum frei wӓhlbar"
                End Select
                dlg.ShowDialog()
            End If
        End If
    End Sub

    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        ' The options dialog is modal, so DrawChart runs only after it closes and picks up any
        ' changed settings, regardless of how the dialog was closed.
        Dim EvalOpt As New frmEvaluationOptions
        EvalOpt.ShowDialog()
        DrawChart()
    End Sub

    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        Dim DocuName As String = ""

        Select Case MainOptions.Language
            Case "Deutsch"
                ' The documentation address is LinkToDocumentationMainPath plus a
                ' language-specific page and an open "version=" query parameter, which is
                ' completed below.
                DocuName = LinkToDocumentationMainPath & "eval_01.php?version="
            Case "English"
                DocuName = LinkToDocumentationMainPath & "eval_01_en.php?version="
            Case Else
                DocuName = LinkToDocumentationMainPath & "eval_01.php?version="
        End Select

        ' For "DL" the suffix depends on the edition: "DLP" when FullVersion is True, otherwise
        ' "DL". Any other ApplicationType is appended verbatim; for example, English with "DL" and
        ' the full version gives "...eval_01_en.php?version=DLP".
        If ApplicationType = "DL" Then
            If MainOptions.FullVersion = True Then
                DocuName = DocuName & "DLP"
            Else
                DocuName = DocuName & "DL"
            End If
        Else
            DocuName = DocuName & ApplicationType
        End If

        ' The finished address string goes straight to Process.Start, which hands it to the
        ' operating system to open.
        System.Diagnostics.Process.Start(DocuName)

    End Sub

End Class
