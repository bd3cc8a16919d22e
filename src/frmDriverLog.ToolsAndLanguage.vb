Partial Public Class frmDriverLog
    Inherits System.Windows.Forms.Form


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Close()
    End Sub

    Private Sub cmbPeriod_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPeriod.SelectedIndexChanged
        ' Index 3 is the fourth entry built in Set_Language_frmDriverLog, the user defined period.
        ' Only that entry, and only while the form is still loading, is passed False.
        If FormLoadFinished = False And cmbPeriod.SelectedIndex = 3 Then
            ' the first time the formload is starting (and not shown) then only the period mode of day should be shown,
            ' all other period modes will fail because of unfinished loading of the form.
            Determine_StartEndDates_DriverLog(StartDate, EndDate, cmbPeriod, False)
        Else
            ' All other times the date should be sttled back to today, when the period mode "day" has been selected first and the switched 
            ' to another period mode:
            Determine_StartEndDates_DriverLog(StartDate, EndDate, cmbPeriod, True)
        End If
        Show_DriverLog()
    End Sub


    Private Sub tabHome_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabHome.Click
        If MainOptions.FullVersion = False Then
            ' A disabled combo box gets no clicks, so in the free version (see
            ' Set_FullVersion_DriverLog) the click reaches the tab page and is tested here against
            ' cmbPeriod's bounds, edges included. e.X and e.Y are in the tab page's coordinates,
            ' so the test only matches if cmbPeriod sits directly on tabHome.
            If e.Button = Windows.Forms.MouseButtons.Left And
                 e.Y >= cmbPeriod.Top And e.Y <= cmbPeriod.Top + cmbPeriod.Height And
                 e.X >= cmbPeriod.Left And e.X <= cmbPeriod.Left + cmbPeriod.Width Then
                Dim frmAdvFullVersion As New frmAdvertiseFullVersion
                ' Festlegen des Textes, der im Frame "GrundNachricht" angezeigt wird:
                Select Case MainOptions.Language
                    Case "Deutsch"
                        frmAdvFullVersion.FunctionName = "Zeitraum frei wӓhlbar"
                    Case "English"
                        frmAdvFullVersion.FunctionName = "User defined period of time"
                    Case Else
                        frmAdvFullVersion.FunctionName = "Zeitraum frei wӓhlbar"
                End Select
                frmAdvFullVersion.ShowDialog()
            End If
        End If
    End Sub


    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        Dim frmOpt As New frmOptions
        Dim ColIdxPeriod As Integer = -1
        Dim CurrentDate As Date = Today()
        ' Ensure that the current entries are saved before opening the options:
        Dim ColCaption(1) As String
        ' Store it to save locations:
        ColIdxPeriod = cmbPeriod.SelectedIndex
        CurrentDate = dtpDLStart.Value
        ' Writing before the dialog and reading back after it keeps entries not yet saved from
        ' being replaced by the reload.
        Write_COData(MainOptions.DefVehID)
        Write_CarryOverExp(MainOptions.DefVehID)
        Write_DriverLog(MainOptions.DefVehID)
        frmOpt.tabOptions.SelectedTab = frmOpt.tabOptions.TabPages("tabDriverLog")
        frmOpt.ShowDialog()
        frmOpt.Dispose()
        ' Remember the name of the column headers to recover them after reload of the car data:
        ColCaption(0) = TableDriverLog.Columns(8).Caption()
        ColCaption(1) = TableDriverLog.Columns(9).Caption()
        Read_COData(TableExpenses, MainOptions.DefVehID)
        Read_CarryOverExp(MainOptions.DefVehID)
        ' Reload the complete database:
        Read_DriverLog(MainOptions.DefVehID)
        ' Recover the column headers:
        TableDriverLog.Columns(8).Caption = ColCaption(0)
        TableDriverLog.Columns(9).Caption = ColCaption(1)

        ' Reset to the standard values of the form: 
        Set_Language_frmDriverLog()
        ' Set_Language_frmDriverLog cleared this list, so the index is -1 here. Restoring it
        ' raises SelectedIndexChanged, which recomputes StartDate and EndDate and redraws the
        ' grid.
        cmbPeriod.SelectedIndex = ColIdxPeriod
        Basic_Settings()
        ' Basic_Settings resets both pickers to today, so the remembered date is applied after it.
        ' Both pickers get the former start date.
        dtpDLStart.Value = CurrentDate
        dtpDLEnd.Value = CurrentDate
        ' rewrite it, all entries might have been changed:
        Show_DriverLog()
    End Sub


    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim link As String = ""
        Select Case MainOptions.Language
            Case "Deutsch"
                link = LinkToDocumentationMainPath + "driverlog_01.php?version="
            Case "English"
                link = LinkToDocumentationMainPath + "driverlog_01_en.php?version="
            Case Else
                link = LinkToDocumentationMainPath + "driverlog_01.php?version="
        End Select
        ' Example: the German full version with ApplicationType "DL" opens
        ' "driverlog_01.php?version=DLP". Any other application type appends its own code.
        If ApplicationType = "DL" Then
            If MainOptions.FullVersion = True Then
                link = link + "DLP"
            Else
                link = link + "DL"
            End If
        Else
            link = link + ApplicationType
        End If
        System.Diagnostics.Process.Start(link)
    End Sub

    Private Sub btnInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInfo.Click
        Dim frmDL As New frmDriverLogWarning
        ' Zeige nun das eigentliche Fenster, welches für die 
        ' Fahrtenbuchwarnung der Version 2.4 angepasst wurde.
        frmDL.ShowDialog()
    End Sub

    Private Sub Set_Language_frmDriverLog()
        ' Saving the existing text is only required in order to write the language dependent strings on the form.
        Dim SaveText As String = Erm_FzgName(MainOptions.DefVehID)
        ' This gives ten tooltips, indexes 0 to 9, one per button below. A new set is made on
        ' every call, and btnOptions_Click calls this again after the options dialog.
        If ttpButtons IsNot Nothing Then
            For Each ttp As ToolTip In ttpButtons
                If ttp IsNot Nothing Then ttp.Dispose()
            Next
        End If
        ReDim ttpButtons(9)
        For I As Integer = 0 To UBound(ttpButtons)
            ttpButtons(I) = New ToolTip
            ' Setting the ToolTiptext must come in the right language with short texts:
            ttpButtons(I).IsBalloon = True
        Next I
        ' Set the variable texts separately:
        lblDLMileageStart.Text = Translate_Unit_Idx_To_Name(MainOptions.UnitMileage, "Mileage")
        lblDLMileageEnd.Text = lblDLMileageStart.Text
        Select Case MainOptions.Language
            Case "Deutsch"
                ttpButtons(0).SetToolTip(btnExit, "Schließen")
                ttpButtons(1).SetToolTip(btnOptions, "Optionen")
                ttpButtons(2).SetToolTip(btnDelete, "Lӧschen")
                ttpButtons(3).SetToolTip(btnPrint, "Drucken")
                ttpButtons(4).SetToolTip(btnItemDown, "nach unten verschieben...")
                ttpButtons(5).SetToolTip(btnItemUp, "nach oben verschieben...")
                ttpButtons(6).SetToolTip(btnImport, "Import (*.csv)")
                ttpButtons(7).SetToolTip(btnExport, "Export (*.csv)")
                ttpButtons(8).SetToolTip(btnInfo, "+++Wichtige Info!+++")
                ttpButtons(9).SetToolTip(btnHelp, "Hilfe")
                cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
                Me.Text = "Fahrtenbuch..." & SaveText
                grpNewEntry.Text = "Neuer Eintrag..."
                lblDLEnd.Text = "Ende"
                tabTools.Text = "Extras"
                lblPeriod.Text = "Zeitraum:"
                ' Set the content of combo box:
                cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("gewӓhlter Monat")
                cmbPeriod.Items.Add("gewӓhltes Jahr")
                cmbPeriod.Items.Add("alle Daten")
                cmbPeriod.Items.Add("benutzerdefiniert")
                lblDLFrom.Text = "von:"
                lblDLTo.Text = "nach:"
                ' Set the content of combo box:
                cmbDLType.Items.Clear()
                cmbDLType.Items.Add("geschӓftlich")
                cmbDLType.Items.Add("privat")
                btnChange.Text = "Ӓndern"
                btnAdd.Text = "Hinzufügen"
            Case "English"
                ttpButtons(0).SetToolTip(btnExit, "Close")
                ttpButtons(1).SetToolTip(btnOptions, "Options")
                ttpButtons(2).SetToolTip(btnDelete, "Delete")
                ttpButtons(3).SetToolTip(btnPrint, "Print")
                ttpButtons(4).SetToolTip(btnItemDown, "move item down...")
                ttpButtons(5).SetToolTip(btnItemUp, "move item up...")
                ttpButtons(6).SetToolTip(btnImport, "Import (*.csv)")
                ttpButtons(7).SetToolTip(btnExport, "Export (*.csv)")
                ttpButtons(8).SetToolTip(btnInfo, "+++Important information!+++")
                ttpButtons(9).SetToolTip(btnHelp, "Help")
                cmnResetColWidth.Text = "Reset column width..."
                Me.Text = "Driver's log..." & SaveText
                grpNewEntry.Text = "New entry..."
                lblDLEnd.Text = "End"
                tabTools.Text = "Tools"
                lblPeriod.Text = "Period:"
                ' Set the content of combo box:
                cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("selected month")
                cmbPeriod.Items.Add("selected year")
                cmbPeriod.Items.Add("all data")
                cmbPeriod.Items.Add("user defined")
                lblDLFrom.Text = "from:"
                lblDLTo.Text = "to:"
                ' Set the content of combo box:
                cmbDLType.Items.Clear()
                cmbDLType.Items.Add("business")
                cmbDLType.Items.Add("private")
                btnChange.Text = "Edit"
                btnAdd.Text = "Add"
            Case Else
                ' The default is German
                ttpButtons(0).SetToolTip(btnExit, "Schließen")
                ttpButtons(1).SetToolTip(btnOptions, "Optionen")
                ttpButtons(2).SetToolTip(btnDelete, "Lӧschen")
                ttpButtons(3).SetToolTip(btnPrint, "Drucken")
                ttpButtons(4).SetToolTip(btnItemDown, "nach unten verschieben...")
                ttpButtons(5).SetToolTip(btnItemUp, "nach oben verschieben...")
                ttpButtons(6).SetToolTip(btnImport, "Import (*.csv)")
                ttpButtons(7).SetToolTip(btnExport, "Export (*.csv)")
                ttpButtons(8).SetToolTip(btnInfo, "+++Wichtige Info!+++")
                ttpButtons(9).SetToolTip(btnHelp, "Hilfe")
                cmnResetColWidth.Text = "Spaltenbreite zurücksetzen..."
                Me.Text = "Fahrtenbuch" & SaveText
                grpNewEntry.Text = "Neuer Eintrag..."
                lblDLEnd.Text = "Ende"
                tabTools.Text = "Extras"
                lblPeriod.Text = "Zeitraum:"
                ' Set the content of combo box:
                cmbPeriod.Items.Clear()
                cmbPeriod.Items.Add("gewӓhlter Monat")
                cmbPeriod.Items.Add("gewӓhltes Jahr")
                cmbPeriod.Items.Add("alle Daten")
                cmbPeriod.Items.Add("benutzerdefiniert")
                lblDLFrom.Text = "von:"
                lblDLTo.Text = "nach:"
                ' Set the content of combo box:
                cmbDLType.Items.Clear()
                cmbDLType.Items.Add("geschӓftlich")
                cmbDLType.Items.Add("privat")
                btnChange.Text = "Ӓndern"
                btnAdd.Text = "Hinzufügen"
        End Select
    End Sub

    Private Sub Show_DriverLog()
        Dim I As Integer = 0

        ' The view must have at least ten columns, because indexes 0 to 9 are tied to the width
        ' settings below. CInt rounds each width to whole pixels.
        Determine_TableViewDriverLog(TableViewDriverLog, StartDate, EndDate)
        dgvDLTable.DataSource = TableViewDriverLog
        ' Set the column widths to the settings:
        dgvDLTable.Columns(0).Width = CInt(MainOptions.ColWidthStart)
        dgvDLTable.Columns(1).Width = CInt(MainOptions.ColWidthEnd)
        dgvDLTable.Columns(2).Width = CInt(MainOptions.ColWidthStartLocation)
        dgvDLTable.Columns(3).Width = CInt(MainOptions.ColwidthStartKm)
        dgvDLTable.Columns(4).Width = CInt(MainOptions.ColWidthDestination)
        dgvDLTable.Columns(5).Width = CInt(MainOptions.ColWidthEndKm)
        dgvDLTable.Columns(6).Width = CInt(MainOptions.ColWidthKmDriven)
        dgvDLTable.Columns(7).Width = CInt(MainOptions.ColWidthType)
        dgvDLTable.Columns(8).Width = CInt(MainOptions.ColWidthPurpose)
        dgvDLTable.Columns(9).Width = CInt(MainOptions.ColWidthPeopleVisited)
        ' Sort the mileage columns right:
        dgvDLTable.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvDLTable.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvDLTable.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Set the header cells not sortable:
        For I = 0 To dgvDLTable.Columns.Count - 1
            dgvDLTable.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvDLTable.Columns(I).HeaderCell.ContextMenuStrip = cmnHeader
        Next I
    End Sub

    Private Sub Basic_Settings()
        dtpDLStart.Value = Today()
        dtpDLEnd.Value = Today()
        ' Set the field for the datetimepicker for the time:
        ' A custom format has to be set to show hours and minutes:
        dtpDLTimeStart.Format = DateTimePickerFormat.Custom
        dtpDLTimeEnd.Format = DateTimePickerFormat.Custom
        ' if the time should be shown as 24 hours, then the format should be HH, otherwise in the 12 hour mode it has to be hh:
        If MainOptions.DriverLogTimeFormat = 0 Then
            dtpDLTimeStart.CustomFormat = "HH:mm"
            dtpDLTimeEnd.CustomFormat = "HH:mm"
        Else
            dtpDLTimeStart.CustomFormat = "hh:mm tt"
            dtpDLTimeEnd.CustomFormat = "hh:mm tt"
        End If
        Show_DriverLog()
        If IsNothing(TableDriverLog) = False Then
            ' The captions are copied only when the table has exactly ten columns; otherwise the
            ' labels keep their current text.
            If TableDriverLog.Columns.Count = 10 Then
                lblPurpose.Text = TableDriverLog.Columns(8).Caption
                lblPeopleVis.Text = TableDriverLog.Columns(9).Caption
            End If
        End If
        ' The list holds two items, so MainOptions.DriverLogType must be 0, 1 or -1. Any other
        ' value throws.
        cmbDLType.SelectedIndex = MainOptions.DriverLogType
    End Sub


    Private Sub Set_FullVersion_DriverLog()
        If MainOptions.FullVersion = True Then
            ' The split container panels supply the two print button images. The free version also
            ' disables cmbPeriod, which is why tabHome_Click tests for clicks over it.
            btnPrint.BackgroundImage = spcPrintDriverLog.Panel1.BackgroundImage
            cmbPeriod.Enabled = True
        Else
            btnPrint.BackgroundImage = spcPrintDriverLog.Panel2.BackgroundImage
            cmbPeriod.Enabled = False
        End If
    End Sub

End Class
