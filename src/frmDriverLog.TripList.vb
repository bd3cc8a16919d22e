' Handles the trip-list buttons of the driver's log form: deleting, moving up or down, printing,
' exporting and importing trips held in TableDriverLog, which dgvDLTable displays. The grid and
' the table are linked only by content: every handler that acts on a grid row finds its trip in
' TableDriverLog by comparing all ten columns, so identical trips cannot be told apart. After
' changing the table, the handlers redraw the grid with Show_DriverLog, and the move and import
' paths run cmbPeriod_SelectedIndexChanged first. Print and export pass only a mode string and the
' form's StartDate and EndDate to frmDriverLogPrint, which is shown modally, and print also
' requires MainOptions.FullVersion.
Partial Public Class frmDriverLog
    Inherits System.Windows.Forms.Form

#Region "btnDelete_Click - Löscht die aktuell ausgewählten Zeilen des DataGridViews und der zugrundeliegenden TableDriverLog"
    ''' <summary>
    ''' Copies the selected grid rows into a scratch table before touching anything, asks for
    ''' confirmation, and then removes from TableDriverLog the first row that equals each selected
    ''' trip in all ten columns. The grid is redrawn afterwards, whatever the user answered.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim i As Integer, j As Integer

        Dim ValResult As MsgBoxResult = MsgBoxResult.No

        Dim rowSelection As DataRow
        ' dtCodes only has to hold ten values per trip in grid column order; the column names are
        ' never read, because every later comparison uses index positions.
        Dim dtCodes As New DataTable

        rowSelection = Nothing
        'Zur Handhabung der possibly used Data vom Stil dtCodes erstellen
        dtCodes.Columns.Add("Start")
        dtCodes.Columns.Add("End")
        dtCodes.Columns.Add("Start location")
        dtCodes.Columns.Add("km-Start")
        dtCodes.Columns.Add("Destination")
        dtCodes.Columns.Add("km-End")
        dtCodes.Columns.Add("km-Driven")
        dtCodes.Columns.Add("Type")
        dtCodes.Columns.Add("Purpose")
        dtCodes.Columns.Add("People visited")

        'Die Einträge der Tabelle die der Nutzer auswählt suchen und in dtCodes speichern
        If dgvDLTable.RowCount > 0 Then
            ' Rows are walked top to bottom and tested for Selected, so dtCodes holds the selected
            ' trips in grid order, and an empty grid leaves dtCodes with no rows.
            For i = 0 To dgvDLTable.RowCount - 1
                If dgvDLTable.Rows(i).Selected Then
                    rowSelection = dtCodes.NewRow
                    rowSelection(0) = dgvDLTable.Item(0, i).Value
                    rowSelection(1) = dgvDLTable.Item(1, i).Value
                    rowSelection(2) = dgvDLTable.Item(2, i).Value
                    rowSelection(3) = dgvDLTable.Item(3, i).Value
                    rowSelection(4) = dgvDLTable.Item(4, i).Value
                    rowSelection(5) = dgvDLTable.Item(5, i).Value
                    rowSelection(6) = dgvDLTable.Item(6, i).Value
                    rowSelection(7) = dgvDLTable.Item(7, i).Value
                    rowSelection(8) = dgvDLTable.Item(8, i).Value
                    rowSelection(9) = dgvDLTable.Item(9, i).Value
                    dtCodes.Rows.Add(rowSelection)
                End If
            Next
        End If

        If Not IsNothing(dtCodes) Then
            ' Without any selected row the dialog never appears and only the redraw at the end
            ' runs.
            If dtCodes.Rows.Count > 0 Then

                ' Any language other than the two named falls back to the German text; every
                ' message in this file follows this pattern.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        ValResult = MsgBox("Mӧchten Sie die gewӓhlten Eintrӓge wirklich lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                    Case "English"
                        ValResult = MsgBox("Do you really want to delete the selected items?", MsgBoxStyle.YesNo, MsgTitle)
                    Case Else
                        ValResult = MsgBox("Mӧchten Sie die gewӓhlten Eintrӓge wirklich lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                End Select

                If ValResult = MsgBoxResult.Yes And Not IsNothing(TableDriverLog) Then
                    For i = 0 To dtCodes.Rows.Count - 1

                        ' Exit For runs right after RemoveAt, so exactly one table row goes per
                        ' selected trip and the indices shifted by the removal are never used
                        ' again in that pass. Example: two selected grid rows with the same ten
                        ' values remove the first two matching table rows, one per outer pass.
                        For j = 0 To TableDriverLog.Rows.Count - 1

                            ' The cell values and table items are compared as Object with "=",
                            ' column by column; a row counts as the same trip only if all ten
                            ' values compare equal.
                            If dtCodes.Rows(i).Item(0) = TableDriverLog.Rows(j).Item(0) And _
                                dtCodes.Rows(i).Item(1) = TableDriverLog.Rows(j).Item(1) And _
                                dtCodes.Rows(i).Item(2) = TableDriverLog.Rows(j).Item(2) And _
                                dtCodes.Rows(i).Item(3) = TableDriverLog.Rows(j).Item(3) And _
                                dtCodes.Rows(i).Item(4) = TableDriverLog.Rows(j).Item(4) And _
                                dtCodes.Rows(i).Item(5) = TableDriverLog.Rows(j).Item(5) And _
                                dtCodes.Rows(i).Item(6) = TableDriverLog.Rows(j).Item(6) And _
                                dtCodes.Rows(i).Item(7) = TableDriverLog.Rows(j).Item(7) And _
                                dtCodes.Rows(i).Item(8) = TableDriverLog.Rows(j).Item(8) And _
                                dtCodes.Rows(i).Item(9) = TableDriverLog.Rows(j).Item(9) Then

                                TableDriverLog.Rows.RemoveAt(j)
                                Exit For
                            End If
                        Next
                    Next
                End If
            End If
        End If

        ' The grid is rebuilt from TableDriverLog, and dgvDLTable_SelectionChanged is then called
        ' directly so its selection-dependent logic runs for the rebuilt grid.
        Show_DriverLog()
        dgvDLTable_SelectionChanged(sender, e)

    End Sub
#End Region

#Region "btnItemUp_Click - Wählt den übergeordneten Eintrag im DataGridView aus und verschiebt und speichert die zugrundeliegenden Daten entsprechend"
    ''' <summary>
    ''' Moves the first selected trip one place earlier in TableDriverLog, redraws the grid and
    ''' selects the moved trip again.
    ''' </summary>
    Private Sub btnItemUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemUp.Click
        Dim i As Integer = 0
        Dim rowSel As Integer = -1, rowData As Integer = -1
        Dim newRow As DataRow = Nothing

        If Not IsNothing(TableDriverLog) Then
            If TableDriverLog.Rows.Count > 0 And dgvDLTable.RowCount > 0 Then

                'Prüft ob User eine Zeile ausgewählt hat
                If dgvDLTable.RowCount > 0 Then
                    ' Only the lowest selected grid row is used; other selected rows are ignored.
                    For i = 0 To dgvDLTable.RowCount - 1
                        If dgvDLTable.Rows(i).Selected Then
                            rowSel = i
                            Exit For
                        End If
                    Next
                End If


                If rowSel > -1 Then

                    'Dann nach dem entsprechenden Eintrag in TableDriverLog.rows suchen
                    For i = 0 To TableDriverLog.Rows.Count - 1
                        ' Grid and table positions are not assumed to match, so the table index of
                        ' the selected trip is looked up by its ten values; the first equal row
                        ' wins, and rowData stays -1 if none matches.
                        If dgvDLTable(0, rowSel).Value = TableDriverLog.Rows(i).Item(0) And _
                            dgvDLTable(1, rowSel).Value = TableDriverLog.Rows(i).Item(1) And _
                            dgvDLTable(2, rowSel).Value = TableDriverLog.Rows(i).Item(2) And _
                            dgvDLTable(3, rowSel).Value = TableDriverLog.Rows(i).Item(3) And _
                            dgvDLTable(4, rowSel).Value = TableDriverLog.Rows(i).Item(4) And _
                            dgvDLTable(5, rowSel).Value = TableDriverLog.Rows(i).Item(5) And _
                            dgvDLTable(6, rowSel).Value = TableDriverLog.Rows(i).Item(6) And _
                            dgvDLTable(7, rowSel).Value = TableDriverLog.Rows(i).Item(7) And _
                            dgvDLTable(8, rowSel).Value = TableDriverLog.Rows(i).Item(8) And _
                            dgvDLTable(9, rowSel).Value = TableDriverLog.Rows(i).Item(9) Then


                            rowData = i
                            Exit For
                        End If
                    Next
                End If

                'rowSel ist jetzt die Stelle im DGV
                'rowdata ist die Stelle in TableDriverLog.rows
                If rowData > 0 Then

                    ' rowData > 0 excludes both the -1 of no match and the first table row, which
                    ' cannot move up. The values are copied into a new row before RemoveAt, and
                    ' that copy is what gets inserted. Example: rowData 3 is copied, removed, and
                    ' the copy inserted at 2, so the former row 2 becomes row 3.
                    newRow = TableDriverLog.NewRow

                    ' Exactly the ten columns used by the matching are copied.
                    For i = 0 To 9
                        newRow(i) = TableDriverLog.Rows(rowData).Item(i)
                    Next

                    TableDriverLog.Rows.RemoveAt(rowData)
                    TableDriverLog.Rows.InsertAt(newRow, rowData - 1)

                    ' The period handler runs before Show_DriverLog, so the grid is rebuilt from
                    ' the table in its new order.
                    cmbPeriod_SelectedIndexChanged(sender, e)
                    Show_DriverLog()

                    ' Every selection is cleared first, so at most the moved trip ends up
                    ' selected.
                    For i = 0 To dgvDLTable.RowCount - 1
                        dgvDLTable.Rows(i).Selected = False
                    Next

                    For i = 0 To dgvDLTable.RowCount - 1
                        ' Index rowData - 1 now holds the moved trip; the first grid row with the
                        ' same ten values is selected. If no grid row matches, nothing stays
                        ' selected.
                        If dgvDLTable(0, i).Value = TableDriverLog.Rows(rowData - 1).Item(0) And _
                            dgvDLTable(1, i).Value = TableDriverLog.Rows(rowData - 1).Item(1) And _
                            dgvDLTable(2, i).Value = TableDriverLog.Rows(rowData - 1).Item(2) And _
                            dgvDLTable(3, i).Value = TableDriverLog.Rows(rowData - 1).Item(3) And _
                            dgvDLTable(4, i).Value = TableDriverLog.Rows(rowData - 1).Item(4) And _
                            dgvDLTable(5, i).Value = TableDriverLog.Rows(rowData - 1).Item(5) And _
                            dgvDLTable(6, i).Value = TableDriverLog.Rows(rowData - 1).Item(6) And _
                            dgvDLTable(7, i).Value = TableDriverLog.Rows(rowData - 1).Item(7) And _
                            dgvDLTable(8, i).Value = TableDriverLog.Rows(rowData - 1).Item(8) And _
                            dgvDLTable(9, i).Value = TableDriverLog.Rows(rowData - 1).Item(9) Then

                            dgvDLTable.Rows(i).Selected = True
                            Exit For
                        End If
                    Next

                End If
            End If
        End If
    End Sub
#End Region


#Region "btnItemDown_Click - Wählt den untergeordneten Eintrag im DataGridView aus und verschiebt und speichert die zugrundeliegenden Daten entsprechend"
    ''' <summary>
    ''' Mirror of btnItemUp_Click: moves the first selected trip one place later in TableDriverLog,
    ''' redraws the grid and selects it again.
    ''' </summary>
    Private Sub btnItemDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemDown.Click
        Dim i As Integer = 0
        Dim rowSel As Integer = -1, rowData As Integer = -1
        Dim newRow As DataRow = Nothing

        If Not IsNothing(TableDriverLog) Then
            If TableDriverLog.Rows.Count > 0 And dgvDLTable.RowCount > 0 Then

                'Prüft ob User eine Zeile ausgewählt hat
                If dgvDLTable.RowCount > 0 Then
                    ' As for moving up, only the lowest selected grid row is taken.
                    For i = 0 To dgvDLTable.RowCount - 1
                        If dgvDLTable.Rows(i).Selected Then
                            rowSel = i
                            Exit For
                        End If
                    Next
                End If


                If rowSel > -1 Then

                    'Dann nach dem entsprechenden Eintrag in TableDriverLog.rows suchen
                    For i = 0 To TableDriverLog.Rows.Count - 1
                        ' Looks up the selected trip in TableDriverLog by all ten values, taking
                        ' the first equal row; rowData stays -1 without a match.
                        If dgvDLTable(0, rowSel).Value = TableDriverLog.Rows(i).Item(0) And _
                            dgvDLTable(1, rowSel).Value = TableDriverLog.Rows(i).Item(1) And _
                            dgvDLTable(2, rowSel).Value = TableDriverLog.Rows(i).Item(2) And _
                            dgvDLTable(3, rowSel).Value = TableDriverLog.Rows(i).Item(3) And _
                            dgvDLTable(4, rowSel).Value = TableDriverLog.Rows(i).Item(4) And _
                            dgvDLTable(5, rowSel).Value = TableDriverLog.Rows(i).Item(5) And _
                            dgvDLTable(6, rowSel).Value = TableDriverLog.Rows(i).Item(6) And _
                            dgvDLTable(7, rowSel).Value = TableDriverLog.Rows(i).Item(7) And _
                            dgvDLTable(8, rowSel).Value = TableDriverLog.Rows(i).Item(8) And _
                            dgvDLTable(9, rowSel).Value = TableDriverLog.Rows(i).Item(9) Then


                            rowData = i
                            Exit For
                        End If
                    Next
                End If

                'rowSel ist jetzt die Stelle im DGV
                'rowdata ist die Stelle in TableDriverLog.rows
                If rowData > -1 And rowData < TableDriverLog.Rows.Count - 1 Then

                    ' The move needs a found row that is not the last one. Example: with five
                    ' rows, rowData 4 stays where it is; rowData 2 is copied, removed and its copy
                    ' inserted at 3, so the former row 3 becomes row 2.
                    newRow = TableDriverLog.NewRow

                    For i = 0 To 9
                        newRow(i) = TableDriverLog.Rows(rowData).Item(i)
                    Next

                    TableDriverLog.Rows.RemoveAt(rowData)
                    TableDriverLog.Rows.InsertAt(newRow, rowData + 1)

                    ' As when moving up, the period handler runs before the grid is rebuilt from
                    ' the reordered table.
                    cmbPeriod_SelectedIndexChanged(sender, e)
                    Show_DriverLog()

                    ' Clears every selection so only the moved trip is reselected below.
                    For i = 0 To dgvDLTable.RowCount - 1
                        dgvDLTable.Rows(i).Selected = False
                    Next

                    For i = 0 To dgvDLTable.RowCount - 1
                        ' After the move the trip sits at rowData + 1; the first grid row equal in
                        ' all ten values is selected.
                        If dgvDLTable(0, i).Value = TableDriverLog.Rows(rowData + 1).Item(0) And _
                            dgvDLTable(1, i).Value = TableDriverLog.Rows(rowData + 1).Item(1) And _
                            dgvDLTable(2, i).Value = TableDriverLog.Rows(rowData + 1).Item(2) And _
                            dgvDLTable(3, i).Value = TableDriverLog.Rows(rowData + 1).Item(3) And _
                            dgvDLTable(4, i).Value = TableDriverLog.Rows(rowData + 1).Item(4) And _
                            dgvDLTable(5, i).Value = TableDriverLog.Rows(rowData + 1).Item(5) And _
                            dgvDLTable(6, i).Value = TableDriverLog.Rows(rowData + 1).Item(6) And _
                            dgvDLTable(7, i).Value = TableDriverLog.Rows(rowData + 1).Item(7) And _
                            dgvDLTable(8, i).Value = TableDriverLog.Rows(rowData + 1).Item(8) And _
                            dgvDLTable(9, i).Value = TableDriverLog.Rows(rowData + 1).Item(9) Then

                            dgvDLTable.Rows(i).Selected = True
                            Exit For
                        End If
                    Next

                End If
            End If
        End If
    End Sub
#End Region

#Region "btnPrint_Click - Datengrundlagen für Drucken vorbereiten und Drucken starten"
    ''' <summary>
    ''' Without the full version no printing happens; frmAdvertiseFullVersion is shown instead with
    ''' the localized name of the blocked function.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        If MainOptions.FullVersion = True Then

            ' The print form is created before the data check, so the Dispose below covers both
            ' the printed and the refused path.
            Dim frmDLPrint As New frmDriverLogPrint
            Dim ErrorOut As Boolean = False

            If Not IsNothing(TableDriverLog) Then
                If TableDriverLog.Rows.Count > 0 Then

                    ' Only the mode string and the period bounds are handed over; no rows are
                    ' passed from here.
                    frmDLPrint.PrintExport = "Print"
                    frmDLPrint.StartDate = Me.StartDate
                    frmDLPrint.EndDate = Me.EndDate
                    frmDLPrint.ShowDialog()

                Else
                    ErrorOut = True
                End If
            Else
                ErrorOut = True
            End If

            frmDLPrint.Dispose()

            ' The no-data message appears only after the unused print form has been disposed.
            If ErrorOut = True Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Keine Daten zum Drucken verfügbar!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("No data available for printing!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Keine Daten zum Drucken verfügbar!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
            End If

        Else
            Dim FullNeeded As New frmAdvertiseFullVersion

            'Funktionsname als Übergabeparameter an das frmAdvertiser-Formular
            Select Case MainOptions.Language
                ' FunctionName carries the localized function label; other languages get the
                ' German word, as with the messages.
                Case "Deutsch" : FullNeeded.FunctionName = "Drucken"
                Case "English" : FullNeeded.FunctionName = "Print"
                Case Else : FullNeeded.FunctionName = "Drucken"
            End Select

            FullNeeded.ShowDialog()
        End If

    End Sub
#End Region

#Region "btnExport_Click - Datengrundlagen für Export vorbereiten und Export starten"

    ''' <summary>
    ''' Same flow as printing, with mode "Export" and no full-version check, so export works in
    ''' either version.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        Dim frmDLPrint As New frmDriverLogPrint
        Dim ErrorOut As Boolean = False

        If Not IsNothing(TableDriverLog) Then
            If TableDriverLog.Rows.Count > 0 Then

                ' The mode string is what separates export from printing within frmDriverLogPrint.
                frmDLPrint.PrintExport = "Export"
                frmDLPrint.StartDate = Me.StartDate
                frmDLPrint.EndDate = Me.EndDate
                frmDLPrint.ShowDialog()


            Else
                ErrorOut = True
            End If
        Else
            ErrorOut = True
        End If

        frmDLPrint.Dispose()

        If ErrorOut = True Then
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Keine Daten zum Export verfügbar!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English"
                    MsgBox("No data available for export!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else
                    MsgBox("Keine Daten zum Export verfügbar!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select
        End If

    End Sub

#End Region

#Region "btnImport_Click - Exportiertes Fahrtenbuch (*.csv) einlesen und Fahrten einfügen"

    ''' <summary>
    ''' Reads a file as Export_DriverLog writes it with all twelve columns ticked and inserts each
    ''' trip as btnAdd_Click does. A file of another layout, or a row whose dates or mileages don't
    ''' parse, is refused and nothing is changed. Like export, import has no full-version check.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        Dim ImportTable As DataTable = Nothing
        Dim NewRows As New List(Of DataRow)
        Dim TempZeile As DataRow = Nothing
        Dim Found As Boolean = False
        Dim Selektiert As Integer = -1
        Dim ErrorOut As Boolean = False

        Try
            ' If assigning the stored default path throws, the dialog starts in the user's
            ' Documents folder instead.
            ofdImportDriverLog.InitialDirectory = MainOptions.DefaultPath
        Catch ex As Exception
            ofdImportDriverLog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End Try

        Select Case MainOptions.Language
            Case "Deutsch"
                ofdImportDriverLog.Filter = "CSV Dateien (*.csv)|*.csv"
            Case "English"
                ofdImportDriverLog.Filter = "CSV Files (*.csv)|*.csv"
            Case Else
                ofdImportDriverLog.Filter = "CSV Dateien (*.csv)|*.csv"
        End Select

        If ofdImportDriverLog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Keeps the leading part of the chosen path, shortened by as many characters as
            ' GetFileNameFromPath returns, as the next default folder. Example: a 17-character
            ' path with a 9-character result stores its first 8 characters.
            MainOptions.DefaultPath = Mid(ofdImportDriverLog.FileName, 1, ofdImportDriverLog.FileName.Length - GetFileNameFromPath(ofdImportDriverLog.FileName).Length)

            ' Columns: start date, start time, end date, end time, start location, start mileage,
            ' destination, end mileage, distance, type, purpose, people visited.
            Import_CSV(ImportTable, ofdImportDriverLog.FileName)

            ' Nothing here means Import_CSV produced no table; a column count other than twelve is
            ' refused as well.
            If IsNothing(ImportTable) Then
                ErrorOut = True
            ElseIf ImportTable.Columns.Count <> 12 Then
                ErrorOut = True
            Else
                ' All rows are checked and built first, so a refused file changes nothing.
                For Each ImportRow As DataRow In ImportTable.Rows
                    ' Each date is checked together with its time, joined by a space, and only the
                    ' two mileages are tested as numbers. The distance in column 8 is never read,
                    ' because it is recomputed below.
                    If Not (IsDate(Trim(ImportRow(0)) & " " & Trim(ImportRow(1))) And IsDate(Trim(ImportRow(2)) & " " & Trim(ImportRow(3))) And IsNumeric(ImportRow(5)) And IsNumeric(ImportRow(7))) Then
                        ErrorOut = True
                        Exit For
                    End If
                    ' As in btnAdd_Click, an end mileage below the start mileage is not taken.
                    If CInt(ImportRow(7)) < CInt(ImportRow(5)) Then
                        ErrorOut = True
                        Exit For
                    End If

                    ' Built as in btnAdd_Click: "date | time", distance = end - start mileage.
                    TempZeile = TableDriverLog.NewRow
                    ' CDate(...).Date drops any time part from the date column, and CStr formats
                    ' the date in the current culture; the time text from the next column is
                    ' appended after " | ".
                    TempZeile(0) = CStr(CDate(Trim(ImportRow(0))).Date) & " | " & Trim(ImportRow(1))
                    TempZeile(1) = CStr(CDate(Trim(ImportRow(2))).Date) & " | " & Trim(ImportRow(3))
                    TempZeile(2) = ImportRow(4)
                    ' Round-tripping through CInt stores the mileages as plain integer text,
                    ' whatever number format the file used.
                    TempZeile(3) = CStr(CInt(ImportRow(5)))
                    TempZeile(4) = ImportRow(6)
                    TempZeile(5) = CStr(CInt(ImportRow(7)))
                    ' Distance is end minus start mileage, e.g. start 12000 and end 12150 give
                    ' "150".
                    TempZeile(6) = CStr(CInt(ImportRow(7)) - CInt(ImportRow(5)))
                    ' Type, purpose and people visited are taken unchanged from the last three
                    ' file columns.
                    TempZeile(7) = ImportRow(9)
                    TempZeile(8) = ImportRow(10)
                    TempZeile(9) = ImportRow(11)
                    NewRows.Add(TempZeile)
                Next
            End If

            ' On any refused row or layout, NewRows is simply discarded, so TableDriverLog is left
            ' as it was.
            If ErrorOut = True Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Die Datei ist kein mit allen Spalten exportiertes Fahrtenbuch oder enthӓlt ungültige Datums- oder Tachometerangaben. Es wurde nichts importiert!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("The file is not a driver's log exported with all columns, or it holds invalid dates or mileages. Nothing was imported!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("Die Datei ist kein mit allen Spalten exportiertes Fahrtenbuch oder enthӓlt ungültige Datums- oder Tachometerangaben. Es wurde nichts importiert!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
            Else
                ' Each trip is placed by date as btnAdd_Click places a new one.
                For Each TempZeile In NewRows
                    ' The code reads Selektiert and Found after SelZeile_Einfuegen_Fahrtenbuch: it
                    ' inserts at Selektiert when that is above -1 and Found is False, and
                    ' otherwise appends. Trips are placed one at a time, so each later trip is
                    ' placed with the earlier imported ones already in the table.
                    SelZeile_Einfuegen_Fahrtenbuch(Selektiert, TempZeile, Found, True)
                    If Selektiert > -1 And Found = False Then
                        TableDriverLog.Rows.InsertAt(TempZeile, Selektiert)
                    Else
                        TableDriverLog.Rows.Add(TempZeile)
                    End If
                Next

                ' As in the move handlers, the period handler runs before the grid is rebuilt from
                ' the extended table.
                cmbPeriod_SelectedIndexChanged(sender, e)
                Show_DriverLog()
            End If
        End If

    End Sub

#End Region

End Class
